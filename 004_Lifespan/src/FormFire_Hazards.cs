/*
 * Load fills the type combo from FireDAO and the group combo from HazardGroups. Changing either
 * combo runs LoadList, which fetches the descriptions for the selected type and group text and
 * keeps only those of Type "Hazard". LoadList keeps the hazards list in the same order as the list
 * box, so a list-box index also indexes hazards. New and Edit open FormFireHazard_Modify with
 * LoadList as its update callback. Delete removes a row by its code and reloads the list.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
	/// <summary>
	/// Settings: the hazard descriptions of each fire assessment type and source group (ignition,
	/// fuel, oxygen), with new and edit (FormFireHazard_Modify) and delete.
	/// </summary>
	public class FormFire_Hazards : Form
	{
		/// <summary>
		/// The selected text is passed to the DAO as the description group and stored on new
		/// hazards.
		/// </summary>
		private static readonly string[] HazardGroups = { "Source of Ignition", "Source of Fuel", "Source of Oxygen" };

		/// <summary>
		/// This holds the types in the same order as cboTypes, so the combo index picks the
		/// FireType.
		/// </summary>
		private ArrayList types = new ArrayList();
		/// <summary>
		/// This holds the hazards in the same order as lstHazards. It is rebuilt on every LoadList.
		/// </summary>
		private ArrayList hazards = new ArrayList();

		private ComboBox cboTypes;
		private ComboBox cboGroups;
		private ListBox lstHazards;
		private Button btnNew;
		private Button btnEdit;
		private Button btnDelete;
		private Button btnClose;

		public FormFire_Hazards()
		{
			InitializeComponent();
		}

		private void FormFire_Hazards_Load(object sender, EventArgs e)
		{
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				types = new FireDAO().SelectMultipleFireType(server);
				foreach (FireType type in types) cboTypes.Items.Add(type.Type);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to load the Fire Assessment Types.", ex);
			}
			finally
			{
				server.Dispose();
			}
			// Groups are added after types. Selecting type 0 fires Selection_Changed while no
			// group is selected, so LoadList returns early. Selecting group 0 fires it again and
			// the list loads.
			cboGroups.Items.AddRange(HazardGroups);
			// With no types, no type is selected. Selection_Changed then disables New, and
			// LoadList leaves the list empty.
			if (cboTypes.Items.Count > 0) cboTypes.SelectedIndex = 0;
			cboGroups.SelectedIndex = 0;
		}

		private void LoadList()
		{
			lstHazards.Items.Clear();
			hazards = new ArrayList();
			// Without both a type and a group there is nothing to fetch, and the list stays empty.
			if (cboTypes.SelectedIndex < 0 || cboGroups.SelectedIndex < 0) return;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				foreach (FireDescription description in new FireDAO().SelectMultipleFireDescription(((FireType)types[cboTypes.SelectedIndex]).AssessmentTypeCode, cboGroups.Text, server))
				{
					// Descriptions of other kinds in the same group are skipped.
					if (description.Type != "Hazard") continue;
					hazards.Add(description);
					lstHazards.Items.Add(description.Description);
				}
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to load the Hazard descriptions.", ex);
			}
			finally
			{
				server.Dispose();
			}
			// After a reload nothing is selected, so this disables Edit and Delete.
			lstHazards_SelectedIndexChanged(lstHazards, EventArgs.Empty);
		}

		private void Selection_Changed(object sender, EventArgs e)
		{
			LoadList();
			btnNew.Enabled = cboTypes.SelectedIndex >= 0;
		}

		private void lstHazards_SelectedIndexChanged(object sender, EventArgs e)
		{
			btnEdit.Enabled = lstHazards.SelectedIndex >= 0;
			btnDelete.Enabled = lstHazards.SelectedIndex >= 0;
		}

		private void btnNew_Click(object sender, EventArgs e)
		{
			FireDescription description = new FireDescription();
			description.AssessmentTypeCode = ((FireType)types[cboTypes.SelectedIndex]).AssessmentTypeCode;
			description.DescriptionGroup = cboGroups.Text;
			// The new hazard is ordered after the ones shown. For example, with 3 hazards listed
			// it gets 4.
			description.OrderAppearsOnForm = hazards.Count + 1;
			description.Type = "Hazard";
			description.Description = "";
			Modify(description);
		}

		private void btnEdit_Click(object sender, EventArgs e)
		{
			if (lstHazards.SelectedIndex < 0) return;
			Modify((FireDescription)hazards[lstHazards.SelectedIndex]);
		}

		private void Modify(FireDescription description)
		{
			FormFireHazard_Modify frm = new FormFireHazard_Modify();
			frm.LoadFormData(description);
			// The list is reloaded when the edit form reports a save.
			frm.UpdateParentControl += LoadList;
			frm.ShowDialog();
		}

		private void btnDelete_Click(object sender, EventArgs e)
		{
			if (lstHazards.SelectedIndex < 0) return;
			// Only Yes carries on to the delete.
			if (MessageBox.Show("Are you sure?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				new FireDAO().DeleteFireDescription(((FireDescription)hazards[lstHazards.SelectedIndex]).FireDescriptionCode, server);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to delete the Hazard description.", ex);
			}
			finally
			{
				server.Dispose();
			}
			// The list is reloaded even if the delete failed.
			LoadList();
		}

		private void InitializeComponent()
		{
			this.cboTypes = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Location = new System.Drawing.Point(12, 12), Width = 300 };
			this.cboGroups = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Location = new System.Drawing.Point(12, 40), Width = 300 };
			this.lstHazards = new ListBox { Location = new System.Drawing.Point(12, 70), Size = new System.Drawing.Size(400, 300) };
			this.btnNew = new Button { Text = "New", Location = new System.Drawing.Point(420, 70) };
			this.btnEdit = new Button { Text = "Edit", Location = new System.Drawing.Point(420, 100) };
			this.btnDelete = new Button { Text = "Delete", Location = new System.Drawing.Point(420, 130) };
			this.btnClose = new Button { Text = "Close", Location = new System.Drawing.Point(420, 345), DialogResult = DialogResult.Cancel };
			this.SuspendLayout();
			this.cboTypes.SelectedIndexChanged += new EventHandler(this.Selection_Changed);
			this.cboGroups.SelectedIndexChanged += new EventHandler(this.Selection_Changed);
			this.lstHazards.SelectedIndexChanged += new EventHandler(this.lstHazards_SelectedIndexChanged);
			this.lstHazards.DoubleClick += new EventHandler(this.btnEdit_Click);
			this.btnNew.Click += new EventHandler(this.btnNew_Click);
			this.btnEdit.Click += new EventHandler(this.btnEdit_Click);
			this.btnDelete.Click += new EventHandler(this.btnDelete_Click);
			this.Controls.AddRange(new Control[] { this.cboTypes, this.cboGroups, this.lstHazards, this.btnNew, this.btnEdit, this.btnDelete, this.btnClose });
			this.CancelButton = this.btnClose;
			this.ClientSize = new System.Drawing.Size(510, 380);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.StartPosition = FormStartPosition.CenterParent;
			this.Text = "Fire Hazards";
			this.Load += new EventHandler(this.FormFire_Hazards_Load);
			this.ResumeLayout(false);
		}
	}
}
