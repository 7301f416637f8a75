/*
 * Click handlers for the PropertyAssets form's menus, module toolbar and property-list context
 * menu. Most handlers create a dialog, sometimes pass it a mode through LoadFormData, and show it
 * modally, so the handler waits until the dialog closes. Module toolbar buttons each build a new
 * user control and pass it to AddModuleUserControl, which places it in the form. A few handlers do
 * more: they queue PDF downloads of lodged certificates, copy connection settings into SYSTEM.INI
 * before starting the legacy modules, build an Excel audit on a worker thread that reports to a
 * progress form, and rebuild the custom filter submenu from the database. The standard combo box
 * changes the shared SystemSettings.DecentHomesVersion, which the rest of the form reads when it
 * reloads the property list.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using Aspose.Cells;

using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using RdSAP2009;
using Lifespan.Properties;

namespace Lifespan
{
    public partial class PropertyAssets : Form
    {
        #region Menu Item Click Handlers

        private void startOfFinancialPerdioToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // ShowDialog blocks this handler until the dialog closes, and nothing is read back
            // from the dialog here, so any saving has to happen inside the dialog.
            FormSettingsFinancialYear loForm = new FormSettingsFinancialYear();
            loForm.ShowDialog();
        }

        private void timeFrameToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsDataAnalysis loForm = new FormSettingsDataAnalysis();
            // The same dialog class serves both time frame and discount rate; LoadFormData must
            // run before ShowDialog so the form opens in the right EditMode. The next handler
            // differs only in the enum value.
            loForm.LoadFormData(FormSettingsDataAnalysis.EditMode.TimeFrame);
            loForm.ShowDialog();
        }

        private void discountRateToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsDataAnalysis loForm = new FormSettingsDataAnalysis();
            loForm.LoadFormData(FormSettingsDataAnalysis.EditMode.DiscountRate);
            loForm.ShowDialog();
        }

        private void sendToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSendSurveys loForm = new FormSendSurveys();
            loForm.ShowDialog();
        }

        private void receiveToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormReceiveSurveys loForm = new FormReceiveSurveys();
            loForm.ShowDialog();
        }

        private void surveyTypesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormRatesTypes loForm = new FormRatesTypes();
            loForm.ShowDialog();
        }

        private void collectionsComponentDescriptiosnToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormRatesCollectionsComponents loForm = new FormRatesCollectionsComponents();
            loForm.ShowDialog();
        }

        private void locationDescriptionsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormRatesLocations loForm = new FormRatesLocations();
            loForm.ShowDialog();
        }

        private void componentRatesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormRatesHeadersDetails loForm = new FormRatesHeadersDetails();
            loForm.ShowDialog();
        }

        private void category1ToolStripMenuItem1_Click(object sender, EventArgs e)
        {
            // The four category handlers differ only in the enum value they pass to
            // OpenMaintenanceCategories. Adding a category therefore needs only another handler
            // like these.
            OpenMaintenanceCategories(Utilities.MaintenanceCategoryDescription.Category1);
        }

        private void category2ToolStripMenuItem1_Click(object sender, EventArgs e)
        {
            OpenMaintenanceCategories(Utilities.MaintenanceCategoryDescription.Category2);
        }

        private void category3ToolStripMenuItem1_Click(object sender, EventArgs e)
        {
            OpenMaintenanceCategories(Utilities.MaintenanceCategoryDescription.Category3);
        }

        private void category4ToolStripMenuItem1_Click(object sender, EventArgs e)
        {
            OpenMaintenanceCategories(Utilities.MaintenanceCategoryDescription.Category4);
        }

        private void OpenMaintenanceCategories(Utilities.MaintenanceCategoryDescription MaintenanceCategory)
        {
            // Shared by the four category handlers: the category is loaded into one settings
            // dialog before it is shown, so one form class edits every category.
            FormSettingsMaintenanceCategories loForm = new FormSettingsMaintenanceCategories();
            loForm.LoadFormData(MaintenanceCategory);
            loForm.ShowDialog();
        }

        private void propertyAttributesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsPropertyAttributes loForm = new FormSettingsPropertyAttributes();
            loForm.ShowDialog();
        }

        private void conditionCodesPriorityCodesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsConditions loForm = new FormSettingsConditions();
            loForm.ShowDialog();
        }

        private void elementDescriptionsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsElements loForm = new FormSettingsElements();
            loForm.ShowDialog();
        }

        private void specialistSurveyTypesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsSpecialist loForm = new FormSettingsSpecialist();
            loForm.ShowDialog();
        }

        private void waterDescriptionsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsWaterDescription loForm = new FormSettingsWaterDescription();
            loForm.ShowDialog();
        }

        private void contractorsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormContractor loForm = new FormContractor();
            loForm.ShowDialog();
        }

        private void rdSAPAccuntToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsRdSAP2005Login loForm = new FormSettingsRdSAP2005Login();
            loForm.ShowDialog();
        }

        private void printToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsPrintSurveyForm loForm = new FormSettingsPrintSurveyForm();
            loForm.ShowDialog();
        }

        private void updateCostsToolStripMenuItem_Click(object sender, EventArgs e)
        {
        }

        private void updateLifecyclesToolStripMenuItem_Click(object sender, EventArgs e)
        {
        }

        private void MenuItemCloning_Click(object sender, EventArgs e)
        {
            FormCloneProperties loForm = new FormCloneProperties();
            loForm.ShowDialog();
        }

        private void rescheduleOutstandingWorksToolStripMenuItem_Click(object sender, EventArgs e)
        {
            PropertyAssetsProgressBar loForm = new PropertyAssetsProgressBar();
            // PropertyAssetsProgressBar serves as a job runner here. The OperationType given to
            // LoadFormData picks the job, and the modal ShowDialog keeps the user from working in
            // the main form until it closes. The two handlers below follow the same pattern with
            // other operation types.
            loForm.LoadFormData(PropertyAssetsProgressBar.OperationType.RescheduleOutstandingWorks);
            loForm.ShowDialog();
        }

        private void rescheduleDecentHomesComponentsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            PropertyAssetsProgressBar loForm = new PropertyAssetsProgressBar();
            loForm.LoadFormData(PropertyAssetsProgressBar.OperationType.RescheduleDecentHomesAssessments);
            loForm.ShowDialog();
        }

        private void archiveDecentHomesAssessmentsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            PropertyAssetsProgressBar loForm = new PropertyAssetsProgressBar();
            loForm.LoadFormData(PropertyAssetsProgressBar.OperationType.ArchiveDecentHomesAssessments);
            loForm.ShowDialog();
        }

        private void downloadLodgedEPCsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Each certificate is saved as a file under SystemSettings.TempPath, so the folder
            // must exist before anything is queued. If the user declines to set it up, or leaves
            // the folder dialog with anything other than OK, the handler returns without querying
            // the database.
            if (!Directory.Exists(SystemSettings.TempPath))
            {
                if (DialogResult.Yes == MessageBox.Show("This feature requires the temporary directory to point to a valid location, as the energy performance certificate will be stored here.\nWould you like to setup the application path now?", "Invalid temporary directory", MessageBoxButtons.YesNo, MessageBoxIcon.Error))
                {
                    FormSettingsApplicationFolder loForm = new FormSettingsApplicationFolder();
                    if (DialogResult.OK != loForm.ShowDialog())
                    {
                        return;
                    }
                }
                else
                {
                    return;
                }
            }

            SQLServer loSQLServer = Utilities.CreateSqlServer();
            // Distinct ensures each RRN appears once, so a certificate lodged against several rows
            // is queued only once.
            string lsSQL = "select distinct [RRN] from [Sap - Lodged]";
            // FileList collects the pending downloads. It is filled inside the try block and is
            // only shown to the user if at least one entry was added.
            FormFileTransfer.FileTransfer FileList = new FormFileTransfer.FileTransfer();

            try
            {
                System.Data.DataTable loTable = loSQLServer.GetDataTable(lsSQL);
                for (int rows = 0; rows < loTable.Rows.Count; rows += 1)
                {
                    // The local target is TempPath joined with the RRN plus ".pdf". For example,
                    // an RRN of 1234 gives TempPath\1234.pdf, and that name is also what the
                    // existence check below tests.
                    string temp = Path.Combine(SystemSettings.TempPath, ConvertAdapter.ToString(loTable.Rows[rows]["RRN"] + ".pdf"));
                    // Certificates already on disk are skipped, so a repeat run queues only new
                    // RRNs. The download URL is the configured service base followed by
                    // RetrieveReport.aspx?rrn= and the RRN.
                    if (!File.Exists(temp))
                    {
                        FileList.AppendDownload(Lifespan.Properties.Settings.Default.Lifespan_LodgedReports_Service + "RetrieveReport.aspx?rrn=" + ConvertAdapter.ToString(loTable.Rows[rows]["RRN"]), temp, null);
                    }
                }
            }
            catch (Exception exc)
            {
                // A failure in either the query or the loop is rethrown wrapped with the SQL text.
                // The exception then reaches the caller carrying the statement that failed, and no
                // transfer form is opened.
                throw new DataAccessException(lsSQL, exc);
            }

            // A count of zero covers both an empty lodged table and the case where every RRN
            // already has its PDF; both get the information message instead of the transfer form.
            if (FileList.Count > 0)
            {
                FormFileTransfer loForm = new FormFileTransfer();
                loForm.LoadFormData("Downloading lodged energy performance certificates", FileList, true);
                loForm.ShowDialog();
            }
            else
            {
                MessageBox.Show("No energy performance certificates need to be downloaded at this time", "No new reports found", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        private void updateBoilerDatabaseToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Only an explicit No cancels. The update itself runs in the progress form under the
            // UpdateBoilerDatabase operation rather than in this handler.
            if (MessageBox.Show("You have chosen to Update the Boiler Efficiency Database from the Lifespan SAP Web Site.\r\n\r\nDo you wish to continue?", "Update boiler database?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
            {
                return;
            }

            PropertyAssetsProgressBar loForm = new PropertyAssetsProgressBar();
            loForm.LoadFormData(PropertyAssetsProgressBar.OperationType.UpdateBoilerDatabase);
            loForm.ShowDialog();
        }

        private void Update2009BoilerDatabaseToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (MessageBox.Show("You have chosen to Update the Boiler Efficiency Database from the Lifespan SAP Web Site.\r\n\r\nDo you wish to continue?", "Update boiler database?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
            {
                return;
            }

            // This update runs synchronously on the UI thread, so the wait cursor is the only sign
            // of activity until UpdateProductTables returns and the cursor is reset.
            Cursor.Current = Cursors.WaitCursor;

            SAP2009Calculations loSAPCalc = new SAP2009Calculations();
            // ProductDatabaseAddress is assigned on the class rather than the instance. It is set
            // from the application settings just before the update starts, so the update uses the
            // configured address.
            SAP2009Calculations.ProductDatabaseAddress = Lifespan.Properties.Settings.Default.Lifespan_SAPWebSite_ProductDatabase;
            loSAPCalc.UpdateProductTables();

            Cursor.Current = Cursors.Default;
        }

        private void updateBoilerDatabase991ToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (MessageBox.Show("You have chosen to Update the Boiler Efficiency Database from the Lifespan SAP Web Site.\r\n\r\nDo you wish to continue?", "Update boiler database?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
            {
                return;
            }

            Cursor.Current = Cursors.WaitCursor;

            // Same steps as the handler above, but with the type named through its full RdSAP2009
            // namespace. It also sets the static address before calling UpdateProductTables.
            RdSAP2009.SAP2009Calculations loSAPCalc = new RdSAP2009.SAP2009Calculations();
            RdSAP2009.SAP2009Calculations.ProductDatabaseAddress = Lifespan.Properties.Settings.Default.Lifespan_SAPWebSite_ProductDatabase;
            loSAPCalc.UpdateProductTables();

            Cursor.Current = Cursors.Default;
        }

        private void dataTrackerToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormToolsDataTracking loForm = new FormToolsDataTracking();
            loForm.ShowDialog();
        }

        private void genericInterfaceToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Generic_Interface.FormInterface loInterface = new Generic_Interface.FormInterface();
            loInterface.ShowDialog();
        }

        private void lifespanUserManualToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Reuses the form's help handler, as if help had been requested, passing a new object
            // as the sender and this form's location as the help point.
            PropertyAssets_HelpRequested(new object(), new HelpEventArgs(this.Location));
        }

        private void aboutLifespanToolStripMenuItem_Click(object sender, EventArgs e)
        {
            About loForm = new About();
            loForm.ShowDialog();
        }

        private void assessmentTypesToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormFire_AssessmentTypes loForm = new FormFire_AssessmentTypes();
            loForm.ShowDialog();
        }

        public void hazardsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormFire_Hazards loForm = new FormFire_Hazards();
            loForm.ShowDialog();
        }

        public void riskProtectionsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormFire_Protectors loForm = new FormFire_Protectors();
            loForm.ShowDialog();
        }

        public void trainingToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Unlike the other fire settings dialogs, this one is given the form's
            // currentPropertyCode when it is constructed.
            FormFire_TrainingDescriptions loForm = new FormFire_TrainingDescriptions(currentPropertyCode);
            loForm.ShowDialog();
        }

        private void costModellingToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // These handlers differ only in the option text. OpenLifeSpan writes that text into
            // SYSTEM.INI as AccessOptionDescription before starting the legacy modules.
            OpenLifeSpan("Cost Modelling");
        }

        private void customReportsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            OpenLifeSpan("Reports");
        }

        private void toolStripMenuItemCustomReports_Click(object sender, EventArgs e)
        {
            CustomReports loForm = new CustomReports();
            // Shown modelessly with Show, so both windows stay usable. When CustomReports raises
            // SearchNow, LoadPropertyAddressList runs and refreshes this form's property list. The
            // cost modelling handler below is wired the same way.
            loForm.SearchNow += new CustomReports.ReloadSearchResults(LoadPropertyAddressList);
            loForm.Show();
        }

        private void toolStripMenuItemCostModelling_Click(object sender, EventArgs e)
        {
            CostModelling loForm = new CostModelling();
            loForm.SearchNow += new CostModelling.ReloadSearchResults(LoadPropertyAddressList);
            loForm.Show();
        }

        private void componentUpdatingToolStripMenuItem_Click(object sender, EventArgs e)
        {
            OpenLifeSpan("Component Updating");
        }

        private void lifeEnergySAP2001ToolStripMenuItem_Click(object sender, EventArgs e)
        {
            OpenLifeSpan("LifeEnergy");
        }

        private void sendViaWebServiceToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSendSurveysViaService loForm = new FormSendSurveysViaService();
            loForm.ShowDialog();
        }

        private void receiveViaWebServiceToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormReceiveSurveysViaService loForm = new FormReceiveSurveysViaService();
            loForm.ShowDialog();
        }
        private void OpenLifeSpan(String AccessOption)
        {
            // SYSTEM.INI is written below, so the write check comes first. If the file is not
            // writable the user is told its full path and nothing is written or launched.
            UserFileAccessRights ufArs = new UserFileAccessRights(Path.Combine(Application.StartupPath, "SYSTEM.INI"));
            if (!ufArs.canWrite())
            {
                MessageBox.Show("Lifespan has determined the configuration file is not writable.\r\n\r\nThis will prevent use of the legacy modules.\r\n\r\nPlease instruct your IT to make this file writable:\r\n" + Path.Combine(Application.StartupPath, "SYSTEM.INI"), "Unable to write to configuration", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }
            SystemRegistry loSysReg = new SystemRegistry();
            IniFile loSysIni = new IniFile(Path.Combine(Application.StartupPath, "SYSTEM.INI"));
            // Copies four connection values from the registry configuration into [Application
            // Options], and the chosen menu option into [Access Options]. The legacy modules then
            // start with the same database connection as this application and with the requested
            // option.
            loSysIni.IniWriteValue("Application Options", "SQLServer", loSysReg.ReadConfiguration("SQLServer"));
            loSysIni.IniWriteValue("Application Options", "SQLDatabase", loSysReg.ReadConfiguration("SQLDatabase"));
            loSysIni.IniWriteValue("Application Options", "SQLUsername", loSysReg.ReadConfiguration("SQLUsername"));
            loSysIni.IniWriteValue("Application Options", "SQLPassword", loSysReg.ReadConfiguration("SQLPassword"));
            loSysIni.IniWriteValue("Access Options", "AccessOptionDescription", AccessOption);

            // The INI has already been updated when this check runs. If the .ade file is missing
            // from the application directory, the user gets an error and nothing is launched.
            string runtimeDir = Utilities.GetApplicationDirectory();
            string appToStart = runtimeDir + "\\LifespanAccessModules.ade";
            if (!File.Exists(appToStart))
            {
                MessageBox.Show("Unable to launch lifespan, the file could not be found.", "Can't load lifespan", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            Boolean MSAccessRuntimeInstalled = false;
            String MSAccessRuntimeInstallRootPath = "";
            try
            {
                // Reads the install root path from HKEY_LOCAL_MACHINE. Any exception, or a missing
                // key, leaves MSAccessRuntimeInstallRootPath empty, which only disables the second
                // launch attempt below.
                String SubKey = "SOFTWARE\\Microsoft\\Office\\" + + 10 + ".0\\Access\\InstallRoot";
                Microsoft.Win32.RegistryKey key;
                key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(SubKey, false);
                if (key != null)
                {
                    MSAccessRuntimeInstallRootPath = key.GetValue("Path").ToString();
                    key.Close();
                }
            }
            catch { }

            // Three attempts run in order, each only if the previous one returned false. First, an
            // already running msaccess process is focused. Next, MSACCESS.EXE under the install
            // root is started with /nostartup /runtime and the quoted .ade path. Last, the .ade
            // itself is opened with /runtime. Despite its name, the flag records whether a focus
            // or launch succeeded.
            MSAccessRuntimeInstalled = Utilities.SetFocusIfAlreadyRunning("msaccess");
            if (!MSAccessRuntimeInstalled && !String.IsNullOrEmpty(MSAccessRuntimeInstallRootPath) && File.Exists(MSAccessRuntimeInstallRootPath + "\\" + "MSACCESS.EXE"))
            {
                MSAccessRuntimeInstalled = Utilities.OpenFileType(MSAccessRuntimeInstallRootPath + "\\" + "MSACCESS.EXE", "/nostartup /runtime \"" + appToStart.ToString() + "\"");
            }
            if (!MSAccessRuntimeInstalled)
            {
                MSAccessRuntimeInstalled = Utilities.OpenFileType(appToStart, "/runtime");
            }
            if (!MSAccessRuntimeInstalled)
            {
                // Reached only when all three attempts returned false. The message shows the
                // registry location the install root lookup reads.
                MessageBox.Show("Unable to launch lifespan, please ensure the Microsoft Access Runtime is installed on this computer.\r\n\r\nNormally a reference is left at: \\HKEY_LOCAL_MACHINE\\SOFTWARE\\Microsoft\\Office\\" + +10 + ".0\\Access\\InstallRoot\\Path", "Can't load lifespan", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }


        private void omniledgerToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Lifespan.OmniledgerInterface.Configuration loForm = new Lifespan.OmniledgerInterface.Configuration();
            loForm.ShowDialog();
        }

        private void orchardArcHouseToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Lifespan.arcHouseInterface.Configuration loForm = new Lifespan.arcHouseInterface.Configuration();
            loForm.ShowDialog();
        }

        private void ratesUpliftToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormRatesUplift loForm = new FormRatesUplift();
            loForm.ShowDialog();
        }

        private void staffToolsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            StaffTools loForm = new StaffTools();
            loForm.ShowDialog();
        }

        private void pMAuditComparisonToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                // The wait cursor covers only building the query and starting the thread. The
                // finally block resets it as soon as the thread has started, not when the workbook
                // is finished.
                Cursor = Cursors.WaitCursor;
                // Selects maintenance items not yet completed (Completed null or 0), excluding
                // condition X, with the current ActionYear next to SurveyorActionYearAudit for
                // comparison. Style 103 formats SurveyDate as dd/mm/yyyy text. Because all joins
                // are inner joins, an item missing any lookup row is left out. Rows are ordered by
                // UPRN, type, location, component and material.
                string lsSql = @"
select 
[Surveys - Properties].[UPRN],
[Surveys - Properties].[Address1] as [Address 1],
[Surveys - Properties].[Address2] as [Address 2],
[Surveys - Properties].[Town],
[Surveys - Properties].[County],
[Surveys - Properties].[Postcode],
convert(varchar, [Surveys - Properties].[SurveyDate], 103) as [SurveyDate],
[Surveys - Properties].[CloneType] as [Survey Type],
[Lookup - Rates Types].[Type],
[Lookup - Maintenance Groups].[MaintenanceGroup] as [Location],
[Lookup - Rates Items].[Item] as [Component],
[Lookup - Rates Header].[Material],
[Lookup - Condition Codes].[Condition],
[Surveys - Maintenance - Data].[ActionYear] as [Replacement Year],
[Surveys - Maintenance - Data].[SurveyorActionYearAudit] as [Surveyor's Original Replacement Year]

from
[Surveys - Properties]
inner join [Surveys - Maintenance - Header]
on [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode]
inner join [Surveys - Maintenance - Data]
on [Surveys - Maintenance - Data].[MaintenanceHeaderCode] = [Surveys - Maintenance - Header].[MaintenanceHeaderCode]
inner join [Lookup - Rates Header] on 
[Lookup - Rates Header].[RatesHeaderCode] = [Surveys - Maintenance - Data].[RatesHeaderCode]
inner join [Lookup - Rates Items] on 
[Lookup - Rates Items].[RatesItemCode] = [Lookup - Rates Header].[RatesItemCode]
inner join [Lookup - Maintenance Groups] on 
[Lookup - Maintenance Groups].[MaintenanceGroupCode] = [Surveys - Maintenance - Data].[MaintenanceGroupCode]
inner join [Lookup - Rates Groups] on 
[Lookup - Rates Groups].[RatesGroupCode] = [Lookup - Maintenance Groups].[RatesGroupCode]
inner join [Lookup - Rates Types] on 
[Lookup - Rates Types].[RatesTypeCode] = [Lookup - Rates Groups].[RatesTypeCode]
inner join [Lookup - Condition Codes] on 
[Lookup - Condition Codes].[ConditionCode] = [Surveys - Maintenance - Data].[ConditionCode]

where ([Surveys - Maintenance - Data].[Completed] is null or [Surveys - Maintenance - Data].[Completed] = 0)
and [Lookup - Condition Codes].[Condition] <> 'X'

order by 
[Surveys - Properties].[UPRN],
[Lookup - Rates Types].[Type],
[Lookup - Maintenance Groups].[MaintenanceGroup],
[Lookup - Rates Items].[Item],
[Lookup - Rates Header].[Material]
";

                // The workbook is built in the Excel 97-2003 format under the name PM Audit, from
                // the query above.
                AsposeCellsWrapper report = new AsposeCellsWrapper(lsSql, "PM Audit", true, true, Aspose.Cells.SaveFormat.Excel97To2003);

                PropertyAssetsProgressBar loForm = new PropertyAssetsProgressBar();
                loForm.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);

                // All three events are wired before the thread starts, so the progress form
                // receives the first reset and update. The form is shown with Show, not
                // ShowDialog, because a modal call would block here until it closed, and the
                // thread would not start.
                report.ResetProgressEvent += new AsposeCellsWrapper.ResetProgressEventDelegate(loForm.ResetProgress);
                report.UpdateProgressEvent += new AsposeCellsWrapper.UpdateProgressEventDelegate(loForm.UpdateProgress);
                report.CancelledEvent += new AsposeCellsWrapper.CancelledEventDelegate(loForm.Cancelled);

                loForm.Show();


                // A thread created this way is a foreground thread by default, so the process
                // keeps running until GenerateExcelDocument returns. Only exceptions thrown while
                // setting up and starting the thread reach the catch below.
                Thread loThread = new Thread(new ThreadStart(report.GenerateExcelDocument));
                loThread.Name = "GenerateExcelDocument";
                loThread.Start();
            }
            catch (Exception exc)
            {
                Utilities.HandleException("Unable to produce the requested report at this time.", exc);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private void CiHA1ToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormRdSAP2009_ALTAZO loForm = new FormRdSAP2009_ALTAZO();
            // PointToScreen turns the panel's Left and Top values into screen coordinates, and the
            // dialog is placed there. It therefore opens over splitContainer1's second panel
            // rather than at its default position.
            loForm.Location = this.PointToScreen(new Point(splitContainer1.Panel2.Left, splitContainer1.Panel2.Top));

            loForm.ShowDialog();
            return;
        }
        #endregion
        #region Module Tool Click Handlers

        private void toolStripDecentHomesVersion_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The case labels match the combo's text, not its index. Any other text leaves the
            // settings unchanged but still runs the relayout and reload below.
            ToolStripComboBox cb = (ToolStripComboBox)sender;
            switch (cb.Text)
            {
                case "DH2":
                    // DH2 shows the Decent Homes button and its reschedule and archive menu items,
                    // hides WHQS, and relabels the summary group. The WHQS case sets the opposite
                    // visibility and its own labels.
                    SystemSettings.DecentHomesVersion = SystemSettings.ApplicationMode.DH2;
                    toolStripButtonWHQS.Visible = false;
                    toolStripDecentHomes.Visible = true;
                    rescheduleDecentHomesComponentsToolStripMenuItem.Visible = true;
                    archiveDecentHomesAssessmentsToolStripMenuItem.Visible = true;
                    groupBox1.Text = "Decent Homes Summary";
                    label3.Text = "Total Non Decent:";
                    label39.Text = "Avg Min Expend:";
                    label40.Text = "Total Decent:";
                    break;
                case "WHQS":
                    SystemSettings.DecentHomesVersion = SystemSettings.ApplicationMode.WHQS;
                    toolStripButtonWHQS.Visible = true;
                    toolStripDecentHomes.Visible = false;
                    rescheduleDecentHomesComponentsToolStripMenuItem.Visible = false;
                    archiveDecentHomesAssessmentsToolStripMenuItem.Visible = false;
                    groupBox1.Text = "Welsh Housing Quality Standard Summary";
                    label3.Text = "Total Non Compliant:";
                    label39.Text = "Avg Expend Required:";
                    label40.Text = "Total Compliant:";
                    break;
                default:
                    break;
            }
            // The module bar lays its buttons out again, as one is shown and one hidden.
            toolStripButtonWHQS.Owner.PerformLayout();
            toolStripButtonWHQS.Owner.Invalidate();

            SendKeys.Send("%"); // Prevent changing the tab when the mouse wheel is scrolled on the combo box
            // After the mode changes, the address module is opened by calling its click handler
            // directly, and the property list is reloaded so it reflects the new
            // DecentHomesVersion.
            toolStripAddress_Click(sender, EventArgs.Empty);
            LoadPropertyAddressList();
        }

        private void toolStripDecentHomes_Click(object sender, EventArgs e)
        {
            // Each click builds a new control instance, so no module state is kept between clicks
            // in these handlers. AddModuleUserControl decides how the new control replaces what is
            // shown.
            UserControlDecentHomes loControl = new UserControlDecentHomes();
            AddModuleUserControl(loControl);
        }

        private void toolStripPropertyAttributes_Click(object sender, EventArgs e)
        {
            UserControlAttributesAndNotes loControl = new UserControlAttributesAndNotes();
            AddModuleUserControl(loControl);
        }

        private void toolStripPlannedMaintenance_Click(object sender, EventArgs e)
        {
            UserControlPlannedMaintenance loControl = new UserControlPlannedMaintenance();
            AddModuleUserControl(loControl);
        }

        private void toolStripButtonCyclicalMaintenance_Click(object sender, EventArgs e)
        {
            AddModuleUserControl(new UserControlCyclicalMaintenance());
        }

        private void toolStripAddress_Click(object sender, EventArgs e)
        {
            UserControlAddress loControl = new UserControlAddress();
            AddModuleUserControl(loControl);
        }

        private void toolStripAsbestos_Click(object sender, EventArgs e)
        {
            UserControlAsbestos loControl = new UserControlAsbestos();
            AddModuleUserControl(loControl);
        }

        private void toolStripHHSRS_Click(object sender, EventArgs e)
        {
            UserControlHHSRS loControl = new UserControlHHSRS();
            AddModuleUserControl(loControl);
        }

        private void toolStripAttachments_Click(object sender, EventArgs e)
        {
            // Documents, this is called attachments in the code - but for this application this is where we store the user documents, name is correct!
            UserControlDocuments loControl = new UserControlDocuments();
            AddModuleUserControl(loControl);
        }

        private void toolStripPhotos_Click(object sender, EventArgs e)
        {
            UserControlPhotographs loControl = new UserControlPhotographs();
            AddModuleUserControl(loControl);
        }

        private void toolStripAppliances_Click(object sender, EventArgs e)
        {
            UserControlAppliances loControl = new UserControlAppliances();
            AddModuleUserControl(loControl);
        }

        private void toolStripSpecialistSurveys_Click(object sender, EventArgs e)
        {
            UserControlSpecialistSurveys loControl = new UserControlSpecialistSurveys();
            AddModuleUserControl(loControl);
        }

        private void toolStripButtonWHQS_Click(object sender, EventArgs e)
        {
            UserControlWHQS loControl = new UserControlWHQS();
            AddModuleUserControl(loControl);
        }

        private void toolStripEnergyEfficiency_Click(object sender, EventArgs e)
        {
            UserControlRdSAP2005 loForm = new UserControlRdSAP2005();
            AddModuleUserControl(loForm);
        }

        private void toolStripRdSAP2009_991_Click(object sender, EventArgs e)
        {
            // The product table is checked before the module opens. An empty table only produces a
            // warning, and a failed query is reported through HandleException. In both cases the
            // handler still goes on to open the module.
            SQLServer loSQLServer = Utilities.CreateSqlServer();

            try
            {
                string lsSQL = "select * from [991 RdSAP2009-Product_Manufacturer1]";
                System.Data.DataTable loTable = loSQLServer.GetDataTable(lsSQL);
                if (loTable.Rows.Count == 0)
                {
                    MessageBox.Show("Before using RdSAP2009 (9.91) for the first time you must download the 2009 Boiler Database from the Tools menu.");
                }
            }
            catch (Exception exc)
            {
                Utilities.HandleException("Unable to check for Product Database", exc);
            }
            finally
            {
                // The connection is disposed in finally whatever the check's outcome. The module
                // control is created after this block.
                loSQLServer.Dispose();
            }

            UserControlRdSAP2009_991 loForm = new UserControlRdSAP2009_991();
            AddModuleUserControl(loForm);
        }

        private void toolStripPlans_Click(object sender, EventArgs e)
        {
            UserControlPlans loForm = new UserControlPlans();
            AddModuleUserControl(loForm);
        }

        private void toolStripEcohomes_Click(object sender, EventArgs e)
        {
            UserControlEcohomes loForm = new UserControlEcohomes();
            AddModuleUserControl(loForm);
        }

        private void toolStripFireAssessments_Click(object sender, EventArgs e)
        {
            UserControlFireAssesment2 loForm = new UserControlFireAssesment2();
            AddModuleUserControl(loForm);
        }
        private void toolStripWaterAssessments_Click(object sender, EventArgs e)
        {
            UserControlWaterRisk loForm = new UserControlWaterRisk();
            AddModuleUserControl(loForm);
        }

        private void toolStripRdSAP2009_Click(object sender, EventArgs e)
        {
            // Same check as the 9.91 handler, but against [Product_Manufacturer1] instead of the
            // 991-prefixed table.
            SQLServer loSQLServer = Utilities.CreateSqlServer();

            try
            {
                string lsSQL = "select * from [Product_Manufacturer1]";
                System.Data.DataTable loTable = loSQLServer.GetDataTable(lsSQL);
                if (loTable.Rows.Count == 0)
                {
                    MessageBox.Show("Before using RdSAP2009 for the first time you must download the 2009 Boiler Database from the Tools menu.");
                }
            }
            catch (Exception exc)
            {
                Utilities.HandleException("Unable to check for Product Database", exc);
            }
            finally
            {
                loSQLServer.Dispose();
            }

            UserControlRdSAP2009 loForm = new UserControlRdSAP2009();
            AddModuleUserControl(loForm);
        }
        #endregion

        #region Custom Filters

        private void copyAPropertyToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Nothing happens without a selection. With several properties selected, only the
            // first selected item is used.
            if (dynamicPropertyList.VirtualModeSelectedItems.Count <= 0)
            {
                return;
            }

            // The list item's Tag holds the property code. Convert.ToInt32 turns it into the int
            // that FormCopyProperty.LoadFormData takes.
            int PropertyCode = Convert.ToInt32(dynamicPropertyList.VirtualModeSelectedItems[0].Tag);
            
            FormCopyProperty loForm = new FormCopyProperty();
            loForm.LoadFormData(PropertyCode);
            loForm.ShowDialog();
        }

        private void contextMenuStrip1_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            bool selected = dynamicPropertyList.VirtualModeSelectedItems.Count > 0;
            // The copy, delete and copy-a-property items need a selection and
            // ModulesPropertySummary equal to 1 for the current user. The report and rank items
            // need only a selection.
            copyComponentsToolStripMenuItem.Enabled = selected && SystemSettings.CurrentUser.ModulesPropertySummary == 1;
            deletePropertiesToolStripMenuItem.Enabled = selected && SystemSettings.CurrentUser.ModulesPropertySummary == 1;
            copyAPropertyToolStripMenuItem.Enabled = selected && SystemSettings.CurrentUser.ModulesPropertySummary == 1;
            toolStripMenuItemReport.Enabled = selected;
            rankPropertiesToolStripMenuItem.Enabled = selected;

            SQLServer loSQLServer = Utilities.CreateSqlServer();

            try
            {
                Cursor = Cursors.WaitCursor;

                // The submenu is cleared and reloaded from the database each time the context menu
                // opens, so filters saved since the last opening appear and entries are not
                // duplicated.
                CustomFiltersMenuItem.DropDownItems.Clear();

                List<CustomFilterDesign> lstCustomFilterDesigns = new CustomFilterDesignDao().SelectMultipleCustomFilterDesign(loSQLServer);

                foreach (CustomFilterDesign loCustomFilterDesign in lstCustomFilterDesigns)
                {
                    ToolStripMenuItem loMenuItem = new ToolStripMenuItem(loCustomFilterDesign.Name);
                    loMenuItem.Click += new EventHandler(CustomFiltersDropDownItem_Click);
                    loMenuItem.Image = Resources.Filter;
                    // The Tag keeps the whole CustomFilterDesign, so the click handler can rebuild
                    // the filter without another query.
                    loMenuItem.Tag = loCustomFilterDesign;
                    // Filters with an empty UserName are appended at the end. The current user's
                    // filters are inserted at position 0 in blue, and other users' filters are
                    // skipped. For example, rows shared A, mine B, mine C, shared D produce the
                    // order C, B, A, D.
                    if (String.IsNullOrEmpty(loCustomFilterDesign.UserName))
                    {
                        CustomFiltersMenuItem.DropDownItems.Insert(CustomFiltersMenuItem.DropDownItems.Count, loMenuItem);
                    }
                    else if (SystemSettings.CurrentUser.UserName == loCustomFilterDesign.UserName)
                    {
                        loMenuItem.ForeColor = Color.Blue;
                        CustomFiltersMenuItem.DropDownItems.Insert(0, loMenuItem);
                    }
                }
            }
            catch (Exception exc)
            {
                Utilities.HandleException("Unable to load saved custom filter list", exc);
            }
            finally
            {
                Cursor = Cursors.Default;
                loSQLServer.Dispose();
            }
            // The submenu is disabled when it is empty. This also covers a load failure, because
            // Clear ran before the query.
            CustomFiltersMenuItem.Enabled = CustomFiltersMenuItem.DropDownItems.Count > 0;

            // This handler never cancels the opening, so the context menu is shown even when the
            // filter list failed to load.
            e.Cancel = false;
        }

        private void CustomFiltersDropDownItem_Click(object sender, EventArgs e)
        {
            ToolStripMenuItem loMenuItem = (ToolStripMenuItem)sender;
            CustomFilterDesign loCustomFilterDesign = (CustomFilterDesign)loMenuItem.Tag;
            // The saved filter XML is deserialised into a new container on each click. Both the
            // design and the container are then passed to LoadFilter.
            CustomFilterContainer loCustomFilterContainer = loCustomFilterDesign.DeserialiseCustomFilterContainer(loCustomFilterDesign.FilterDesignXml);
            LoadFilter(loCustomFilterDesign, loCustomFilterContainer);

        }

        #endregion
    }
}
