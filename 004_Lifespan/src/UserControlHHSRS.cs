/*
 * Shows the selected property's hazard survey, with one row per hazard and a summary line, and
 * lets the user create, edit and delete it. Hazards are named by group and index, such as R1_1,
 * and each has Risk, Score, Compliant and Cost fields on Hhsrs. Those fields are read and written
 * by reflection using these built names. On save, the hazard scores and compliance are filled from
 * the risk table first. Calculate then rolls them up into group and property totals. The parent
 * PropertyAssets form's events drive loading and clearing, and each call is marshalled onto the UI
 * thread.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
	/// <summary>
	/// The HHSRS module of the selected property: one row per hazard (risk band, score, compliance,
	/// cost) of its [Surveys - HHSRS] record, with new, edit and delete. Scores and compliance of the
	/// hazards come from the risk bands ([HHSRS - Risks]); a group and the property comply when all
	/// their hazards do (or the property is overridden), and their costs are the sums of the hazards'.
	/// </summary>
	public class UserControlHHSRS : UserControl
	{
		private delegate void updateCall(int PropertyCode);
		private delegate void clearCall();

		private static readonly string[] Groups = { "R1", "R2", "R3", "R4" };
		/// <summary>
		/// These sizes pair with Groups by index and give 10 + 4 + 4 + 11 = 29 hazards.
		/// </summary>
		private static readonly int[] GroupSizes = { 10, 4, 4, 11 };

		private int propertyCode;
		private Hhsrs activeHhsrs;

		private ListView listViewHazards;
		private Label labelSummary;
		private ContextMenuStrip contextMenuStripHHSRS;
		private ToolStripMenuItem toolStripMenuItemNew;
		private ToolStripMenuItem toolStripMenuItemEdit;
		private ToolStripMenuItem toolStripMenuItemDelete;

		public UserControlHHSRS()
		{
			InitializeComponent();
		}

		/// <summary>
		/// Yields the hazard names in group order: R1_1 to R1_10, then R2_1 to R2_4, and so on,
		/// ending at R4_11.
		/// </summary>
		private static IEnumerable<string> Hazards()
		{
			for (int g = 0; g < Groups.Length; g++)
				for (int i = 1; i <= GroupSizes[g]; i++)
					yield return Groups[g] + "_" + i;
		}

		private static object Field(Hhsrs h, string name)
		{
			// Type.GetField returns null for a name Hhsrs lacks, so a misspelt field name throws
			// here.
			return typeof(Hhsrs).GetField(name).GetValue(h);
		}

		private void UserControlHHSRS_Load(object sender, EventArgs e)
		{
			PropertyAssets form = (PropertyAssets)ParentForm;
			form.UpdateModules += updateControl;
			form.ClearModules += clearControl;
		}

		public void updateControl(int PropertyCode)
		{
			if (InvokeRequired)
			{
				Invoke(new updateCall(updateControl), new object[] { PropertyCode });
				return;
			}
			LoadFormData(PropertyCode);
		}

		public void clearControl()
		{
			if (InvokeRequired)
			{
				Invoke(new clearCall(clearControl));
				return;
			}
			listViewHazards.Items.Clear();
			labelSummary.Text = string.Empty;
			activeHhsrs = null;
		}

		private void LoadFormData(int PropertyCode)
		{
			clearControl();
			propertyCode = PropertyCode;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				activeHhsrs = new HhsrsDao().SelectHhsrs(PropertyCode, server);
				if (activeHhsrs == null) return;
				// This table supplies display names for the hazard codes.
				DataTable names = server.GetDataTable("select [AttributeFieldName], [Attribute] from [Hhsrs - Attributes]");
				foreach (string hazard in Hazards())
				{
					DataRow[] name = names.Select("[AttributeFieldName] = '" + hazard + "'");
					// A hazard with no matching attribute row is shown by its code instead.
					ListViewItem item = new ListViewItem(name.Length > 0 ? ConvertAdapter.ToString(name[0]["Attribute"]) : hazard);
					item.SubItems.Add(ConvertAdapter.ToString(Field(activeHhsrs, hazard + "Risk")));
					item.SubItems.Add(Field(activeHhsrs, hazard + "Score").ToString());
					item.SubItems.Add(ConvertAdapter.BooleanToYesNo((bool)Field(activeHhsrs, hazard + "Compliant")));
					item.SubItems.Add(((double)Field(activeHhsrs, hazard + "Cost")).ToString("0.00"));
					listViewHazards.Items.Add(item);
				}
				// The property-level Compliant and Cost values are the ones stored by Calculate at
				// the last save.
				labelSummary.Text = "Compliant: " + ConvertAdapter.BooleanToYesNo(activeHhsrs.Compliant) + "    Cost: " + activeHhsrs.Cost.ToString("0.00")
					+ "    Survey date: " + (activeHhsrs.SurveyDate.HasValue ? activeHhsrs.SurveyDate.Value.ToString("dd/MM/yyyy") : string.Empty)
					+ "    Surveyor: " + activeHhsrs.SurveyorName;
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Currently unable to load the HHSRS survey.", ex);
			}
			finally
			{
				server.Dispose();
			}
		}

		private void contextMenuStripHHSRS_Opening(object sender, System.ComponentModel.CancelEventArgs e)
		{
			bool canEdit = SystemSettings.CurrentUser.ModulesHHSRS == 1;
			// A ModulesHHSRS value of 1 grants editing. New is offered only when there is no
			// survey, and Edit and Delete only when one exists.
			toolStripMenuItemNew.Enabled = canEdit && activeHhsrs == null;
			toolStripMenuItemEdit.Enabled = canEdit && activeHhsrs != null;
			toolStripMenuItemDelete.Enabled = canEdit && activeHhsrs != null;
		}

		private void toolStripMenuItemNew_Click(object sender, EventArgs e)
		{
			// The new survey is saved only if the dialog returns OK.
			Edit(new Hhsrs { PropertyCode = propertyCode, SurveyDate = DateTime.Today, SurveyorName = string.Empty, DwellingType = string.Empty,
				Occupancy = string.Empty, Comments = string.Empty, CompliantOverrideReason = string.Empty }, true);
		}

		private void toolStripMenuItemEdit_Click(object sender, EventArgs e)
		{
			if (activeHhsrs != null && SystemSettings.CurrentUser.ModulesHHSRS == 1) Edit(activeHhsrs, false);
		}

		private void Edit(Hhsrs hhsrs, bool isNew)
		{
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				HhsrsDao dao = new HhsrsDao();
				DataTable risks = dao.GetRisksLookupTable(server);
				List<string> bands = new List<string>();
				foreach (DataRow row in risks.Rows) bands.Add(ConvertAdapter.ToString(row["Risk"]));

				// Only these fields are offered for editing: 4 header fields, then Risk and Cost
				// for each of the 29 hazards, then the 3 fields added below, making 65 in all.
				List<string> editable = new List<string> { "SurveyDate", "SurveyorName", "DwellingType", "Occupancy" };
				FormTransferObject_Modify frm = new FormTransferObject_Modify();
				foreach (string hazard in Hazards())
				{
					editable.Add(hazard + "Risk");
					editable.Add(hazard + "Cost");
					// Each Risk field is limited to the bands from the Risk column of the risks
					// table.
					frm.SetChoices(hazard + "Risk", bands.ToArray());
				}
				editable.AddRange(new string[] { "CompliantOverride", "CompliantOverrideReason", "Comments" });
				frm.LoadFormData(isNew ? "New HHSRS Survey" : "Edit HHSRS Survey", hhsrs, editable.ToArray());
				if (frm.ShowDialog() != DialogResult.OK)
				{
					// On cancel, the record is read again so the view matches the database.
					LoadFormData(propertyCode);
					return;
				}

				// The lookup must run first, because Calculate reads each hazard's Compliant
				// value.
				Calculate(new HhsrsBusObj(hhsrs).CompleteScoresAndComplianceFromLookup(risks));
				if (isNew) dao.CreateHhsrs(hhsrs, server);
				else dao.UpdateHhsrs(hhsrs, server);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to save the HHSRS survey.", ex);
			}
			finally
			{
				server.Dispose();
			}
			LoadFormData(propertyCode);
		}

		/// <summary>
		/// Group and property compliance and costs from the hazards.
		/// </summary>
		private static void Calculate(Hhsrs h)
		{
			bool allCompliant = true;
			double total = 0;
			for (int g = 0; g < Groups.Length; g++)
			{
				bool compliant = true;
				double cost = 0;
				for (int i = 1; i <= GroupSizes[g]; i++)
				{
					// A single non-compliant hazard makes its whole group non-compliant. For
					// example, R2 with costs 100, 0, 50.5 and 0 gets an R2Cost of 150.5.
					compliant &= (bool)Field(h, Groups[g] + "_" + i + "Compliant");
					cost += (double)Field(h, Groups[g] + "_" + i + "Cost");
				}
				typeof(Hhsrs).GetField(Groups[g] + "Compliant").SetValue(h, compliant);
				typeof(Hhsrs).GetField(Groups[g] + "Cost").SetValue(h, cost);
				allCompliant &= compliant;
				total += cost;
			}
			// When CompliantOverride is set, the property counts as compliant even if some groups
			// fail, but Cost is still the full sum.
			h.Compliant = allCompliant || h.CompliantOverride;
			h.Cost = total;
			h.Updated = true;
		}

		private void toolStripMenuItemDelete_Click(object sender, EventArgs e)
		{
			if (activeHhsrs == null) return;
			if (MessageBox.Show("Are you sure?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				// The survey is removed by property code, and the list is then reloaded even if
				// the delete failed.
				new HhsrsDao().DeleteHhsrs(propertyCode, server);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to delete the HHSRS survey.", ex);
			}
			finally
			{
				server.Dispose();
			}
			LoadFormData(propertyCode);
		}

		private void InitializeComponent()
		{
			this.listViewHazards = new ListView();
			this.labelSummary = new Label();
			this.contextMenuStripHHSRS = new ContextMenuStrip();
			this.toolStripMenuItemNew = new ToolStripMenuItem("New");
			this.toolStripMenuItemEdit = new ToolStripMenuItem("Edit");
			this.toolStripMenuItemDelete = new ToolStripMenuItem("Delete");
			this.SuspendLayout();
			this.contextMenuStripHHSRS.Items.AddRange(new ToolStripItem[] { this.toolStripMenuItemNew, this.toolStripMenuItemEdit, this.toolStripMenuItemDelete });
			this.contextMenuStripHHSRS.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripHHSRS_Opening);
			this.toolStripMenuItemNew.Click += new EventHandler(this.toolStripMenuItemNew_Click);
			this.toolStripMenuItemEdit.Click += new EventHandler(this.toolStripMenuItemEdit_Click);
			this.toolStripMenuItemDelete.Click += new EventHandler(this.toolStripMenuItemDelete_Click);
			this.listViewHazards.Dock = DockStyle.Fill;
			this.listViewHazards.View = View.Details;
			this.listViewHazards.FullRowSelect = true;
			foreach (string column in new string[] { "Hazard", "Risk", "Score", "Compliant", "Cost" })
				this.listViewHazards.Columns.Add(column, column == "Hazard" ? 300 : 100);
			this.listViewHazards.ContextMenuStrip = this.contextMenuStripHHSRS;
			this.listViewHazards.DoubleClick += new EventHandler(this.toolStripMenuItemEdit_Click);
			this.labelSummary.Dock = DockStyle.Top;
			this.labelSummary.Height = 24;
			this.Controls.Add(this.listViewHazards);
			this.Controls.Add(this.labelSummary);
			this.ContextMenuStrip = this.contextMenuStripHHSRS;
			this.Size = new System.Drawing.Size(800, 600);
			this.Load += new EventHandler(this.UserControlHHSRS_Load);
			this.ResumeLayout(false);
		}
	}
}
