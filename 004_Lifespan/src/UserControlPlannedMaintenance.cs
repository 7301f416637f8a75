/*
 * Lists the planned maintenance rows of one property, read with a single joined query, and lets
 * users with permission add, edit or delete them. As with the other property modules, the parent
 * PropertyAssets form calls updateControl and clearControl through its events. The property code
 * saved by LoadFormData is passed to FormPlannedMaintenance_Modify and used to reload the list
 * after each change. Each list item carries only its row's MaintenanceDataCode, so Edit fetches
 * the record by that key and Delete removes it by that key.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
	/// <summary>
	/// The planned maintenance of the selected property: one row per repair or replacement
	/// ([Surveys - Maintenance - Data]) with its component, material, year, condition, priority and
	/// cost; new and edit open FormPlannedMaintenance_Modify, delete removes the row.
	/// </summary>
	public class UserControlPlannedMaintenance : UserControl
	{
		/// <summary>
		/// These delegates let the two event handlers call themselves again on the UI thread.
		/// </summary>
		private delegate void updateCall(int PropertyCode);
		private delegate void clearCall();

		private int propertyCode;

		private ListView listViewMaintenance;
		private ContextMenuStrip contextMenuStripMaintenance;
		private ToolStripMenuItem toolStripMenuItemNew;
		private ToolStripMenuItem toolStripMenuItemEdit;
		private ToolStripMenuItem toolStripMenuItemDelete;

		public UserControlPlannedMaintenance()
		{
			InitializeComponent();
		}

		private void UserControlPlannedMaintenance_Load(object sender, EventArgs e)
		{
			PropertyAssets form = (PropertyAssets)ParentForm;
			form.UpdateModules += updateControl;
			form.ClearModules += clearControl;
		}

		public void updateControl(int PropertyCode)
		{
			// Calls from another thread are sent to the control's thread, and this call returns.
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
			listViewMaintenance.Items.Clear();
		}

		private void LoadFormData(int PropertyCode)
		{
			clearControl();
			propertyCode = PropertyCode;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				// Left joins keep a maintenance row even when its item, material, condition or
				// priority lookup has no match; those columns then come back null. Rows are sorted
				// by component name, then action type, then year.
				DataTable rows = server.GetDataTable(
					"select d.[MaintenanceDataCode], i.[Item], h.[Material], d.[ActionType], d.[ActionYear], c.[Condition], p.[Priority], d.[Quantity], d.[Cost], d.[Completed] "
					+ "from [Surveys - Maintenance - Data] d "
					+ "left join [Lookup - Rates Items] i on i.[RatesItemCode] = d.[RatesItemCode] "
					+ "left join [Lookup - Rates Header] h on h.[RatesHeaderCode] = d.[RatesHeaderCode] "
					+ "left join [Lookup - Condition Codes] c on c.[ConditionCode] = d.[ConditionCode] "
					+ "left join [Lookup - Priority Codes] p on p.[PriorityCode] = d.[PriorityCode] "
					+ "where d.[PropertyCode] = @property order by i.[Item], d.[ActionType], d.[ActionYear]",
					new SqlParameter("@property", PropertyCode));
				foreach (DataRow row in rows.Rows)
				{
					ListViewItem item = new ListViewItem(ConvertAdapter.ToString(row["Item"]));
					// These six fields fill the columns after Component in the order of the list's
					// headers, so this array and the header array must change together.
					foreach (string column in new string[] { "Material", "ActionType", "ActionYear", "Condition", "Priority", "Quantity" })
						item.SubItems.Add(ConvertAdapter.ToString(row[column]));
					// Cost is shown with two decimals; for example, 1234.5 is shown as 1234.50.
					item.SubItems.Add(ConvertAdapter.ToDouble(row["Cost"]).ToString("0.00"));
					item.SubItems.Add(ConvertAdapter.BooleanToYesNo(ConvertAdapter.ToBoolean(row["Completed"])));
					// Only the key is stored in Tag, so Edit and Delete have to go back to the
					// database.
					item.Tag = ConvertAdapter.ToInt32(row["MaintenanceDataCode"]);
					listViewMaintenance.Items.Add(item);
				}
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Currently unable to load the Planned Maintenance.", ex);
			}
			finally
			{
				server.Dispose();
			}
		}

		private void contextMenuStripMaintenance_Opening(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// New, Edit and Delete need a ModulesPlannedMaintenance value of exactly 1; Edit and
			// Delete also need a selected row.
			bool canEdit = SystemSettings.CurrentUser.ModulesPlannedMaintenance == 1;
			bool selected = listViewMaintenance.SelectedItems.Count > 0;
			toolStripMenuItemNew.Enabled = canEdit;
			toolStripMenuItemEdit.Enabled = canEdit && selected;
			toolStripMenuItemDelete.Enabled = canEdit && selected;
		}

		private void toolStripMenuItemNew_Click(object sender, EventArgs e)
		{
			FormPlannedMaintenance_Modify frm = new FormPlannedMaintenance_Modify();
			frm.LoadFormData(propertyCode);
			// The form can refresh this control through UpdateParentControl while it is open, and
			// the list is reloaded once more after it closes, whether or not anything was saved.
			frm.UpdateParentControl += updateControl;
			frm.ShowDialog();
			LoadFormData(propertyCode);
		}

		private void toolStripMenuItemEdit_Click(object sender, EventArgs e)
		{
			// A double-click also leads here without going through the menu's Opening handler, so
			// the permission is checked again.
			if (listViewMaintenance.SelectedItems.Count == 0 || SystemSettings.CurrentUser.ModulesPlannedMaintenance != 1) return;
			SQLServer server = Utilities.CreateSqlServer();
			MaintenanceData data;
			// This block has no catch, so a failed read leaves the click handler after finally has
			// disposed the server.
			try
			{
				data = new MaintenanceDao().SelectMaintenanceData(ConvertAdapter.ToInt32(listViewMaintenance.SelectedItems[0].Tag), server);
			}
			finally
			{
				server.Dispose();
			}
			// If no record exists for that key, the method returns and the list is left as it was.
			if (data == null) return;
			FormPlannedMaintenance_Modify frm = new FormPlannedMaintenance_Modify();
			// Only an ActionType of exactly "Repair" opens the form as "Repair Only"; any other
			// value, including null, opens it as "Replace Only".
			frm.LoadFormData(propertyCode, data, data.ActionType == "Repair" ? "Repair Only" : "Replace Only");
			frm.UpdateParentControl += updateControl;
			frm.ShowDialog();
			LoadFormData(propertyCode);
		}

		private void toolStripMenuItemDelete_Click(object sender, EventArgs e)
		{
			if (listViewMaintenance.SelectedItems.Count == 0) return;
			if (MessageBox.Show("Are you sure?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				new MaintenanceDao().DeleteMaintenanceData(ConvertAdapter.ToInt32(listViewMaintenance.SelectedItems[0].Tag), server);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to delete the maintenance.", ex);
			}
			finally
			{
				server.Dispose();
			}
			// The list is reloaded after a failed delete as well, so the row stays listed if its
			// record remains.
			LoadFormData(propertyCode);
		}

		private void InitializeComponent()
		{
			this.listViewMaintenance = new ListView();
			this.contextMenuStripMaintenance = new ContextMenuStrip();
			this.toolStripMenuItemNew = new ToolStripMenuItem("New...");
			this.toolStripMenuItemEdit = new ToolStripMenuItem("Edit...");
			this.toolStripMenuItemDelete = new ToolStripMenuItem("Delete");
			this.SuspendLayout();
			this.contextMenuStripMaintenance.Items.AddRange(new ToolStripItem[] { this.toolStripMenuItemNew, this.toolStripMenuItemEdit, this.toolStripMenuItemDelete });
			this.contextMenuStripMaintenance.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripMaintenance_Opening);
			this.toolStripMenuItemNew.Click += new EventHandler(this.toolStripMenuItemNew_Click);
			this.toolStripMenuItemEdit.Click += new EventHandler(this.toolStripMenuItemEdit_Click);
			this.toolStripMenuItemDelete.Click += new EventHandler(this.toolStripMenuItemDelete_Click);
			this.listViewMaintenance.Dock = DockStyle.Fill;
			this.listViewMaintenance.View = View.Details;
			this.listViewMaintenance.FullRowSelect = true;
			this.listViewMaintenance.MultiSelect = false;
			foreach (string column in new string[] { "Component", "Material", "Action", "Year", "Condition", "Priority", "Quantity", "Cost", "Completed" })
				this.listViewMaintenance.Columns.Add(column, 100);
			this.listViewMaintenance.ContextMenuStrip = this.contextMenuStripMaintenance;
			this.listViewMaintenance.DoubleClick += new EventHandler(this.toolStripMenuItemEdit_Click);
			this.Controls.Add(this.listViewMaintenance);
			this.ContextMenuStrip = this.contextMenuStripMaintenance;
			this.Size = new System.Drawing.Size(800, 600);
			this.Load += new EventHandler(this.UserControlPlannedMaintenance_Load);
			this.ResumeLayout(false);
		}
	}
}
