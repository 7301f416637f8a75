/*
 * Lists the fire training descriptions from FireDAO and lets the user add, edit or delete them.
 * LoadList refills the list box and the descriptions list together, so a list box index points to
 * the same entry in descriptions, and Edit and Delete rely on that. New and Edit open
 * FormFire_Training_Modify as a modal dialog and hook LoadList to its UpdateParentControl event,
 * so the list reloads when the dialog reports a change. Delete asks first, deletes through its own
 * SQLServer connection, then reloads.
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
	/// Settings: the fire training descriptions ([Lookup - Fire Descriptions] of Type 'Training'),
	/// with new and edit (FormFire_Training_Modify) and delete. It is opened for the property
	/// selected in the main window.
	/// </summary>
	public class FormFire_TrainingDescriptions : Form
	{
		private readonly int propertyCode;
		/// <summary>
		/// Kept in step with lstTraining.Items: entry i of the list box is descriptions[i].
		/// </summary>
		private ArrayList descriptions = new ArrayList();

		private ListBox lstTraining;
		private Button btnNew;
		private Button btnEdit;
		private Button btnDelete;
		private Button btnClose;

		public FormFire_TrainingDescriptions(int propertyCode)
		{
			this.propertyCode = propertyCode;
			InitializeComponent();
		}

		private void LoadList()
		{
			lstTraining.Items.Clear();
			try
			{
				descriptions = new FireDAO().GetFireTrainingLookup();
				foreach (FireDescription description in descriptions) lstTraining.Items.Add(description.Description);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to load the Training descriptions.", ex);
			}
			// Sets Edit and Delete to match the selection after the reload; for example, both are
			// disabled when the list comes back empty.
			lstTraining_SelectedIndexChanged(lstTraining, EventArgs.Empty);
		}

		private void FormFire_TrainingDescriptions_Load(object sender, EventArgs e)
		{
			LoadList();
		}

		private void lstTraining_SelectedIndexChanged(object sender, EventArgs e)
		{
			btnEdit.Enabled = lstTraining.SelectedIndex >= 0;
			btnDelete.Enabled = lstTraining.SelectedIndex >= 0;
		}

		private void btnNew_Click(object sender, EventArgs e)
		{
			Modify(null);
		}

		private void btnEdit_Click(object sender, EventArgs e)
		{
			if (lstTraining.SelectedIndex >= 0) Modify((FireDescription)descriptions[lstTraining.SelectedIndex]);
		}

		private void Modify(FireDescription description)
		{
			FormFire_Training_Modify frm = new FormFire_Training_Modify();
			// A new description is ordered after the existing ones (4 loaded gives 5); an edited
			// one keeps its own order.
			frm.LoadFormData(description, description == null ? descriptions.Count + 1 : description.OrderAppearsOnForm);
			frm.UpdateParentControl += LoadList;
			frm.ShowDialog();
		}

		private void btnDelete_Click(object sender, EventArgs e)
		{
			if (lstTraining.SelectedIndex < 0) return;
			// Only an explicit No cancels.
			if (MessageBox.Show("Are you sure?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				new FireDAO().DeleteFireDescription(((FireDescription)descriptions[lstTraining.SelectedIndex]).FireDescriptionCode, server);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to delete the Training description.", ex);
			}
			finally
			{
				// Runs whether or not the delete succeeded.
				server.Dispose();
			}
			// Reloads even after a failure, so the list shows what the database holds.
			LoadList();
		}

		private void InitializeComponent()
		{
			this.lstTraining = new ListBox { Location = new System.Drawing.Point(12, 12), Size = new System.Drawing.Size(400, 300) };
			this.btnNew = new Button { Text = "New", Location = new System.Drawing.Point(420, 12) };
			this.btnEdit = new Button { Text = "Edit", Location = new System.Drawing.Point(420, 42) };
			this.btnDelete = new Button { Text = "Delete", Location = new System.Drawing.Point(420, 72) };
			this.btnClose = new Button { Text = "Close", Location = new System.Drawing.Point(420, 290), DialogResult = DialogResult.Cancel };
			this.SuspendLayout();
			this.lstTraining.SelectedIndexChanged += new EventHandler(this.lstTraining_SelectedIndexChanged);
			this.lstTraining.DoubleClick += new EventHandler(this.btnEdit_Click);
			this.btnNew.Click += new EventHandler(this.btnNew_Click);
			this.btnEdit.Click += new EventHandler(this.btnEdit_Click);
			this.btnDelete.Click += new EventHandler(this.btnDelete_Click);
			this.Controls.AddRange(new Control[] { this.lstTraining, this.btnNew, this.btnEdit, this.btnDelete, this.btnClose });
			this.CancelButton = this.btnClose;
			this.ClientSize = new System.Drawing.Size(510, 325);
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.StartPosition = FormStartPosition.CenterParent;
			this.Text = "Fire Training Descriptions";
			this.Load += new EventHandler(this.FormFire_TrainingDescriptions_Load);
			this.ResumeLayout(false);
		}
	}
}
