/*
 * The custom report window keeps one current report and its saved design. A run starts on a
 * background thread, and the report's progress, finished and cancelled events are marshalled back
 * to the UI thread. There the finished handler builds the virtual grid's columns and hands it the
 * result table, and the cancelled handler unhooks the events and re-enables the menu. The wizard
 * and the manager replace the current report and design and then start a run. Export runs on its
 * own thread with the progress and cancelled handlers.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;
using Lifespan.Business_Objects;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
    /// <summary>
    /// The custom report window: set a report up with the wizard or open a saved one, run it
    /// (row 0 of the grid holds the totals), save it, export the table, apply a standard
    /// template, or send its filters to the main property list.
    /// </summary>
    public class CustomReports : Form
    {
        /// <summary>
        /// Raised after the report's filters have been written into Utilities.PropertyFilter, so
        /// the owner can reload its list.
        /// </summary>
        public delegate void ReloadSearchResults();
        public event ReloadSearchResults SearchNow;

        /// <summary>
        /// Null until LoadFormData, the wizard or the manager supplies a report. Save, Export,
        /// Refresh and Send all return early while it is null.
        /// </summary>
        private AbstractReport CurrentReport;
        /// <summary>
        /// Starts as an unsaved design with code 0, which opens the wizard in Create mode and makes
        /// Save insert a new row.
        /// </summary>
        private CustomReportDesign CurrentDesign = new CustomReportDesign();
        /// <summary>
        /// Rows the virtual grid reads in CellValueNeeded. Null until a run first finishes.
        /// </summary>
        private DataTable GridViewTable;
        /// <summary>
        /// Kept so that RunReport can refuse to start while a run is still alive.
        /// </summary>
        private Thread ReportThread;

        private MenuStrip menuStrip;
        private ToolStripMenuItem fileMenu;
        private ToolStripMenuItem reportMenu;
        private ToolStripMenuItem templatesMenu;
        private DataGridView ReportGridView;
        private StatusStrip statusStrip;
        private ToolStripStatusLabel statusLabel;
        private ToolStripProgressBar progressBar;

        public CustomReports()
        {
            InitializeComponent();
        }

        /// <summary>Shows a report opened elsewhere; it runs once the window is shown.</summary>
        public void LoadFormData(AbstractReport Report, CustomReportDesign Design)
        {
            CurrentReport = Report;
            CurrentDesign = Design;
        }

        private void CustomReports_Shown(object sender, EventArgs e)
        {
            if (CurrentReport == null)
                ReportWizard_Click(sender, e);
            else
                RunReport();
        }

        #region Running

        private void RunReport()
        {
            // A second run while the thread is still alive is ignored, not queued.
            if (CurrentReport == null || (ReportThread != null && ReportThread.IsAlive))
                return;
            Text = "Custom Report - " + CurrentReport.ReportName;
            ToggleForm(false);
            // Old rows and columns are cleared now, and the finished handler builds the new
            // columns.
            ReportGridView.RowCount = 0;
            ReportGridView.Columns.Clear();
            // Handlers are hooked for each run and unhooked in Report_Cancelled, so a rerun does
            // not call them twice.
            CurrentReport.ResetProgressEvent += Report_ResetProgress;
            CurrentReport.UpdateProgressEvent += Report_UpdateProgress;
            CurrentReport.ReportFinishedEvent += Report_Finished;
            CurrentReport.CancelledEvent += Report_Cancelled;
            ReportThread = new Thread(new ThreadStart(CurrentReport.RunReportQuery));
            ReportThread.Name = "RunReportQuery";
            ReportThread.IsBackground = true;
            ReportThread.Start();
        }

        private void Report_ResetProgress(int maximum, int step)
        {
            // Events arrive on the worker thread. BeginInvoke reposts the call to the UI thread
            // without waiting, and there InvokeRequired is false and the body runs.
            if (InvokeRequired) { BeginInvoke(new AbstractReport.ResetProgressEventDelegate(Report_ResetProgress), maximum, step); return; }
            // A maximum of 0 or below becomes 1, so the bar always gets a valid range.
            progressBar.Maximum = Math.Max(maximum, 1);
            progressBar.Step = step;
            progressBar.Value = 0;
        }

        private void Report_UpdateProgress(string ProgressText, bool PerformAStep)
        {
            if (InvokeRequired) { BeginInvoke(new AbstractReport.UpdateProgressEventDelegate(Report_UpdateProgress), ProgressText, PerformAStep); return; }
            statusLabel.Text = ProgressText;
            if (PerformAStep && progressBar.Value < progressBar.Maximum)
                progressBar.PerformStep();
        }

        private void Report_Finished()
        {
            if (InvokeRequired) { BeginInvoke(new AbstractReport.ReportFinishedEventDelegate(Report_Finished)); return; }
            CurrentReport.GetDataGridColumns(ReportGridView);
            CurrentReport.HideUnwantedRows();
            // GridViewTable is set before RowCount, so the CellValueNeeded calls that follow read
            // the new table. It is read only after HideUnwantedRows has run.
            GridViewTable = CurrentReport.ReportTable;
            // In virtual mode RowCount only sizes the grid. Cell values are fetched on demand
            // through CellValueNeeded.
            ReportGridView.RowCount = GridViewTable.Rows.Count;
            if (ReportGridView.RowCount > 0)
            {
                // Row 0 is the totals row: it is drawn red on the Info colour and frozen so it
                // stays in view while scrolling.
                ReportGridView.Rows[0].DefaultCellStyle.ForeColor = Color.Red;
                ReportGridView.Rows[0].DefaultCellStyle.BackColor = Color.FromKnownColor(KnownColor.Info);
                ReportGridView.Rows[0].Frozen = true;
            }
            CurrentReport.WarnOfPropertiesLeftOut(Text);
        }

        /// <summary>Raised on every ending of a run, finished or not.</summary>
        private void Report_Cancelled()
        {
            if (InvokeRequired) { BeginInvoke(new AbstractReport.CancelledEventDelegate(Report_Cancelled)); return; }
            CurrentReport.ResetProgressEvent -= Report_ResetProgress;
            CurrentReport.UpdateProgressEvent -= Report_UpdateProgress;
            CurrentReport.ReportFinishedEvent -= Report_Finished;
            CurrentReport.CancelledEvent -= Report_Cancelled;
            // Row 0 holds the totals, so 11 table rows show as "10 rows", an empty table as "0
            // rows", and no table yet as "No results".
            statusLabel.Text = GridViewTable == null ? "No results" : Math.Max(GridViewTable.Rows.Count - 1, 0) + " rows";
            progressBar.Value = 0;
            ToggleForm(true);
        }

        private void ReportGridView_CellValueNeeded(object sender, DataGridViewCellValueEventArgs e)
        {
            if (GridViewTable == null || e.RowIndex >= GridViewTable.Rows.Count)
                return;
            string column = ReportGridView.Columns[e.ColumnIndex].Name;
            // Grid columns are matched to table columns by name, and a grid column with no match
            // stays blank.
            if (GridViewTable.Columns.Contains(column))
                e.Value = GridViewTable.Rows[e.RowIndex][column];
        }

        private void ToggleForm(bool enabled)
        {
            menuStrip.Enabled = enabled;
            // Only the menu is disabled, so the grid can still be scrolled during a run.
            Cursor = enabled ? Cursors.Default : Cursors.WaitCursor;
        }

        #endregion

        #region Menus

        private void ReportWizard_Click(object sender, EventArgs e)
        {
            CustomReports_Wizard wizard = new CustomReports_Wizard();
            wizard.CurrentDesign = CurrentDesign;
            // Create mode is used when the design has no code yet. The current report, possibly
            // null, is passed as the starting point.
            wizard.LoadFormData(CurrentDesign.CustomReportCode, CurrentDesign.CustomReportCode == 0 ? Utilities.EditMode.Create : Utilities.EditMode.Update, CurrentReport);
            if (wizard.ShowDialog(this) == DialogResult.Cancel)
                return;
            CurrentDesign = wizard.CurrentDesign;
            CurrentReport = wizard.CurrentReport;
            RunReport();
        }

        private void ReportManager_Click(object sender, EventArgs e)
        {
            CustomReports_Manage manage = new CustomReports_Manage();
            if (manage.ShowDialog(this) == DialogResult.Cancel)
                return;
            try
            {
                CustomReportDesign design = new CustomReportDesignDao().SelectCustomReport(manage.CustomReportCode);
                // The report type is read from the saved XML, and a report of that type
                // deserialises the XML. An error leaves the current report and design unchanged,
                // because both are assigned only after this succeeds.
                AbstractReport report = CustomReportFactory.CreateCustomReport(CustomReportFactory.ParseReportType(CustomReportFactory.GetReportTypeFromXML(design.ReportDesignXml)));
                CurrentReport = report.DeserialiseCustomReport(design.ReportDesignXml);
                CurrentDesign = design;
                RunReport();
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to retrieve report design from database.", ex);
            }
        }

        private void Save_Click(object sender, EventArgs e)
        {
            if (CurrentReport == null)
                return;
            // The revision date is stamped first, so the fields copied below and the serialised
            // XML both carry it.
            CurrentReport.DateLastRevised = DateTime.Now;
            CurrentDesign.ReportName = CurrentReport.ReportName;
            CurrentDesign.ReportType = CurrentReport.ReportType;
            CurrentDesign.PreparedBy = CurrentReport.PreparedBy;
            CurrentDesign.PreparedFor = CurrentReport.PreparedFor;
            CurrentDesign.Purpose = CurrentReport.Purpose;
            CurrentDesign.DateCreated = CurrentReport.DateCreated;
            CurrentDesign.DateLastRevised = CurrentReport.DateLastRevised;
            CurrentDesign.ReportDesignXml = CurrentReport.SerialiseCustomReport(CurrentReport);
            using (SQLServer server = Utilities.CreateSqlServer())
            {
                try
                {
                    CustomReportDesignDao dao = new CustomReportDesignDao();
                    // A code below 1 means the design is not stored yet. The code returned by the
                    // insert is kept, so the next Save updates that row instead of adding another.
                    if (CurrentDesign.CustomReportCode < 1)
                        CurrentDesign.CustomReportCode = dao.CreateCustomReport(CurrentDesign, server);
                    else
                        dao.UpdateCustomReport(CurrentDesign, server);
                }
                catch (Exception ex)
                {
                    Utilities.HandleException("Unable to save Report Design.", ex);
                }
            }
        }

        /// <summary>Exports the columns shown in the grid, under their headings.</summary>
        private void Export_Click(object sender, EventArgs e)
        {
            if (CurrentReport == null || GridViewTable == null)
                return;
            CustomReports_ExportTabular options = new CustomReports_ExportTabular();
            if (options.ShowDialog(this) == DialogResult.Cancel)
                return;
            CurrentReport.SaveFormat = options.SaveFormat;
            List<string> names = new List<string>(), headers = new List<string>();
            foreach (DataGridViewColumn col in ReportGridView.Columns)
            {
                // Only visible columns are exported, in the grid's column order, with each name
                // paired with its heading at the same index.
                if (col.Visible)
                {
                    names.Add(col.Name);
                    headers.Add(col.HeaderText);
                }
            }
            CurrentReport.ColumnNames = names;
            CurrentReport.ColumnHeaders = headers;
            ToggleForm(false);
            // No finished handler is hooked, so the grid is left as it is. Report_Cancelled is the
            // handler here that restores the form and unhooks these; its removal of the finished
            // handler, never added for an export, has no effect.
            CurrentReport.ResetProgressEvent += Report_ResetProgress;
            CurrentReport.UpdateProgressEvent += Report_UpdateProgress;
            CurrentReport.CancelledEvent += Report_Cancelled;
            Thread thread = new Thread(new ThreadStart(CurrentReport.ExportTabularReport));
            thread.Name = "ExportTabularReport";
            thread.IsBackground = true;
            thread.Start();
        }

        private void SendToPropertyList_Click(object sender, EventArgs e)
        {
            if (CurrentReport == null)
                return;
            // Clones are handed over, so the property list never holds the report's own filter and
            // exclusion objects.
            Utilities.PropertyFilter.CustomFilters = CurrentReport.ApplyCorrectivePropertyListFilters(CurrentReport.ReportFilters.Clone());
            Utilities.PropertyFilter.CurrentAssetFilter = (FilterAssetTypes)CurrentReport.Exclusions.Clone();
            if (SearchNow != null)
                SearchNow();
        }

        private void templatesMenu_DropDownOpening(object sender, EventArgs e)
        {
            // Rebuilt on each opening from the current report's options, with a disabled
            // placeholder when there are none.
            templatesMenu.DropDownItems.Clear();
            if (CurrentReport != null)
                templatesMenu.DropDownItems.AddRange(CurrentReport.GetStandardReportOptions(new EventHandler(Template_Click)).ToArray());
            if (templatesMenu.DropDownItems.Count == 0)
                templatesMenu.DropDownItems.Add(new ToolStripMenuItem("(none for this report)") { Enabled = false });
        }

        private void Template_Click(object sender, EventArgs e)
        {
            // The template is picked by the clicked item's text, and then the report is rerun.
            CurrentReport.ApplyStandardReportTemplate(((ToolStripItem)sender).Text);
            RunReport();
        }

        #endregion

        /// <summary>
        /// Builds the menus, a read-only virtual-mode grid and a status strip. The grid is added
        /// before the strip and the menu, so its Fill docking takes only the space they leave.
        /// </summary>
        private void InitializeComponent()
        {
            this.menuStrip = new MenuStrip();
            this.fileMenu = new ToolStripMenuItem("File");
            this.reportMenu = new ToolStripMenuItem("Report");
            this.templatesMenu = new ToolStripMenuItem("Standard Reports");
            this.ReportGridView = new DataGridView();
            this.statusStrip = new StatusStrip();
            this.statusLabel = new ToolStripStatusLabel();
            this.progressBar = new ToolStripProgressBar();
            this.SuspendLayout();

            this.fileMenu.DropDownItems.Add(new ToolStripMenuItem("Report Wizard...", null, new EventHandler(this.ReportWizard_Click)));
            this.fileMenu.DropDownItems.Add(new ToolStripMenuItem("Report Manager...", null, new EventHandler(this.ReportManager_Click)));
            this.fileMenu.DropDownItems.Add(new ToolStripMenuItem("Save", null, new EventHandler(this.Save_Click)));
            this.fileMenu.DropDownItems.Add(new ToolStripMenuItem("Export Table...", null, new EventHandler(this.Export_Click)));
            this.fileMenu.DropDownItems.Add(new ToolStripSeparator());
            this.fileMenu.DropDownItems.Add(new ToolStripMenuItem("Close", null, delegate { Close(); }));
            this.reportMenu.DropDownItems.Add(new ToolStripMenuItem("Refresh", null, delegate { RunReport(); }));
            this.reportMenu.DropDownItems.Add(new ToolStripMenuItem("Send Filters to Property List", null, new EventHandler(this.SendToPropertyList_Click)));
            this.templatesMenu.DropDownOpening += new EventHandler(this.templatesMenu_DropDownOpening);
            this.menuStrip.Items.AddRange(new ToolStripItem[] { this.fileMenu, this.reportMenu, this.templatesMenu });

            this.ReportGridView.Dock = DockStyle.Fill;
            this.ReportGridView.VirtualMode = true;
            this.ReportGridView.ReadOnly = true;
            this.ReportGridView.AllowUserToAddRows = false;
            this.ReportGridView.AllowUserToDeleteRows = false;
            this.ReportGridView.RowHeadersVisible = false;
            this.ReportGridView.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.ReportGridView.CellValueNeeded += new DataGridViewCellValueEventHandler(this.ReportGridView_CellValueNeeded);

            this.statusStrip.Items.AddRange(new ToolStripItem[] { this.statusLabel, this.progressBar });

            this.ClientSize = new Size(900, 560);
            this.Controls.Add(this.ReportGridView);
            this.Controls.Add(this.statusStrip);
            this.Controls.Add(this.menuStrip);
            this.MainMenuStrip = this.menuStrip;
            this.Text = "Custom Reports";
            this.Shown += new EventHandler(this.CustomReports_Shown);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
