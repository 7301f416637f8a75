/*
 * Shows the selected property's Ecohomes record as a two-column list with one row per public
 * field, and lets the user create, edit, delete or analyse it from a context menu. The parent
 * PropertyAssets form drives the control through its UpdateModules and ClearModules events. Either
 * event can arrive off the UI thread and is re-run on it. LoadFormData always clears the view,
 * then reads the record again. The cached activeEcohomes is null exactly when no record was found,
 * and the menu uses that to choose between New and Edit/Delete.
 */
using System;
using System.Reflection;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
	/// <summary>
	/// The EcohomesXB assessment of the selected property: every value of its record, listed; new
	/// and edit open FormEcohomes_Modify, analysis opens FormEcohomes_Analysis, delete removes it.
	/// </summary>
	public class UserControlEcohomes : UserControl
	{
		/// <summary>
		/// These match updateControl and clearControl so that Invoke can re-run them on the UI
		/// thread.
		/// </summary>
		private delegate void updateCall(int PropertyCode);
		private delegate void clearCall();

		private int propertyCode;
		private Ecohomes activeEcohomes;

		private ListView listViewEcohomes;
		private ContextMenuStrip contextMenuStripEcohomes;
		private ToolStripMenuItem toolStripMenuItemNew;
		private ToolStripMenuItem toolStripMenuItemEdit;
		private ToolStripMenuItem toolStripMenuItemDelete;
		private ToolStripMenuItem toolStripMenuItemAnalysis;

		public UserControlEcohomes()
		{
			InitializeComponent();
		}

		private void UserControlEcohomes_Load(object sender, EventArgs e)
		{
			PropertyAssets form = (PropertyAssets)ParentForm;
			// The control must sit on a PropertyAssets form, because the cast here is what
			// connects it to the property selection events.
			form.UpdateModules += updateControl;
			form.ClearModules += clearControl;
		}

		public void updateControl(int PropertyCode)
		{
			// When called from another thread, the call is re-sent synchronously to the UI thread,
			// and this pass returns without touching any control.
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
			activeEcohomes = null;
			listViewEcohomes.Items.Clear();
		}

		private void LoadFormData(int PropertyCode)
		{
			// Clearing first means that if the select fails or finds nothing, the list stays empty
			// and activeEcohomes stays null.
			clearControl();
			propertyCode = PropertyCode;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				activeEcohomes = new EcohomesDao().SelectEcohomes(PropertyCode, server);
				if (activeEcohomes == null) return;
				foreach (FieldInfo field in typeof(Ecohomes).GetFields())
				{
					object value = field.GetValue(activeEcohomes);
					// A null DateTime? boxes to null, so it fails this test, and Convert.ToString
					// then gives an empty string. A DateTime that has a value is shown as
					// dd/MM/yyyy.
					if (value is DateTime?) value = ((DateTime?)value).HasValue ? ((DateTime?)value).Value.ToString("dd/MM/yyyy") : string.Empty;
					if (value is bool) value = ConvertAdapter.BooleanToYesNo((bool)value);
					ListViewItem item = new ListViewItem(field.Name);
					item.SubItems.Add(Convert.ToString(value));
					listViewEcohomes.Items.Add(item);
				}
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Currently unable to load the Ecohomes assessment.", ex);
			}
			finally
			{
				// This runs on every path, including the early return when there is no record.
				server.Dispose();
			}
		}

		private void contextMenuStripEcohomes_Opening(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// A ModulesEcohomes value of 1 grants editing. New is offered only when there is no
			// record, and Edit and Delete only when there is one. Analysis is never disabled.
			bool canEdit = SystemSettings.CurrentUser.ModulesEcohomes == 1;
			toolStripMenuItemNew.Enabled = canEdit && activeEcohomes == null;
			toolStripMenuItemEdit.Enabled = canEdit && activeEcohomes != null;
			toolStripMenuItemDelete.Enabled = canEdit && activeEcohomes != null;
		}

		private void Modify(Utilities.EditMode editMode)
		{
			FormEcohomes_Modify frm = new FormEcohomes_Modify();
			frm.LoadFormData(propertyCode, editMode);
			frm.ShowDialog();
			// The list is reloaded however the dialog closed, so it shows whatever the form saved.
			LoadFormData(propertyCode);
		}

		private void toolStripMenuItemNew_Click(object sender, EventArgs e)
		{
			Modify(Utilities.EditMode.Create);
		}

		private void toolStripMenuItemEdit_Click(object sender, EventArgs e)
		{
			// A double-click on the list also comes here without passing the menu's Opening gate,
			// so the rights and record checks are repeated.
			if (activeEcohomes != null && SystemSettings.CurrentUser.ModulesEcohomes == 1) Modify(Utilities.EditMode.Update);
		}

		private void toolStripMenuItemDelete_Click(object sender, EventArgs e)
		{
			if (activeEcohomes == null) return;
			if (MessageBox.Show("Are you sure?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				new EcohomesDao().DeleteEcohomes(propertyCode, server);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to delete the Ecohomes assessment.", ex);
			}
			finally
			{
				server.Dispose();
			}
			// The list is reloaded even if the delete failed, so it matches the database.
			LoadFormData(propertyCode);
		}

		private void toolStripMenuItemAnalysis_Click(object sender, EventArgs e)
		{
			FormEcohomes_Analysis frm = new FormEcohomes_Analysis();
			frm.LoadFormData();
			frm.ShowDialog();
		}

		private void InitializeComponent()
		{
			this.listViewEcohomes = new ListView();
			this.contextMenuStripEcohomes = new ContextMenuStrip();
			this.toolStripMenuItemNew = new ToolStripMenuItem("New");
			this.toolStripMenuItemEdit = new ToolStripMenuItem("Edit");
			this.toolStripMenuItemDelete = new ToolStripMenuItem("Delete");
			this.toolStripMenuItemAnalysis = new ToolStripMenuItem("Analysis...");
			this.SuspendLayout();
			this.contextMenuStripEcohomes.Items.AddRange(new ToolStripItem[] { this.toolStripMenuItemNew, this.toolStripMenuItemEdit, this.toolStripMenuItemDelete,
				new ToolStripSeparator(), this.toolStripMenuItemAnalysis });
			this.contextMenuStripEcohomes.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripEcohomes_Opening);
			this.toolStripMenuItemNew.Click += new EventHandler(this.toolStripMenuItemNew_Click);
			this.toolStripMenuItemEdit.Click += new EventHandler(this.toolStripMenuItemEdit_Click);
			this.toolStripMenuItemDelete.Click += new EventHandler(this.toolStripMenuItemDelete_Click);
			this.toolStripMenuItemAnalysis.Click += new EventHandler(this.toolStripMenuItemAnalysis_Click);
			this.listViewEcohomes.Dock = DockStyle.Fill;
			this.listViewEcohomes.View = View.Details;
			this.listViewEcohomes.FullRowSelect = true;
			this.listViewEcohomes.Columns.Add("Item", 250);
			this.listViewEcohomes.Columns.Add("Value", 400);
			this.listViewEcohomes.ContextMenuStrip = this.contextMenuStripEcohomes;
			this.listViewEcohomes.DoubleClick += new EventHandler(this.toolStripMenuItemEdit_Click);
			this.Controls.Add(this.listViewEcohomes);
			this.ContextMenuStrip = this.contextMenuStripEcohomes;
			this.Size = new System.Drawing.Size(800, 600);
			this.Load += new EventHandler(this.UserControlEcohomes_Load);
			this.ResumeLayout(false);
		}
	}
}
