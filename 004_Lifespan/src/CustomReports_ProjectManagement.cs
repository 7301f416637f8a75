/*
 * Builds a project management package report, shows its rows in a virtual-mode grid, lets the user
 * tick properties and posts the chosen programmes to a project management web service. When the
 * window is shown, it saves the report's serialised design and loads the project list. That list
 * is shared in static fields across windows and fetched by a thread-pool worker that reports back
 * through UpdateProjectsList. Unless IsEmpty is set, it then runs the report query on its own
 * thread, and RunReportFinished binds the result on the UI thread. The grid pulls cell values on
 * demand from GridViewTable, and checkbox clicks go to the report's selection methods. Sending
 * reads the selected UPRNs, asks the report for programmes, POSTs them, and can then check for
 * completed works to import.
 */
using System;
using System.Data;
using System.Data.SqlServerCe;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;
using System.Collections.Generic;

using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Business_Objects;
using Lifespan.Transfer_Objects;

namespace Lifespan
{
	/// <summary>
	/// Most handlers cast CurrentReport to ProjectManagementPackageReport, so any report assigned
	/// to it is expected to be that type. The wizard and report manager handlers check the type
	/// before they replace it.
	/// </summary>
	public class CustomReports_ProjectManagement : System.Windows.Forms.Form
	{
        #region Class Members

        // State
        private AbstractReport CurrentReport = new ProjectManagementPackageReport();
        /// <summary>
        /// The design that saving writes back to. Shown replaces it with a clone of InitialDesign,
        /// and the wizard and report manager replace it with their own designs.
        /// </summary>
        private CustomReportDesign CurrentDesign = new CustomReportDesign();
        /// <summary>
        /// Snapshot of the design at the time the window is shown. Shown fills its ReportDesignXml
        /// from CurrentReport before cloning it.
        /// </summary>
        private CustomReportDesign InitialDesign = new CustomReportDesign();
        /// <summary>
        /// The table the virtual-mode grid reads through CellValueNeeded. It stays empty until
        /// RunReportFinished swaps in the report's ReportTable.
        /// </summary>
        private DataTable GridViewTable = new DataTable();

        // static Project Management list
        private static ProjectCollection ProjManProjects = null;
        /// <summary>
        /// Stops a second worker being queued while one is running. UpdateProjectsList and
        /// FormClosing clear it.
        /// </summary>
        private static bool ProjectRetrievalInProgress = false;

        #endregion
        /// <summary>
        /// Progress window created for each report run. RunReportFinished uses it again to unhook
        /// the same handlers.
        /// </summary>
        private PropertyAssetsProgressBar frmProgress;
        /// <summary>
        /// Dedicated thread running the report's RunReportQuery. The form's controls stay disabled
        /// until the report raises its finished event.
        /// </summary>
        private Thread progressThread;

        // Flags used when form has been loaded with new report data.
        // This data is normally loaded AFTER the form is instantiated.
        // Preventing check from complaining if no data.
        private bool haveComponents = false;
		/// <summary>
		/// Set by the caller before the window is shown. When true, Shown lists projects but skips
		/// running the report query.
		/// </summary>
		public bool IsEmpty = false;

        private System.ComponentModel.IContainer components = null;

        public CustomReports_ProjectManagement()
        {
            InitializeComponent();
        }

        //---------------------------------
        // Event Handling
        //---------------------------------

        private void CustomReports_ProjectManagement_Shown(object sender, System.EventArgs e)
		{
			// Serialising first means the snapshot matches whatever report LoadFormData supplied,
			// or the default empty package report.
			InitialDesign.ReportDesignXml = CurrentReport.SerialiseCustomReport(CurrentReport);
			CurrentDesign = (CustomReportDesign)InitialDesign.Clone();

			// Listing projects may only queue a worker, so the report query below starts without
			// waiting for the project list.
			ListProjects();
			if (!IsEmpty) LoadGridView();
		}

		#region Project Management Package

        #region Project management

		private System.Windows.Forms.GroupBox groupBox1;
		private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.Label label1;
        private ComboBox ProjectList;

        /// <summary>
        /// Binds the cached list at once when one exists. Otherwise it queues a fetch with the
        /// stored credentials and locks the project controls until UpdateProjectsList runs. If a
        /// fetch is already flagged as in progress, possibly by another window, nothing is queued.
        /// </summary>
        private void ListProjects()
        {
            if (ProjManProjects == null)
            {
                try
                {
                    // UpdateProjectsList is the delegate the worker is given for reporting its
                    // result, together with this form.
                    ProjectManagementProjectWorker.UpdateProjectListDelegate callback = new ProjectManagementProjectWorker.UpdateProjectListDelegate(UpdateProjectsList);
                    if (!ProjectRetrievalInProgress)
                    {
                        ProjectManagementCredentials creds = new ProjectManagementCredentials { Username = SystemSettings.ProjectManagementUserName, Password = SystemSettings.ProjectManagementPassword };
                        ProjectManagementProjectWorker worker = new ProjectManagementProjectWorker(creds, this, callback);

                        // queue the worker
                        if (ThreadPool.QueueUserWorkItem(new WaitCallback(worker.GetProjects)))
                        {
                            pbarInfoBarProgress.Visible = true;
                            lblInfoBarStatus.Text = string.Format("Retrieving list of projects for {0}...", SystemSettings.ProjectManagementUserName);
                            ProjectList.Enabled = false;
                            importCompletedToolStripMenuItem.Enabled = false;
                            settingsToolStripMenuItem.Enabled = false;

                            ProjectRetrievalInProgress = true;
                        }
                    }
                }
                catch (Exception)
                {
                    // Any exception while building or queuing the worker goes down the failure
                    // branch of UpdateProjectsList, so the controls are re-enabled and this text
                    // shows in the status bar.
                    this.UpdateProjectsList(null, "An error occured.  Failed to retrieve the project list.");
                }
            }
            else
            {
                // Cached list: bind it synchronously, with no worker and no busy indicator.
                this.UpdateProjectsList(ProjManProjects, null);
            }
        }

        /// <summary>
        /// Re-enables the controls and clears the in-progress flag in every case. It counts as a
        /// success only when a collection arrived and the error text is null or empty. On success
        /// the list is cached in the static field for later windows.
        /// </summary>
        private void UpdateProjectsList(ProjectCollection projects, string error)
        {
            ProjectRetrievalInProgress = false;
            ProjectList.Enabled = true;
            pbarInfoBarProgress.Visible = false;
            importCompletedToolStripMenuItem.Enabled = true;
            settingsToolStripMenuItem.Enabled = true;
            if (projects != null && string.IsNullOrEmpty(error))
            {
                ProjManProjects = projects;

                // Setting DataSource selects the first item and raises SelectedIndexChanged. That
                // handler would overwrite the report's project, so the existing ID and name are
                // saved here and restored after binding.
                int existingPMProjectID = (CurrentReport as ProjectManagementPackageReport).ProjectID;
                string existingPMProjectName = (CurrentReport as ProjectManagementPackageReport).ProjectName;

                ProjectList.DataSource = ProjManProjects;
                // Each Project is shown by its FriendlyName property.
                ProjectList.DisplayMember = "FriendlyName";

                (CurrentReport as ProjectManagementPackageReport).ProjectID = existingPMProjectID;
                (CurrentReport as ProjectManagementPackageReport).ProjectName = existingPMProjectName;

                // On success the status text is hidden. SelectReportProjectInList then selects the
                // report's restored project if it is in the list.
                lblInfoBarStatus.Visible = false;
                SelectReportProjectInList();
            }
            else
            {
                // DataSource must be cleared before Items can be edited. The placeholder string
                // added below is not a Project, so the selection handler ignores it and sending
                // finds no selected project.
                ProjectList.DataSource = null;
                ProjectList.Items.Clear();
                ProjectList.Items.Add("Failed to get project list.  Check your username and password.");
                sendToolStripMenuItem.Enabled = false;
                btnSubmitToPM.Enabled = false;
                lblInfoBarStatus.Text = error;
            }
        }
        #endregion

        /// <summary>
        /// Replaces the report and both designs with the caller's objects. It is meant to be called
        /// after construction and before the window is shown. Because InitialDesign then points at
        /// the caller's Design, Shown writes the serialised report into that same object.
        /// </summary>
        public void LoadFormData(AbstractReport Report, CustomReportDesign Design)
		{
			CurrentDesign = Design;
			CurrentReport = Report;
			InitialDesign = Design;
			haveComponents = true;
            SelectReportProjectInList();
		}
		/// <summary>
		/// Drill-down setup. Instead of replacing CurrentReport, it configures the form's own
		/// package report: groupings are reset to that report's defaults, and filters, shown
		/// columns and exclusions come from the drill-down arguments and the source report.
		/// </summary>
		public void LoadFormData(AbstractReport OriginalReport, CustomGrouping DrillDownGrouping, CustomFilterCollection DrillDownFilters, List<string> DrillDownColumns, CustomReports.ReloadSearchResults ReloadSearchResults)
		{
            // pmreport and CurrentReport are the same object, so the year settings below land on
            // the report this form runs.
            ProjectManagementPackageReport pmreport = CurrentReport as ProjectManagementPackageReport;
            CurrentReport.ReportGroupings = CurrentReport.GetDefaultCustomGroupings();
            CurrentReport.ReportFilters = DrillDownFilters;
            CurrentReport.DrillDownColumnsShown = DrillDownColumns;
            CurrentReport.Exclusions = OriginalReport.Exclusions;
            // Only these three source types supply a year range. Only planned maintenance supplies
            // BringOverdueWorksForward, and only the cyclical type sets IsCyclical. Any other
            // source type leaves the package report's own year values.
            if (OriginalReport is PlannedMaintenanceReport)
            {
                PlannedMaintenanceReport plannedMaintReport = OriginalReport as PlannedMaintenanceReport;
                pmreport.StartYear = plannedMaintReport.StartYear;
                pmreport.EndYear = plannedMaintReport.EndYear;
                pmreport.BringOverdueWorksForward = plannedMaintReport.BringOverdueWorksForward;
            }
            else if (OriginalReport is MaintenanceComponentReport)
            {
                MaintenanceComponentReport plannedMaintReport = OriginalReport as MaintenanceComponentReport;
                pmreport.StartYear = plannedMaintReport.StartYear;
                pmreport.EndYear = plannedMaintReport.EndYear;
            }
            else if (OriginalReport is CyclicalMaintenanceComponentReport)
            {
                CyclicalMaintenanceComponentReport plannedMaintReport = OriginalReport as CyclicalMaintenanceComponentReport;
                pmreport.StartYear = plannedMaintReport.StartYear;
                pmreport.EndYear = plannedMaintReport.EndYear;
                pmreport.IsCyclical = true;
            }

            return;
		}
        /// <summary>
        /// Linear search by ProjectID that selects the first matching project. With no match the
        /// selection is left as it is. Before the list is cached it does nothing;
        /// UpdateProjectsList calls it again after binding.
        /// </summary>
        private void SelectReportProjectInList()
        {
            // if report already has project data
            if (ProjManProjects != null)
            {
                foreach (Project p in ProjManProjects)
                {
                    if (p.ProjectID == (CurrentReport as ProjectManagementPackageReport).ProjectID)
                    {
                        ProjectList.SelectedItem = p;
                        break;
                    }
                }
            }
        }
        /// <summary>
        /// Resets the grid and table, subscribes a new progress window and RunReportFinished to the
        /// report's events, and starts RunReportQuery on a named background thread. Any exception
        /// while setting this up re-enables the form and is reported through
        /// Utilities.HandleException.
        /// </summary>
        private void LoadGridView()
        {
            ReportGridView.Rows.Clear();
            ReportGridView.Columns.Clear();
            // Virtual mode is switched off while the grid is emptied. RunReportFinished switches
            // it back on once the new table is ready.
            ReportGridView.VirtualMode = false;
            GridViewTable = new DataTable();
            try
            {
                //Reset our Progress Bar
                frmProgress = new PropertyAssetsProgressBar();
                frmProgress.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
                CurrentReport.ResetProgressEvent += new AbstractReport.ResetProgressEventDelegate(frmProgress.ResetProgress);
                CurrentReport.UpdateProgressEvent += new AbstractReport.UpdateProgressEventDelegate(frmProgress.UpdateProgress);
                CurrentReport.CancelledEvent += new AbstractReport.CancelledEventDelegate(frmProgress.Cancelled);
                // RunReportFinished is raised on the query thread, which is why that method
                // marshals itself back to the UI thread.
                CurrentReport.ReportFinishedEvent += new AbstractReport.ReportFinishedEventDelegate(this.RunReportFinished);

                frmProgress.Show();

                progressThread = new System.Threading.Thread(new System.Threading.ThreadStart(CurrentReport.RunReportQuery));
                progressThread.Name = "RunReportQuery";
                progressThread.Start();
                // The menu, grid and send controls stay disabled until RunReportFinished calls
                // ToggleForm(true).
                ToggleForm(false);
            }
            catch (Exception ex)
            {
                ToggleForm(true);
                Utilities.HandleException("Unable to Run Report Query", ex);
            }
        }

        // Exit on a Seperate Thread and Display Results
        private delegate void RunReportFinishedCallback();
        /// <summary>
        /// If called off the UI thread, it re-invokes itself synchronously on the grid's thread, so
        /// all grid work below runs on the UI thread.
        /// </summary>
        public void RunReportFinished()
        {
            if (this.ReportGridView.InvokeRequired)
            {
                RunReportFinishedCallback d = new RunReportFinishedCallback(RunReportFinished);
                this.ReportGridView.Invoke(d, new object[] { });
            }
            else
            {
                // New delegates with the same target and method compare equal, so these lines
                // remove the handlers LoadGridView added. Without this, the next LoadGridView call
                // would add a second set.
                CurrentReport.ResetProgressEvent -= new AbstractReport.ResetProgressEventDelegate(frmProgress.ResetProgress);
                CurrentReport.UpdateProgressEvent -= new AbstractReport.UpdateProgressEventDelegate(frmProgress.UpdateProgress);
                CurrentReport.ReportFinishedEvent -= new AbstractReport.ReportFinishedEventDelegate(this.RunReportFinished);

                ToggleForm(true);
                // The report builds the grid columns, filters its rows, and then supplies the
                // table the grid will read.
                CurrentReport.GetDataGridColumns(ReportGridView);
                CurrentReport.HideUnwantedRows();
                GridViewTable = CurrentReport.ReportTable;

                ReportGridView.VirtualMode = true;
                // Setting RowCount in virtual mode makes the grid ask CellValueNeeded for each
                // visible cell. For example, a 120-row table gives 120 grid rows.
                this.ReportGridView.RowCount = GridViewTable.Rows.Count;
                CurrentReport.WarnOfPropertiesLeftOut(this.Text);
                // With no rows the styling and focus below are skipped.
                if (ReportGridView.Rows.Count == 0) { return; }
                // Row 0 is the select-all row that CellContentClick handles specially. It is
                // frozen so it stays in view while scrolling.
                ReportGridView.Rows[0].DefaultCellStyle.ForeColor = Color.Red;
                ReportGridView.Rows[0].DefaultCellStyle.BackColor = Color.FromKnownColor(KnownColor.Info);
                ReportGridView.Rows[0].Frozen = true;
                if (ReportGridView.Columns.Count == 0) { return; }
                // Column 0 holds the checkboxes, so it is narrowed to 25 pixels. The last column
                // gets the same red-on-info highlight as row 0.
                ReportGridView.Columns[0].Width = 25;
                ReportGridView.Columns[ReportGridView.Columns.Count - 1].DefaultCellStyle.ForeColor = Color.Red;
                ReportGridView.Columns[ReportGridView.Columns.Count - 1].DefaultCellStyle.BackColor = Color.FromKnownColor(KnownColor.Info);

                ReportGridView.Focus();
            }
        }
        /// <summary>
        /// Enables or disables the menu, the grid and both send controls together. Both send
        /// controls start disabled, so the first finished report run is what enables them.
        /// </summary>
        private void ToggleForm(bool enable)
        {
            MenuStripTop.Enabled = enable;
            ReportGridView.Enabled = enable;
            sendToolStripMenuItem.Enabled = enable;
            btnSubmitToPM.Enabled = enable;
        }

        /// <summary>
        /// Reads the value by row index and by the grid column's Name. This relies on the grid
        /// column names matching the table column names, and on RowCount not exceeding the table's
        /// row count. Zero values are blanked only past the grouping columns: with 2 groupings, a
        /// "0" in column 2 still shows, while a "0" in column 3 shows empty.
        /// </summary>
        private void ReportGridView_CellValueNeeded(object sender, DataGridViewCellValueEventArgs e)
        {
            // get the data we want to display.
            if (ReportGridView.Columns[e.ColumnIndex].Visible)
            {
                e.Value = GridViewTable.Rows[e.RowIndex][ReportGridView.Columns[e.ColumnIndex].Name];
                if (ConvertAdapter.ToString(e.Value) == "0" && e.ColumnIndex > CurrentReport.ReportGroupings.Count)
                {
                    e.Value = string.Empty;
                }
            }
        }
        /// <summary>
        /// Hands the current design and report to the wizard. It opens in create mode when
        /// CustomReportCode is 0, otherwise in update mode. Any result other than Cancel is
        /// accepted.
        /// </summary>
        private void reportWizardToolStripMenuItem_Click(object sender, EventArgs e)
        {
            CustomReports_Wizard frmCustomReportsWizard = new CustomReports_Wizard();

            // Pass back in the design for edit and preserve current report state for projects
            frmCustomReportsWizard.CurrentDesign = CurrentDesign;
            // The wizard gets CurrentReport so the project already chosen is kept in the report it
            // returns.
            frmCustomReportsWizard.LoadFormData(CurrentDesign.CustomReportCode, (CurrentDesign.CustomReportCode == 0 ? Utilities.EditMode.Create : Utilities.EditMode.Update), CurrentReport);
            DialogResult Result = frmCustomReportsWizard.ShowDialog(this);

            // Only if the wizard was not cancelled
            if (Result != DialogResult.Cancel)
            {
                // The design and report are replaced, and the query rerun, only when the wizard
                // returns a package report. Otherwise the warning shows and the current state is
                // kept.
                if (frmCustomReportsWizard.CurrentReport is ProjectManagementPackageReport)
                {
                    // save new design
                    CurrentDesign = frmCustomReportsWizard.CurrentDesign;
                    CurrentReport = frmCustomReportsWizard.CurrentReport;
                    LoadGridView();
                }
                else
                {
                    System.Windows.Forms.MessageBox.Show("Cannot display this type of report here.\n\nPlease select 'Project Management Package' from the report types.", "Invalid Report Type", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }

        private void closeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Handles clicks on column 0 of data rows only; the header has row index -1. The cell text
        /// comes from GridViewTable, not the grid. If it parses as a bool, the state is flipped:
        /// "True" gives a deselect and "False" gives a select. Row 0 flips every row through
        /// SelectAll, and the Refresh makes the grid fetch the new values. Other rows pass their
        /// UPRN from table column 1 to SelectRow.
        /// </summary>
        private void ReportGridView_CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            if (e.ColumnIndex == 0 && e.RowIndex >= 0)
            {
                // Checkbox clicked
                bool isSelected = false;
                string uprn;
                if (bool.TryParse(GridViewTable.Rows[e.RowIndex][e.ColumnIndex].ToString(), out isSelected))
                {
                    // bool found
                    if (e.RowIndex == 0)
                    {
                        (CurrentReport as ProjectManagementPackageReport).SelectAll(!isSelected);
                        ReportGridView.Refresh();
                    }
                    else
                    {
                        // second column holds UPRN
                        uprn = GridViewTable.Rows[e.RowIndex][1].ToString();
                        (CurrentReport as ProjectManagementPackageReport).SelectRow(e.RowIndex, uprn, !isSelected);
                    }
                }
                else
                {
                    // not a simple checkbox
                    string uprn2 = GridViewTable.Rows[e.RowIndex][1].ToString();
                    (CurrentReport as ProjectManagementPackageReport).SelectRow(e.RowIndex, uprn2, true);
                }
            }
        }

        /// <summary>
        /// Only real Project items are copied into the report, so the failure placeholder string
        /// never changes the report's project.
        /// </summary>
        private void ProjectList_SelectedIndexChanged(object sender, EventArgs e)
        {
            // get this info every time as a change of project will mean another one of the values is now invalid
            if (this.ProjectList.SelectedIndex > -1 && this.ProjectList.SelectedItem != null && this.ProjectList.SelectedItem is Project)
            {
                (CurrentReport as ProjectManagementPackageReport).ProjectName = (this.ProjectList.SelectedItem as Project).Name;
                (CurrentReport as ProjectManagementPackageReport).ProjectID = (this.ProjectList.SelectedItem as Project).ProjectID;
            }
        }
        #endregion
        #region File Menu
        private MenuStrip MenuStripTop;
        private ToolStripMenuItem fileToolStripMenuItem;
        private Panel panel1;
        private DataGridView ReportGridView;
        private ToolStripMenuItem reportWizardToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem1;
        private ToolStripMenuItem closeToolStripMenuItem;
        private ToolStripMenuItem savePackageToolStripMenuItem;
        private ToolStripMenuItem clearCurrentPackageToolStripMenuItem;
        private ToolStripMenuItem reportManagerToolStripMenuItem;

        /// <summary>
        /// Starts over with empty designs and a fresh package report. Clearing the grid's rows and
        /// columns stops it asking CellValueNeeded for the old table.
        /// </summary>
        private void clearCurrentPackageToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // re-initialise
            CurrentDesign = new CustomReportDesign();
            InitialDesign = new CustomReportDesign();
            CurrentReport = new ProjectManagementPackageReport();

            ReportGridView.Rows.Clear();
            ReportGridView.Columns.Clear();
        }
        /// <summary>
        /// Copies report metadata into CurrentDesign, then inserts the design when its code is
        /// below 1. The returned code is stored, so later saves update that record. Errors are
        /// reported, not thrown. The menu item that calls this is created hidden in
        /// InitializeComponent.
        /// </summary>
        private void savePackageToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Save the package as a custom report, with an additional data element
            SaveFormData();
            CustomReportDesignDao dao = new CustomReportDesignDao();
            using (SQLServer sqlSession = Utilities.CreateSqlServer())
            {
                try
                {
                    if (CurrentDesign.CustomReportCode < 1)
                    {
                        CurrentDesign.CustomReportCode = dao.CreateCustomReport(CurrentDesign, sqlSession);
                    }
                    else
                    {
                        dao.UpdateCustomReport(CurrentDesign, sqlSession);
                    }
                }
                catch (Exception ex)
                {
                    Utilities.HandleException("Unable to save Report Design.", ex);
                }
            }

        }
        /// <summary>
        /// Loads the chosen saved design. A design whose type is not a project management report
        /// opens in a separate CustomReports window owned by this window's owner, and CurrentDesign
        /// is restored from the backup so this package is unchanged. A project management design
        /// replaces the current report and reruns the query.
        /// </summary>
        private void reportManagerToolStripMenuItem_Click(object sender, EventArgs e)
        {
            CustomReports_Manage frmReportManage = new CustomReports_Manage();
            if (frmReportManage.ShowDialog() == DialogResult.Cancel) return;

            CustomReportDesignDao dao = new CustomReportDesignDao();
            try
            {
                CustomReportDesign designBackup = CurrentDesign;

                CurrentDesign = dao.SelectCustomReport(frmReportManage.CustomReportCode);

                if (CustomReportFactory.ParseReportType(CurrentDesign.ReportType) != CustomReportFactory.ReportType.ProjectManagementReport)
                {
                    // The factory builds an empty report of the type named in the XML, and
                    // DeserialiseCustomReport returns the populated report. That is why its result
                    // is assigned back.
                    AbstractReport Report = CustomReportFactory.CreateCustomReport(CustomReportFactory.ParseReportType(CustomReportFactory.GetReportTypeFromXML(CurrentDesign.ReportDesignXml)));
                    Report = Report.DeserialiseCustomReport(CurrentDesign.ReportDesignXml);
                    CustomReports frmCustomReports = new CustomReports();
                    frmCustomReports.LoadFormData(Report, CurrentDesign);
                    frmCustomReports.Show(this.Owner);
                    CurrentDesign = designBackup;
                }
                else
                {
                    // reload other project management report.
                    CurrentReport = CustomReportFactory.CreateCustomReport(CustomReportFactory.ParseReportType(CustomReportFactory.GetReportTypeFromXML(CurrentDesign.ReportDesignXml)));
                    CurrentReport = CurrentReport.DeserialiseCustomReport(CurrentDesign.ReportDesignXml);
                    LoadGridView();
                }
            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to retrieve report design from database.", ex);
            }
        }
        #endregion

        private void btnSubmitToPM_Click(object sender, EventArgs e)
        {
            this.SubmitToProjectManagament(true);
        }
        private void sendToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.SubmitToProjectManagament(false);
        }
        /// <summary>
        /// Needs a selected Project and at least one selected UPRN. After a Yes on the confirmation
        /// (No and Cancel do nothing), it asks the report for programmes and POSTs them to the
        /// project's Programme address.
        /// </summary>
        private void SubmitToProjectManagament(bool performUpdatedCheck)
        {
            // Checks run in order: no project selected, then no properties selected, then the
            // confirmation question.
            ProjectManagementPackageReport report = CurrentReport as ProjectManagementPackageReport;
            Project selectedProject = this.ProjectList.SelectedItem as Project;
            if (selectedProject == null)
            {
                System.Windows.Forms.MessageBox.Show("Please select a project from the list.", "No Project Selected", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            List<string> selectedProperties = report.GetSelectedUPRNs();
            if (selectedProperties.Count == 0)
            {
                System.Windows.Forms.MessageBox.Show("This report either contains no properties, or none have been selected.\n\nPlease ensure properties exist and are selected before submitting to Project Management.", "Please select some Properties", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
            else if (MessageBox.Show(string.Format("Are you sure you want submit {0} properties to project '{1}'?", selectedProperties.Count, selectedProject.Name), "Submit Package", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                try
                {
                    this.Cursor = Cursors.WaitCursor;
                    // Programmes are built only for the UPRNs the report currently marks as
                    // selected.
                    ProgrammeCollection programmesForPackage = report.GetProgrammes(selectedProperties);
                    // send via HTTP wrapper to service
                    HttpWrapper wrapper = new HttpWrapper();
                    HttpWrapperRequest req = new HttpWrapperRequest(HttpMethod.POST);
                    req.AddBody<ProgrammeCollection>(programmesForPackage);
                    req.SetCredentials(SystemSettings.ProjectManagementUserName, SystemSettings.ProjectManagementPassword);
                    // The address is the service setting followed by /Programme/ and the ID. For a
                    // project with ID 42 that is the service base followed by /Programme/42.
                    HttpWrapperResponse resp = wrapper.Send(req, string.Format("{0}/Programme/{1}", Lifespan.Properties.Settings.Default.Lifespan_ProjectManagement_Service, selectedProject.ProjectID));
                    // Any status other than 200 OK is turned into an exception, so it ends at the
                    // same generic error message as a network failure.
                    if (resp.StatusCode != System.Net.HttpStatusCode.OK)
                    {
                        throw new Exception("The call to the project management web service failed with error code " + resp.StatusCode.ToString() + ".");
                    }
                    MessageBox.Show("Project management has been updated successfully.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
                catch (Exception)
                {
                    MessageBox.Show("An error occured while trying to add the project package.", "An error occured", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                finally
                {
                    // The wait cursor is reset whether the send worked or failed.
                    this.Cursor = Cursors.Arrow;
                }

                // retrieve completed works
                if (performUpdatedCheck)
                {
                    // Only the button path checks for completed works, and it does so silently
                    // when there are none. The check runs even if the send above failed.
                    this.ImportFromProjectManagement(false);
                }
            }
        }
        private void importCompletedToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.ImportFromProjectManagement(true);
        }
        /// <summary>
        /// Fills completed works for the selected project only, and shows the import dialog when at
        /// least one item was found. The "none found" message appears only when showNoWorksMessage
        /// is true, so the automatic check after sending stays quiet. Any exception becomes a
        /// generic error box, and the cursor is always reset.
        /// </summary>
        private void ImportFromProjectManagement(bool showNoWorksMessage)
        {
            try
            {
                // get programmes
                Project selectedProject = this.ProjectList.SelectedItem as Project;
                if (selectedProject == null)
                {
                    System.Windows.Forms.MessageBox.Show("Please select a project from the list.", "No Project Selected", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return;
                }
                this.Cursor = Cursors.WaitCursor;
                ProjectManagementProgramme program = new ProjectManagementProgramme();
                // The count returned here decides between the import dialog and the optional
                // message.
                int count = program.FillCompletedWorks(new Project[] { selectedProject });
                if (count > 0)
                {
                    FormProjectManagementImport frmProj = new FormProjectManagementImport(program);
                    frmProj.HideStartupCheckBox();
                    frmProj.ShowDialog();
                }
                else if (showNoWorksMessage)
                {
                    MessageBox.Show("There were no completed items to import.", "Completed works import", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
            catch (Exception)
            {
                MessageBox.Show("An error occured while checking for completed works.", "Import Works Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                this.Cursor = Cursors.Arrow;
            }
        }

        #region State update methods
        /// <summary>
        /// Stamps the report with the current time before copying, so the design's DateLastRevised
        /// matches it. The XML is serialised last so it carries that new timestamp.
        /// </summary>
        private void SaveFormData()
		{
			CurrentReport.DateLastRevised = DateTime.Now;
			CurrentDesign.ReportName = CurrentReport.ReportName;
			CurrentDesign.ReportType = CurrentReport.ReportType;
			CurrentDesign.PreparedBy = CurrentReport.PreparedBy;
			CurrentDesign.PreparedFor = CurrentReport.PreparedFor;
			CurrentDesign.Purpose = CurrentReport.Purpose;
			CurrentDesign.DateCreated = CurrentReport.DateCreated;
			CurrentDesign.DateLastRevised = CurrentReport.DateLastRevised;
			CurrentDesign.ReportDesignXml = CurrentReport.SerialiseCustomReport(CurrentReport);
		}
		#endregion

        private System.Windows.Forms.Button btnSubmitToPM;
        private ToolStripMenuItem projectManagementToolStripMenuItem;
        private ToolStripMenuItem sendToolStripMenuItem;
        private ToolStripMenuItem importCompletedToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem2;
        private ToolStripMenuItem settingsToolStripMenuItem;
        /// <summary>
        /// After OK, the cached list is dropped so ListProjects queues a new fetch using the
        /// credentials just entered. If a fetch is still flagged as in progress, ListProjects
        /// queues nothing.
        /// </summary>
        private void settingsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // display dialog for username/password - allowing them to get project management credentials
            FormSettingsProjectManagement frmSettings = new FormSettingsProjectManagement();
            DialogResult result = frmSettings.ShowDialog(this);
            if (result == DialogResult.OK)
            {
                try
                {
                    this.Cursor = Cursors.WaitCursor;
                    // Setting the static cache to null affects every window, because they all read
                    // the same field.
                    CustomReports_ProjectManagement.ProjManProjects = null;
                    ListProjects();
                }
                catch { this.ProjectList.Items.Clear(); CustomReports_ProjectManagement.ProjManProjects.Clear(); }
                finally
                {
                    this.Cursor = Cursors.Arrow;
                }
            }
        }
        private StatusStrip statusStrip1;
        private ToolStripStatusLabel lblInfoBarStatus;
        private ToolStripProgressBar pbarInfoBarProgress;

        /// <summary>
        /// Clears the shared in-progress flag so a later window can start its own project fetch.
        /// </summary>
        private void CustomReports_ProjectManagement_FormClosing(object sender, FormClosingEventArgs e)
        {
            CustomReports_ProjectManagement.ProjectRetrievalInProgress = false;
        }

        #region Windows Form Designer generated code

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer layout. The grid starts in virtual mode with programmatic-only editing, so
        /// ticks reach the report through CellContentClick. The send button and send menu item
        /// start disabled, and the status progress bar starts hidden.
        /// </summary>
        private void InitializeComponent()
        {
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CustomReports_ProjectManagement));
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.label1 = new System.Windows.Forms.Label();
            this.ProjectList = new System.Windows.Forms.ComboBox();
            this.btnSubmitToPM = new System.Windows.Forms.Button();
            this.MenuStripTop = new System.Windows.Forms.MenuStrip();
            this.fileToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.reportWizardToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.savePackageToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.clearCurrentPackageToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.reportManagerToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem1 = new System.Windows.Forms.ToolStripSeparator();
            this.closeToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.projectManagementToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.sendToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.importCompletedToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripMenuItem2 = new System.Windows.Forms.ToolStripSeparator();
            this.settingsToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.panel1 = new System.Windows.Forms.Panel();
            this.ReportGridView = new System.Windows.Forms.DataGridView();
            this.statusStrip1 = new System.Windows.Forms.StatusStrip();
            this.lblInfoBarStatus = new System.Windows.Forms.ToolStripStatusLabel();
            this.pbarInfoBarProgress = new System.Windows.Forms.ToolStripProgressBar();
            this.groupBox1.SuspendLayout();
            this.tableLayoutPanel1.SuspendLayout();
            this.MenuStripTop.SuspendLayout();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.ReportGridView)).BeginInit();
            this.statusStrip1.SuspendLayout();
            this.SuspendLayout();
            //
            // groupBox1
            //
            this.groupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox1.Controls.Add(this.tableLayoutPanel1);
            this.groupBox1.Location = new System.Drawing.Point(12, 27);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(852, 51);
            this.groupBox1.TabIndex = 0;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Project Management";
            //
            // tableLayoutPanel1
            //
            this.tableLayoutPanel1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.tableLayoutPanel1.ColumnCount = 3;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25F));
            this.tableLayoutPanel1.Controls.Add(this.label1, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.ProjectList, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.btnSubmitToPM, 2, 0);
            this.tableLayoutPanel1.Location = new System.Drawing.Point(6, 19);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 1;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.Size = new System.Drawing.Size(840, 26);
            this.tableLayoutPanel1.TabIndex = 0;
            //
            // label1
            //
            this.label1.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(3, 8);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(40, 13);
            this.label1.TabIndex = 2;
            this.label1.Text = "Project";
            //
            // ProjectList
            //
            this.ProjectList.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.ProjectList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.ProjectList.FormattingEnabled = true;
            this.ProjectList.Location = new System.Drawing.Point(83, 4);
            this.ProjectList.Name = "ProjectList";
            this.ProjectList.Size = new System.Drawing.Size(436, 21);
            this.ProjectList.TabIndex = 3;
            this.ProjectList.SelectedIndexChanged += new System.EventHandler(this.ProjectList_SelectedIndexChanged);
            //
            // btnSubmitToPM
            //
            this.btnSubmitToPM.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.btnSubmitToPM.Enabled = false;
            this.btnSubmitToPM.Location = new System.Drawing.Point(675, 3);
            this.btnSubmitToPM.Name = "btnSubmitToPM";
            this.btnSubmitToPM.Size = new System.Drawing.Size(162, 23);
            this.btnSubmitToPM.TabIndex = 4;
            this.btnSubmitToPM.Text = "Send to Project Management";
            this.btnSubmitToPM.UseVisualStyleBackColor = true;
            this.btnSubmitToPM.Click += new System.EventHandler(this.btnSubmitToPM_Click);
            //
            // MenuStripTop
            //
            this.MenuStripTop.BackColor = System.Drawing.SystemColors.GradientInactiveCaption;
            this.MenuStripTop.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.fileToolStripMenuItem,
            this.projectManagementToolStripMenuItem});
            this.MenuStripTop.Location = new System.Drawing.Point(0, 0);
            this.MenuStripTop.Name = "MenuStripTop";
            this.MenuStripTop.Size = new System.Drawing.Size(876, 24);
            this.MenuStripTop.TabIndex = 3;
            this.MenuStripTop.Text = "MenuStripTop";
            //
            // fileToolStripMenuItem
            //
            this.fileToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.reportWizardToolStripMenuItem,
            this.savePackageToolStripMenuItem,
            this.clearCurrentPackageToolStripMenuItem,
            this.reportManagerToolStripMenuItem,
            this.toolStripMenuItem1,
            this.closeToolStripMenuItem});
            this.fileToolStripMenuItem.Name = "fileToolStripMenuItem";
            this.fileToolStripMenuItem.Size = new System.Drawing.Size(37, 20);
            this.fileToolStripMenuItem.Text = "&File";
            //
            // reportWizardToolStripMenuItem
            //
            this.reportWizardToolStripMenuItem.Image = Lifespan.Properties.Resources.Edit;
            this.reportWizardToolStripMenuItem.Name = "reportWizardToolStripMenuItem";
            this.reportWizardToolStripMenuItem.Size = new System.Drawing.Size(191, 22);
            this.reportWizardToolStripMenuItem.Text = "Report &Wizard...";
            this.reportWizardToolStripMenuItem.Click += new System.EventHandler(this.reportWizardToolStripMenuItem_Click);
            //
            // savePackageToolStripMenuItem
            //
            this.savePackageToolStripMenuItem.Image = Lifespan.Properties.Resources.save1;
            this.savePackageToolStripMenuItem.Name = "savePackageToolStripMenuItem";
            this.savePackageToolStripMenuItem.Size = new System.Drawing.Size(191, 22);
            this.savePackageToolStripMenuItem.Text = "&Save Package";
            this.savePackageToolStripMenuItem.Visible = false;
            this.savePackageToolStripMenuItem.Click += new System.EventHandler(this.savePackageToolStripMenuItem_Click);
            //
            // clearCurrentPackageToolStripMenuItem
            //
            this.clearCurrentPackageToolStripMenuItem.Image = Lifespan.Properties.Resources.Delete;
            this.clearCurrentPackageToolStripMenuItem.Name = "clearCurrentPackageToolStripMenuItem";
            this.clearCurrentPackageToolStripMenuItem.Size = new System.Drawing.Size(191, 22);
            this.clearCurrentPackageToolStripMenuItem.Text = "Clear C&urrent Package";
            this.clearCurrentPackageToolStripMenuItem.Click += new System.EventHandler(this.clearCurrentPackageToolStripMenuItem_Click);
            //
            // reportManagerToolStripMenuItem
            //
            this.reportManagerToolStripMenuItem.Name = "reportManagerToolStripMenuItem";
            this.reportManagerToolStripMenuItem.Size = new System.Drawing.Size(191, 22);
            this.reportManagerToolStripMenuItem.Text = "Report &Manager...";
            this.reportManagerToolStripMenuItem.Click += new System.EventHandler(this.reportManagerToolStripMenuItem_Click);
            //
            // toolStripMenuItem1
            //
            this.toolStripMenuItem1.Name = "toolStripMenuItem1";
            this.toolStripMenuItem1.Size = new System.Drawing.Size(188, 6);
            //
            // closeToolStripMenuItem
            //
            this.closeToolStripMenuItem.Name = "closeToolStripMenuItem";
            this.closeToolStripMenuItem.Size = new System.Drawing.Size(191, 22);
            this.closeToolStripMenuItem.Text = "&Close";
            this.closeToolStripMenuItem.Click += new System.EventHandler(this.closeToolStripMenuItem_Click);
            //
            // projectManagementToolStripMenuItem
            //
            this.projectManagementToolStripMenuItem.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.sendToolStripMenuItem,
            this.importCompletedToolStripMenuItem,
            this.toolStripMenuItem2,
            this.settingsToolStripMenuItem});
            this.projectManagementToolStripMenuItem.Name = "projectManagementToolStripMenuItem";
            this.projectManagementToolStripMenuItem.Size = new System.Drawing.Size(130, 20);
            this.projectManagementToolStripMenuItem.Text = "Project &Management";
            //
            // sendToolStripMenuItem
            //
            this.sendToolStripMenuItem.Enabled = false;
            this.sendToolStripMenuItem.Name = "sendToolStripMenuItem";
            this.sendToolStripMenuItem.Size = new System.Drawing.Size(228, 22);
            this.sendToolStripMenuItem.Text = "&Send to Project Management";
            this.sendToolStripMenuItem.Click += new System.EventHandler(this.sendToolStripMenuItem_Click);
            //
            // importCompletedToolStripMenuItem
            //
            this.importCompletedToolStripMenuItem.Name = "importCompletedToolStripMenuItem";
            this.importCompletedToolStripMenuItem.Size = new System.Drawing.Size(228, 22);
            this.importCompletedToolStripMenuItem.Text = "&Import Completed Works...";
            this.importCompletedToolStripMenuItem.Click += new System.EventHandler(this.importCompletedToolStripMenuItem_Click);
            //
            // toolStripMenuItem2
            //
            this.toolStripMenuItem2.Name = "toolStripMenuItem2";
            this.toolStripMenuItem2.Size = new System.Drawing.Size(225, 6);
            //
            // settingsToolStripMenuItem
            //
            this.settingsToolStripMenuItem.Image = Lifespan.Properties.Resources.Maintenance;
            this.settingsToolStripMenuItem.Name = "settingsToolStripMenuItem";
            this.settingsToolStripMenuItem.Size = new System.Drawing.Size(228, 22);
            this.settingsToolStripMenuItem.Text = "Settin&gs...";
            this.settingsToolStripMenuItem.Click += new System.EventHandler(this.settingsToolStripMenuItem_Click);
            //
            // panel1
            //
            this.panel1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.panel1.Controls.Add(this.ReportGridView);
            this.panel1.Location = new System.Drawing.Point(12, 84);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(852, 455);
            this.panel1.TabIndex = 4;
            //
            // ReportGridView
            //
            this.ReportGridView.AllowUserToAddRows = false;
            this.ReportGridView.AllowUserToDeleteRows = false;
            this.ReportGridView.BackgroundColor = System.Drawing.SystemColors.ControlDarkDark;
            this.ReportGridView.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(0)))), ((int)(((byte)(192)))));
            dataGridViewCellStyle1.Padding = new System.Windows.Forms.Padding(2);
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.ReportGridView.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1;
            this.ReportGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.ReportGridView.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ReportGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically;
            this.ReportGridView.Location = new System.Drawing.Point(0, 0);
            this.ReportGridView.Name = "ReportGridView";
            this.ReportGridView.Size = new System.Drawing.Size(852, 455);
            this.ReportGridView.TabIndex = 1;
            this.ReportGridView.VirtualMode = true;
            this.ReportGridView.CellContentClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.ReportGridView_CellContentClick);
            this.ReportGridView.CellValueNeeded += new System.Windows.Forms.DataGridViewCellValueEventHandler(this.ReportGridView_CellValueNeeded);
            //
            // statusStrip1
            //
            this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.lblInfoBarStatus,
            this.pbarInfoBarProgress});
            this.statusStrip1.Location = new System.Drawing.Point(0, 542);
            this.statusStrip1.Name = "statusStrip1";
            this.statusStrip1.Size = new System.Drawing.Size(876, 22);
            this.statusStrip1.TabIndex = 5;
            this.statusStrip1.Text = "statusStrip1";
            //
            // lblInfoBarStatus
            //
            this.lblInfoBarStatus.Name = "lblInfoBarStatus";
            this.lblInfoBarStatus.Size = new System.Drawing.Size(13, 17);
            this.lblInfoBarStatus.Text = "  ";
            this.lblInfoBarStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            //
            // pbarInfoBarProgress
            //
            this.pbarInfoBarProgress.Margin = new System.Windows.Forms.Padding(3, 3, 1, 3);
            this.pbarInfoBarProgress.Name = "pbarInfoBarProgress";
            this.pbarInfoBarProgress.Size = new System.Drawing.Size(100, 16);
            this.pbarInfoBarProgress.Style = System.Windows.Forms.ProgressBarStyle.Marquee;
            this.pbarInfoBarProgress.Visible = false;
            //
            // CustomReports_ProjectManagement
            //
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(876, 564);
            this.Controls.Add(this.statusStrip1);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.MenuStripTop);
            this.Icon = Lifespan.Properties.Resources.LifespanHousing; // no .resx in the repository: the icon the other windows use
            this.MainMenuStrip = this.MenuStripTop;
            this.Name = "CustomReports_ProjectManagement";
            this.Text = "Project Management Package";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.CustomReports_ProjectManagement_FormClosing);
            this.Shown += new System.EventHandler(this.CustomReports_ProjectManagement_Shown);
            this.groupBox1.ResumeLayout(false);
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.MenuStripTop.ResumeLayout(false);
            this.MenuStripTop.PerformLayout();
            this.panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.ReportGridView)).EndInit();
            this.statusStrip1.ResumeLayout(false);
            this.statusStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion
	}
}
