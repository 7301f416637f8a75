/*
 * A staff utilities dialog that collects export options and runs three standalone maintenance
 * jobs. Ticking the preserve checkbox asks for a date range and stores it in public fields, and
 * the fire checkbox sets a flag. The caller reads these fields once Apply closes the form with
 * DialogResult.Yes. The audit report builds one large SQL query and hands it to a spreadsheet
 * generator on a background thread, with a progress form listening to its events. The
 * missing-summary check inserts fire summary rows inside one transaction, and the data card export
 * walks a folder tree of SQL CE files into a shared text buffer that ends up as a tab-separated
 * file.
 */
using System;
using System.Windows.Forms;
using System.Text;
using System.Data;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;

namespace Lifespan
{
    /// <summary>
    /// Shown as a dialog: its public fields carry the chosen options back to whoever opened it, and
    /// DialogResult tells that caller whether to use them.
    /// </summary>
    public class StaffTools : Form
    {
        /// <summary>
        /// Set only when the date dialog in PreserveUpdatedFlags_CheckedChanged returns Yes; until
        /// then it keeps its default DateTime value.
        /// </summary>
        public DateTime StartDate;
        /// <summary>
        /// Paired with StartDate and filled at the same moment from the same dialog result, so the
        /// two always come from one pick.
        /// </summary>
        public DateTime EndDate;
        /// <summary>
        /// Mirrors the checkbox on every change, ticked or unticked, before the date dialog opens,
        /// so cancelling that dialog still leaves this flag updated.
        /// </summary>
        public bool PreserveFlags;
        /// <summary>
        /// Mirrors the ExportFire checkbox and is meant to be read by the caller after Apply.
        /// </summary>
        public bool CopyFire;
        /// <summary>
        /// Shared between buttonExportDataCards_Click and the recursive SDFDirSearch, which appends
        /// to it at every depth; the click handler clears it first so runs don't accumulate.
        /// </summary>
        private StringBuilder SDFExportList = new StringBuilder();

        public StaffTools()
        {
            InitializeComponent();
        }

        /// <summary>
        /// CheckedChanged fires on both tick and untick, so the date range dialog opens in either
        /// case.
        /// </summary>
        private void PreserveUpdatedFlags_CheckedChanged(object sender, EventArgs e)
        {
            PreserveFlags = PreserveUpdatedFlags.Checked;

            DateRangeDialog DatePicker = new DateRangeDialog();
            // Both ends of the range start at today; only a Yes result is accepted, and any other
            // result keeps the earlier dates and text boxes unchanged.
            DatePicker.LoadFormData(DateTime.Now, DateTime.Now);
            if (DatePicker.ShowDialog() == DialogResult.Yes)
            {
                StartDate = DatePicker.GetDateRange.Date1;
                EndDate = DatePicker.GetDateRange.Date2;
                // Day-first format for display only; the DateTime fields, not these read-only
                // boxes, hold the values the caller uses.
                Start.Text = StartDate.ToString("dd/MM/yyyy");
                End.Text = EndDate.ToString("dd/MM/yyyy");
            }
        }

        /// <summary>
        /// Picks a range and passes it straight to the report; this range is not stored in the
        /// StartDate and EndDate fields.
        /// </summary>
        private void ExportSurveyAuditReport_Click(object sender, EventArgs e)
        {
            DateRangeDialog DatePicker = new DateRangeDialog();
            DatePicker.LoadFormData(DateTime.Now, DateTime.Now);
            if (DatePicker.ShowDialog() == DialogResult.Yes)
            {
                GenerateSurveyAuditReport(DatePicker.GetDateRange.Date1, DatePicker.GetDateRange.Date2);
            }
        }

        /// <summary>
        /// The parameters shadow the form's fields of the same names, so this report uses only the
        /// range passed in.
        /// </summary>
        private void GenerateSurveyAuditReport(DateTime StartDate, DateTime EndDate)
        {
            SQLServer svr = Utilities.CreateSqlServer();
            try
            {
                // The finally block restores the cursor as soon as the worker thread has been
                // started, not when the spreadsheet is finished; the progress form shows the work
                // from then on.
                this.Cursor = Cursors.WaitCursor;
                // The inner query yields one row per property; for each survey table it takes the
                // Updated flag, date and surveyor of the newest row with Updated = 1, or nulls if
                // there is none. Asbestos is ordered by AssessmentDate, the rest by SurveyDate.
                // Address columns come from the property row with no Updated filter. The outer
                // filter keeps a property when any one of the ten dates lies inside the range,
                // ends included, as BETWEEN does. A null date never matches, so a property with no
                // flagged surveys appears only if its address date falls inside the range.
                string sSQLStatement = @"select * from 
 ( select 
 [Surveys - Properties].[UPRN], 
 [Surveys - Properties].[PropertyCode], 
 [Surveys - Properties].[Updated] as [Address Updated], 
 [Surveys - Properties].[SurveyDate] as [Address SurveyDate], 
 [Surveys - Properties].[SurveyorName] as [Address SurveyorName], 
 (select top 1 [Surveys - Asbestos - Header].[Updated] from [Surveys - Asbestos - Header] where [Surveys - Asbestos - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Asbestos - Header].[Updated] = 1 order by [Surveys - Asbestos - Header].[AssessmentDate] DESC) as [Asbestos Updated],
 (select top 1 [Surveys - Asbestos - Header].[AssessmentDate] from [Surveys - Asbestos - Header] where [Surveys - Asbestos - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Asbestos - Header].[Updated] = 1 order by [Surveys - Asbestos - Header].[AssessmentDate] DESC) as [Asbestos SurveyDate],
 (select top 1 [Surveys - Asbestos - Header].[SurveyorName] from [Surveys - Asbestos - Header] where [Surveys - Asbestos - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Asbestos - Header].[Updated] = 1 order by [Surveys - Asbestos - Header].[AssessmentDate] DESC) as [Asbestos SurveyorName],
 (select top 1 [Surveys - Property Attributes].[Updated] from [Surveys - Property Attributes] where [Surveys - Property Attributes].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Property Attributes].[Updated] = 1 order by [Surveys - Property Attributes].[SurveyDate] DESC) as [Attributes Updated],
 (select top 1 [Surveys - Property Attributes].[SurveyDate] from [Surveys - Property Attributes] where [Surveys - Property Attributes].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Property Attributes].[Updated] = 1 order by [Surveys - Property Attributes].[SurveyDate] DESC) as [Attributes SurveyDate],
 (select top 1 [Surveys - Property Attributes].[SurveyorName] from [Surveys - Property Attributes] where [Surveys - Property Attributes].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Property Attributes].[Updated] = 1 order by [Surveys - Property Attributes].[SurveyDate] DESC) as [Attributes SurveyorName],
 (select top 1 [Surveys - Maintenance - Header].[Updated] from [Surveys - Maintenance - Header] where [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Maintenance - Header].[Updated] = 1 order by [Surveys - Maintenance - Header].[SurveyDate] DESC) as [Maintenance Updated],
 (select top 1 [Surveys - Maintenance - Header].[SurveyDate] from [Surveys - Maintenance - Header] where [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Maintenance - Header].[Updated] = 1 order by [Surveys - Maintenance - Header].[SurveyDate] DESC) as [Maintenance SurveyDate],
 (select top 1 [Surveys - Maintenance - Header].[SurveyorName] from [Surveys - Maintenance - Header] where [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Maintenance - Header].[Updated] = 1 order by [Surveys - Maintenance - Header].[SurveyDate] DESC) as [Maintenance SurveyorName],
 (select top 1 [Surveys - Decent Homes 2].[Updated] from [Surveys - Decent Homes 2] where [Surveys - Decent Homes 2].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Decent Homes 2].[Updated] = 1 order by [Surveys - Decent Homes 2].[SurveyDate] DESC) as [Decent Homes Updated],
 (select top 1 [Surveys - Decent Homes 2].[SurveyDate] from [Surveys - Decent Homes 2] where [Surveys - Decent Homes 2].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Decent Homes 2].[Updated] = 1 order by [Surveys - Decent Homes 2].[SurveyDate] DESC) as [Decent Homes SurveyDate],
 (select top 1 [Surveys - Decent Homes 2].[SurveyorName] from [Surveys - Decent Homes 2] where [Surveys - Decent Homes 2].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Decent Homes 2].[Updated] = 1 order by [Surveys - Decent Homes 2].[SurveyDate] DESC) as [Decent Homes SurveyorName],
 (select top 1 [Surveys - WHQS].[Updated] from [Surveys - WHQS] where [Surveys - WHQS].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - WHQS].[Updated] = 1 order by [Surveys - WHQS].[SurveyDate] DESC) as [WHQS Updated],
 (select top 1 [Surveys - WHQS].[SurveyDate] from [Surveys - WHQS] where [Surveys - WHQS].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - WHQS].[Updated] = 1 order by [Surveys - WHQS].[SurveyDate] DESC) as [WHQS SurveyDate],
 (select top 1 [Surveys - WHQS].[SurveyorName] from [Surveys - WHQS] where [Surveys - WHQS].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - WHQS].[Updated] = 1 order by [Surveys - WHQS].[SurveyDate] DESC) as [WHQS SurveyorName],
 (select top 1 [Surveys - HHSRS].[Updated] from [Surveys - HHSRS] where [Surveys - HHSRS].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - HHSRS].[Updated] = 1 order by [Surveys - HHSRS].[SurveyDate] DESC) as [HHSRS Updated],
 (select top 1 [Surveys - HHSRS].[SurveyDate] from [Surveys - HHSRS] where [Surveys - HHSRS].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - HHSRS].[Updated] = 1 order by [Surveys - HHSRS].[SurveyDate] DESC) as [HHSRS SurveyDate],
 (select top 1 [Surveys - HHSRS].[SurveyorName] from [Surveys - HHSRS] where [Surveys - HHSRS].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - HHSRS].[Updated] = 1 order by [Surveys - HHSRS].[SurveyDate] DESC) as [HHSRS SurveyorName],
 (select top 1 [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[Updated] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[Updated] = 1 order by [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[SurveyDate] DESC) as [RdSAP2005 Updated],
 (select top 1 [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[SurveyDate] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[Updated] = 1 order by [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[SurveyDate] DESC) as [RdSAP2005 SurveyDate],
 (select top 1 [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[SurveyorName] from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[Updated] = 1 order by [983 RdSAP2005-Surveys - Energy Survey - Data Reduced].[SurveyDate] DESC) as [RdSAP2005 SurveyorName],
 (select top 1 [Surveys - Photographs].[Updated] from [Surveys - Photographs] where [Surveys - Photographs].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Photographs].[Updated] = 1 order by [Surveys - Photographs].[SurveyDate] DESC) as [Photographs Updated],
 (select top 1 [Surveys - Photographs].[SurveyDate] from [Surveys - Photographs] where [Surveys - Photographs].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Photographs].[Updated] = 1 order by [Surveys - Photographs].[SurveyDate] DESC) as [Photographs SurveyDate],
 (select top 1 [Surveys - Photographs].[SurveyorName] from [Surveys - Photographs] where [Surveys - Photographs].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Photographs].[Updated] = 1 order by [Surveys - Photographs].[SurveyDate] DESC) as [Photographs SurveyorName],
 (select top 1 [Surveys - Specialist Surveys].[Updated] from [Surveys - Specialist Surveys] where [Surveys - Specialist Surveys].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Specialist Surveys].[Updated] = 1 order by [Surveys - Specialist Surveys].[SurveyDate] DESC) as [Specialist Surveys Updated],
 (select top 1 [Surveys - Specialist Surveys].[SurveyDate] from [Surveys - Specialist Surveys] where [Surveys - Specialist Surveys].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Specialist Surveys].[Updated] = 1 order by [Surveys - Specialist Surveys].[SurveyDate] DESC) as [Specialist Surveys SurveyDate],
 (select top 1 [Surveys - Specialist Surveys].[SurveyorName] from [Surveys - Specialist Surveys] where [Surveys - Specialist Surveys].[PropertyCode] = [Surveys - Properties].[PropertyCode] and [Surveys - Specialist Surveys].[Updated] = 1 order by [Surveys - Specialist Surveys].[SurveyDate] DESC) as [Specialist Surveys SurveyorName]
 from [Surveys - Properties] 
 ) As audittable
 
 where audittable.[Address SurveyDate] between " + Common.SqlHelpers.ConvertDateSqlString(StartDate) + @" and " + Common.SqlHelpers.ConvertDateSqlString(EndDate) + @" or
	 audittable.[Asbestos SurveyDate] between " + Common.SqlHelpers.ConvertDateSqlString(StartDate) + @" and " + Common.SqlHelpers.ConvertDateSqlString(EndDate) + @" or
	 audittable.[Attributes SurveyDate] between " + Common.SqlHelpers.ConvertDateSqlString(StartDate) + @" and " + Common.SqlHelpers.ConvertDateSqlString(EndDate) + @" or
	 audittable.[Maintenance SurveyDate] between " + Common.SqlHelpers.ConvertDateSqlString(StartDate) + @" and " + Common.SqlHelpers.ConvertDateSqlString(EndDate) + @" or
	 audittable.[Decent Homes SurveyDate] between " + Common.SqlHelpers.ConvertDateSqlString(StartDate) + @" and " + Common.SqlHelpers.ConvertDateSqlString(EndDate) + @" or
	 audittable.[WHQS SurveyDate] between " + Common.SqlHelpers.ConvertDateSqlString(StartDate) + @" and " + Common.SqlHelpers.ConvertDateSqlString(EndDate) + @" or
	 audittable.[HHSRS SurveyDate] between " + Common.SqlHelpers.ConvertDateSqlString(StartDate) + @" and " + Common.SqlHelpers.ConvertDateSqlString(EndDate) + @" or
	 audittable.[RdSAP2005 SurveyDate] between " + Common.SqlHelpers.ConvertDateSqlString(StartDate) + @" and " + Common.SqlHelpers.ConvertDateSqlString(EndDate) + @" or
	 audittable.[Photographs SurveyDate] between " + Common.SqlHelpers.ConvertDateSqlString(StartDate) + @" and " + Common.SqlHelpers.ConvertDateSqlString(EndDate) + @" or
	 audittable.[Specialist Surveys SurveyDate] between " + Common.SqlHelpers.ConvertDateSqlString(StartDate) + @" and " + Common.SqlHelpers.ConvertDateSqlString(EndDate);
                // Takes the SQL text, a sheet title, two flags and the Excel 97-2003 file format;
                // it runs the query itself once GenerateExcelDocument is called.
                var report = new AsposeCellsWrapper(sSQLStatement, "Partial Survey Audit", true, true, Aspose.Cells.SaveFormat.Excel97To2003);
                // Set to show a progress bar only; it is updated through the three events wired
                // below.
                var form = new PropertyAssetsProgressBar();
                form.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
                // All three handlers are attached before the thread starts, so no progress or
                // cancel event can fire before the form is listening.
                report.ResetProgressEvent += new AsposeCellsWrapper.ResetProgressEventDelegate(form.ResetProgress);
                report.UpdateProgressEvent += new AsposeCellsWrapper.UpdateProgressEventDelegate(form.UpdateProgress);
                report.CancelledEvent += new AsposeCellsWrapper.CancelledEventDelegate(form.Cancelled);
                // Show, not ShowDialog, so this method carries on and starts the thread without
                // blocking.
                form.Show();
                // The method returns as soon as the thread starts; exceptions thrown inside
                // GenerateExcelDocument are raised on that thread and are not seen by the catch
                // below.
                var t2 = new System.Threading.Thread(report.GenerateExcelDocument) { Name = "GenerateExcelDocument" };
                t2.Start();
            }
            catch (Exception ex)
            {
                // Covers only failures while building the query and starting the work, such as
                // date conversion or wrapper construction.
                Utilities.HandleException("Unable to produce the requested report at this time.", ex);
            }
            finally
            {
                this.Cursor = Cursors.Default;
            }
        }

        private void ExportFire_CheckedChanged(object sender, EventArgs e)
        {
            // Only records the choice; nothing is exported until the caller acts on CopyFire.
            CopyFire = ExportFire.Checked;
        }

        private void ApplyFire_Click(object sender, EventArgs e)
        {
            // Yes tells the opener to read PreserveFlags, the dates and CopyFire.
            DialogResult = DialogResult.Yes;
            Close();
        }

        private void Close_Click(object sender, EventArgs e)
        {
            // No tells the opener to ignore the options; the Cancel button is wired here.
            DialogResult = DialogResult.No;
            Close();
        }

        /// <summary>
        /// Creates an empty fire summary for every property that has assessments but no summary
        /// row. Example: assessments exist for 101, 102 and 103, and a summary exists only for 102,
        /// so summaries are created for 101 and 103. Everything runs in one transaction on one
        /// connection.
        /// </summary>
        private void button1_Click(object sender, EventArgs e)
        {
            SQLServer svr = Utilities.CreateSqlServer();
            FireDAO fireDataAccessObject = new FireDAO();
            try
            {
                svr.BeginTransaction();
                // DISTINCT means each property code is visited once, so a property gets at most
                // one new summary per run.
                DataTable AssessmentTable = svr.GetDataTable("select distinct [PropertyCode] from [Surveys - Fire - Assessments]");
                // Loaded once before the loop; rows inserted during the loop are not added to this
                // snapshot, which is why the DISTINCT above is needed.
                DataTable SummaryTable = svr.GetDataTable("select [PropertyCode] from [Surveys - Fire - Summary2]");
                for (int idx = 0; idx < AssessmentTable.Rows.Count; idx++)
                {
                    // Goes through the string form; a value that is not an integer throws and
                    // rolls back every insert made so far.
                    int PropertyCode = Convert.ToInt32(AssessmentTable.Rows[idx]["PropertyCode"].ToString());
                    // DataTable.Select runs in memory on the snapshot; no matching row means this
                    // property still needs a summary.
                    if (SummaryTable.Select("[PropertyCode] = " + PropertyCode).Length == 0)
                    {
                        Lifespan.Transfer_Objects.FireSummary FireSummaryTransferObject = new Lifespan.Transfer_Objects.FireSummary();
                        FireSummaryTransferObject.PropertyCode = PropertyCode;
                        // Only PropertyCode is set on the new object; the DAO gets the same
                        // SQLServer instance that holds the open transaction.
                        fireDataAccessObject.CreateFireSummary(FireSummaryTransferObject, svr);
                    }
                }
                // Commit happens only after every missing code is handled, so a run either adds
                // all summaries or, on any error, none.
                svr.CommitTransaction();
            }
            catch (Exception ex)
            {
                svr.RollbackTransaction();
                Utilities.HandleException(ex);
            }
            finally
            {
                // Runs after both commit and rollback, so the connection is released whatever the
                // outcome.
                svr.Dispose();
            }
        }

        private void buttonExportDataCards_Click(object sender, EventArgs e)
        {
            // Cancelling the folder picker stops the export before the buffer is cleared or the
            // file is written.
            if (folderBrowserDialog1.ShowDialog() != DialogResult.OK)
            {
                MessageBox.Show("Export aborted");
                return;
            }
            SDFExportList.Clear();
            // Header columns follow the same order as each row appended in SDFDirSearch, where the
            // file path is last.
            SDFExportList.AppendLine("SurveyTemplate\tUPRN\tPropertyCode\tAddress1\tAddress2\tRdSAP\tFilename");
            SDFDirSearch(folderBrowserDialog1.SelectedPath);
            // A fixed file name in the temp folder, overwritten on every run because append is
            // false.
            string ExportPath = System.IO.Path.Combine(SystemSettings.TempPath, @"out.txt");
            System.IO.StreamWriter sw = new System.IO.StreamWriter(ExportPath, false);
            sw.Write(SDFExportList.ToString());
            sw.Close();
            // Opens the file only after the writer is closed, so all buffered text is on disk.
            Utilities.OpenInProgram(ExportPath);
        }

        /// <summary>
        /// Depth-first search: for each subfolder it first handles any surveys.sdf in it, then
        /// recurses into it. Only subfolders are checked, so a surveys.sdf directly in the folder
        /// first passed in is not read. Folder listing errors are not caught here and pass up to
        /// the click handler.
        /// </summary>
        void SDFDirSearch(string sDir)
        {
            foreach (string d in System.IO.Directory.GetDirectories(sDir))
            {
                foreach (string f in System.IO.Directory.GetFiles(d, "surveys.sdf"))
                {
                    // Each surveys.sdf is opened as its own SQL CE database, and the using block
                    // closes it even when the catch below handles an error.
                    using (Common.SQLCeServer svr = new Common.SQLCeServer("Data Source=" + f))
                    {
                        try
                        {
                            System.Data.DataTable addresses = svr.GetDataTable("select [PropertyCode],[UPRN],[SurveyTemplate],[address1],[address2] from [lsSurveysAddresses]");
                            // The energy data is looked for in a file named lsEPC.sdf in the same
                            // folder as the surveys file.
                            string RdSAPSqlCe = System.IO.Path.GetDirectoryName(f) + @"\lsEPC.sdf";
                            if (!System.IO.File.Exists(RdSAPSqlCe))
                            {
                                SDFExportList.AppendLine(f + " not found");
                                // Leaves the try and moves on to the next surveys.sdf; the using
                                // block still disposes the connection.
                                continue;
                            }
                            using (Common.SQLCeServer svrRdSAPSqlCe = new Common.SQLCeServer("Data Source=" + RdSAPSqlCe))
                            {
                                for (int idx = 0; idx < addresses.Rows.Count; idx++)
                                {
                                    // One query per address; single quotes are doubled so the code
                                    // stays a valid SQL string literal.
                                    DataRow RdSAP = svrRdSAPSqlCe.GetDataRow("select [PropertyCode] from [Surveys - Properties] where [PropertyCode]='" + addresses.Rows[idx]["PropertyCode"].ToString().Replace("'", "''") + "'");
                                    // GetDataRow returning null means this property has no energy
                                    // data, so the RdSAP column prints False; otherwise it prints
                                    // True.
                                    bool RdSAPDataExist = (RdSAP != null);
                                    // Tab-separated in header order, with the full surveys.sdf
                                    // path as the last column so each row can be traced to its
                                    // file.
                                    SDFExportList.AppendLine(addresses.Rows[idx]["SurveyTemplate"].ToString() + "\t" + addresses.Rows[idx]["UPRN"].ToString() + "\t" + addresses.Rows[idx]["PropertyCode"].ToString() + "\t" + addresses.Rows[idx]["Address1"].ToString() + "\t" + addresses.Rows[idx]["Address2"].ToString() + "\t" + RdSAPDataExist.ToString() + "\t" + f);
                                }
                            }
                        }
                        catch (Exception ex)
                        {
                            // A file that fails to open or query adds one message line and the
                            // scan continues with the other files.
                            SDFExportList.AppendLine("Could not read filename " + f + " '" + ex.Message + "'");
                        }
                    }
                }
                // Recursion happens after this folder's files are read, so parent rows come before
                // rows from deeper folders.
                SDFDirSearch(d);
            }
        }

        private void StaffTools_Load(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// The components container is disposed only when disposing is true and it is not null.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Designer generated code

        /// <summary>
        /// Creates the four group boxes and their controls and wires every handler: CheckedChanged
        /// on the two checkboxes, and Click on the audit Export button, the missing-summary button,
        /// Apply, Cancel and Browse Folder.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(StaffTools));
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.End = new System.Windows.Forms.TextBox();
            this.Start = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.PreserveUpdatedFlags = new System.Windows.Forms.CheckBox();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.ExportSurveyAuditReport = new System.Windows.Forms.Button();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.button1 = new System.Windows.Forms.Button();
            this.ExportFire = new System.Windows.Forms.CheckBox();
            this.ApplyFire = new System.Windows.Forms.Button();
            this.Cancel = new System.Windows.Forms.Button();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.buttonExportDataCards = new System.Windows.Forms.Button();
            this.folderBrowserDialog1 = new System.Windows.Forms.FolderBrowserDialog();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.groupBox4.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.End);
            this.groupBox1.Controls.Add(this.Start);
            this.groupBox1.Controls.Add(this.label2);
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Controls.Add(this.PreserveUpdatedFlags);
            this.groupBox1.Location = new System.Drawing.Point(12, 12);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(472, 64);
            this.groupBox1.TabIndex = 0;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Preserving Updated Flags on Export";
            // 
            // End
            // 
            this.End.Location = new System.Drawing.Point(381, 26);
            this.End.Name = "End";
            this.End.ReadOnly = true;
            this.End.Size = new System.Drawing.Size(62, 20);
            this.End.TabIndex = 2;
            // 
            // Start
            // 
            this.Start.Location = new System.Drawing.Point(280, 27);
            this.Start.Name = "Start";
            this.Start.ReadOnly = true;
            this.Start.Size = new System.Drawing.Size(62, 20);
            this.Start.TabIndex = 1;
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(353, 29);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(20, 13);
            this.label2.TabIndex = 2;
            this.label2.Text = "To";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(187, 29);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(91, 13);
            this.label1.TabIndex = 1;
            this.label1.Text = "Date Range From";
            // 
            // PreserveUpdatedFlags
            // 
            this.PreserveUpdatedFlags.AutoSize = true;
            this.PreserveUpdatedFlags.Location = new System.Drawing.Point(18, 29);
            this.PreserveUpdatedFlags.Name = "PreserveUpdatedFlags";
            this.PreserveUpdatedFlags.Size = new System.Drawing.Size(140, 17);
            this.PreserveUpdatedFlags.TabIndex = 0;
            this.PreserveUpdatedFlags.Text = "Preserve Updated Flags";
            this.PreserveUpdatedFlags.UseVisualStyleBackColor = true;
            this.PreserveUpdatedFlags.CheckedChanged += new System.EventHandler(this.PreserveUpdatedFlags_CheckedChanged);
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.ExportSurveyAuditReport);
            this.groupBox2.Location = new System.Drawing.Point(12, 82);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(472, 54);
            this.groupBox2.TabIndex = 1;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Partial Survey Audit Report";
            // 
            // ExportSurveyAuditReport
            // 
            this.ExportSurveyAuditReport.Location = new System.Drawing.Point(18, 19);
            this.ExportSurveyAuditReport.Name = "ExportSurveyAuditReport";
            this.ExportSurveyAuditReport.Size = new System.Drawing.Size(62, 30);
            this.ExportSurveyAuditReport.TabIndex = 2;
            this.ExportSurveyAuditReport.Text = "Export";
            this.ExportSurveyAuditReport.UseVisualStyleBackColor = true;
            this.ExportSurveyAuditReport.Click += new System.EventHandler(this.ExportSurveyAuditReport_Click);
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.button1);
            this.groupBox3.Controls.Add(this.ExportFire);
            this.groupBox3.Location = new System.Drawing.Point(12, 142);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(472, 67);
            this.groupBox3.TabIndex = 2;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "Export Fire";
            // 
            // button1
            // 
            this.button1.ForeColor = System.Drawing.Color.Red;
            this.button1.Location = new System.Drawing.Point(302, 15);
            this.button1.Name = "button1";
            this.button1.Size = new System.Drawing.Size(141, 46);
            this.button1.TabIndex = 3;
            this.button1.Text = "Check for Assessments with Missing Summary";
            this.button1.UseVisualStyleBackColor = true;
            this.button1.Click += new System.EventHandler(this.button1_Click);
            // 
            // ExportFire
            // 
            this.ExportFire.AutoSize = true;
            this.ExportFire.Location = new System.Drawing.Point(18, 23);
            this.ExportFire.Name = "ExportFire";
            this.ExportFire.Size = new System.Drawing.Size(164, 17);
            this.ExportFire.TabIndex = 1;
            this.ExportFire.Text = "Export Fire Risk Assessments";
            this.ExportFire.UseVisualStyleBackColor = true;
            this.ExportFire.CheckedChanged += new System.EventHandler(this.ExportFire_CheckedChanged);
            // 
            // ApplyFire
            // 
            this.ApplyFire.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.ApplyFire.Location = new System.Drawing.Point(368, 357);
            this.ApplyFire.Name = "ApplyFire";
            this.ApplyFire.Size = new System.Drawing.Size(62, 34);
            this.ApplyFire.TabIndex = 2;
            this.ApplyFire.Text = "Apply";
            this.ApplyFire.UseVisualStyleBackColor = true;
            this.ApplyFire.Click += new System.EventHandler(this.ApplyFire_Click);
            // 
            // Cancel
            // 
            this.Cancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.Cancel.Location = new System.Drawing.Point(436, 357);
            this.Cancel.Name = "Cancel";
            this.Cancel.Size = new System.Drawing.Size(62, 34);
            this.Cancel.TabIndex = 3;
            this.Cancel.Text = "Cancel";
            this.Cancel.UseVisualStyleBackColor = true;
            this.Cancel.Click += new System.EventHandler(this.Close_Click);
            // 
            // groupBox4
            // 
            this.groupBox4.Controls.Add(this.buttonExportDataCards);
            this.groupBox4.Location = new System.Drawing.Point(12, 215);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(472, 71);
            this.groupBox4.TabIndex = 4;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "Lifesurvey data card export";
            // 
            // buttonExportDataCards
            // 
            this.buttonExportDataCards.Location = new System.Drawing.Point(6, 33);
            this.buttonExportDataCards.Name = "buttonExportDataCards";
            this.buttonExportDataCards.Size = new System.Drawing.Size(152, 23);
            this.buttonExportDataCards.TabIndex = 0;
            this.buttonExportDataCards.Text = "Browse Folder";
            this.buttonExportDataCards.UseVisualStyleBackColor = true;
            this.buttonExportDataCards.Click += new System.EventHandler(this.buttonExportDataCards_Click);
            // 
            // StaffTools
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(507, 394);
            this.Controls.Add(this.groupBox4);
            this.Controls.Add(this.Cancel);
            this.Controls.Add(this.ApplyFire);
            this.Controls.Add(this.groupBox3);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.groupBox1);
            this.Icon = global::Lifespan.Properties.Resources.LifespanHousing;
            this.Name = "StaffTools";
            this.Text = "StaffTools";
            this.Load += new System.EventHandler(this.StaffTools_Load);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.groupBox2.ResumeLayout(false);
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            this.groupBox4.ResumeLayout(false);
            this.ResumeLayout(false);

        }
        #endregion

        /// <summary>
        /// Dispose checks this for null before disposing it.
        /// </summary>
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.CheckBox PreserveUpdatedFlags;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TextBox End;
        private System.Windows.Forms.TextBox Start;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.Button ExportSurveyAuditReport;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.Button ApplyFire;
        private System.Windows.Forms.CheckBox ExportFire;
        private System.Windows.Forms.Button Cancel;
        /// <summary>
        /// Labelled as the check for assessments with a missing summary; its click runs
        /// button1_Click.
        /// </summary>
        private System.Windows.Forms.Button button1;
        private System.Windows.Forms.GroupBox groupBox4;
        private System.Windows.Forms.Button buttonExportDataCards;
        /// <summary>
        /// One instance is kept for the life of the form, so SelectedPath still holds the previous
        /// choice on later exports.
        /// </summary>
        private System.Windows.Forms.FolderBrowserDialog folderBrowserDialog1;
    }
}
