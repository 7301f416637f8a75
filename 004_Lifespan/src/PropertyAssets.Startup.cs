/*
 * Starts up and wires the main property list window. The constructor allows one running instance
 * through a named mutex, checks file permissions, and either shows the login dialog or sets up a
 * default administrator, leaving a connection in the server field. The Load handler then runs
 * UpdateDatabase on that connection, creates the shared property filter, subscribes to its events,
 * and applies custom prompts and user permissions to menus and toolbars. The filter's threads
 * report back through handlers that move onto the UI thread with Invoke or BeginInvoke before
 * touching controls. A CloseApplication flag set in the constructor makes Load close the form
 * instead of connecting.
 */
#region Imported Namespaces
using System;
using System.ComponentModel;
using System.Threading;
using Lifespan.Business_Objects;
using System.Windows.Forms;
using System.Web;
using System.Security.Permissions;
using Lifespan.Common;
using System.Configuration;
using Lifespan.Core;
using System.Web.Services.Protocols;
using System.Collections.Generic;
using Lifespan.Data_Access_Objects;

#endregion

namespace Lifespan
{
    public partial class PropertyAssets : Form
    {
        /// <summary>
        /// Created together with the form instance, because field initializers run before the
        /// constructor body, so the login dialog exists before the constructor decides whether to
        /// show it.
        /// </summary>
        private Login loginFrm = new Login();   
        /// <summary>
        /// Held in a static field so the named mutex keeps a live reference for as long as the
        /// process runs; if nothing referenced it, the garbage collector could finalize it and
        /// close its handle, and a second instance would then start normally.
        /// </summary>
        private static Mutex instanceMutex;

        //Use this constructor to login automatically - used for testing and only works with MS SQL
        private PropertyAssets()
        {
            InitializeComponent();
            // Builds the connection string from the server and database names in SystemSettings,
            // skipping the login dialog and the permission and instance checks done in the public
            // constructor.
            server = new SQLServer("Data Source=" + SystemSettings.SQLServer + ";user=lifespan;pwd=PASSWORD_PLACEHOLDER;Initial Catalog=" + SystemSettings.SQLDatabase + ";");
        }

        /// <summary>
        /// Runs in this order: hide the restricted menus, check file trust, check for a single
        /// instance, then log in. Each early return sets CloseApplication and leaves server unset,
        /// so PropertyAssets_Load must test that flag before it uses the connection.
        /// </summary>
        public PropertyAssets(bool SkipLoginScreen)
        {
            InitializeComponent();

            //Web service and cloning menus are only available inside the development domain
            if (Environment.UserDomainName != "QUARETO")
            {
                // The separator is hidden along with the web service items so no stray divider is
                // left in the menu.
                webServiceStripSeparator.Visible = false;
                sendViaWebServiceToolStripMenuItem.Visible = false;
                receiveViaWebServiceToolStripMenuItem.Visible = false;
                MenuItemCloning.Visible = false;
            }
            try
            {
                // Demand throws when the code runs with less than full file access, as it can when
                // started from a network share. The empty catch only warns the user, so startup
                // carries on in limited trust.
                new FileIOPermission(PermissionState.Unrestricted).Demand();
            }
            catch
            {
                MessageBox.Show("Lifespan needs full trust to function correctly, you can continue using lifespan but some functions will be disabled.\n\nIf you are running Lifespan from a network location you can increase the trust by going to \"Microsoft .NET Framework 2.0 Configuration\" from administrator tools within control panel.", "Limited trust detected", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
            }

            bool createdNew;
            // createdNew comes back false when another process already holds a mutex named
            // "LifespanHousing", which is how a second copy is detected. initiallyOwned is false,
            // so this call never takes ownership; the mutex's existence alone is the marker.
            Mutex mutex = new Mutex(false, "LifespanHousing", out createdNew);
            instanceMutex = mutex;
            // For a second copy, only the warning is shown and the flag is set; login and the
            // connection are skipped.
            if (!createdNew)
            {
                MessageBox.Show("Lifespan is already running, only one instance is supported at this time.", "Lifespan already running", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                CloseApplication = true;
                return;
            }


            // With SkipLoginScreen true, a new blank UserAccount gets administrator permissions
            // and the organisation and user settings get new default objects. Nothing is read from
            // the database for the user before the connection is built.
            if (SkipLoginScreen)
            {
                SystemSettings.CurrentUser = new Lifespan.Transfer_Objects.UserAccount();
                Lifespan.Business_Objects.UserAccountBusObj userBusObj = new Lifespan.Business_Objects.UserAccountBusObj(SystemSettings.CurrentUser);
                userBusObj.SetAdministratorPermissions();
                SystemSettings.OrganisationSettings = new Lifespan.Core.SystemOrganisationSettings();
                SystemSettings.UserSettings = new Lifespan.Core.SystemUserSettings();
                server = new SQLServer("Data Source=" + SystemSettings.SQLServer + ";user=lifespan;pwd=PASSWORD_PLACEHOLDER;Initial Catalog=" + SystemSettings.SQLDatabase + ";");
            }
            else
            {
                // The main form is hidden while the modal login dialog is up, and shown again only
                // after a successful login.
                this.Hide();
                // Any result other than Cancel counts as a successful login; only Cancel ends
                // startup.
                if (loginFrm.ShowDialog() == DialogResult.Cancel)
                {
                    loginFrm.Close();
                    CloseApplication = true;
                    return;
                }
                else
                {
                    // When login succeeds, the connection comes from Utilities.CreateSqlServer
                    // instead of a string built here.
                    server = Utilities.CreateSqlServer();
                    this.Show();
                }
            }
        }

        /// <summary>
        /// AddModuleUserControl sets UpdateModules to null whenever a module is swapped, so
        /// handlers added by an earlier module stop being called.
        /// </summary>
        public event UpdateHandler UpdateModules;
        public event ClearHandler ClearModules;

        /// <summary>
        /// The summary labels are set to "0" and the filter description is cleared before the
        /// CloseApplication check, so they start from a known value on both paths. The wait cursor
        /// is set back to the default only on the connected path.
        /// </summary>
        private void PropertyAssets_Load(object sender, EventArgs e)
        {
            this.Cursor = Cursors.WaitCursor;
            DHCompliant.Text = "0";
            DHNonCompliant.Text = "0";
            DHCost.Text = "0";
            EEEIRating.Text = "0";
            EESapRating.Text = "0";
            EEEnergyCost.Text = "0";
            EE5EIRating.Text = "0";
            EE5SapRating.Text = "0";
            EE5EnergyCost.Text = "0";
            PMRepairCost.Text = "0";
            PMReplaceCost.Text = "0";
            PMTotalCost.Text = "0";
            PMAnnualisedSum.Text = "0";
            PMRepairCost2.Text = "0";
            PMReplaceCost2.Text = "0";
            PMTotalCost2.Text = "0";
            PMAnnualisedSum2.Text = "0";
            RdSap2009_991SapRating.Text = "0";
            RdSap2009_991ERating.Text = "0";
            RdSap2009_991EnergyCost.Text = "0";
            labelPropertyListCount.Text = "0";
            labelAllPropertiesCount.Text = "0";
            PropertyFilterDescription.Text = "";

            if (CloseApplication)
            {
                // Reached after a duplicate instance or a cancelled login. Close and
                // Application.Exit end the window before the null server is ever used.
                this.Close();
                Application.Exit();
            }
            else
            {
                // The database step runs first, before the property filter is created on the same
                // connection.
                new UpdateDatabase().Run(server);
                // Utilities.PropertyFilter must be assigned here, before ApplyCustomizations,
                // because that method writes PropertyFilter.AutoRank and would fail on a null
                // filter.
                Utilities.PropertyFilter = new PropertyListFilter(server, ref AddressList);
                Utilities.PropertyFilter.UpdateAddressListEvent += PropertyFilter_UpdateAddressListEvent;
                Utilities.PropertyFilter.PropertyRatingsThreadExceptionEvent += PropertyFilter_PropertyRatingsThreadEvent;
                Utilities.PropertyFilter.HumanReadableQuery += AddressList_HumanReadableQuery;
                ApplyCustomizations();
                ApplySecurityPermissions();
                // The list starts out of virtual mode. It only switches to virtual mode when the
                // filter reports "Painting user layout" in AddressList_HumanReadableQuery.
                dynamicPropertyList.VirtualMode = false;
                toolStripAddress_Click(sender, EventArgs.Empty);
                this.Text = "Property Assets - Connected to " + SystemSettings.SQLDatabase;
                SubsetList.server = null;
                // Each handler is detached while SelectedIndex is set to -1 and attached again
                // afterwards, so clearing the selection does not run the subset logic during
                // startup.
                SubsetType.SelectedIndexChanged -= SubsetType_SelectedIndexChanged;
                SubsetType.SelectedIndex = -1;
                SubsetType.SelectedIndexChanged += SubsetType_SelectedIndexChanged;
                SubsetList.SelectedIndexChanged -= SubsetList_SelectedIndexChanged;
                SubsetList.SelectedIndex = -1;
                SubsetList.SelectedIndexChanged += SubsetList_SelectedIndexChanged;
                SubsetList.Visible = false;
                FixAddressListForRanking(SystemSettings.AutoRank);
                this.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// Runs on the filter's rating thread. BeginInvoke queues the call onto the UI thread
        /// without blocking the worker, and the re-entered call then shows the error with this form
        /// as owner.
        /// </summary>
        private void PropertyFilter_PropertyRatingsThreadEvent(object sender, HandleThreadedExceptionEventArgs e)  {
            if (InvokeRequired) {
                var d = new HandleThreadedExceptionEventHandler(PropertyFilter_PropertyRatingsThreadEvent);
                BeginInvoke(d, new object[] { sender, e });
            }
            else
                Utilities.HandleException("Unable to rate property", e.Exception, this);
        }

        /// <summary>
        /// Invoke blocks the worker until the UI thread has applied the rankings. The
        /// PropertyRankings.Clear at the end therefore happens before the worker resumes and can
        /// reuse the dictionary.
        /// </summary>
        private void PropertyFilter_UpdateAddressListEvent(object sender, UpdateAddressListCallBackEventArgs e) {
            if (InvokeRequired) {
                var d = new UpdateAddressListCallBackEventHandler(PropertyFilter_UpdateAddressListEvent);
                Invoke(d, new object[] { sender, e });
            }
            else {
                // Each key is an index into AddressItemArray and each value carries the
                // OverallRanking to show in column e.SubItem.
                foreach (KeyValuePair<int, Lifespan.Transfer_Objects.PropertyAppraisal> kvp in e.PropertyRankings) {
                    // A ranking is written only if the row index and column exist and the cell is
                    // still empty, so rankings already shown are not overwritten. For example, key
                    // 5 with an array of length 3 is skipped. "{0:N0}" rounds to a whole number
                    // with group separators, so 1234.6 shows as "1,235" in a culture that groups
                    // with commas.
                    if (Utilities.PropertyFilter.AddressItemArray != null && Utilities.PropertyFilter.AddressItemArray.Length > 0 && Utilities.PropertyFilter.AddressItemArray.Length > kvp.Key &&
                        Utilities.PropertyFilter.AddressItemArray[kvp.Key].SubItems.Count > e.SubItem &&
                        String.IsNullOrEmpty(Utilities.PropertyFilter.AddressItemArray[kvp.Key].SubItems[e.SubItem].Text)) 
                        Utilities.PropertyFilter.AddressItemArray[kvp.Key].SubItems[e.SubItem].Text = String.Format(Utilities.culture, "{0:N0}", kvp.Value.OverallRanking); 
                }
                // Refresh is called once after the whole batch, not once per row, and it is what
                // makes the new cell text appear.
                e.PropertyRankings.Clear(); dynamicPropertyList.Refresh();
            }
        }

        private void PropertyAssets_HelpButtonClicked(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // The title bar help button is routed to the same handler as F1, passing the form's
            // location as the help position.
            this.PropertyAssets_HelpRequested(new object(), new HelpEventArgs(Location));
        }

        private void PropertyAssets_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
            Utilities.ShowHelp("Property_Assets");
        }

        /// <summary>
        /// Menu items tied to numeric fields are enabled when the value is non-zero; boolean fields
        /// are copied straight to Enabled. Several items share one field, such as Survey15,
        /// MainMenu13, MainMenu6 and MainMenu5, so they always switch together.
        /// </summary>
        private void ApplySecurityPermissions()
        {
            //Make sure private loggout hasn't happened.
            if (SystemSettings.CurrentUser == null) return;

            districtToolStripMenuItem.Enabled = (SystemSettings.CurrentUser.PropertyDetails2 != 0);
            estateToolStripMenuItem.Enabled = (SystemSettings.CurrentUser.PropertyDetails3 != 0);
            blockToolStripMenuItem.Enabled = (SystemSettings.CurrentUser.PropertyDetails4 != 0);
            archetypesToolStripMenuItem.Enabled = (SystemSettings.CurrentUser.PropertyDetails5 != 0);
            StripMenuItemAnalysis1Code.Enabled = (SystemSettings.CurrentUser.PropertyDetails6 != 0);
            StripMenuItemAnalysis2Code.Enabled = (SystemSettings.CurrentUser.PropertyDetails7 != 0);
            StripMenuItemAnalysis3Code.Enabled = (SystemSettings.CurrentUser.PropertyDetails8 != 0);
            StripMenuItemAnalysis4Code.Enabled = (SystemSettings.CurrentUser.PropertyDetails9 != 0);

            organisationToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Settings8;
            logoToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Settings1;
            customiseToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Settings6;
            managerUsersToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Settings3;
            changePasswordToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Settings2;
           
            dataAnalysisToolStripMenuItem.Enabled = SystemSettings.CurrentUser.MainMenu4;
            startOfFinancialPerdioToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Analysis1;
            timeFrameToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Analysis2;
            discountRateToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Analysis3;

            surveyDesignToolStripMenuItem.Enabled = SystemSettings.CurrentUser.MainMenu12;
            propertyAttributesToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Survey1;
            specialistSurveyTypesToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Survey11;
            conditionCodesPriorityCodesToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Survey6;
            elementDescriptionsToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Survey4;
            
            projectManagementSettingsToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Survey15;
            projectManagementToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Survey15;

            category1ToolStripMenuItem1.Enabled = SystemSettings.CurrentUser.Survey7;
            category2ToolStripMenuItem1.Enabled = SystemSettings.CurrentUser.Survey8;
            category3ToolStripMenuItem1.Enabled = SystemSettings.CurrentUser.Survey9;
            category4ToolStripMenuItem1.Enabled = SystemSettings.CurrentUser.Survey10;
            surveyTypesToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Survey12;
            collectionsComponentDescriptiosnToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Survey2;
            locationDescriptionsToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Survey5;
            componentRatesToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Survey3;
            ratesUpliftToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Survey14;
            propertySurveyFormToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Survey13;

            lifesurveyToolStripMenuItem.Enabled = SystemSettings.CurrentUser.MainMenu13;
            sendToolStripMenuItem.Enabled = SystemSettings.CurrentUser.MainMenu13;
            receiveToolStripMenuItem.Enabled = SystemSettings.CurrentUser.MainMenu13;
            costModellingToolStripMenuItem.Enabled = SystemSettings.CurrentUser.MainMenu6;
            toolStripMenuItemCostModelling.Enabled = SystemSettings.CurrentUser.MainMenu6;
            customReportsToolStripMenuItem.Enabled = SystemSettings.CurrentUser.MainMenu5;
            toolStripMenuItemCustomReports.Enabled = SystemSettings.CurrentUser.MainMenu5;
            toolsToolStripMenuItem.Enabled = SystemSettings.CurrentUser.MainMenu10;
            progressUpdatingToolStripMenuItem.Enabled = SystemSettings.CurrentUser.MainMenu7;
            rescheduleOutstandingWorksToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Progress1;
            rescheduleDecentHomesComponentsToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Progress2;
            archiveDecentHomesAssessmentsToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Progress3;
            componentUpdatingToolStripMenuItem.Enabled = SystemSettings.CurrentUser.MainMenu8;

            genericInterfaceToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Settings15;
            dataTrackerToolStripMenuItem.Enabled = SystemSettings.CurrentUser.Settings14;

            // Each module button needs both its module flag above zero and PropertyDetails1 above
            // zero. For example, ModulesDecentHomes = 1 with PropertyDetails1 = 0 leaves the
            // button disabled.
            toolStripPropertyAttributes.Enabled = (SystemSettings.CurrentUser.ModulesAttributesNotes > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            // The WHQS and Decent Homes buttons both depend on ModulesDecentHomes;
            // ApplyCustomizations decides which of the two is visible.
            toolStripButtonWHQS.Enabled = (SystemSettings.CurrentUser.ModulesDecentHomes > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripDecentHomes.Enabled = (SystemSettings.CurrentUser.ModulesDecentHomes > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripEnergyEfficiency.Enabled = (SystemSettings.CurrentUser.ModulesEnergyEfficiency > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripSpecialistSurveys.Enabled = (SystemSettings.CurrentUser.ModulesSpecialistSurveys > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripPlannedMaintenance.Enabled = (SystemSettings.CurrentUser.ModulesPlannedMaintenance > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripPhotos.Enabled = (SystemSettings.CurrentUser.ModulesPhotos > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripPlans.Enabled = (SystemSettings.CurrentUser.ModulesPlans > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripAttachments.Enabled = (SystemSettings.CurrentUser.ModulesAttributesNotes > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripAsbestos.Enabled = (SystemSettings.CurrentUser.ModulesAsbestos > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripHHSRS.Enabled = (SystemSettings.CurrentUser.ModulesHHSRS > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripAppliances.Enabled = (SystemSettings.CurrentUser.ModulesAppliances > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripEcohomes.Enabled = (SystemSettings.CurrentUser.ModulesEcohomes > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripWaterAssessments.Enabled = (SystemSettings.CurrentUser.ModulesWater > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripFireAssessments.Enabled = (SystemSettings.CurrentUser.ModulesFire > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripButtonCyclicalMaintenance.Enabled = (SystemSettings.CurrentUser.ModulesCyclical > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);

            toolStripAddress.Enabled = (SystemSettings.CurrentUser.ModulesPropertySummary > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            // The two RdSAP buttons are hidden rather than disabled when the user lacks the
            // rights. The first of them depends on the energy efficiency module flag, not on a
            // flag of its own.
            toolStripRdSAP2009.Visible = (SystemSettings.CurrentUser.ModulesEnergyEfficiency > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);
            toolStripRdSAP2009_991.Visible = (SystemSettings.CurrentUser.ModulesRdSAP2009_991 > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);

            toolStripPropertyAppraissal.Enabled = (SystemSettings.CurrentUser.ModulesAppraisal > 0) && (SystemSettings.CurrentUser.PropertyDetails1 > 0);           
        }

        /// <summary>
        /// Must run after Utilities.PropertyFilter has been created, because its last line writes
        /// to the filter.
        /// </summary>
        private void ApplyCustomizations()
        {
            //Property list
            dynamicPropertyList.Columns[columnHeader1.Index].Text = SystemSettings.UPRNPrompt;
            dynamicPropertyList.Columns[columnHeader4.Index].Text = SystemSettings.PropertyAddressPrompt;

            //Project Subset
            SubsetType.Items.Clear();
            // The order of these entries fixes each one's index: 0 is "ALL Properties", 10 is
            // "Selected Properties" and 11 is "Unselected Properties". Reordering them shifts
            // every index that follows.
            SubsetType.Items.Add("ALL Properties");
            SubsetType.Items.Add(SystemSettings.DistrictPrompt);
            SubsetType.Items.Add(SystemSettings.EstatePrompt);
            SubsetType.Items.Add(SystemSettings.BlockPrompt);
            SubsetType.Items.Add(SystemSettings.ArchetypePrompt);
            SubsetType.Items.Add(SystemSettings.UPRNPrompt + " contains");
            SubsetType.Items.Add(SystemSettings.PropertyAddressPrompt);
            SubsetType.Items.Add("Street Name");
            SubsetType.Items.Add(SystemSettings.TownPrompt);
            SubsetType.Items.Add(SystemSettings.PostcodePrompt);
            SubsetType.Items.Add("Selected Properties");
            SubsetType.Items.Add("Unselected Properties");
            
            //Attribute files & general menus
            districtToolStripMenuItem.Text = SystemSettings.DistrictPrompt;
            estateToolStripMenuItem.Text = SystemSettings.EstatePrompt;
            blockToolStripMenuItem.Text = SystemSettings.BlockPrompt;
            archetypesToolStripMenuItem.Text = SystemSettings.ArchetypePrompt;
            StripMenuItemAnalysis1Code.Text = SystemSettings.Analysis1Prompt;
            StripMenuItemAnalysis2Code.Text = SystemSettings.Analysis2Prompt;
            StripMenuItemAnalysis3Code.Text = SystemSettings.Analysis3Prompt;
            StripMenuItemAnalysis4Code.Text = SystemSettings.Analysis4Prompt;
            category1ToolStripMenuItem1.Text = SystemSettings.Category1Prompt;
            category2ToolStripMenuItem1.Text = SystemSettings.Category2Prompt;
            category3ToolStripMenuItem1.Text = SystemSettings.Category3Prompt;
            category4ToolStripMenuItem1.Text = SystemSettings.Category4Prompt;

            //Planned Maintenance Summary
            groupBox3.Text = "Planned Maintenance Averages (" + SystemSettings.Lifespan + " Years)";
            groupBox4.Text = "Planned Maintenance Totals (" + SystemSettings.Lifespan + " Years)";

            //Decenthomes Summary
            if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.WHQS)
            {
                toolStripButtonWHQS.Visible = true;
                toolStripDecentHomes.Visible = false;
                groupBox1.Text = "Welsh Housing Quality Standard Summary";
                label3.Text = "Total Non Compliant:";
                label39.Text = "Avg Expend Required:";
                label40.Text = "Total Compliant:";
            }
            else
            {
                toolStripButtonWHQS.Visible = false;
                toolStripDecentHomes.Visible = true;
                groupBox1.Text = "Decent Homes Summary";
                label3.Text = "Total Non Decent:";
                label39.Text = "Avg Min Expend:";
                label40.Text = "Total Decent:";
            }

            ShowSummaryWindowToolStripMenuItem.Checked = !SystemSettings.SummaryWindowHidden;
            // The summary panel collapses when the setting says it is hidden: SummaryWindowHidden
            // true leaves the menu item unchecked and Panel2Collapsed true.
            splitContainer2.Panel2Collapsed = ! ShowSummaryWindowToolStripMenuItem.Checked;
            toolStripDecentHomesVersion.SelectedItem = SystemSettings.DecentHomesVersion.ToString();
            showReviewNotificationOnLoginToolStripMenuItem.Checked = SystemSettings.ShowReviewNotificationsOnStartup;
            // Removing the handler before adding it keeps the subscription from piling up if this
            // method runs more than once.
            toolStripDecentHomesVersion.SelectedIndexChanged -= toolStripDecentHomesVersion_SelectedIndexChanged;
            toolStripDecentHomesVersion.SelectedIndexChanged += toolStripDecentHomesVersion_SelectedIndexChanged;
            autoRankToolStripMenuItem.Checked = SystemSettings.AutoRank;
            // The filter's AutoRank is taken from the menu item just set, so the two stay in step.
            Utilities.PropertyFilter.AutoRank = autoRankToolStripMenuItem.Checked; 
        }

        private void splitContainer1_Panel2_ControlAdded(object sender, ControlEventArgs e)
        {
            // Every control added to the module panel is docked to fill it, whoever adds it.
            e.Control.Dock = DockStyle.Fill; //Dock new controls to fill container
        }

        /// <summary>
        /// Clears the module panel and shows one module control in it. UpdateModules is reset so
        /// the previous module's handlers are dropped.
        /// </summary>
        private void AddModuleUserControl(UserControl userctrl)
        {
            for (int i = 0; i < splitContainer1.Panel2.Controls.Count; i++ )
                 splitContainer1.Panel2.Controls[i].Dispose();
            GC.Collect();
            splitContainer1.Panel2.Controls.Clear();
            UpdateModules = null;
            userctrl.Dock = DockStyle.Fill;
            splitContainer1.Panel2.Controls.Add(userctrl);
            // The list's selection handler is called directly so it runs once with the new module
            // in place, without waiting for the user to change the selection.
            dynamicPropertyList_SelectedIndexChanged(dynamicPropertyList, new EventArgs());
        }

        private void PropertyAssets_FormClosing(object sender, FormClosingEventArgs e)  {
            // The null check lets the form close even when PropertyAddressList was never set.
            if (PropertyAddressList!=null) PropertyAddressList.Abort();
        }

        private void PropertyAssets_Shown(object sender, EventArgs e)  {
            // This thread is not marked as background, so the process stays alive until
            // ShowReviewNotification returns. The project management thread below is a background
            // thread and does not keep the process alive.
            Thread reviewThread = new Thread(ShowReviewNotification);
            reviewThread.Name = "ShowReviewNotification";
            reviewThread.Start();

            //Check for any new project manager items if required
            if(SystemSettings.ProjectManagementStartupImportCheck)
            {
                //Create call back (what to do with the new records)
                ProjectManagementProgrammeWorker.ProgrammesRetrievedDelegate programmesRetrieveCallback = ProgrammesRetrievedCallback;

                //Start thread
                ProjectManagementProgramme programme = new ProjectManagementProgramme();
                // The worker is given this form and a callback that is invoked with the programmes
                // it retrieves.
                ProjectManagementProgrammeWorker programmeWorker = new ProjectManagementProgrammeWorker(programme, this, programmesRetrieveCallback);

                ProjectManagementCredentials credentials = new ProjectManagementCredentials{
                    Username = SystemSettings.ProjectManagementUserName,
                    Password = SystemSettings.ProjectManagementPassword
                };

                Thread t = new Thread(programmeWorker.GetCompletedWorks);
                t.Name = "CheckProjectManagementImport";
                t.IsBackground = true;
                // Thread.Start(object) hands the credentials to GetCompletedWorks as its single
                // parameter.
                t.Start(credentials);
            }
        }

        public void RefreshAddressList()  {
            dynamicPropertyList.Refresh();
        }

        //Callback to put message inside properties list...
        private void AddressList_HumanReadableQuery(string message)
        {
            if (PropertyFilterDescription.InvokeRequired)
            {
                SetHumanReadableCallback d = new SetHumanReadableCallback(AddressList_HumanReadableQuery);
                Invoke(d, new object[] {message});
            }
            else
            {
                // A null or empty message shows "All Properties" rather than a blank description.
                if ( String.IsNullOrEmpty(message) )
                {
                    PropertyFilterDescription.Text = "All Properties";
                }
                else
                {
                    PropertyFilterDescription.Text = message;
                    // A description longer than two lines gets a vertical scroll bar; a three-line
                    // filter description, for example, turns it on, and shorter text turns it off
                    // again.
                    if ( PropertyFilterDescription.Lines.Length > 2 )
                    {
                        PropertyFilterDescription.ScrollBars = ScrollBars.Vertical;
                    }
                    else
                    {
                        PropertyFilterDescription.ScrollBars = ScrollBars.None;
                    }
                }
                
                
                // This message marks the end of a list load; "Painting user layout" is also shown
                // as the description by the code above before this runs. Only then are the list
                // controls re-enabled.
                if ( message == "Painting user layout" )
                {
                    //Re-enable form
                    buttonSelected.Enabled = true;
                    buttonUnselected.Enabled = true;
                    buttonAll.Enabled = true;
                    buttonRefresh.Enabled = true;
                    SubsetList.Enabled = true;
                    SubsetType.Enabled = true;
                    PasteUprnsToolStripMenuItem.Enabled = true;
                    // Find, smart search and sort are enabled only when the filter produced at
                    // least one address.
                    buttonFind.Enabled = Utilities.PropertyFilter.AddressItemArray.Length > 0;
                    buttonSmartSearch.Enabled = buttonFind.Enabled;
                    buttonSort.Enabled = buttonFind.Enabled;
                    
                    {
                        // In virtual mode the list reads its rows on demand, and VirtualListSize
                        // sets how many rows it reports, which here is the filtered count.
                        dynamicPropertyList.VirtualMode = true;
                        dynamicPropertyList.VirtualListSize =
                            Utilities.PropertyFilter.AddressItemArray.Length;
                        labelPropertyListCount.Text =
                            Utilities.PropertyFilter.AddressItemArray.Length.ToString();

                        AddressDao mDao = new AddressDao();
                        try
                        {
                            // The total count comes from the database. If that query throws, only
                            // the message is shown and the label keeps its earlier value, which is
                            // "0" after Load.
                            labelAllPropertiesCount.Text = mDao.SelectTotalAddressCount().ToString();
                        }
                        catch (Exception ex)
                        {
                            MessageBox.Show(ex.Message);
                        }
                    }
                }
            }
        }


        /// <summary>
        /// Can be called from a worker thread; it re-enters through Invoke so the labels are set on
        /// the UI thread.
        /// </summary>
        private void PropertyFilter_StatsticsCalculated(AddressListStatistics.CurrentViewStats Current) {
            if (InvokeRequired)
            {
                var d = new StatsticsCalculatedCallback(PropertyFilter_StatsticsCalculated);
                Invoke(d, new object[] { Current });
            }
            else
            {
                DHCompliant.Text = Current.DHCompliant.ToString();
                DHNonCompliant.Text = Current.DHNonCompliant.ToString();
                // "£#,##0" rounds to whole pounds with group separators, so 12345.6 shows as
                // "£12,346" when the culture groups with commas.
                DHCost.Text = String.Format("{0:£#,##0}", Current.DHCost);
                EEEIRating.Text = Current.EEEIRating.ToString();
                EESapRating.Text = Current.EESapRating.ToString();
                EEEnergyCost.Text = String.Format("{0:£#,##0}", Current.EEEnergyCost);
                EE5EIRating.Text = Current.EE5EIRating.ToString();
                EE5SapRating.Text = Current.EE5SapRating.ToString();
                EE5EnergyCost.Text = String.Format("{0:£#,##0}", Current.EE5EnergyCost);
                PMRepairCost.Text = String.Format("{0:£#,##0}", Current.PMRepairCost);
                PMReplaceCost.Text = String.Format("{0:£#,##0}", Current.PMReplaceCost);
                PMTotalCost.Text = String.Format("{0:£#,##0}", Current.PMTotalCost);
                PMAnnualisedSum.Text = String.Format("{0:£#,##0}", Current.PMAnnualisedSum);
                PMRepairCost2.Text = String.Format("{0:£#,##0}", Current.PMRepairCost2);
                PMReplaceCost2.Text = String.Format("{0:£#,##0}", Current.PMReplaceCost2);
                PMTotalCost2.Text = String.Format("{0:£#,##0}", Current.PMTotalCost2);
                PMAnnualisedSum2.Text = String.Format("{0:£#,##0}", Current.PMAnnualisedSum2);
                RdSap2009_991ERating.Text = Current.RdSap2009_991ERating.ToString();
                RdSap2009_991EnergyCost.Text = String.Format("{0:£#,##0}", Current.RdSap2009_991EnergyCost);
                RdSap2009_991SapRating.Text = Current.RdSap2009_991SapRating.ToString();
                // The summary panel is made visible once the figures are filled in.
                SummaryPanel.Visible = true;
            }
        }

        /// <summary>
        /// Returns the list to an empty, non-virtual state.
        /// </summary>
        private void ClearPropertyList()
        {
            PropertyFilterDescription.Text = "";
            PropertyFilterDescription.ScrollBars = ScrollBars.None;
            // VirtualListSize goes to zero and VirtualMode is turned off before Items.Clear,
            // because ListView does not allow its Items collection to be changed while it is in
            // virtual mode.
            dynamicPropertyList.VirtualListSize = 0;
            dynamicPropertyList.VirtualMode = false;
            dynamicPropertyList.Items.Clear();
        }
    }
}
