using System;
using System.Collections;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// The fire module of the selected property: its fire risk assessments (list, new, edit,
    /// delete, copy, reports), its fire summary and the summary's events and attachments.
    /// </summary>
    public partial class UserControlFireAssesment2 : UserControl
    {
        private delegate void updateCall(int PropertyCode);
        private delegate void clearCall();

        private FireSummary activeSummary;
        private FireAssessment activeAssessment;
        private int propertyCode;
        private Thread t;

        private System.ComponentModel.IContainer components = null;
        private SplitContainer splitContainerMain;
        private ListView listViewFireAssesments;
        private TabControl tabControlSummary;
        private TabPage tabPageSummary;
        private TabPage tabPageEvents;
        private TabPage tabPageAttachments;
        private TextBox textBoxSummary;
        private ListView listViewEvents;
        private DataGridView dataGridViewAttachments;
        private ContextMenuStrip contextMenuStripAssessments;
        private ContextMenuStrip contextMenuStripSummary;
        private ContextMenuStrip contextMenuStripEvents;
        private ContextMenuStrip contextMenuStripAttachments;
        private ToolStripMenuItem toolStripMenuItemNewAssessment;
        private ToolStripMenuItem toolStripMenuItemEditAssessment;
        private ToolStripMenuItem toolStripMenuItemDeleteAssessment;
        private ToolStripMenuItem MenuItemCopy;
        private ToolStripMenuItem fireAssessmentToolStripMenuItem;
        private ToolStripMenuItem actionPlanToolStripMenuItem;
        private ToolStripMenuItem helpToolStripMenuItem;
        private ToolStripMenuItem toolStripMenuItemEditFireSummary;
        private ToolStripMenuItem toolStripMenuItemNewEvent;
        private ToolStripMenuItem toolStripMenuItemEditEvent;
        private ToolStripMenuItem toolStripMenuItemDeleteEvent;
        private ToolStripMenuItem toolStripMenuItemFilterByEvent;
        private ToolStripMenuItem toolStripMenuItemNewAttachment;
        private ToolStripMenuItem toolStripMenuItemEditAttachment;
        private ToolStripMenuItem toolStripMenuItemDeleteAttachment;
        private ToolStripMenuItem toolStripMenuItemViewAttachment;

        public UserControlFireAssesment2()
        {
            InitializeComponent();
        }

        private void UserControlFireAssesment2_Load(object sender, EventArgs e)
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
            Clear();
        }

        private void Clear()
        {
            activeSummary = null;
            activeAssessment = null;
            listViewFireAssesments.Items.Clear();
            listViewEvents.Items.Clear();
            dataGridViewAttachments.Rows.Clear();
            textBoxSummary.Text = string.Empty;
        }

        /// <summary>
        /// Lists the assessments of the property and shows its summary, events and attachments.
        /// Editing is allowed to users with full rights to the fire module.
        /// </summary>
        private void LoadFormData(int PropertyCode)
        {
            Clear();
            propertyCode = PropertyCode;
            bool canEdit = SystemSettings.CurrentUser.ModulesFire == 1;
            toolStripMenuItemNewAssessment.Enabled = canEdit;
            toolStripMenuItemEditFireSummary.Enabled = canEdit;

            SQLServer server = Utilities.CreateSqlServer();
            try
            {
                foreach (FireAssessment assessment in new FireDAO().SelectMultipleFireAssessment(PropertyCode, server))
                {
                    ListViewItem item = new ListViewItem(assessment.AssessmentType);
                    item.SubItems.Add(assessment.FloorNumber);
                    item.SubItems.Add(assessment.RoomLocation);
                    item.SubItems.Add(assessment.AssessmentDate.HasValue ? assessment.AssessmentDate.Value.ToString("dd/MM/yyyy") : string.Empty);
                    item.SubItems.Add(assessment.SurveyorName);
                    item.SubItems.Add(assessment.ConsultantName);
                    item.Tag = assessment.FireAssessmentCode;
                    listViewFireAssesments.Items.Add(item);
                }
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Currently unable to load the Fire Assessments.", ex);
            }
            finally
            {
                server.Dispose();
            }
            populateSummary();
        }

        /// <summary>
        /// Reads the property's summary again and shows it with its events and attachments.
        /// </summary>
        private void populateSummary()
        {
            SQLServer server = Utilities.CreateSqlServer();
            try
            {
                activeSummary = new FireDAO().SelectFireSummary(propertyCode, server);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Currently unable to load the Fire Summary.", ex);
            }
            finally
            {
                server.Dispose();
            }

            System.Text.StringBuilder text = new System.Text.StringBuilder();
            if (activeSummary != null)
            {
                foreach (FieldInfo field in typeof(FireSummary).GetFields())
                {
                    if (field.Name == "FireSummaryCode" || field.Name == "PropertyCode") continue;
                    object value = field.GetValue(activeSummary);
                    if (value is bool) value = ConvertAdapter.BooleanToYesNo((bool)value);
                    if (value is DateTime) value = ((DateTime)value).ToString("dd/MM/yyyy");
                    text.Append(field.Name).Append(": ").Append(value).Append(Environment.NewLine);
                }
            }
            textBoxSummary.Text = text.ToString();
            LoadEventList();
            LoadAttachmentList();
        }

        private void updateAttachmentControl()
        {
            LoadAttachmentList();
        }

        private void listViewFireAssesments_SelectedIndexChanged(object sender, EventArgs e)
        {
            activeAssessment = null;
            if (listViewFireAssesments.SelectedItems.Count == 0) return;
            SQLServer server = Utilities.CreateSqlServer();
            try
            {
                activeAssessment = new FireDAO().SelectFireAssessment(ConvertAdapter.ToInt32(listViewFireAssesments.SelectedItems[0].Tag), server);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to load the selected Fire Assessment.", ex);
            }
            finally
            {
                server.Dispose();
            }
        }

        private void contextMenuStripAssessments_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            bool canEdit = toolStripMenuItemEditFireSummary.Enabled;
            bool selected = listViewFireAssesments.SelectedItems.Count > 0;
            toolStripMenuItemEditAssessment.Enabled = selected && canEdit;
            toolStripMenuItemDeleteAssessment.Enabled = selected && canEdit;
            MenuItemCopy.Enabled = selected && canEdit;

            // One entry per assessment type under New.
            toolStripMenuItemNewAssessment.DropDownItems.Clear();
            SQLServer server = Utilities.CreateSqlServer();
            try
            {
                foreach (FireType type in new FireDAO().SelectMultipleFireType(server))
                {
                    ToolStripMenuItem item = new ToolStripMenuItem(type.Type);
                    item.Tag = type.AssessmentTypeCode;
                    item.Click += new EventHandler(newAssessmentType_Click);
                    toolStripMenuItemNewAssessment.DropDownItems.Add(item);
                }
            }
            finally
            {
                server.Dispose();
            }
        }

        private void newAssessmentType_Click(object sender, EventArgs e)
        {
            FormFireAssessment_Modify frm = new FormFireAssessment_Modify(ConvertAdapter.ToInt32(((ToolStripItem)sender).Tag), propertyCode);
            frm.LoadFormData();
            frm.UpdateParentControl += new FormFireAssessment_Modify.UpdateHandler(reloadControl);
            frm.ShowDialog();
        }

        private void toolStripMenuItemEditAssessment_Click(object sender, EventArgs e)
        {
            if (activeAssessment == null) return;
            FormFireAssessment_Modify frm = new FormFireAssessment_Modify(activeAssessment.AssessmentTypeCode, propertyCode);
            frm.LoadFormData(activeAssessment.FireAssessmentCode);
            frm.UpdateParentControl += new FormFireAssessment_Modify.UpdateHandler(reloadControl);
            frm.ShowDialog();
        }

        private void listViewFireAssesments_DoubleClick(object sender, EventArgs e)
        {
            if (toolStripMenuItemEditFireSummary.Enabled) toolStripMenuItemEditAssessment_Click(sender, e);
        }

        private void toolStripMenuItemDeleteAssessment_Click(object sender, EventArgs e)
        {
            if (activeAssessment == null) return;
            if (MessageBox.Show("Are you sure?", "Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No) return;
            SQLServer server = Utilities.CreateSqlServer();
            try
            {
                new FireDAO().DeleteFireAssessment(activeAssessment.FireAssessmentCode, server);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to delete the Fire Assessment.", ex);
            }
            finally
            {
                server.Dispose();
            }
            reloadControl();
        }

        private void reloadControl()
        {
            LoadFormData(propertyCode);
        }

        private void toolStripMenuItemEditFireSummary_Click(object sender, EventArgs e)
        {
            FormFireAssessment_UpdateSummary2 frm = new FormFireAssessment_UpdateSummary2();
            frm.LoadFormData(propertyCode);
            frm.UpdateParentControl += new FormFireAssessment_UpdateSummary2.UpdateHandler(populateSummary);
            frm.ShowDialog();
        }

        /// <summary>
        /// Formats the fire report's merge fields: true/false values as Yes/No, dates as
        /// dd/MM/yyyy and costs in pounds.
        /// </summary>
        private class HandleMergeField : Aspose.Words.Reporting.IFieldMergingCallback
        {
            private System.Globalization.CultureInfo culture = new System.Globalization.CultureInfo("en-GB");

            public void FieldMerging(Aspose.Words.Reporting.FieldMergingArgs e)
            {
                if (e.FieldValue is bool)
                    e.Text = ConvertAdapter.BooleanToYesNo((bool)e.FieldValue);
                else if (e.FieldValue is DateTime)
                    e.Text = ((DateTime)e.FieldValue).ToString("dd/MM/yyyy");
                else if (e.FieldName.Contains("Cost") && e.FieldValue != null && !(e.FieldValue is DBNull))
                    e.Text = Convert.ToDouble(e.FieldValue).ToString("C", culture);
            }

            public void ImageFieldMerging(Aspose.Words.Reporting.ImageFieldMergingArgs args)
            {
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private ToolStripMenuItem MenuItem(string text, EventHandler click)
        {
            ToolStripMenuItem item = new ToolStripMenuItem(text);
            if (click != null) item.Click += click;
            return item;
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.splitContainerMain = new SplitContainer();
            this.listViewFireAssesments = new ListView();
            this.tabControlSummary = new TabControl();
            this.tabPageSummary = new TabPage("Fire Summary");
            this.tabPageEvents = new TabPage("Events");
            this.tabPageAttachments = new TabPage("Attachments");
            this.textBoxSummary = new TextBox();
            this.listViewEvents = new ListView();
            this.dataGridViewAttachments = new DataGridView();
            this.contextMenuStripAssessments = new ContextMenuStrip(this.components);
            this.contextMenuStripSummary = new ContextMenuStrip(this.components);
            this.contextMenuStripEvents = new ContextMenuStrip(this.components);
            this.contextMenuStripAttachments = new ContextMenuStrip(this.components);
            this.toolStripMenuItemNewAssessment = MenuItem("New", null);
            this.toolStripMenuItemEditAssessment = MenuItem("Edit", this.toolStripMenuItemEditAssessment_Click);
            this.toolStripMenuItemDeleteAssessment = MenuItem("Delete", this.toolStripMenuItemDeleteAssessment_Click);
            this.MenuItemCopy = MenuItem("Copy to Properties...", this.MenuItemCopy_Click);
            this.fireAssessmentToolStripMenuItem = MenuItem("Fire Assessment Report...", this.fireAssessmentToolStripMenuItem_Click);
            this.actionPlanToolStripMenuItem = MenuItem("Action Plan...", this.actionPlanToolStripMenuItem_Click);
            this.helpToolStripMenuItem = MenuItem("Help", this.helpToolStripMenuItem_Click);
            this.toolStripMenuItemEditFireSummary = MenuItem("Edit Fire Summary", this.toolStripMenuItemEditFireSummary_Click);
            this.toolStripMenuItemNewEvent = MenuItem("New", this.toolStripMenuItemNewEvent_Click);
            this.toolStripMenuItemEditEvent = MenuItem("Edit", this.toolStripMenuItemEditEvent_Click);
            this.toolStripMenuItemDeleteEvent = MenuItem("Delete", this.toolStripMenuItemDeleteEvent_Click);
            this.toolStripMenuItemFilterByEvent = MenuItem("Filter by Event", null);
            this.toolStripMenuItemNewAttachment = MenuItem("New", this.newAttachmentToolStripMenuItem_Click);
            this.toolStripMenuItemEditAttachment = MenuItem("Edit", this.editAttachmentToolStripMenuItem_Click);
            this.toolStripMenuItemDeleteAttachment = MenuItem("Delete", this.deleteAttachmentToolStripMenuItem_Click);
            this.toolStripMenuItemViewAttachment = MenuItem("View", this.viewAttachmentToolStripMenuItem_Click);
            this.SuspendLayout();

            this.contextMenuStripAssessments.Items.AddRange(new ToolStripItem[] { this.toolStripMenuItemNewAssessment, this.toolStripMenuItemEditAssessment,
                this.toolStripMenuItemDeleteAssessment, this.MenuItemCopy, new ToolStripSeparator(), this.fireAssessmentToolStripMenuItem,
                this.actionPlanToolStripMenuItem, new ToolStripSeparator(), this.helpToolStripMenuItem });
            this.contextMenuStripAssessments.Opening += new System.ComponentModel.CancelEventHandler(this.contextMenuStripAssessments_Opening);
            this.contextMenuStripSummary.Items.Add(this.toolStripMenuItemEditFireSummary);
            this.contextMenuStripEvents.Items.AddRange(new ToolStripItem[] { this.toolStripMenuItemNewEvent, this.toolStripMenuItemEditEvent,
                this.toolStripMenuItemDeleteEvent, this.toolStripMenuItemFilterByEvent });
            this.contextMenuStripEvents.Opened += new EventHandler(this.contextMenuStripEvents_Opened);
            this.contextMenuStripAttachments.Items.AddRange(new ToolStripItem[] { this.toolStripMenuItemNewAttachment, this.toolStripMenuItemEditAttachment,
                this.toolStripMenuItemDeleteAttachment, this.toolStripMenuItemViewAttachment });
            this.contextMenuStripAttachments.Opened += new EventHandler(this.contextMenuStripAttachments_Opened);

            this.listViewFireAssesments.Dock = DockStyle.Fill;
            this.listViewFireAssesments.View = View.Details;
            this.listViewFireAssesments.FullRowSelect = true;
            this.listViewFireAssesments.HideSelection = false;
            this.listViewFireAssesments.MultiSelect = false;
            foreach (string column in new string[] { "Type", "Floor", "Room / Location", "Assessment Date", "Surveyor", "Consultant" })
                this.listViewFireAssesments.Columns.Add(column, 120);
            this.listViewFireAssesments.ContextMenuStrip = this.contextMenuStripAssessments;
            this.listViewFireAssesments.SelectedIndexChanged += new EventHandler(this.listViewFireAssesments_SelectedIndexChanged);
            this.listViewFireAssesments.DoubleClick += new EventHandler(this.listViewFireAssesments_DoubleClick);

            this.textBoxSummary.Dock = DockStyle.Fill;
            this.textBoxSummary.Multiline = true;
            this.textBoxSummary.ReadOnly = true;
            this.textBoxSummary.ScrollBars = ScrollBars.Vertical;
            this.textBoxSummary.ContextMenuStrip = this.contextMenuStripSummary;
            // Mono's text boxes keep their own edit menu ahead of a ContextMenuStrip; clearing it lets the summary menu show.
            this.textBoxSummary.ContextMenu = null;
            this.tabPageSummary.Controls.Add(this.textBoxSummary);

            this.listViewEvents.Dock = DockStyle.Fill;
            this.listViewEvents.View = View.Details;
            this.listViewEvents.FullRowSelect = true;
            this.listViewEvents.MultiSelect = false;
            foreach (string column in new string[] { "Event Date", "Surveyor", "Consultant", "Review Date", "Comments" })
                this.listViewEvents.Columns.Add(column, 120);
            this.listViewEvents.ContextMenuStrip = this.contextMenuStripEvents;
            this.tabPageEvents.Controls.Add(this.listViewEvents);

            this.dataGridViewAttachments.Dock = DockStyle.Fill;
            this.dataGridViewAttachments.AllowUserToAddRows = false;
            this.dataGridViewAttachments.ReadOnly = true;
            this.dataGridViewAttachments.RowHeadersVisible = false;
            this.dataGridViewAttachments.MultiSelect = false;
            this.dataGridViewAttachments.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.dataGridViewAttachments.RowTemplate.Height = 100;
            this.dataGridViewAttachments.Columns.Add(new DataGridViewImageColumn { HeaderText = "Attachment", Width = 260 });
            this.dataGridViewAttachments.Columns.Add(new DataGridViewTextBoxColumn { HeaderText = "Description", AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill });
            this.dataGridViewAttachments.ContextMenuStrip = this.contextMenuStripAttachments;
            this.tabPageAttachments.Controls.Add(this.dataGridViewAttachments);

            this.tabControlSummary.Dock = DockStyle.Fill;
            this.tabControlSummary.TabPages.AddRange(new TabPage[] { this.tabPageSummary, this.tabPageEvents, this.tabPageAttachments });

            this.splitContainerMain.Dock = DockStyle.Fill;
            this.splitContainerMain.Orientation = Orientation.Horizontal;
            this.splitContainerMain.Panel1.Controls.Add(this.listViewFireAssesments);
            this.splitContainerMain.Panel2.Controls.Add(this.tabControlSummary);

            this.Controls.Add(this.splitContainerMain);
            this.Size = new System.Drawing.Size(800, 600);
            this.Load += new EventHandler(this.UserControlFireAssesment2_Load);
            this.ResumeLayout(false);
        }
    }
}
