/*
 * Shows the cyclical maintenance components of one property in an upper list and, below it, the
 * visits of whichever component is highlighted. Context menus let the user edit a component and
 * add, edit or delete its visits. The parent PropertyAssets form drives the control through its
 * UpdateModules and ClearModules events. LoadFormData answers these by reloading the components
 * and remembering the property code for later reloads and new visits. Both lists are built by
 * reflection from the field names in HeaderFields and VisitFields, and each row keeps its source
 * object in Tag.
 */
using System;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
	/// <summary>
	/// The cyclical (servicing) maintenance of the selected property: its cyclical components
	/// (asset, descriptions, contractors, warranty, start date) and the scheduled visits of the
	/// highlighted one, each editable; visits can be added, edited (cost, date, completion) and deleted.
	/// </summary>
	public class UserControlCyclicalMaintenance : UserControl
	{
		private delegate void updateCall(int PropertyCode);
		private delegate void clearCall();

		/// <summary>
		/// Fields read by Row and used as column titles by NewList, so their order is the column
		/// order; each must be a public field of CyclicalHeader.
		/// </summary>
		private static readonly string[] HeaderFields = { "AssetID", "Description1", "Description2", "Reference", "MaintenanceContractorID", "InstallationContractorID", "WarrantyExpiryDate", "CyclicalStartDate", "Comments" };
		/// <summary>
		/// Same role for the visits list; each name must be a public field of CyclicalData.
		/// </summary>
		private static readonly string[] VisitFields = { "ScheduledDate", "Cost", "IsCostOverridden", "IsCompleted", "CompletedDate", "ContractorID", "AttachedDocument", "AttachedPhotograph" };

		/// <summary>
		/// Set by LoadFormData and reused when reloading after a component edit and as the owner of
		/// a new visit.
		/// </summary>
		private int propertyCode;

		private SplitContainer splitContainerCyclical;
		private ListView listViewComponents;
		private ListView listViewVisits;
		private ContextMenuStrip contextMenuStripComponents;
		private ContextMenuStrip contextMenuStripVisits;
		private ToolStripMenuItem toolStripMenuItemEditComponent;
		private ToolStripMenuItem toolStripMenuItemNewVisit;
		private ToolStripMenuItem toolStripMenuItemEditVisit;
		private ToolStripMenuItem toolStripMenuItemDeleteVisit;

		public UserControlCyclicalMaintenance()
		{
			InitializeComponent();
		}

		private void UserControlCyclicalMaintenance_Load(object sender, EventArgs e)
		{
			// ParentForm is only available once the control is parented, so the subscription
			// happens on Load rather than in the constructor; the cast throws unless the host is a
			// PropertyAssets form.
			PropertyAssets form = (PropertyAssets)ParentForm;
			form.UpdateModules += updateControl;
			form.ClearModules += clearControl;
		}

		public void updateControl(int PropertyCode)
		{
			// The call is re-posted to the control's own thread and this invocation returns, so
			// the list work runs once on the UI thread.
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
			listViewComponents.Items.Clear();
			listViewVisits.Items.Clear();
		}

		private static string Show(object value)
		{
			// A boxed DateTime also matches DateTime? and prints as day/month/year; a null value
			// fails every test, and Convert.ToString turns it into an empty string.
			if (value is DateTime?) return ((DateTime?)value).HasValue ? ((DateTime?)value).Value.ToString("dd/MM/yyyy") : string.Empty;
			if (value is bool) return ConvertAdapter.BooleanToYesNo((bool)value);
			return Convert.ToString(value);
		}

		private static ListViewItem Row(object o, string[] fields)
		{
			// The first field becomes the item text and the rest become sub-items, so the cells
			// line up with the columns NewList built from the same array; a name that is not a
			// public field makes GetField return null and the call throw.
			ListViewItem item = new ListViewItem(Show(o.GetType().GetField(fields[0]).GetValue(o)));
			for (int i = 1; i < fields.Length; i++) item.SubItems.Add(Show(o.GetType().GetField(fields[i]).GetValue(o)));
			item.Tag = o;
			return item;
		}

		private void LoadFormData(int PropertyCode)
		{
			// Clearing first leaves both lists empty when the query fails, instead of showing the
			// previous property's rows.
			clearControl();
			propertyCode = PropertyCode;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				foreach (CyclicalHeader header in new CyclicalHeaderDao().SelectMultipleCyclicalHeader(PropertyCode, server))
					listViewComponents.Items.Add(Row(header, HeaderFields));
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Currently unable to load the Cyclical Maintenance.", ex);
			}
			finally
			{
				server.Dispose();
			}
		}

		private CyclicalHeader SelectedHeader
		{
			// MultiSelect is off, so at most one item is selected; null means no component is
			// highlighted.
			get { return listViewComponents.SelectedItems.Count == 0 ? null : (CyclicalHeader)listViewComponents.SelectedItems[0].Tag; }
		}

		private void LoadVisits()
		{
			listViewVisits.Items.Clear();
			if (SelectedHeader == null) return;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				foreach (CyclicalData visit in new CyclicalDataDao().SelectMultipleCyclicalData(SelectedHeader.MaintenanceHeaderCode, server))
					listViewVisits.Items.Add(Row(visit, VisitFields));
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Currently unable to load the visits.", ex);
			}
			finally
			{
				server.Dispose();
			}
		}

		private void listViewComponents_SelectedIndexChanged(object sender, EventArgs e)
		{
			LoadVisits();
		}

		private bool CanEdit
		{
			// Editing is allowed only when the current user's cyclical module flag is exactly 1.
			get { return SystemSettings.CurrentUser.ModulesCyclical == 1; }
		}

		private void contextMenuStripComponents_Opening(object sender, System.ComponentModel.CancelEventArgs e)
		{
			toolStripMenuItemEditComponent.Enabled = CanEdit && SelectedHeader != null;
		}

		private void contextMenuStripVisits_Opening(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// A new visit needs a highlighted component to own it, while edit and delete need a
			// highlighted visit.
			toolStripMenuItemNewVisit.Enabled = CanEdit && SelectedHeader != null;
			toolStripMenuItemEditVisit.Enabled = CanEdit && listViewVisits.SelectedItems.Count > 0;
			toolStripMenuItemDeleteVisit.Enabled = CanEdit && listViewVisits.SelectedItems.Count > 0;
		}

		/// <summary>
		/// Runs one write on a fresh connection, reports any exception through HandleException
		/// instead of rethrowing, and disposes the connection in every case. Callers reload their
		/// list afterwards whether or not the write succeeded.
		/// </summary>
		private void Save(Action<SQLServer> write)
		{
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				write(server);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Unable to save the Cyclical Maintenance.", ex);
			}
			finally
			{
				server.Dispose();
			}
		}

		private void toolStripMenuItemEditComponent_Click(object sender, EventArgs e)
		{
			CyclicalHeader header = SelectedHeader;
			// Double click also reaches this handler and skips the menu's Opening checks, so the
			// guard is repeated here.
			if (header == null || !CanEdit) return;
			FormTransferObject_Modify frm = new FormTransferObject_Modify();
			frm.LoadFormData("Cyclical Component", header, HeaderFields);
			if (frm.ShowDialog() != DialogResult.OK) return;
			Save(server => new CyclicalHeaderDao().UpdateCyclicalHeader(header, server));
			// Rebuilding the component rows also clears the visits list.
			LoadFormData(propertyCode);
		}

		private void EditVisit(CyclicalData visit, bool isNew)
		{
			FormTransferObject_Modify frm = new FormTransferObject_Modify();
			// isNew selects both the dialog title and whether Save inserts or updates the visit.
			frm.LoadFormData(isNew ? "New Visit" : "Edit Visit", visit, VisitFields);
			if (frm.ShowDialog() != DialogResult.OK) return;
			Save(server =>
			{
				if (isNew) new CyclicalDataDao().CreateCyclicalData(visit, server);
				else new CyclicalDataDao().UpdateCyclicalData(visit, server);
			});
			LoadVisits();
		}

		private void toolStripMenuItemNewVisit_Click(object sender, EventArgs e)
		{
			if (SelectedHeader == null) return;
			// A new visit belongs to the highlighted component and the current property, is
			// scheduled for today, and starts with empty attachment paths.
			EditVisit(new CyclicalData { MaintenanceHeaderCode = SelectedHeader.MaintenanceHeaderCode, PropertyCode = propertyCode, ScheduledDate = DateTime.Today,
				AttachedDocument = string.Empty, AttachedPhotograph = string.Empty }, true);
		}

		private void toolStripMenuItemEditVisit_Click(object sender, EventArgs e)
		{
			if (listViewVisits.SelectedItems.Count == 0 || !CanEdit) return;
			EditVisit((CyclicalData)listViewVisits.SelectedItems[0].Tag, false);
		}

		private void toolStripMenuItemDeleteVisit_Click(object sender, EventArgs e)
		{
			if (listViewVisits.SelectedItems.Count == 0) return;
			// Only an explicit No cancels; Yes goes on to delete.
			if (MessageBox.Show("Are you sure?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;
			CyclicalData visit = (CyclicalData)listViewVisits.SelectedItems[0].Tag;
			Save(server => new CyclicalDataDao().DeleteCyclicalData(visit.CyclicalDataCode, server));
			LoadVisits();
		}

		private ListView NewList(string[] columns, ContextMenuStrip menu)
		{
			ListView list = new ListView { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true, MultiSelect = false, HideSelection = false };
			foreach (string column in columns) list.Columns.Add(column, 110);
			list.ContextMenuStrip = menu;
			return list;
		}

		private void InitializeComponent()
		{
			this.contextMenuStripComponents = new ContextMenuStrip();
			this.contextMenuStripVisits = new ContextMenuStrip();
			this.toolStripMenuItemEditComponent = new ToolStripMenuItem("Edit Component");
			this.toolStripMenuItemNewVisit = new ToolStripMenuItem("New Visit");
			this.toolStripMenuItemEditVisit = new ToolStripMenuItem("Edit Visit");
			this.toolStripMenuItemDeleteVisit = new ToolStripMenuItem("Delete Visit");
			this.splitContainerCyclical = new SplitContainer();
			this.SuspendLayout();
			this.contextMenuStripComponents.Items.Add(this.toolStripMenuItemEditComponent);
			this.contextMenuStripComponents.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripComponents_Opening);
			this.contextMenuStripVisits.Items.AddRange(new ToolStripItem[] { this.toolStripMenuItemNewVisit, this.toolStripMenuItemEditVisit, this.toolStripMenuItemDeleteVisit });
			this.contextMenuStripVisits.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripVisits_Opening);
			this.toolStripMenuItemEditComponent.Click += new EventHandler(this.toolStripMenuItemEditComponent_Click);
			this.toolStripMenuItemNewVisit.Click += new EventHandler(this.toolStripMenuItemNewVisit_Click);
			this.toolStripMenuItemEditVisit.Click += new EventHandler(this.toolStripMenuItemEditVisit_Click);
			this.toolStripMenuItemDeleteVisit.Click += new EventHandler(this.toolStripMenuItemDeleteVisit_Click);
			this.listViewComponents = NewList(HeaderFields, this.contextMenuStripComponents);
			this.listViewComponents.SelectedIndexChanged += new EventHandler(this.listViewComponents_SelectedIndexChanged);
			this.listViewComponents.DoubleClick += new EventHandler(this.toolStripMenuItemEditComponent_Click);
			this.listViewVisits = NewList(VisitFields, this.contextMenuStripVisits);
			this.listViewVisits.DoubleClick += new EventHandler(this.toolStripMenuItemEditVisit_Click);
			this.splitContainerCyclical.Dock = DockStyle.Fill;
			this.splitContainerCyclical.Orientation = Orientation.Horizontal;
			this.splitContainerCyclical.Panel1.Controls.Add(this.listViewComponents);
			this.splitContainerCyclical.Panel2.Controls.Add(this.listViewVisits);
			this.Controls.Add(this.splitContainerCyclical);
			this.Size = new System.Drawing.Size(800, 600);
			this.Load += new EventHandler(this.UserControlCyclicalMaintenance_Load);
			this.ResumeLayout(false);
		}
	}
}
