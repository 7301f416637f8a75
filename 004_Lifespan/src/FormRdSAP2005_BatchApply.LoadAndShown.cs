/*
 * Prepares a Windows Forms dialog that applies one set of RdSAP2005 survey answers to one or more
 * property assets, and keeps the water heating and fuel choices consistent with each other. The
 * caller passes the property codes, apply mode and apply option to LoadFormData before showing the
 * form. The Load handler checks for the boiler database and may offer its download. The Shown
 * handler then either resets the inputs to neutral defaults (more than one property) or fills them
 * from the data reduced survey of the property at index 0, and keeps only the tab pages for the
 * chosen apply mode. While Shown fills controls it clears fCascade so the meter type handler skips
 * its follow-on water heating update; RefreshWaterHeating and the meter type handler share the
 * PrimaryHeatingType2 fuel string and the selected store, combi and group state.
 */
namespace Lifespan
{
    using System;
    using System.Collections;
    using System.ComponentModel;
    using System.Windows.Forms;
    using static Lifespan.Business_Objects.RdSAP2005BusObj;
    using Lifespan.Common;
    using Lifespan.Core;
    using static Lifespan.Core.Utilities;
    using EditMode = Lifespan.Core.Utilities.EditMode;

    /// <summary>
    /// <para>
    /// A generic form for batch applying RdSAP2005 survey information to multiple property assets.
    /// </para>
    /// </summary>
    public partial class FormRdSAP2005_BatchApply : Form
    {
        /// <summary>
        /// <para>
        /// Creates a new RdSAP2005 multiple property asset batch apply form.
        /// </para>
        /// </summary>
        public FormRdSAP2005_BatchApply()
        {
            // Builds the designer controls only; no survey data is read here, as that happens
            // through LoadFormData and the Shown handler.
            this.InitializeComponent();
        }

        /// <summary>
        /// <para>
        /// Loads the form to prepare the user interface.
        /// </para>
        /// </summary>
        private void FormRdSAP2005_BatchApply_Load(object sender, EventArgs e)
        {
            // Connection object used only for the boiler database existence check below.
            SQLServer sqlServer = CreateSqlServer();
            try
            {
                // Sets the form's own cursor, which the finally block puts back whether the check
                // passes, the user declines, or an exception is caught.
                this.Cursor = Cursors.WaitCursor;

                //Need to make sure boiler database has been downloaded. If not 
                //give the user chance to do so, otherwise close the form.
                if (!DoesBoilerDatabaseExist(sqlServer))
                {
                    // Yes is the default button and starts the download through the progress bar
                    // dialog; No closes this form.
                    if (MessageBox.Show("You must download a copy of the RdSAP2005 boiler database, " +
                                        "before you can use this screen.\r\n\r\n" +
                                        "Would you like to do this now?",
                                        "Blank boiler database",
                                        MessageBoxButtons.YesNo,
                                        MessageBoxIcon.Warning,
                                        MessageBoxDefaultButton.Button1)
                            == DialogResult.Yes)
                    {
                        PropertyAssetsProgressBar pbForm = new PropertyAssetsProgressBar();
                        // The progress form is told which operation to run before it is shown
                        // modally; any dialog result other than OK closes this form.
                        pbForm.LoadFormData(PropertyAssetsProgressBar.OperationType.UpdateBoilerDatabase);

                        if (pbForm.ShowDialog() != DialogResult.OK)
                        {
                            this.Close();
                        }
                    }
                    else
                    {
                        this.Close();
                    }
                }

                // Reached whenever no exception occurs, including after a Close request above,
                // because Close does not return from this method.
                this.RefreshSecondaryHeating();
            }
            catch (Exception ex)
            {
                // A failure anywhere in the check, the download dialog or the secondary heating
                // refresh is reported and the form is closed.
                Utilities.HandleException("Unable obtain boiler database version", ex);
                this.Close();
            }
            finally
            {
                this.Cursor = Cursors.Default;
            }
        }

        /// <summary>
        /// <para>
        /// Loads form data.
        /// </para>
        /// </summary>
        /// <param name="PropertyList">An arraylist of property asset codes.</param>
        /// <param name="ApplyMode">The batch update mode (i.e. windows, walls, roof, or main heating).</param>
        /// <param name="intApply">The apply option.</param>
        public void LoadFormData(ArrayList PropertyList, Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode ApplyMode, Lifespan.Core.Utilities.paApply intApply)
        {
            // Stores the inputs for the Shown handler, so this must be called before the form is
            // shown; PropertyList keeps a reference to the caller's ArrayList rather than a copy.
            this.PropertyList = PropertyList;
            this.ApplyMode = ApplyMode;
            this.intApply = intApply;

            // Edit mode follows the property count: two or more codes give Create, so Shown starts
            // from blank defaults, while a single code (or an empty list) gives Update, so Shown
            // loads the survey of PropertyList[0]. For example, three selected properties yield
            // Create.
            if (this.PropertyList.Count > 1)
            {
                this.editmode = EditMode.Create;
            }
            else
            {
                this.editmode = EditMode.Update;
            }
        }

        /// <summary>
        /// <para>
        /// Prepares the user interface pages.
        /// </para>
        /// </summary>
        private void FormRdSAP2005_BatchApply_Shown(object sender, EventArgs e)
        {
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                // Stacks the panels: the boiler list takes the boiler database panel's position
                // and main heating sits directly beneath it, so with Top 10 and Height 100 the
                // main heating panel lands at 110.
                BoilerListPanel.Top = BoilerDatabasePanel.Top;
                MainHeatingPanel.Top = BoilerListPanel.Top + BoilerListPanel.Height;

                // Cleared while controls are filled so the meter type handler does not cascade
                // into the water heating handler; it is set back to true only when filling
                // finishes without an exception.
                this.fCascade = false;
                SAP2005SqlInterface sqlQuery = new SAP2005SqlInterface(); ;
                System.Data.SqlClient.SqlDataReader reader = null;
                // Batch of several properties: inputs are reset to neutral values instead of
                // copying any one property's survey.
                if (editmode == EditMode.Create)
                {
                    WindowAreaMain.Text = "Typical";
                    // The change handler is called directly after the assignment so whatever it
                    // derives from the new value is in place before later fields are set.
                    WindowAreaMain_SelectedIndexChanged(new object(), new EventArgs());

                    DoubleGlazingPercentageMain.Text = "0";
                    DoubleGlazingPercentageMain_SelectedIndexChanged(new object(), new EventArgs());

                    DoubleGlazingInstalledMain.Text = "Not Applicable";

                    PrimaryHeatingType1.Text = "";
                    // PrimaryHeatingType2 is a string field, not a control; it holds the detailed
                    // primary fuel that RefreshWaterHeating later compares against.
                    PrimaryHeatingType2 = "";
                    SAP2005General.ClearList(ref this.CHPfuel);

                    SAP2005General.ClearList(ref this.BoilerSelect);
                    SAP2005General.ClearList(ref this.BoilerManufacturer);
                    SAP2005General.ClearList(ref this.BoilerModel);
                    SAP2005General.ClearList(ref this.BoilerVersion);
                    // Boiler efficiency is locked and zeroed because no boiler has been chosen
                    // yet.
                    this.BoilerEfficiency.Enabled = false;
                    this.BoilerEfficiency.Text = "0";

                    SAP2005General.ClearList(ref this.PrimaryHeatingType3);
                    SAP2005General.ClearList(ref this.PrimaryHeatingType4);
                    SAP2005General.ClearList(ref this.PrimaryHeatingControlType);

                    NoOfOpenChimneys.Text = "0";
                    FlueType.Text = "";
                    FanAssistedPresent.Checked = false;

                    this.PrimaryHeatingEmitterType.Text = "";

                    MeterType.Text = "";

                    MainsGasAvailable.Checked = false;
                    // Distribution type is set through MakeListNA rather than cleared like the
                    // other lists.
                    SAP2005General.MakeListNA(ref this.MainsDistributionType);

                    // The three CHP inputs are disabled and zeroed together.
                    CHPFraction.Enabled = false;
                    CHPFraction.Text = "0";
                    CHPElectricalEfficiency.Enabled = false;
                    CHPElectricalEfficiency.Text = "0";
                    CHPHeatEfficiency.Enabled = false;
                    CHPHeatEfficiency.Text = "0";

                    SecondaryHeatingType1.Text = "";

                    SAP2005General.ClearList(ref this.SecondaryHeatingType2);

                    WaterHeatingType.Text = "";

                    SAP2005General.ClearList(ref this.CylinderSize);
                    SAP2005General.ClearList(ref this.CylinderInsulationType);
                    SAP2005General.ClearList(ref this.CylinderInsulationThickness);
                    CylinderStatPresent.Checked = false;
                    SolarHeatingPresent.Checked = false;

                    // Codes reset to "0", the same value HeatingCodeControls starts with; the
                    // secondary and water codes live in controls, the primary and controls codes
                    // in string fields.
                    HeatingCodePrimary = "0";
                    FuelCodePrimary = "0";
                    HeatingCodeControls = "0";
                    HeatingCodeSecondary.Text = "0";
                    FuelCodeSecondary.Text = "0";
                    HeatingCodeWater.Text = "0";
                    FuelCodeWater.Text = "0";
                    WaterHeatingFuel.Text = "";
                }
                else
                {
                    // Single property: the caption changes and the form is filled from that
                    // property's data reduced record if one exists; with no record the controls
                    // keep their current values.
                    this.Text = "Edit RdSAP2005";

                    //Check to see whether there is an entry in the property
                    //assets survey table
                    if (sqlQuery.sqlOpenDR(ref reader,
                                           "983 RdSAP2005-Surveys - Energy Survey - Data Reduced",
                                           "",
                                           "PropertyCode = " + sqlQuery.sqlText(PropertyList[0].ToString()),
                                           "",
                                           0))
                    {
                        // The query filters on PropertyCode equal to the first list entry passed
                        // through sqlText; only when sqlOpenDR reports a row is it turned into a
                        // SAP2005DataReduced record, and the reader is closed at the end of this
                        // block.
                        SAP2005.SAP2005DataReduced sapSurvey = SAP2005.SAP2005DataReduced_Return(reader);

                        //Key off data reduced record
                        SaveMeterType = sapSurvey.MeterType;

                        //---------------------- Roof ------------------------
                        RoofConstructionMain.Text = sapSurvey.RoofConstructionMain;
                        // Construction and insulation type each run their handler before the
                        // dependent thickness, extra insulation and evidence values are set.
                        RoofConstructionMain_SelectedIndexChanged(new object(), new EventArgs());

                        RoofAccessMain.Checked = sapSurvey.RoofAccessMain;

                        RoofInsulationTypeMain.Text = sapSurvey.RoofInsulationTypeMain;
                        RoofInsulationTypeMain_SelectedIndexChanged(new object(), new EventArgs());

                        RoofInsulationThicknessMain.Text = sapSurvey.RoofInsulationThicknessMain;

                        RoofInsulationExtraMain.Checked = sapSurvey.RoofInsulationExtraMain;

                        RoofInsulationEvidenceMain.Text = sapSurvey.RoofInsulationEvidenceMain;

                        //---------------------- Walls ------------------------
                        WallConstructionMain.Text = sapSurvey.WallConstructionMain;

                        // Wall values are assigned straight from the record with no handler calls.
                        WallInsulationMain.Text = sapSurvey.WallInsulationMain;

                        WallInsulationEvidenceMain.Text = sapSurvey.WallInsulationEvidenceMain;

                        //---------------------- Windows ------------------------
                        WindowAreaMain.Text = sapSurvey.WindowAreaMain;
                        // Window area and glazing percentage run their handlers so dependent
                        // glazing fields are prepared before the values that follow.
                        WindowAreaMain_SelectedIndexChanged(new object(), new EventArgs());

                        DoubleGlazingTypeMain.Text = sapSurvey.DoubleGlazingTypeMain;

                        DoubleGlazingMultipleMain.Checked = sapSurvey.DoubleGlazingMultipleMain;

                        DoubleGlazingPercentageMain.Text = sapSurvey.DoubleGlazingPercentageMain.ToString();
                        DoubleGlazingPercentageMain_SelectedIndexChanged(new object(), new EventArgs());

                        DoubleGlazingInstalledMain.Text = sapSurvey.DoubleGlazingInstalledMain.ToString();

                        //------------------- Main Heating --------------------
                        BoilerTypeTitle.Text = "SAP 2005 Table 4b";

                        PrimaryHeatingType1.Text = sapSurvey.PrimaryHeatingType1;
                        // Primary heating type goes first because the fuel, boiler and control
                        // values below depend on what its handler sets up.
                        PrimaryHeatingType1_SelectedIndexChanged(new object(), new EventArgs());

                        //Note: Heating system and fuel must be defaulted before the central heating control combo is loaded
                        PrimaryHeatingType2RDSAP.Text = sapSurvey.PrimaryHeatingType2RDSAP;
                        // The detailed fuel goes into the string field while
                        // PrimaryHeatingType2RDSAP holds the simplified fuel shown to the user;
                        // both, plus CHP fuel, are set before the RDSAP fuel handler runs.
                        PrimaryHeatingType2 = sapSurvey.PrimaryHeatingType2;
                        CHPfuel.Text = sapSurvey.CHPFuel;
                        PrimaryHeatingType2RDSAP_SelectedIndexChanged(new object(), new EventArgs());

                        BoilerSelect.Text = sapSurvey.BoilerSelect;
                        // Boiler source is applied next, because the branch below depends on which
                        // source it names.
                        BoilerSelect_SelectedIndexChanged(new object(), new EventArgs());

                        // A database source fills manufacturer, model and version and marks boiler
                        // type and options as not applicable; any other source does the reverse.
                        if (SAP2005.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text))
                        {
                            //Note: Boiler manufacturer, model and version must be defaulted before boiler
                            //efficiency, as this is overwritten in the combo box refresh code
                            BoilerManufacturer.Text = sapSurvey.BoilerManufacturer;
                            BoilerManufacturer_SelectedIndexChanged(new object(), new EventArgs());

                            BoilerModel.Text = sapSurvey.BoilerModel;
                            BoilerModel_SelectedIndexChanged(new object(), new EventArgs());

                            BoilerVersion.Text = sapSurvey.BoilerVersion;
                            BoilerVersion_SelectedIndexChanged(new object(), new EventArgs());

                            // Efficiency is written last in this branch so the version handler
                            // cannot replace the saved value.
                            BoilerEfficiency.Text = sapSurvey.BoilerEfficiency.ToString();

                            // Boiler type and options do not apply when the boiler comes from the
                            // efficiency database.
                            SAP2005General.MakeListNA(ref this.PrimaryHeatingType3);
                            SAP2005General.MakeListNA(ref this.PrimaryHeatingType4);
                        }
                        else
                        {
                            //Note: Boiler manufacturer, model and version must be defaulted before boiler
                            //efficiency, as this is overwritten in the combo box refresh code
                            SAP2005General.MakeListNA(ref this.BoilerManufacturer);
                            // Manufacturer, model and version do not apply for a non-database
                            // source, so the boiler type and options combos carry the detail
                            // instead.
                            SAP2005General.MakeListNA(ref this.BoilerModel);
                            SAP2005General.MakeListNA(ref this.BoilerVersion);
                            BoilerEfficiency.Text = sapSurvey.BoilerEfficiency.ToString();

                            PrimaryHeatingType3.Text = sapSurvey.PrimaryHeatingType3;
                            PrimaryHeatingType3_SelectedIndexChanged(new object(), new EventArgs());

                            PrimaryHeatingType4.Text = sapSurvey.PrimaryHeatingType4;
                            PrimaryHeatingType4_SelectedIndexChanged(new object(), new EventArgs());
                        }

                        // Control type is set after the heating system and fuel, whose handlers it
                        // depends on.
                        PrimaryHeatingControlType.Text = sapSurvey.PrimaryHeatingControlType;
                        PrimaryHeatingControlType_SelectedIndexChanged(new object(), new EventArgs());

                        this.PrimaryHeatingEmitterType.Text = sapSurvey.PrimaryHeatingEmitterType;

                        NoOfOpenChimneys.Text = sapSurvey.NoOfOpenChimneys.ToString();
                        FlueType.Text = sapSurvey.FlueType;
                        FanAssistedPresent.Checked = sapSurvey.FanAssistedPresent;

                        // For a fuel other than Electricity the meter list is filled with three
                        // choices so the saved value can be shown; for Electricity the list is
                        // left as it is and the saved meter type is not copied into the control.
                        if (this.PrimaryHeatingType2RDSAP.Text != "Electricity")
                        {
                            //Note: Need to ensure meter type is initialised in order to display retrieved meter type on the form
                            SAP2005General.FillListPA(ref this.MeterType, new string[] { "Single", "Dual", "Unknown" });

                            // "24-hour" is not one of the three choices, so it shows as blank; a
                            // saved "Dual" shows as "Dual".
                            if (sapSurvey.MeterType == "24-hour")
                            {
                                MeterType.Text = "";
                            }
                            else
                            {
                                MeterType.Text = sapSurvey.MeterType;
                            }
                        }
                        // Runs for every fuel so PrimaryHeatingType2 is rederived for Electricity
                        // or copied otherwise; fCascade is still false, so it does not go on to
                        // the water heating handler.
                        MeterType_SelectedIndexChanged(new object(), new EventArgs());

                        // Mains gas, distribution and CHP values are assigned with no handler
                        // calls.
                        MainsGasAvailable.Checked = sapSurvey.MainsGasAvailable;
                        MainsDistributionType.Text = sapSurvey.MainsDistributionType;

                        CHPFraction.Text = sapSurvey.CHPfraction.ToString();
                        CHPElectricalEfficiency.Text = sapSurvey.CHPElectricalEfficiency.ToString();
                        CHPHeatEfficiency.Text = sapSurvey.CHPHeatEfficiency.ToString();

                        //---------------------- Secondary Heating ------------------------
                        this.RefreshSecondaryHeating();
                        // The secondary heating list is rebuilt first so the saved secondary type
                        // can be selected.
                        SecondaryHeatingType1.Text = sapSurvey.SecondaryHeatingType1;
                        SecondaryHeatingType1_SelectedIndexChanged(new object(), new EventArgs());

                        //Note: Ensure secondary heating system is initialised correctly, before
                        //setting the value as a result of the saved data reduced record.
                        SecondaryHeatingType2.Text = sapSurvey.SecondaryHeatingType2;

                        //---------------------- Water Heating ------------------------
                        WaterHeatingTypeRDSAP.Text = sapSurvey.WaterHeatingTypeRDSAP;

                        // RefreshWaterHeating captures the RDSAP water type set just above as the
                        // selection to keep, and rebuilds the list around it before the handler
                        // runs.
                        WaterHeatingType.Text = sapSurvey.WaterHeatingType;
                        this.RefreshWaterHeating();
                        WaterHeatingTypeRDSAP_SelectedIndexChanged(new object(), new EventArgs());

                        // Cylinder size and insulation type run their handlers before the
                        // insulation thickness that depends on them is set.
                        CylinderSize.Text = sapSurvey.CylinderSize;
                        CylinderSize_SelectedIndexChanged(new object(), new EventArgs());

                        CylinderInsulationType.Text = sapSurvey.CylinderInsulationType;
                        CylinderInsulationType_SelectedIndexChanged(new object(), new EventArgs());
                        // Thickness is assigned after the insulation type handler has prepared its
                        // choices.
                        CylinderInsulationThickness.Text = sapSurvey.CylinderInsulationThickness;

                        CylinderStatPresent.Checked = sapSurvey.CylinderStatPresent;
                        SolarHeatingPresent.Checked = sapSurvey.SolarHeatingPresent;

                        //Save codes to be evaluated when storing the data reduced record
                        //Note: Being converted to string here to ensure evaluation of greater
                        //than or less than can occur.
                        HeatingCodePrimary = sapSurvey.HeatingCodePrimary.ToString();
                        FuelCodePrimary = sapSurvey.FuelCodePrimary.ToString();
                        HeatingCodeControls = sapSurvey.HeatingCodeControls.ToString();
                        HeatingCodeSecondary.Text = sapSurvey.HeatingCodeSecondary.ToString();
                        FuelCodeSecondary.Text = sapSurvey.FuelCodeSecondary.ToString();
                        HeatingCodeWater.Text = sapSurvey.HeatingCodeWater.ToString();
                        FuelCodeWater.Text = sapSurvey.FuelCodeWater.ToString();
                        WaterHeatingFuel.Text = sapSurvey.WaterHeatingFuel;

                        // Closing happens only on the path where a row was read.
                        sqlQuery.sqlCloseDR(ref reader);
                    }
                }

                // Re-enabled so later user changes to meter type do cascade into water heating.
                this.fCascade = true;
            }
            catch (Exception ex)
            {
                // The message names the first property code, and the form is closed after
                // reporting.
                Utilities.HandleException("Unable to retrieve RdSAP2005 Code '" + PropertyList[0].ToString() + "'", ex);
                this.Close();
            }
            finally
            {
                // Uses Cursor.Current, unlike the Load handler, which sets the form's own Cursor.
                Cursor.Current = Cursors.Default;
            }
            
            // Tab filtering runs after the try block: all pages are removed and only those for
            // ApplyMode are added back, so the user sees just the section being batch applied.
            this.InputTabControl.TabPages.Clear();
            switch (this.ApplyMode)
            {
                case BatchApplyMode.Windows:
                    this.InputTabControl.TabPages.Add(this.tabPageWindows);
                    break;
                case BatchApplyMode.Walls:
                    this.InputTabControl.TabPages.Add(this.tabPageWalls);
                    break;
                case BatchApplyMode.Roof:
                    this.InputTabControl.TabPages.Add(this.tabPageRoof);
                    break;
                // Main heating mode shows four pages: main, community, secondary and water
                // heating.
                case BatchApplyMode.MainHeating:
                    this.InputTabControl.TabPages.Add(this.tabPageMainHeating);
                    this.InputTabControl.TabPages.Add(this.tabPageCommunityHeating);
                    this.InputTabControl.TabPages.Add(this.tabPageSecondaryHeating);
                    this.InputTabControl.TabPages.Add(this.tabPageWaterHeating);
                    break;
                default:
                    // An unknown mode throws out of the Shown handler itself, since this switch
                    // sits outside the try block and HandleException.
                    throw new Exception("ApplyMode was not recognised.");
            }
        }

        /// <summary>
        /// <para>
        /// Shows help for the form.
        /// </para>
        /// </summary>
        private void FormRdSAP2005_BatchApply_HelpButtonClicked(object sender, CancelEventArgs e)
        {
           // Same help topic as the F1 handler below.
           Utilities.ShowHelp("FormRdSAP2005_BatchApply");
        }

        /// <summary>
        /// <para>
        /// Shows help for the form.
        /// </para>
        /// </summary>
        private void FormRdSAP2005_BatchApply_HelpRequested(object sender, HelpEventArgs hlpevent)
        {
          // Same help topic as the title bar help button above.
          Utilities.ShowHelp("FormRdSAP2005_BatchApply");
        }

        /// <summary>
        /// <para>
        /// Initialises the water heating options.
        /// </para>
        /// </summary>
        private void RefreshWaterHeating()
        {
            // Current values are captured before the water list is refilled, so the existing
            // selection can be restored afterwards.
            string strPrimaryType = PrimaryHeatingType1.Text;
            string strPrimaryFuel = PrimaryHeatingType2;
            string strMainBoilerSelect = this.BoilerSelect.Text;
            string strSecondaryType = SecondaryHeatingType1.Text;
            string strWaterType = WaterHeatingTypeRDSAP.Text; //Preserve existing selection

            //Reset list
            SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From main heating system", "From secondary heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point", "Gas Back Boiler" });

            // First stage, keyed on the boiler source: a micro-cogeneration boiler with store type
            // "Within" replaces the list with the single option "Micro-Cogeneration"; otherwise
            // the default list above stays.
            if (strMainBoilerSelect == "Boiler Efficiency Database (Micro-Cogeneration)")
            {
                if (this.strSelectedStoreType == "Within")
                {
                    SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "Micro-Cogeneration" });
                }
            }
            else if (strMainBoilerSelect == "Boiler Efficiency Database (Gas-LPG-Oil)")
            {
                // Checks run in order: a store type containing "Storage Combination Boiler", then
                // store type exactly "CPSU", then main type "Combi"; each hands the list to
                // MakeListNonSelectable with one fixed value.
                if (this.strSelectedStoreType.Contains("Storage Combination Boiler"))
                {
                    SAP2005General.MakeListNonSelectable(ref this.WaterHeatingTypeRDSAP, "Storage combi boiler");
                }
                else if (this.strSelectedStoreType == "CPSU")
                {
                    SAP2005General.MakeListNonSelectable(ref this.WaterHeatingTypeRDSAP, "CPSU");
                }
                else if (this.strSelectedMainType == "Combi")
                {
                    SAP2005General.MakeListNonSelectable(ref this.WaterHeatingTypeRDSAP, "Combi boiler");
                }
                else
                {
                    // Any other Gas-LPG-Oil boiler gets a list with combi options, offering "From
                    // secondary heating system" only when a secondary system is set.
                    if (strSecondaryType != "None")
                    {
                        SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From main heating system", "From secondary heating system", "Combi boiler", "Storage combi boiler", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                    }
                    else
                    {
                        SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From main heating system", "Combi boiler", "Storage combi boiler", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                    }
                    // A blank captured selection defaults to "From main heating system"; any other
                    // value is put back.
                    if (strWaterType == "")
                    {
                        WaterHeatingTypeRDSAP.Text = "From main heating system";
                    }
                    else
                    {
                        WaterHeatingTypeRDSAP.Text = strWaterType;
                    }
                }
            }

            // Second stage, which runs for every boiler source and can overwrite the first: with
            // no primary heating, main heating and combi options are dropped, so a database boiler
            // with primary "None" still ends with this shorter list.
            if (strPrimaryType == "None")
            {
                if (strSecondaryType != "None")
                {
                    SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From secondary heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                }
                else
                {
                    SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                }

                // The captured text is restored with no default, so a blank selection stays blank.
                this.WaterHeatingTypeRDSAP.Text = strWaterType;
            }
            else
            {
                // Further rules apply only to Table 4b and declared value sources, tested in
                // order: community, electric CPSU, CPSU, auto combi, combi, groups 4 and 6, then
                // all others.
                if (strMainBoilerSelect == "SAP 2005 Table 4b" || strMainBoilerSelect == "Manufacturers Declared Value")
                {
                    if (SAP2005.IsCommunity(strPrimaryType))
                    {
                        SAP2005General.MakeListNonSelectable(ref this.WaterHeatingTypeRDSAP, "Community htg/CHP");
                    }
                    else if (PrimaryHeatingType4.Text == "Electric CPSU, heated space")
                    {
                        SAP2005General.MakeListNonSelectable(ref this.WaterHeatingTypeRDSAP, "Electric CPSU");
                    }
                    else if (PrimaryHeatingType3.Text == "Combined Primary Storage Unit")
                    {
                        SAP2005General.MakeListNonSelectable(ref this.WaterHeatingTypeRDSAP, "CPSU");
                    }
                    else if (this.fSelectedAutoCombi)
                    {
                        if (this.fSelectedStorageCombi)
                        {
                            SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "Combi boiler", "Storage combi boiler" });

                            // A captured value that is neither combi choice falls back to "Combi
                            // boiler"; for example a captured "Electric immersion" becomes "Combi
                            // boiler".
                            if (strWaterType != "Combi boiler" && strWaterType != "Storage combi boiler")
                            {
                                WaterHeatingTypeRDSAP.Text = "Combi boiler";
                            }
                            else
                            {
                                this.WaterHeatingTypeRDSAP.Text = strWaterType;
                            }
                        }
                        else
                        {
                            SAP2005General.MakeListNonSelectable(ref this.WaterHeatingTypeRDSAP, "Combi boiler");
                        }
                    }
                    else if (this.fSelectedCombi)
                    {
                        if (this.fSelectedStorageCombi)
                        {
                            if (strSecondaryType != "None")
                            {
                                SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From main heating system", "From secondary heating system", "Combi boiler", "Storage combi boiler", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                            }
                            else
                            {
                                SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From main heating system", "Combi boiler", "Storage combi boiler", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                            }

                            // With storage combi the captured text is restored without a default,
                            // unlike the non-storage case below.
                            this.WaterHeatingTypeRDSAP.Text = strWaterType;
                        }
                        else
                        {
                            if (strSecondaryType != "None")
                            {
                                SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From main heating system", "From secondary heating system", "Combi boiler", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                            }
                            else
                            {
                                SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From main heating system", "Combi boiler", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                            }
                            if (strWaterType == "")
                            {
                                WaterHeatingTypeRDSAP.Text = "From main heating system";
                            }
                            else
                            {
                                WaterHeatingTypeRDSAP.Text = strWaterType;
                            }
                        }
                    }
                    else if (this.intSelectedGroup == 4 || this.intSelectedGroup == 6)
                    {
                        if (strSecondaryType != "None")
                        {
                            // 7-hour off-peak fuel replaces "Electric immersion" with single and
                            // dual immersion choices.
                            if (strPrimaryFuel == "Electricity (7-hour off-peak)")
                            {
                                SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From secondary heating system", "Electric single immersion", "Electric dual immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                            }
                            else if (strPrimaryFuel == "Gas")
                            {
                                // Gas fuel adds "Gas Back Boiler" to the list.
                                SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From secondary heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point", "Gas Back Boiler" });
                            }
                            else
                            {
                                SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From secondary heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                            }
                        }
                        else if (strPrimaryFuel == "Electricity (7-hour off-peak)")
                        {
                            SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "Electric single immersion", "Electric dual immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                        }
                        else if (strPrimaryFuel == "Gas")
                        {
                            SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point", "Gas Back Boiler" });
                        }
                        else
                        {
                            SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                        }

                        this.WaterHeatingTypeRDSAP.Text = strWaterType;
                    }
                    else
                    {
                        // All remaining groups include "From main heating system"; off-peak fuel
                        // swaps in single and dual immersion, and group 5 adds the two heat
                        // exchanger options.
                        if (strSecondaryType != "None")
                        {
                            if (strPrimaryFuel == "Electricity (7-hour off-peak)")
                            {
                                SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From main heating system", "From secondary heating system", "Electric single immersion", "Electric dual immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                            }
                            else if (this.intSelectedGroup == 5)
                            {
                                SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From main heating system", "From secondary heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point", "Heat exchanger (pre-1998)", "Heat exchanger (post-1998)" });
                            }
                            else
                            {
                                SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From main heating system", "From secondary heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                            }
                        }
                        else if (strPrimaryFuel == "Electricity (7-hour off-peak)")
                        {
                            SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From main heating system", "Electric single immersion", "Electric dual immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                        }
                        else if (this.intSelectedGroup == 5)
                        {
                            SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From main heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point", "Heat exchanger (pre-1998)", "Heat exchanger (post-1998)" });
                        }
                        else
                        {
                            SAP2005General.FillListPA(ref this.WaterHeatingTypeRDSAP, new string[] { "None", "From main heating system", "Electric immersion", "Elec single point", "Elec multi point", "Gas single point", "Gas multi point" });
                        }

                        // For example, Table 4b with no combi, group 1, gas fuel, secondary "None"
                        // and a blank selection gives the seven-item list with "From main heating
                        // system" selected.
                        if (strWaterType == "")
                        {
                            WaterHeatingTypeRDSAP.Text = "From main heating system";
                        }
                        else
                        {
                            WaterHeatingTypeRDSAP.Text = strWaterType;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// <para>
        /// Handles the selection of a meter type.
        /// </para>
        /// </summary>
        private void MeterType_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Derives the detailed primary fuel for an electric system from the meter type, using
            // the heating systems table as the source of valid fuel combinations, then optionally
            // refreshes water heating.
            string strTable = null;
            string strField = null;
            string strWhere;
            string strWhere1;
            string strWhere2;
            string strWhere3;

            object varRetVal = null;
            bool boolFoundKey = false;
            SAP2005SqlInterface sqlQuery = new SAP2005SqlInterface();

            //Handle when the primary heat source is not starting from a blank value
            if (this.PrimaryHeatingType2RDSAP.Text == "Electricity" && MeterType.Text != "")
            {
                // Only an electric primary fuel with a chosen meter type is looked up; Electricity
                // with a blank meter type leaves PrimaryHeatingType2 unchanged.
                strTable = "983 RdSAP2005-SAP - Heating Systems";
                strField = "PrimaryHeatingFuel";
                // The clause is assembled as strWhere1, then the fuel condition, then strWhere2;
                // the first two parts end in AND and strWhere2 ends with ExcludeRDSAP = 0, so this
                // order keeps the SQL well formed.
                strWhere1 = "PrimaryHeatingType = " + sqlQuery.sqlText(this.PrimaryHeatingType1.Text) + " AND ";
                strWhere2 = "";
                strWhere2 += "BoilerType = " + sqlQuery.sqlText(PrimaryHeatingType3.Text) + " AND ";
                strWhere2 += "BoilerOptions = " + sqlQuery.sqlText(PrimaryHeatingType4.Text) + " AND ";
                strWhere2 += "ExcludeRDSAP = 0";

                // Single meters try standard electricity only; if no matching row exists, the fuel
                // keeps its previous value.
                if (MeterType.Text == "Single")
                {
                    strWhere3 = "PrimaryHeatingFuel = " + sqlQuery.sqlText("Electricity (standard)") + " AND ";
                    strWhere = strWhere1 + strWhere3 + strWhere2;
                    if (sqlQuery.sqlFindField(strTable, strField, ref varRetVal, strWhere, ""))
                    {
                        this.PrimaryHeatingType2 = varRetVal.ToString();
                    }
                }
                else if (MeterType.Text == "Dual" || MeterType.Text == "24-hour")
                {
                    // Dual and 24-hour meters try 7-hour off-peak first and fall back to 10-hour;
                    // for example, with no 7-hour row but a 10-hour row the fuel becomes
                    // "Electricity (10-hour off-peak)".
                    strWhere3 = "PrimaryHeatingFuel = " + sqlQuery.sqlText("Electricity (7-hour off-peak)") + " AND ";
                    strWhere = strWhere1 + strWhere3 + strWhere2;
                    if (sqlQuery.sqlFindField(strTable, strField, ref varRetVal, strWhere, ""))
                    {
                        boolFoundKey = true;
                        this.PrimaryHeatingType2 = varRetVal.ToString();
                    }
                    // boolFoundKey stops the fallback once an earlier fuel matched.
                    if (!boolFoundKey)
                    {
                        strWhere3 = "PrimaryHeatingFuel = " + sqlQuery.sqlText("Electricity (10-hour off-peak)") + " AND ";
                        strWhere = strWhere1 + strWhere3 + strWhere2;
                        if (sqlQuery.sqlFindField(strTable, strField, ref varRetVal, strWhere, ""))
                        {
                            this.PrimaryHeatingType2 = varRetVal.ToString();
                        }
                    }
                }
                else if (MeterType.Text == "Unknown")
                {
                    // Unknown meters try standard, then 7-hour, then 10-hour, stopping at the
                    // first matching row.
                    strWhere3 = "PrimaryHeatingFuel = " + sqlQuery.sqlText("Electricity (standard)") + " AND ";
                    strWhere = strWhere1 + strWhere3 + strWhere2;
                    if (sqlQuery.sqlFindField(strTable, strField, ref varRetVal, strWhere, ""))
                    {
                        boolFoundKey = true;
                        this.PrimaryHeatingType2 = varRetVal.ToString();
                    }
                    if (!boolFoundKey)
                    {
                        strWhere3 = "PrimaryHeatingFuel = " + sqlQuery.sqlText("Electricity (7-hour off-peak)") + " AND ";
                        strWhere = strWhere1 + strWhere3 + strWhere2;
                        if (sqlQuery.sqlFindField(strTable, strField, ref varRetVal, strWhere, ""))
                        {
                            boolFoundKey = true;
                            this.PrimaryHeatingType2 = varRetVal.ToString();
                        }
                    }
                    if (!boolFoundKey)
                    {
                        strWhere3 = "PrimaryHeatingFuel = " + sqlQuery.sqlText("Electricity (10-hour off-peak)") + " AND ";
                        strWhere = strWhere1 + strWhere3 + strWhere2;
                        if (sqlQuery.sqlFindField(strTable, strField, ref varRetVal, strWhere, ""))
                        {
                            this.PrimaryHeatingType2 = varRetVal.ToString();
                        }
                    }
                }
            }
            else if (this.PrimaryHeatingType2RDSAP.Text != "Electricity")
            {
                // Any non-electric fuel is used as the detailed fuel unchanged.
                this.PrimaryHeatingType2 = this.PrimaryHeatingType2RDSAP.Text;
            }

            // Skipped while the Shown handler is filling controls, because fCascade is false then.
            if (this.fCascade)
                WaterHeatingTypeRDSAP_SelectedIndexChanged(new object(), new EventArgs());

        }

        /// <summary>
        /// Starts true; only the Shown handler clears it, for the duration of its control filling.
        /// </summary>
        private bool fCascade = true;

        private string strSelectedBoilerDatabaseVersion = "";
        /// <summary>
        /// Compared by RefreshWaterHeating against "Within", "CPSU" and text containing "Storage
        /// Combination Boiler".
        /// </summary>
        private string strSelectedStoreType = "";
        private string strSelectedStoreInsulationType = "";
        private string strSelectedLastYearOfManufacture = "";

        /// <summary>
        /// Detailed primary fuel, set from the survey record or derived by the meter type lookup
        /// and read by RefreshWaterHeating.
        /// </summary>
        private string PrimaryHeatingType2 = "";
        /// <summary>
        /// Starts at "0", the same value the Create branch of the Shown handler resets it to.
        /// </summary>
        private string HeatingCodeControls = "0";

        /// <summary>
        /// RefreshWaterHeating treats the value "Combi" as a combi boiler for the Gas-LPG-Oil
        /// database source.
        /// </summary>
        private string strSelectedMainType = "";
        private string strSelectedFlueType = "";

        /// <summary>
        /// Defaults to "England and Wales"; nothing in the code above changes it.
        /// </summary>
        private string PropertyRegion = "England and Wales";
    }
}
