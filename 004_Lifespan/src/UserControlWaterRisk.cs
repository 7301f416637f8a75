/*
 * Shows one property's water risk assessment as a summary label over three tabbed lists of its
 * events, measures and samples, and lets users add, edit and delete them from one shared context
 * menu. The parent form's UpdateModules and ClearModules events drive updateControl and
 * clearControl, which move onto the UI thread first. LoadFormData clears the control, reads the
 * assessment, then fills each list by reflection over a field-name array. Every edit or delete
 * goes through Save, which writes on its own SQLServer and then reloads everything for
 * propertyCode.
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
	/// The water risk assessment of the selected property ([Surveys - Water - Assessments]) with its
	/// events, measures and samples; each can be added, edited and deleted. Events, measures and
	/// samples need the assessment first.
	/// </summary>
	public class UserControlWaterRisk : UserControl
	{
		/// <summary>
		/// These delegates let updateControl and clearControl call themselves again through Invoke
		/// when an event arrives on another thread.
		/// </summary>
		private delegate void updateCall(int PropertyCode);
		private delegate void clearCall();

		/// <summary>
		/// Each array lists field names used three ways: Fill reads them with GetField, NewList
		/// makes them the column headers, and the edit form is given them. The first name becomes
		/// the item text and the rest become subitems, so the order must match the columns.
		/// GetField finds only fields; a name that is a property gives null, and GetValue on it
		/// then throws.
		/// </summary>
		private static readonly string[] AssessmentFields = { "AssessmentDate", "SurveyorName", "SummaryOfResults", "SummaryOfMeasures", "CertificateFilename", "PlanFilename" };
		private static readonly string[] EventFields = { "EventDate", "ReviewDate", "SurveyorName", "ConsultantName", "Comments" };
		private static readonly string[] MeasureFields = { "DescriptionGroup", "Description", "Location", "Action", "Priority", "Quantity", "Cost" };
		private static readonly string[] SampleFields = { "SampleDate", "Source", "Floor", "Location", "isColiformsDetected", "isEcoliDetected", "isLegionellaDetected" };

		/// <summary>
		/// This is kept so that Save can reload the same property after a write.
		/// </summary>
		private int propertyCode;
		/// <summary>
		/// Null means the property has no assessment. The context menu uses this to turn New into
		/// the assessment item's only enabled path.
		/// </summary>
		private WaterAssessment activeAssessment;

		private Label labelAssessment;
		private TabControl tabControlWater;
		private ListView listViewEvents;
		private ListView listViewMeasures;
		private ListView listViewSamples;
		private ContextMenuStrip contextMenuStripWater;
		private ToolStripMenuItem toolStripMenuItemEditAssessment;
		private ToolStripMenuItem toolStripMenuItemDeleteAssessment;
		private ToolStripMenuItem toolStripMenuItemNew;
		private ToolStripMenuItem toolStripMenuItemEdit;
		private ToolStripMenuItem toolStripMenuItemDelete;

		public UserControlWaterRisk()
		{
			InitializeComponent();
		}

		private void UserControlWaterRisk_Load(object sender, EventArgs e)
		{
			// The parent must be a PropertyAssets form, or this cast throws when the control
			// loads.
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
			activeAssessment = null;
			labelAssessment.Text = "No water risk assessment.";
			listViewEvents.Items.Clear();
			listViewMeasures.Items.Clear();
			listViewSamples.Items.Clear();
		}

		private static string Show(object value)
		{
			// A boxed DateTime with a value matches here as well, and prints as two-digit
			// day/month/year. A null value fails every test and falls to Convert.ToString, which
			// gives an empty string.
			if (value is DateTime?) return ((DateTime?)value).HasValue ? ((DateTime?)value).Value.ToString("dd/MM/yyyy") : string.Empty;
			if (value is bool) return ConvertAdapter.BooleanToYesNo((bool)value);
			return Convert.ToString(value);
		}

		/// <summary>
		/// Each row's Tag keeps the source object, so edit and delete can act on it without reading
		/// the database again. All four arrays are non-empty, so item is set before Tag is used.
		/// </summary>
		private static void Fill(ListView list, IEnumerable items, string[] fields)
		{
			foreach (object o in items)
			{
				ListViewItem item = null;
				foreach (string field in fields)
				{
					string text = Show(o.GetType().GetField(field).GetValue(o));
					if (item == null) item = new ListViewItem(text);
					else item.SubItems.Add(text);
				}
				item.Tag = o;
				list.Items.Add(item);
			}
		}

		private void LoadFormData(int PropertyCode)
		{
			// Clearing first means that a missing assessment or a failed read shows empty lists,
			// not the previous property's rows.
			clearControl();
			propertyCode = PropertyCode;
			SQLServer server = Utilities.CreateSqlServer();
			try
			{
				activeAssessment = new WaterAssessmentDao().SelectWaterAssessment(PropertyCode, server);
				// With no assessment, the label keeps the "No water risk assessment." text set by
				// clearControl. The finally block still disposes the server.
				if (activeAssessment == null) return;
				labelAssessment.Text = "Assessed " + Show(activeAssessment.AssessmentDate) + " by " + activeAssessment.SurveyorName
					+ Environment.NewLine + "Results: " + activeAssessment.SummaryOfResults + Environment.NewLine + "Measures: " + activeAssessment.SummaryOfMeasures;
				Fill(listViewEvents, new WaterAssessmentEventDao().SelectMultipleWaterAssessmentEvent(activeAssessment.WaterAssessmentCode, server), EventFields);
				Fill(listViewMeasures, new WaterMeasureDao().SelectMultipleWaterMeasure(activeAssessment.WaterAssessmentCode, server), MeasureFields);
				Fill(listViewSamples, new WaterSampleDao().SelectMultipleWaterSample(activeAssessment.WaterAssessmentCode, server), SampleFields);
			}
			catch (Exception ex)
			{
				Utilities.HandleException("Currently unable to load the Water Risk Assessment.", ex);
			}
			finally
			{
				server.Dispose();
			}
		}

		private ListView CurrentList
		{
			// This relies on each tab page holding its list as its first control, as
			// InitializeComponent builds them.
			get { return (ListView)tabControlWater.SelectedTab.Controls[0]; }
		}

		private void contextMenuStripWater_Opening(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// Only a ModulesWater value of 1 allows changes. Otherwise the menu still opens, but
			// every item is disabled.
			bool canEdit = SystemSettings.CurrentUser.ModulesWater == 1;
			toolStripMenuItemEditAssessment.Text = activeAssessment == null ? "New Assessment" : "Edit Assessment";
			toolStripMenuItemEditAssessment.Enabled = canEdit;
			toolStripMenuItemDeleteAssessment.Enabled = canEdit && activeAssessment != null;
			// A new event, measure or sample needs the assessment's code, so New stays off until
			// an assessment exists.
			toolStripMenuItemNew.Enabled = canEdit && activeAssessment != null;
			toolStripMenuItemEdit.Enabled = canEdit && CurrentList.SelectedItems.Count > 0;
			toolStripMenuItemDelete.Enabled = canEdit && CurrentList.SelectedItems.Count > 0;
		}

		private void toolStripMenuItemEditAssessment_Click(object sender, EventArgs e)
		{
			bool isNew = activeAssessment == null;
			// A new assessment starts dated today with empty strings. An existing one is handed to
			// the form as the same object that is held in activeAssessment.
			WaterAssessment assessment = isNew ? new WaterAssessment { PropertyCode = propertyCode, AssessmentDate = DateTime.Today, SurveyorName = string.Empty,
				SummaryOfResults = string.Empty, SummaryOfMeasures = string.Empty, CertificateFilename = string.Empty, PlanFilename = string.Empty } : activeAssessment;
			FormTransferObject_Modify frm = new FormTransferObject_Modify();
			frm.LoadFormData("Water Risk Assessment", assessment, AssessmentFields);
			if (frm.ShowDialog() != DialogResult.OK) return;
			Save(server =>
			{
				if (isNew) new WaterAssessmentDao().CreateWaterAssessment(assessment, server);
				else new WaterAssessmentDao().UpdateWaterAssessment(assessment, server);
			});
		}

		private void toolStripMenuItemDeleteAssessment_Click(object sender, EventArgs e)
		{
			if (activeAssessment == null) return;
			if (MessageBox.Show("Delete the assessment with its events, measures and samples?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;
			int code = activeAssessment.WaterAssessmentCode;
			Save(server =>
			{
				// Children are deleted first, taken from the rows in the lists as last loaded, and
				// the assessment itself is deleted last.
				foreach (ListViewItem item in listViewEvents.Items) new WaterAssessmentEventDao().DeleteWaterAssessmentEvent(((WaterAssessmentEvent)item.Tag).WaterAssessmentEventCode, server);
				foreach (ListViewItem item in listViewMeasures.Items) new WaterMeasureDao().DeleteWaterMeasure(((WaterMeasure)item.Tag).WaterMeasureCode, server);
				foreach (ListViewItem item in listViewSamples.Items) new WaterSampleDao().DeleteWaterSample(((WaterSample)item.Tag).WaterSampleCode, server);
				new WaterAssessmentDao().DeleteWaterAssessment(code, server);
			});
		}

		private void toolStripMenuItemNew_Click(object sender, EventArgs e)
		{
			// This assumes activeAssessment is set, which the menu guarantees by keeping New
			// disabled otherwise.
			int code = activeAssessment.WaterAssessmentCode;
			if (CurrentList == listViewEvents) Modify(new WaterAssessmentEvent { WaterAssessmentCode = code, EventDate = DateTime.Today, SurveyorName = string.Empty, ConsultantName = string.Empty, Comments = string.Empty }, true);
			else if (CurrentList == listViewMeasures) Modify(new WaterMeasure { WaterAssessmentCode = code, DescriptionGroup = string.Empty, Description = string.Empty, Location = string.Empty, Action = string.Empty, Priority = string.Empty }, true);
			else Modify(new WaterSample { WaterAssessmentCode = code, SampleDate = DateTime.Today, Source = string.Empty, Floor = string.Empty, Location = string.Empty }, true);
		}

		private void toolStripMenuItemEdit_Click(object sender, EventArgs e)
		{
			// A double-click reaches this handler without passing through the Opening checks, so
			// selection and permission are tested again here.
			if (CurrentList.SelectedItems.Count == 0 || SystemSettings.CurrentUser.ModulesWater != 1) return;
			Modify(CurrentList.SelectedItems[0].Tag, false);
		}

		private void Modify(object item, bool isNew)
		{
			FormTransferObject_Modify frm = new FormTransferObject_Modify();
			// The tab's text becomes the form title, and the object's type picks which field list
			// the form edits.
			frm.LoadFormData(tabControlWater.SelectedTab.Text, item, item is WaterAssessmentEvent ? EventFields : item is WaterMeasure ? MeasureFields : SampleFields);
			if (frm.ShowDialog() != DialogResult.OK) return;
			Save(server =>
			{
				if (item is WaterAssessmentEvent)
				{
					if (isNew) new WaterAssessmentEventDao().CreateWaterAssessmentEvent((WaterAssessmentEvent)item, server);
					else new WaterAssessmentEventDao().UpdateWaterAssessmentEvent((WaterAssessmentEvent)item, server);
				}
				else if (item is WaterMeasure)
				{
					if (isNew) new WaterMeasureDao().CreateWaterMeasure((WaterMeasure)item, server);
					else new WaterMeasureDao().UpdateWaterMeasure((WaterMeasure)item, server);
				}
				else
				{
					if (isNew) new WaterSampleDao().CreateWaterSample((WaterSample)item, server);
					else new WaterSampleDao().UpdateWaterSample((WaterSample)item, server);
				}
			});
		}

		private void toolStripMenuItemDelete_Click(object sender, EventArgs e)
		{
			if (CurrentList.SelectedItems.Count == 0) return;
			if (MessageBox.Show("Are you sure?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;
			object item = CurrentList.SelectedItems[0].Tag;
			Save(server =>
			{
				if (item is WaterAssessmentEvent) new WaterAssessmentEventDao().DeleteWaterAssessmentEvent(((WaterAssessmentEvent)item).WaterAssessmentEventCode, server);
				else if (item is WaterMeasure) new WaterMeasureDao().DeleteWaterMeasure(((WaterMeasure)item).WaterMeasureCode, server);
				else new WaterSampleDao().DeleteWaterSample(((WaterSample)item).WaterSampleCode, server);
			});
		}

		/// <summary>
		/// Any failure is shown through HandleException instead of being thrown. The reload after
		/// the finally block runs even when the write failed, so the lists show what the database
		/// holds.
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
				Utilities.HandleException("Unable to save the Water Risk Assessment.", ex);
			}
			finally
			{
				server.Dispose();
			}
			LoadFormData(propertyCode);
		}

		private ListView NewList(string[] columns)
		{
			// MultiSelect is off, so SelectedItems[0] is the whole selection used by edit and
			// delete.
			ListView list = new ListView { Dock = DockStyle.Fill, View = View.Details, FullRowSelect = true, MultiSelect = false };
			foreach (string column in columns) list.Columns.Add(column, 110);
			list.ContextMenuStrip = this.contextMenuStripWater;
			list.DoubleClick += new EventHandler(this.toolStripMenuItemEdit_Click);
			return list;
		}

		/// <summary>
		/// The tab pages are built in the order Events, Measures, Samples. The label is added after
		/// the tab control, so it docks at the top first and the tab control fills the rest.
		/// </summary>
		private void InitializeComponent()
		{
			this.contextMenuStripWater = new ContextMenuStrip();
			this.toolStripMenuItemEditAssessment = new ToolStripMenuItem("Edit Assessment");
			this.toolStripMenuItemDeleteAssessment = new ToolStripMenuItem("Delete Assessment");
			this.toolStripMenuItemNew = new ToolStripMenuItem("New");
			this.toolStripMenuItemEdit = new ToolStripMenuItem("Edit");
			this.toolStripMenuItemDelete = new ToolStripMenuItem("Delete");
			this.labelAssessment = new Label();
			this.tabControlWater = new TabControl();
			this.SuspendLayout();
			this.contextMenuStripWater.Items.AddRange(new ToolStripItem[] { this.toolStripMenuItemEditAssessment, this.toolStripMenuItemDeleteAssessment,
				new ToolStripSeparator(), this.toolStripMenuItemNew, this.toolStripMenuItemEdit, this.toolStripMenuItemDelete });
			this.contextMenuStripWater.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripWater_Opening);
			this.toolStripMenuItemEditAssessment.Click += new EventHandler(this.toolStripMenuItemEditAssessment_Click);
			this.toolStripMenuItemDeleteAssessment.Click += new EventHandler(this.toolStripMenuItemDeleteAssessment_Click);
			this.toolStripMenuItemNew.Click += new EventHandler(this.toolStripMenuItemNew_Click);
			this.toolStripMenuItemEdit.Click += new EventHandler(this.toolStripMenuItemEdit_Click);
			this.toolStripMenuItemDelete.Click += new EventHandler(this.toolStripMenuItemDelete_Click);
			this.listViewEvents = NewList(EventFields);
			this.listViewMeasures = NewList(MeasureFields);
			this.listViewSamples = NewList(SampleFields);
			this.tabControlWater.Dock = DockStyle.Fill;
			foreach (Control list in new Control[] { this.listViewEvents, this.listViewMeasures, this.listViewSamples })
			{
				TabPage page = new TabPage(list == this.listViewEvents ? "Events" : list == this.listViewMeasures ? "Measures" : "Samples");
				page.Controls.Add(list);
				this.tabControlWater.TabPages.Add(page);
			}
			this.labelAssessment.Dock = DockStyle.Top;
			this.labelAssessment.Height = 60;
			this.labelAssessment.ContextMenuStrip = this.contextMenuStripWater;
			this.Controls.Add(this.tabControlWater);
			this.Controls.Add(this.labelAssessment);
			this.Size = new System.Drawing.Size(800, 600);
			this.Load += new EventHandler(this.UserControlWaterRisk_Load);
			this.ResumeLayout(false);
		}
	}
}
