/*
 * Lists the specialist surveys of one property and lets the user add, edit and delete them from a
 * context menu. The parent PropertyAssets form drives it: its UpdateModules event reloads the list
 * for a property code, and ClearModules empties it. Both handlers move to the UI thread first.
 * Each row keeps its survey object in Tag so that Edit and Delete can act on it. After each
 * attempted save or confirmed delete, the list is reloaded from the database.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
	/// <summary>
	/// The specialist surveys recommended for the selected property ([Surveys - Specialist Surveys]),
	/// with new, edit and delete; the specialist and problem are chosen from their lookups.
	/// </summary>
	public class UserControlSpecialistSurveys : UserControl
	{
		private delegate void updateCall(int PropertyCode);
		private delegate void clearCall();

		/// <summary>
		/// The property last passed to LoadFormData. New surveys and every reload after an edit or
		/// delete use it, and it stays 0 until the first update arrives.
		/// </summary>
		private int propertyCode;

		private ListView listViewSurveys;
		private ContextMenuStrip contextMenuStripSurveys;
		private ToolStripMenuItem toolStripMenuItemNew;
		private ToolStripMenuItem toolStripMenuItemEdit;
		private ToolStripMenuItem toolStripMenuItemDelete;

		public UserControlSpecialistSurveys()
		{
			InitializeComponent();
		}

		private void UserControlSpecialistSurveys_Load(object sender, EventArgs e)
		{
			// The cast requires a PropertyAssets host. Until that form raises UpdateModules, the
			// list stays empty.
			PropertyAssets form = (PropertyAssets)ParentForm;
			form.UpdateModules += updateControl;
			form.ClearModules += clearControl;
		}

		public void updateControl(int PropertyCode)
		{
			// Invoke runs this same method again on the UI thread with the same argument. The
			// return keeps the load from also running on the calling thread.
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
			listViewSurveys.Items.Clear();
		}

		private void LoadFormData(int PropertyCode)
		{
			clearControl();
			// This is stored before the query, so later reloads still target this property even if
			// this load fails.
			propertyCode = PropertyCode;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				foreach (SpecialistSurvey survey in new SpecialistSurveyDao().SelectMultipleSpecialistSurvey(PropertyCode, server))
				{
					ListViewItem item = new ListViewItem(survey.Specialist);
					item.SubItems.Add(survey.Problem);
					item.SubItems.Add(survey.Description);
					// The format gives two decimals, so 12.5 shows as "12.50".
					item.SubItems.Add(survey.Cost.ToString("0.00"));
					item.SubItems.Add(survey.SurveyorName);
					item.SubItems.Add(survey.SurveyDate.HasValue ? survey.SurveyDate.Value.ToString("dd/MM/yyyy") : string.Empty);
					// Edit and Delete read the survey object back from Tag.
					item.Tag = survey;
					listViewSurveys.Items.Add(item);
				}
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Currently unable to load the Specialist Surveys.", ex);
			}
			finally
			{
				server.Dispose();
			}
		}

		private void contextMenuStripSurveys_Opening(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// Only a value of exactly 1 grants changes. Edit and Delete also need a selected row,
			// but New does not.
			bool canEdit = SystemSettings.CurrentUser.ModulesSpecialistSurveys == 1;
			bool selected = listViewSurveys.SelectedItems.Count > 0;
			toolStripMenuItemNew.Enabled = canEdit;
			toolStripMenuItemEdit.Enabled = canEdit && selected;
			toolStripMenuItemDelete.Enabled = canEdit && selected;
		}

		private void toolStripMenuItemNew_Click(object sender, EventArgs e)
		{
			Edit(new SpecialistSurvey { PropertyCode = propertyCode, Specialist = string.Empty, Problem = string.Empty, Description = string.Empty,
				SurveyorName = string.Empty, SurveyDate = DateTime.Today }, true);
		}

		private void toolStripMenuItemEdit_Click(object sender, EventArgs e)
		{
			// Double-click also lands here without the menu's Opening check, so the selection and
			// rights checks are repeated here.
			if (listViewSurveys.SelectedItems.Count == 0 || SystemSettings.CurrentUser.ModulesSpecialistSurveys != 1) return;
			Edit((SpecialistSurvey)listViewSurveys.SelectedItems[0].Tag, false);
		}

		private void Edit(SpecialistSurvey survey, bool isNew)
		{
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				List<string> specialists = new List<string>(), problems = new List<string>();
				// Both lookups share the one connection opened above, and their values become the
				// dialog's choices.
				foreach (LookupSpecialist specialist in new SpecialistSurveyDao().SelectMultipleLookupSpecialist(server)) specialists.Add(specialist.Specialist);
				foreach (LookupProblem problem in new SpecialistSurveyDao().SelectMultipleLookupProblem(server)) problems.Add(problem.Problem);

				FormTransferObject_Modify frm = new FormTransferObject_Modify();
				frm.SetChoices("Specialist", specialists.ToArray());
				frm.SetChoices("Problem", problems.ToArray());
				frm.LoadFormData(isNew ? "New Specialist Survey" : "Edit Specialist Survey", survey,
					"Specialist", "Problem", "Description", "Cost", "SurveyorName", "SurveyDate");
				if (frm.ShowDialog() == DialogResult.OK)
				{
					survey.Updated = true;
					if (isNew) new SpecialistSurveyDao().CreateSpecialistSurvey(survey, server);
					else new SpecialistSurveyDao().UpdateSpecialistSurvey(survey, server);
				}
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to save the Specialist Survey.", ex);
			}
			finally
			{
				server.Dispose();
			}
			// This runs whatever the dialog returned. It follows the disposal because LoadFormData
			// opens its own connection.
			LoadFormData(propertyCode);
		}

		private void toolStripMenuItemDelete_Click(object sender, EventArgs e)
		{
			if (listViewSurveys.SelectedItems.Count == 0) return;
			if (MessageBox.Show("Are you sure?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				// The row is deleted by the SpecialistCode of the survey in the selected row.
				new SpecialistSurveyDao().DeleteSpecialistSurvey(((SpecialistSurvey)listViewSurveys.SelectedItems[0].Tag).SpecialistCode, server);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to delete the Specialist Survey.", ex);
			}
			finally
			{
				server.Dispose();
			}
			LoadFormData(propertyCode);
		}

		private void InitializeComponent()
		{
			this.listViewSurveys = new ListView();
			this.contextMenuStripSurveys = new ContextMenuStrip();
			this.toolStripMenuItemNew = new ToolStripMenuItem("New");
			this.toolStripMenuItemEdit = new ToolStripMenuItem("Edit");
			this.toolStripMenuItemDelete = new ToolStripMenuItem("Delete");
			this.SuspendLayout();
			this.contextMenuStripSurveys.Items.AddRange(new ToolStripItem[] { this.toolStripMenuItemNew, this.toolStripMenuItemEdit, this.toolStripMenuItemDelete });
			this.contextMenuStripSurveys.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripSurveys_Opening);
			this.toolStripMenuItemNew.Click += new EventHandler(this.toolStripMenuItemNew_Click);
			this.toolStripMenuItemEdit.Click += new EventHandler(this.toolStripMenuItemEdit_Click);
			this.toolStripMenuItemDelete.Click += new EventHandler(this.toolStripMenuItemDelete_Click);
			this.listViewSurveys.Dock = DockStyle.Fill;
			this.listViewSurveys.View = View.Details;
			this.listViewSurveys.FullRowSelect = true;
			this.listViewSurveys.MultiSelect = false;
			foreach (string column in new string[] { "Specialist", "Problem", "Description", "Cost", "Surveyor", "Survey Date" })
				this.listViewSurveys.Columns.Add(column, 130);
			this.listViewSurveys.ContextMenuStrip = this.contextMenuStripSurveys;
			this.listViewSurveys.DoubleClick += new EventHandler(this.toolStripMenuItemEdit_Click);
			this.Controls.Add(this.listViewSurveys);
			this.ContextMenuStrip = this.contextMenuStripSurveys;
			this.Size = new System.Drawing.Size(800, 600);
			this.Load += new EventHandler(this.UserControlSpecialistSurveys_Load);
			this.ResumeLayout(false);
		}
	}
}
