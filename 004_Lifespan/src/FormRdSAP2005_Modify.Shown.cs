/*
 * Prepares the RdSAP2005 survey form each time its Shown event fires. It loads the property
 * address, stacks the heating panels and fills the RPD list, then takes one of two paths chosen by
 * editmode. The create path writes a fixed starting value into every input. The edit path reads
 * one reduced-data survey row for PropertyCode and copies it into the controls, running each
 * parent control's change handler before its children are written. Both paths then force absent
 * basement, extension and roof-room inputs to not applicable and set fCascade back to true; any
 * exception is logged and reported, and the form closes.
 */
using System;
using System.Data.SqlClient;
using System.Drawing;
//Do not remove this using directive, we pull in a bunch of RdSAP983Lib methods so we can realistically 
//remove the using directive for this namespace.
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using RdSAP983Calculation;
using Lifespan.Common;

namespace Lifespan
{
    public partial class FormRdSAP2005_Modify : System.Windows.Forms.Form
    {
        #region constructors

        /// <summary>
        /// Runs as the form's Shown handler, so the controls already exist when it fills them;
        /// sender and e are never read. All the work sits in one try block, so a failure anywhere
        /// (address lookup, database read or a handler called along the way) ends in the catch
        /// below. The finally block runs on every exit, including the early return for a missing
        /// address.
        /// </summary>
        private void Form_Shown(object sender, System.EventArgs e)
        {
            try
            {
                // This header pairs with the footer written in the finally block, so every run of
                // this method leaves a bracketed section in the log, even when it returns early or
                // throws.
                mLogs.WriteLogSectionHeader("Form_Shown");
                // The wait cursor stays up through the synchronous database reads and the long run
                // of control assignments below; the finally block puts the default cursor back on
                // every path out.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                // Load the current property address, hack!
                AddressDao addressDao = new AddressDao();
                // The address row is fetched by PropertyCode. A null result is the one failure
                // this method handles itself rather than through the catch block.
                Address address = addressDao.SelectAddress(PropertyCode);
                if (address == null) {
                    // The form cannot be filled without an address, so the user is told the
                    // address may have been deleted and the form is closed.
                    mLogs.WriteToLog("Address could not be loaded.  Form is closing");
                    System.Windows.Forms.MessageBox.Show("An error was encountered fetching the current property address, please ensure this address has not been recently deleted.", "Address not found", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                    // The return after Close stops any survey field from being filled for a
                    // missing property. The finally block still runs, so the cursor is reset and
                    // the log footer is written. fCascade has not yet been touched at this point
                    // and keeps whatever value it held before the method ran.
                    this.Close();
                    return;
                }
                // Only the first address line and the postcode are copied from the Address object
                // onto the form.
                this.Address1.Text = address.Address1;
                this.Postcode.Text = address.Postcode;

                // Set the boiler list position above the boiler database
                BoilerListPanel.Top = BoilerDatabasePanel.Top;
                // The boiler list panel takes the boiler database panel's position, and the main
                // heating panel sits directly beneath the list. For example, with
                // BoilerDatabasePanel.Top at 120 and BoilerListPanel.Height at 80,
                // MainHeatingPanel.Top becomes 200, so resizing the list panel in the designer
                // moves the main heating panel with it.
                MainHeatingPanel.Top = BoilerListPanel.Top + BoilerListPanel.Height;

                // The flag stays false for the whole load below, including every handler this
                // method calls directly. It is set back to true only as the last step of the try
                // block, so an exception leaves it false while the form closes.
                fCascade = false; // used to to stop unnecessary re-entrant calls to DoCascade

                this.InputTabControl.SelectedIndex = 0; // rather than move to the first tab

                // MenuItem1_1 is checked after ClearMenuItems has run, so it ends up ticked
                // whatever that call did. Previous is disabled to match the form opening on tab
                // index 0.
                this.ClearMenuItems();
                this.MenuItem1_1.Checked = true;
                this.MenuItemPrevious.Enabled = false;

                // Focus is placed on the first address line before any survey field is filled.
                this.Address1.Focus();

                // One SqlInterface instance serves all three database uses here: the RPD list
                // fill, the survey row read and the later lookup of the stored RPD name.
                SAP2005SqlInterface sqlInterface = new SAP2005SqlInterface();

                //fill any listbox
                string query1 = "SELECT EnglishText, Code ";
                // The RPD list is filled in both modes from the lookup table, with the text and
                // code columns selected and rows in Code order. FillListDB receives the control by
                // reference. The edit path later uses the same table to turn the stored RPD code
                // back into its EnglishText.
                query1 += "FROM [983 RdSAP2005-SAP - RPD] ";
                query1 += "ORDER BY CODE";
                sqlInterface.FillListDB(ref this.RPD, query1);

                // The filter is built by concatenation; for example, a PropertyCode of 1234 gives
                // "PropertyCode = 1234". It is logged in both modes but only used by the edit
                // path's survey read.
                string criteria = "PropertyCode = " + PropertyCode;
                mLogs.WriteToLog("Property Code = " + PropertyCode);

                // The reader starts null and is handed by reference to sqlOpenDR, which supplies
                // it when the open succeeds. It is closed as soon as the row has been copied into
                // a data object, before any control is touched.
                SqlDataReader sqldr = null;

                // Only EditMode.Create takes the default path; every other editmode value is
                // treated as an edit and loads the stored survey.
                if (editmode == Lifespan.Core.Utilities.EditMode.Create)
                {
                    mLogs.WriteToLog("EditMode is CREATE");
                    // In this path each input receives its starting value, and where a control
                    // drives others its change handler is called straight after. The dependent
                    // controls therefore reflect that value before fCascade is switched back on at
                    // the end.
                    this.Text = "New RdSAP2005";

                    // A new survey is dated with the current local date and time.
                    this.SurveyDate.Value = DateTime.Now;

                    this.PropertyRegion.Text = "England and Wales";

                    this.DwellingType1.Text = "";
                    // The first-level dwelling type is blanked and its second-level list is
                    // cleared, because no first-level choice exists yet for it to follow.
                    SAP2005General.ClearList(ref DwellingType2);

                    this.BasementPresent.Checked = false;
                    // Handlers are called directly with a fresh object as sender, so none of them
                    // can rely on the sender being the control that changed.
                    this.BasementPresent_CheckStateChanged(new System.Object(), new System.EventArgs());

                    this.VentilationType.Text = "Natural";
                    this.NoOfRooms.Text = "";
                    this.NoOfHeatedRooms.Text = "";
                    // Passing null gives LoadAddenda no stored addenda codes; the edit path passes
                    // an array of the ten stored codes instead.
                    LoadAddenda(null);

                    this.AgeBandMain.Text = "";
                    this.NoOfStoreys.Text = "";
                    this.WallConstructionMain.Text = "";
                    SAP2005General.ClearList(ref WallInsulationMain);
                    SAP2005General.ClearList(ref WallInsulationEvidenceMain);

                    // AgeBandRoof is set to Not Applicable here, which also means the
                    // rooms-in-roof block after the branch marks the three main rooms-in-roof
                    // inputs not applicable for a new survey.
                    this.AgeBandRoof.Text = "Not Applicable";
                    this.WallLocationAlt.Text = "Not Applicable";
                    // The alternative wall location starts as Not Applicable and its handler is
                    // run so that the alternative wall controls follow that choice.
                    this.WallLocationAlt_SelectedIndexChanged(new System.Object(), new System.EventArgs());
                    this.RoofConstructionMain.Text = "";
                    // Roof access and extra roof insulation start disabled, and the roof
                    // insulation type, thickness and evidence lists are cleared, because no roof
                    // construction has been chosen.
                    this.RoofAccessMain.Enabled = false;
                    SAP2005General.ClearList(ref RoofInsulationTypeMain);
                    SAP2005General.ClearList(ref RoofInsulationThicknessMain);
                    this.RoofInsulationExtraMain.Enabled = false;
                    SAP2005General.ClearList(ref RoofInsulationEvidenceMain);

                    this.AgeBandExtension.Text = "Not Applicable";
                    // The first extension starts absent: age band Not Applicable, storey count
                    // fixed non-selectable at 0, and its wall, roof and roof age band lists marked
                    // with MakeListNA. Because its age band reads Not Applicable, the block after
                    // the branch marks its roof and ground-floor inputs again.
                    SAP2005General.MakeListNonSelectable(ref NoOfStoreysExtension, "0");
                    SAP2005General.MakeListNA(ref WallConstructionExtension);
                    SAP2005General.MakeListNA(ref WallInsulationExtension);
                    SAP2005General.MakeListNA(ref RoofConstructionExtension);
                    SAP2005General.MakeListNA(ref RoofInsulationTypeExtension);
                    SAP2005General.MakeListNA(ref AgeBandRoofExtension);

                    // The second extension is set up exactly like the first, with its own age
                    // band, storey count and lists.
                    this.AgeBandExtension2.Text = "Not Applicable";
                    SAP2005General.MakeListNonSelectable(ref NoOfStoreysExtension2, "0");
                    SAP2005General.MakeListNA(ref WallConstructionExtension2);
                    SAP2005General.MakeListNA(ref WallInsulationExtension2);
                    SAP2005General.MakeListNA(ref RoofConstructionExtension2);
                    SAP2005General.MakeListNA(ref RoofInsulationTypeExtension2);
                    SAP2005General.MakeListNA(ref AgeBandRoofExtension2);

                    // Basement floor insulation and evidence start not applicable. Because
                    // BasementPresent is unchecked, the block after the branch marks the same pair
                    // again.
                    SAP2005General.MakeListNA(ref BasementFloorInsulation);
                    SAP2005General.MakeListNA(ref BasementFloorInsulationEvidence);

                    SAP2005General.MakeListNA(ref GroundFloorInsulationEvidence);
                    SAP2005General.MakeListNA(ref FirstFloorInsulationEvidence);

                    // Ground-floor construction, insulation and evidence for both extensions start
                    // not applicable, matching their Not Applicable age bands.
                    SAP2005General.MakeListNA(ref GroundFloorConstructionExtension);
                    SAP2005General.MakeListNA(ref GroundFloorInsulationExtension);
                    SAP2005General.MakeListNA(ref GroundFloorInsulationEvidenceExtension);

                    SAP2005General.MakeListNA(ref GroundFloorConstructionExtension2);
                    SAP2005General.MakeListNA(ref GroundFloorInsulationExtension2);
                    SAP2005General.MakeListNA(ref GroundFloorInsulationEvidenceExtension2);

                    // Window area starts as Typical and double glazing at 0 percent; each handler
                    // runs right after its value so the glazing controls follow those choices
                    // before anything else is set.
                    this.WindowAreaMain.Text = "Typical";
                    this.WindowAreaMain_SelectedIndexChanged(new System.Object(), new System.EventArgs());
                    this.DoubleGlazingPercentageMain.Text = "0";
                    this.DoubleGlazingPercentageMain_SelectedIndexChanged(new System.Object(), new System.EventArgs());
                    this.DoubleGlazingInstalledMain.Text = "Not Applicable";
                    // All twelve window locations are set to Not Applicable, each followed by its
                    // own handler. A location added to the form needs a matching pair of lines
                    // here and in the edit path.
                    this.WindowLocation1.Text = "Not Applicable";
                    this.WindowLocation1_SelectedIndexChanged(new System.Object(), new System.EventArgs());
                    this.WindowLocation2.Text = "Not Applicable";
                    this.WindowLocation2_SelectedIndexChanged(new System.Object(), new System.EventArgs());
                    this.WindowLocation3.Text = "Not Applicable";
                    this.WindowLocation3_SelectedIndexChanged(new System.Object(), new System.EventArgs());
                    this.WindowLocation4.Text = "Not Applicable";
                    this.WindowLocation4_SelectedIndexChanged(new System.Object(), new System.EventArgs());
                    this.WindowLocation5.Text = "Not Applicable";
                    this.WindowLocation5_SelectedIndexChanged(new System.Object(), new System.EventArgs());
                    this.WindowLocation6.Text = "Not Applicable";
                    this.WindowLocation6_SelectedIndexChanged(new System.Object(), new System.EventArgs());
                    this.WindowLocation7.Text = "Not Applicable";
                    this.WindowLocation7_SelectedIndexChanged(new System.Object(), new System.EventArgs());
                    this.WindowLocation8.Text = "Not Applicable";
                    this.WindowLocation8_SelectedIndexChanged(new System.Object(), new System.EventArgs());
                    this.WindowLocation9.Text = "Not Applicable";
                    this.WindowLocation9_SelectedIndexChanged(new System.Object(), new System.EventArgs());
                    this.WindowLocation10.Text = "Not Applicable";
                    this.WindowLocation10_SelectedIndexChanged(new System.Object(), new System.EventArgs());
                    this.WindowLocation11.Text = "Not Applicable";
                    this.WindowLocation11_SelectedIndexChanged(new System.Object(), new System.EventArgs());
                    this.WindowLocation12.Text = "Not Applicable";
                    this.WindowLocation12_SelectedIndexChanged(new System.Object(), new System.EventArgs());

                    // Every dimension box gets the text 0 rather than being left empty. The main
                    // building has basement, ground and first to seventh floor rows plus a roof
                    // floor area; the two extensions have no basement row, so their sets begin at
                    // the ground floor.
                    this.DimensionType.Text = "";
                    this.BasementFloorArea.Text = "0";
                    this.BasementFloorHeight.Text = "0";
                    this.BasementFloorPerimeter.Text = "0";
                    this.GroundFloorArea.Text = "0";
                    this.GroundFloorHeight.Text = "0";
                    this.GroundFloorPerimeter.Text = "0";
                    this.FirstFloorArea.Text = "0";
                    this.FirstFloorHeight.Text = "0";
                    this.FirstFloorPerimeter.Text = "0";
                    this.SecondFloorArea.Text = "0";
                    this.SecondFloorHeight.Text = "0";
                    this.SecondFloorPerimeter.Text = "0";
                    this.ThirdFloorArea.Text = "0";
                    this.ThirdFloorHeight.Text = "0";
                    this.ThirdFloorPerimeter.Text = "0";
                    this.FourthFloorArea.Text = "0";
                    this.FourthFloorHeight.Text = "0";
                    this.FourthFloorPerimeter.Text = "0";
                    this.FifthFloorArea.Text = "0";
                    this.FifthFloorHeight.Text = "0";
                    this.FifthFloorPerimeter.Text = "0";
                    this.SixthFloorArea.Text = "0";
                    this.SixthFloorHeight.Text = "0";
                    this.SixthFloorPerimeter.Text = "0";
                    this.SeventhFloorArea.Text = "0";
                    this.SeventhFloorHeight.Text = "0";
                    this.SeventhFloorPerimeter.Text = "0";
                    this.RoofFloorArea.Text = "0";

                    this.GroundFloorAreaExtension.Text = "0";
                    this.GroundFloorHeightExtension.Text = "0";
                    this.GroundFloorPerimeterExtension.Text = "0";
                    this.FirstFloorAreaExtension.Text = "0";
                    this.FirstFloorHeightExtension.Text = "0";
                    this.FirstFloorPerimeterExtension.Text = "0";
                    this.SecondFloorAreaExtension.Text = "0";
                    this.SecondFloorHeightExtension.Text = "0";
                    this.SecondFloorPerimeterExtension.Text = "0";
                    this.ThirdFloorAreaExtension.Text = "0";
                    this.ThirdFloorHeightExtension.Text = "0";
                    this.ThirdFloorPerimeterExtension.Text = "0";
                    this.FourthFloorAreaExtension.Text = "0";
                    this.FourthFloorHeightExtension.Text = "0";
                    this.FourthFloorPerimeterExtension.Text = "0";
                    this.FifthFloorAreaExtension.Text = "0";
                    this.FifthFloorHeightExtension.Text = "0";
                    this.FifthFloorPerimeterExtension.Text = "0";
                    this.SixthFloorAreaExtension.Text = "0";
                    this.SixthFloorHeightExtension.Text = "0";
                    this.SixthFloorPerimeterExtension.Text = "0";
                    this.SeventhFloorAreaExtension.Text = "0";
                    this.SeventhFloorHeightExtension.Text = "0";
                    this.SeventhFloorPerimeterExtension.Text = "0";
                    this.RoofFloorAreaExtension.Text = "0";

                    this.GroundFloorAreaExtension2.Text = "0";
                    this.GroundFloorHeightExtension2.Text = "0";
                    this.GroundFloorPerimeterExtension2.Text = "0";
                    this.FirstFloorAreaExtension2.Text = "0";
                    this.FirstFloorHeightExtension2.Text = "0";
                    this.FirstFloorPerimeterExtension2.Text = "0";
                    this.SecondFloorAreaExtension2.Text = "0";
                    this.SecondFloorHeightExtension2.Text = "0";
                    this.SecondFloorPerimeterExtension2.Text = "0";
                    this.ThirdFloorAreaExtension2.Text = "0";
                    this.ThirdFloorHeightExtension2.Text = "0";
                    this.ThirdFloorPerimeterExtension2.Text = "0";
                    this.FourthFloorAreaExtension2.Text = "0";
                    this.FourthFloorHeightExtension2.Text = "0";
                    this.FourthFloorPerimeterExtension2.Text = "0";
                    this.FifthFloorAreaExtension2.Text = "0";
                    this.FifthFloorHeightExtension2.Text = "0";
                    this.FifthFloorPerimeterExtension2.Text = "0";
                    this.SixthFloorAreaExtension2.Text = "0";
                    this.SixthFloorHeightExtension2.Text = "0";
                    this.SixthFloorPerimeterExtension2.Text = "0";
                    this.SeventhFloorAreaExtension2.Text = "0";
                    this.SeventhFloorHeightExtension2.Text = "0";
                    this.SeventhFloorPerimeterExtension2.Text = "0";
                    this.RoofFloorAreaExtension2.Text = "0";

                    // PrimaryHeatingType2 is assigned as a plain string rather than through a
                    // control's Text, like HeatingCodePrimary, FuelCodePrimary and
                    // HeatingCodeControls further down.
                    this.PrimaryHeatingType1.Text = "";
                    this.PrimaryHeatingType2 = "";
                    SAP2005General.ClearList(ref CHPfuel);
                    SAP2005General.ClearList(ref BoilerSelect);
                    SAP2005General.ClearList(ref BoilerManufacturer);
                    SAP2005General.ClearList(ref BoilerModel);
                    SAP2005General.ClearList(ref BoilerVersion);
                    // With no boiler chosen, the selection, manufacturer, model and version lists
                    // are cleared, and efficiency is disabled and set to 0.
                    this.BoilerEfficiency.Enabled = false;
                    this.BoilerEfficiency.Text = "0";
                    // Primary heating types 3 and 4 and the control type list are cleared, because
                    // they only follow from a chosen primary heating type.
                    SAP2005General.ClearList(ref PrimaryHeatingType3);
                    SAP2005General.ClearList(ref PrimaryHeatingType4);
                    SAP2005General.ClearList(ref PrimaryHeatingControlType);
                    // Chimneys, flue, fan, emitter and meter type start empty or unset.
                    this.NoOfOpenChimneys.Text = "0";
                    this.FlueType.Text = "";
                    this.FanAssistedPresent.Checked = false;
                    this.PrimaryHeatingEmitterType.Text = "";
                    this.MeterType.Text = "";
                    // Mains gas starts unavailable, and its distribution type list is marked not
                    // applicable to match.
                    this.MainsGasAvailable.Checked = false;
                    SAP2005General.MakeListNA(ref MainsDistributionType);
                    // The CHP fraction and both CHP efficiency boxes start disabled at 0.
                    CHPFraction.Enabled = false;
                    CHPFraction.Text = "0";
                    CHPElectricalEfficiency.Enabled = false;
                    CHPElectricalEfficiency.Text = "0";
                    CHPHeatEfficiency.Enabled = false;
                    CHPHeatEfficiency.Text = "0";

                    // The secondary heating type is blanked and its dependent second-level list
                    // cleared.
                    this.SecondaryHeatingType1.Text = "";
                    SAP2005General.ClearList(ref SecondaryHeatingType2);

                    // Water heating starts blank, the three cylinder lists are cleared, and the
                    // cylinder thermostat and solar heating boxes are unchecked.
                    this.WaterHeatingType.Text = "";
                    SAP2005General.ClearList(ref CylinderSize);
                    SAP2005General.ClearList(ref CylinderInsulationType);
                    SAP2005General.ClearList(ref CylinderInsulationThickness);
                    this.CylinderStatPresent.Checked = false;
                    this.SolarHeatingPresent.Checked = false;
                    // Low-energy lighting starts at 0 percent.
                    this.LELpercentage.Text = "0";
                    // PV starts unchecked and its handler runs so the PV-dependent controls match;
                    // the PV percentage itself is not assigned in this path.
                    this.PVpresent.Checked = false;
                    PVpresent_CheckStateChanged(new System.Object(), new System.EventArgs());

                    // With no conservatory type, the area, perimeter and double-glazed inputs are
                    // disabled and zeroed or unchecked, and the height list is made non-selectable
                    // showing Not Applicable.
                    this.ConservatoryType.Text = "";
                    this.ConservatoryArea.Enabled = false;
                    this.ConservatoryPerimeter.Enabled = false;
                    SAP2005General.MakeListNonSelectable(ref ConservatoryHeight, "Not Applicable");
                    this.ConservatoryDoubleGlazed.Enabled = false;
                    this.ConservatoryArea.Text = "0";
                    this.ConservatoryPerimeter.Text = "0";
                    this.ConservatoryDoubleGlazed.Checked = false;

                    // Block inputs start switched off: corridor type and floor type are not
                    // applicable, wall length is disabled, and floor level and storey count are
                    // disabled through SAP2005General.EnableCB, each with the text 0.
                    SAP2005General.MakeListNA(ref BlockCorridorType);
                    this.BlockWallLength.Enabled = false;
                    this.BlockWallLength.Text = "0";
                    SAP2005General.EnableCB(ref BlockFloorLevel, false);
                    this.BlockFloorLevel.Text = "0";
                    SAP2005General.EnableCB(ref BlockNoOfStoreys, false);
                    this.BlockNoOfStoreys.Text = "0";
                    SAP2005General.MakeListNA(ref BlockFloorType);

                    // Comments start empty for a new survey.
                    this.Comments.Text = "";

                    // The heating and fuel codes all start as the string 0. The primary and
                    // controls codes are plain string members; the secondary and water codes are
                    // controls and are set through their Text.
                    this.HeatingCodePrimary = "0";
                    this.FuelCodePrimary = "0";
                    this.HeatingCodeControls = "0";
                    this.HeatingCodeSecondary.Text = "0";
                    this.FuelCodeSecondary.Text = "0";
                    this.HeatingCodeWater.Text = "0";
                    this.FuelCodeWater.Text = "0";
                    this.WaterHeatingFuel.Text = "";
                }
                else
                {
                    // In this path the stored survey is loaded over the controls in the same
                    // grouping as the create defaults.
                    mLogs.WriteToLog("EditMode is EDIT");
                    this.Text = "Edit RdSAP2005";
                        // sqlOpenDR receives the reduced-data survey table name and the
                        // PropertyCode criteria, with empty strings and 0 for its other arguments.
                        // If it returns false, no field is loaded and the controls keep their
                        // current state, yet the method still goes on to the not-applicable block
                        // and sets fCascade true.
                        if (sqlInterface.sqlOpenDR(ref sqldr, "983 RdSAP2005-Surveys - Energy Survey - Data Reduced", "", criteria, "", 0))
                        {
                            // SAP2005DataReduced_Return turns the reader's current row into a
                            // typed data object. That is why the reader can be closed straight
                            // away, and why every later line reads only from data.
                            SAP2005.SAP2005DataReduced data = SAP2005.SAP2005DataReduced_Return(sqldr);
                            sqlInterface.sqlCloseDR(ref sqldr);

                            // The stored meter type and clone type are kept on the form apart from
                            // the controls. The meter type copy matters because the MeterType
                            // control may be blanked below, or not assigned at all, depending on
                            // region and heating fuel.
                            SaveMeterType = data.MeterType;
                            CurrentCloneType = data.CloneType;
                            // The stored date goes through its string form into a nullable
                            // DateTime. When the conversion yields no value, the SurveyDate
                            // control is left as it was.
                            DateTime? surveyDate = ConvertAdapter.ToNullableDateTime(data.SurveyDate.ToString());
                            if (surveyDate.HasValue)
                                this.SurveyDate.Text = ((DateTime)surveyDate).ToString("dd/MM/yyy");

                            // From here on the order of assignments follows the dependencies
                            // between controls: a parent value is written, its handler runs, and
                            // only then is the child value written. Whatever a handler does to its
                            // children therefore happens before their stored values arrive, not
                            // after them.
                            this.PropertyRegion.Text = data.Region;
                            // Region is restored first; the meter type list further down is chosen
                            // by testing PropertyRegion.Text.
                            this.Region_SelectedIndexChanged(new Object(), new System.EventArgs());

                            this.TransactionType.Text = data.TransactionType;
                            this.TransactionType_SelectedIndexChanged(new Object(), new System.EventArgs());

                            // The first-level dwelling type handler runs before DwellingType2 is
                            // written, and the basement flag is followed by its own handler so the
                            // basement controls match the stored flag.
                            this.DwellingType1.Text = data.DwellingType1;
                            this.DwellingType1_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.DwellingType2.Text = data.DwellingType2;
                            this.BasementPresent.Checked = data.BasementPresent;
                            this.BasementPresent_CheckStateChanged(new Object(), new System.EventArgs());

                            // The numeric room counts are shown as their ToString text.
                            this.VentilationType.Text = data.VentilationType;
                            this.NoOfRooms.Text = data.NoOfRooms.ToString();
                            this.NoOfHeatedRooms.Text = data.NoOfHeatedRooms.ToString();

                            // The main wall chain runs age band, storeys, construction and
                            // insulation, each with a handler where one follows. The evidence
                            // value is written last and without a handler.
                            this.AgeBandMain.Text = data.AgeBandMain;
                            this.NoOfStoreys.Text = data.NoOfStoreys.ToString();
                            this.NoOfStoreys_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WallConstructionMain.Text = data.WallConstructionMain;
                            this.WallConstructionMain_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WallInsulationMain.Text = data.WallInsulationMain;
                            this.WallInsulationMain_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WallInsulationEvidenceMain.Text = data.WallInsulationEvidenceMain;

                            // The alternative wall chain has the same shape: location,
                            // construction and insulation each followed by their handler, then
                            // evidence, then the numeric area as text.
                            this.WallLocationAlt.Text = data.WallLocationAlt;
                            this.WallLocationAlt_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WallConstructionAlt.Text = data.WallConstructionAlt;
                            this.WallConstructionAlt_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WallInsulationAlt.Text = data.WallInsulationAlt;
                            this.WallInsulationAlt_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WallInsulationEvidenceAlt.Text = data.WallInsulationEvidenceAlt;
                            this.WallAreaAlt.Text = data.WallAreaAlt.ToString();

                            // The roof chain goes age band, construction, insulation type, each
                            // with its handler. Roof access and thickness are written after the
                            // insulation type handler has run.
                            this.AgeBandRoof.Text = data.AgeBandRoof;
                            this.AgeBandRoof_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.RoofConstructionMain.Text = data.RoofConstructionMain;
                            this.RoofConstructionMain_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.RoofInsulationTypeMain.Text = data.RoofInsulationTypeMain;
                            this.RoofInsulationTypeMain_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.RoofAccessMain.Checked = data.RoofAccessMain;
                            this.RoofInsulationThicknessMain.Text = data.RoofInsulationThicknessMain;

                            // The first extension chain goes age band, storeys, wall construction,
                            // wall insulation, roof age band, roof construction, then roof
                            // insulation type, with handlers in that order. Roof access is set
                            // before the insulation type handler runs; thickness, extra insulation
                            // and evidence are written after it.
                            this.AgeBandExtension.Text = data.AgeBandExtension;
                            this.NoOfStoreysExtension.Text = data.NoOfStoreysExtension.ToString();
                            this.NoOfStoreysExtension_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WallConstructionExtension.Text = data.WallConstructionExtension;
                            this.WallConstructionExtension_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WallInsulationExtension.Text = data.WallInsulationExtension;
                            this.WallInsulationExtension_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WallInsulationEvidenceExtension.Text = data.WallInsulationEvidenceExtension;
                            this.AgeBandRoofExtension.Text = data.AgeBandRoofExtension;
                            this.AgeBandRoofExtension_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.RoofConstructionExtension.Text = data.RoofConstructionExtension;
                            this.RoofConstructionExtension_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.RoofAccessExtension.Checked = data.RoofAccessExtension;
                            this.RoofInsulationTypeExtension.Text = data.RoofInsulationTypeExtension;
                            this.RoofInsulationTypeExtension_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.RoofInsulationThicknessExtension.Text = data.RoofInsulationThicknessExtension;
                            this.RoofInsulationExtraExtension.Checked = data.RoofInsulationExtraExtension;
                            this.RoofInsulationEvidenceExtension.Text = data.RoofInsulationEvidenceExtension;

                            // The second extension follows the same chain. Its roof access, extra
                            // insulation and evidence are restored further down rather than here.
                            this.AgeBandExtension2.Text = data.AgeBandExtension2;
                            this.NoOfStoreysExtension2.Text = data.NoOfStoreysExtension2.ToString();
                            this.NoOfStoreysExtension2_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WallConstructionExtension2.Text = data.WallConstructionExtension2;
                            this.WallConstructionExtension2_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WallInsulationExtension2.Text = data.WallInsulationExtension2;
                            this.WallInsulationExtension2_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WallInsulationEvidenceExtension2.Text = data.WallInsulationEvidenceExtension2;
                            this.AgeBandRoofExtension2.Text = data.AgeBandRoofExtension2;
                            this.AgeBandRoofExtension2_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.RoofConstructionExtension2.Text = data.RoofConstructionExtension2;
                            this.RoofConstructionExtension2_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.RoofInsulationTypeExtension2.Text = data.RoofInsulationTypeExtension2;
                            this.RoofInsulationTypeExtension2_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.RoofInsulationThicknessExtension2.Text = data.RoofInsulationThicknessExtension2;

                            // The window chain is restored in order: window area and its handler,
                            // glazing type and multiple flag, then percentage and its handler.
                            this.WindowAreaMain.Text = data.WindowAreaMain;
                            this.WindowAreaMain_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.DoubleGlazingTypeMain.Text = data.DoubleGlazingTypeMain;
                            this.DoubleGlazingMultipleMain.Checked = data.DoubleGlazingMultipleMain;
                            this.DoubleGlazingPercentageMain.Text = data.DoubleGlazingPercentageMain.ToString();
                            this.DoubleGlazingPercentageMain_SelectedIndexChanged(new Object(), new System.EventArgs());
                            // The stored installation year is turned into text and passed through
                            // ChangeYear before it is shown.
                            this.DoubleGlazingInstalledMain.Text = ChangeYear(data.DoubleGlazingInstalledMain.ToString());
                            // Each window location is followed by its own handler; the matching
                            // type, area and rooflight values are written only after all twelve
                            // handlers have run.
                            this.WindowLocation1.Text = data.WindowLocation1;
                            this.WindowLocation1_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WindowLocation2.Text = data.WindowLocation2;
                            this.WindowLocation2_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WindowLocation3.Text = data.WindowLocation3;
                            this.WindowLocation3_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WindowLocation4.Text = data.WindowLocation4;
                            this.WindowLocation4_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WindowLocation5.Text = data.WindowLocation5;
                            this.WindowLocation5_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WindowLocation6.Text = data.WindowLocation6;
                            this.WindowLocation6_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WindowLocation7.Text = data.WindowLocation7;
                            this.WindowLocation7_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WindowLocation8.Text = data.WindowLocation8;
                            this.WindowLocation8_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WindowLocation9.Text = data.WindowLocation9;
                            this.WindowLocation9_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WindowLocation10.Text = data.WindowLocation10;
                            this.WindowLocation10_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WindowLocation11.Text = data.WindowLocation11;
                            this.WindowLocation11_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.WindowLocation12.Text = data.WindowLocation12;
                            this.WindowLocation12_SelectedIndexChanged(new Object(), new System.EventArgs());

                            // Window types, areas and rooflight flags have no handlers of their
                            // own. Because they are written after every location handler, whatever
                            // those handlers did to these controls happens before the stored
                            // values land.
                            this.WindowType1.Text = data.WindowType1;
                            this.WindowType2.Text = data.WindowType2;
                            this.WindowType3.Text = data.WindowType3;
                            this.WindowType4.Text = data.WindowType4;
                            this.WindowType5.Text = data.WindowType5;
                            this.WindowType6.Text = data.WindowType6;
                            this.WindowType7.Text = data.WindowType7;
                            this.WindowType8.Text = data.WindowType8;
                            this.WindowType9.Text = data.WindowType9;
                            this.WindowType10.Text = data.WindowType10;
                            this.WindowType11.Text = data.WindowType11;
                            this.WindowType12.Text = data.WindowType12;

                            this.WindowArea1.Text = data.WindowArea1.ToString();
                            this.WindowArea2.Text = data.WindowArea2.ToString();
                            this.WindowArea3.Text = data.WindowArea3.ToString();
                            this.WindowArea4.Text = data.WindowArea4.ToString();
                            this.WindowArea5.Text = data.WindowArea5.ToString();
                            this.WindowArea6.Text = data.WindowArea6.ToString();
                            this.WindowArea7.Text = data.WindowArea7.ToString();
                            this.WindowArea8.Text = data.WindowArea8.ToString();
                            this.WindowArea9.Text = data.WindowArea9.ToString();
                            this.WindowArea10.Text = data.WindowArea10.ToString();
                            this.WindowArea11.Text = data.WindowArea11.ToString();
                            this.WindowArea12.Text = data.WindowArea12.ToString();

                            this.Rooflight1.Checked = data.Rooflight1;
                            this.Rooflight2.Checked = data.Rooflight2;
                            this.Rooflight3.Checked = data.Rooflight3;
                            this.Rooflight4.Checked = data.Rooflight4;
                            this.Rooflight5.Checked = data.Rooflight5;
                            this.Rooflight6.Checked = data.Rooflight6;
                            this.Rooflight7.Checked = data.Rooflight7;
                            this.Rooflight8.Checked = data.Rooflight8;
                            this.Rooflight9.Checked = data.Rooflight9;
                            this.Rooflight10.Checked = data.Rooflight10;
                            this.Rooflight11.Checked = data.Rooflight11;
                            this.Rooflight12.Checked = data.Rooflight12;

                            // Dimension type and every floor's area, height and perimeter are
                            // written straight from the stored numbers, with no handlers, in the
                            // same rows that the create path zeroes.
                            this.DimensionType.Text = data.DimensionType;

                            this.BasementFloorArea.Text = data.BasementFloorArea.ToString();
                            this.BasementFloorHeight.Text = data.BasementFloorHeight.ToString();
                            this.BasementFloorPerimeter.Text = data.BasementFloorPerimeter.ToString();
                            this.GroundFloorArea.Text = data.GroundFloorArea.ToString();
                            this.GroundFloorHeight.Text = data.GroundFloorHeight.ToString();
                            this.GroundFloorPerimeter.Text = data.GroundFloorPerimeter.ToString();
                            this.FirstFloorArea.Text = data.FirstFloorArea.ToString();
                            this.FirstFloorHeight.Text = data.FirstFloorHeight.ToString();
                            this.FirstFloorPerimeter.Text = data.FirstFloorPerimeter.ToString();
                            this.SecondFloorArea.Text = data.SecondFloorArea.ToString();
                            this.SecondFloorHeight.Text = data.SecondFloorHeight.ToString();
                            this.SecondFloorPerimeter.Text = data.SecondFloorPerimeter.ToString();
                            this.ThirdFloorArea.Text = data.ThirdFloorArea.ToString();
                            this.ThirdFloorHeight.Text = data.ThirdFloorHeight.ToString();
                            this.ThirdFloorPerimeter.Text = data.ThirdFloorPerimeter.ToString();
                            this.FourthFloorArea.Text = data.FourthFloorArea.ToString();
                            this.FourthFloorHeight.Text = data.FourthFloorHeight.ToString();
                            this.FourthFloorPerimeter.Text = data.FourthFloorPerimeter.ToString();
                            this.FifthFloorArea.Text = data.FifthFloorArea.ToString();
                            this.FifthFloorHeight.Text = data.FifthFloorHeight.ToString();
                            this.FifthFloorPerimeter.Text = data.FifthFloorPerimeter.ToString();
                            this.SixthFloorArea.Text = data.SixthFloorArea.ToString();
                            this.SixthFloorHeight.Text = data.SixthFloorHeight.ToString();
                            this.SixthFloorPerimeter.Text = data.SixthFloorPerimeter.ToString();
                            this.SeventhFloorArea.Text = data.SeventhFloorArea.ToString();
                            this.SeventhFloorHeight.Text = data.SeventhFloorHeight.ToString();
                            this.SeventhFloorPerimeter.Text = data.SeventhFloorPerimeter.ToString();
                            this.RoofFloorArea.Text = data.RoofFloorArea.ToString();

                            this.GroundFloorAreaExtension.Text = data.GroundFloorAreaExtension.ToString();
                            this.GroundFloorHeightExtension.Text = data.GroundFloorHeightExtension.ToString();
                            this.GroundFloorPerimeterExtension.Text = data.GroundFloorPerimeterExtension.ToString();
                            this.FirstFloorAreaExtension.Text = data.FirstFloorAreaExtension.ToString();
                            this.FirstFloorHeightExtension.Text = data.FirstFloorHeightExtension.ToString();
                            this.FirstFloorPerimeterExtension.Text = data.FirstFloorPerimeterExtension.ToString();
                            this.SecondFloorAreaExtension.Text = data.SecondFloorAreaExtension.ToString();
                            this.SecondFloorHeightExtension.Text = data.SecondFloorHeightExtension.ToString();
                            this.SecondFloorPerimeterExtension.Text = data.SecondFloorPerimeterExtension.ToString();
                            this.ThirdFloorAreaExtension.Text = data.ThirdFloorAreaExtension.ToString();
                            this.ThirdFloorHeightExtension.Text = data.ThirdFloorHeightExtension.ToString();
                            this.ThirdFloorPerimeterExtension.Text = data.ThirdFloorPerimeterExtension.ToString();
                            this.FourthFloorAreaExtension.Text = data.FourthFloorAreaExtension.ToString();
                            this.FourthFloorHeightExtension.Text = data.FourthFloorHeightExtension.ToString();
                            this.FourthFloorPerimeterExtension.Text = data.FourthFloorPerimeterExtension.ToString();
                            this.FifthFloorAreaExtension.Text = data.FifthFloorAreaExtension.ToString();
                            this.FifthFloorHeightExtension.Text = data.FifthFloorHeightExtension.ToString();
                            this.FifthFloorPerimeterExtension.Text = data.FifthFloorPerimeterExtension.ToString();
                            this.SixthFloorAreaExtension.Text = data.SixthFloorAreaExtension.ToString();
                            this.SixthFloorHeightExtension.Text = data.SixthFloorHeightExtension.ToString();
                            this.SixthFloorPerimeterExtension.Text = data.SixthFloorPerimeterExtension.ToString();
                            this.SeventhFloorAreaExtension.Text = data.SeventhFloorAreaExtension.ToString();
                            this.SeventhFloorHeightExtension.Text = data.SeventhFloorHeightExtension.ToString();
                            this.SeventhFloorPerimeterExtension.Text = data.SeventhFloorPerimeterExtension.ToString();
                            this.RoofFloorAreaExtension.Text = data.RoofFloorAreaExtension.ToString();

                            this.GroundFloorAreaExtension2.Text = data.GroundFloorAreaExtension2.ToString();
                            this.GroundFloorHeightExtension2.Text = data.GroundFloorHeightExtension2.ToString();
                            this.GroundFloorPerimeterExtension2.Text = data.GroundFloorPerimeterExtension2.ToString();
                            this.FirstFloorAreaExtension2.Text = data.FirstFloorAreaExtension2.ToString();
                            this.FirstFloorHeightExtension2.Text = data.FirstFloorHeightExtension2.ToString();
                            this.FirstFloorPerimeterExtension2.Text = data.FirstFloorPerimeterExtension2.ToString();
                            this.SecondFloorAreaExtension2.Text = data.SecondFloorAreaExtension2.ToString();
                            this.SecondFloorHeightExtension2.Text = data.SecondFloorHeightExtension2.ToString();
                            this.SecondFloorPerimeterExtension2.Text = data.SecondFloorPerimeterExtension2.ToString();
                            this.ThirdFloorAreaExtension2.Text = data.ThirdFloorAreaExtension2.ToString();
                            this.ThirdFloorHeightExtension2.Text = data.ThirdFloorHeightExtension2.ToString();
                            this.ThirdFloorPerimeterExtension2.Text = data.ThirdFloorPerimeterExtension2.ToString();
                            this.FourthFloorAreaExtension2.Text = data.FourthFloorAreaExtension2.ToString();
                            this.FourthFloorHeightExtension2.Text = data.FourthFloorHeightExtension2.ToString();
                            this.FourthFloorPerimeterExtension2.Text = data.FourthFloorPerimeterExtension2.ToString();
                            this.FifthFloorAreaExtension2.Text = data.FifthFloorAreaExtension2.ToString();
                            this.FifthFloorHeightExtension2.Text = data.FifthFloorHeightExtension2.ToString();
                            this.FifthFloorPerimeterExtension2.Text = data.FifthFloorPerimeterExtension2.ToString();
                            this.SixthFloorAreaExtension2.Text = data.SixthFloorAreaExtension2.ToString();
                            this.SixthFloorHeightExtension2.Text = data.SixthFloorHeightExtension2.ToString();
                            this.SixthFloorPerimeterExtension2.Text = data.SixthFloorPerimeterExtension2.ToString();
                            this.SeventhFloorAreaExtension2.Text = data.SeventhFloorAreaExtension2.ToString();
                            this.SeventhFloorHeightExtension2.Text = data.SeventhFloorHeightExtension2.ToString();
                            this.SeventhFloorPerimeterExtension2.Text = data.SeventhFloorPerimeterExtension2.ToString();
                            this.RoofFloorAreaExtension2.Text = data.RoofFloorAreaExtension2.ToString();

                            // The boiler table title is given this fixed text on every edit load.
                            BoilerTypeTitle.Text = "SAP 2005 Table 4b";

                            // Primary heating is rebuilt level by level: type 1 and its handler;
                            // then the RDSAP second level, the plain PrimaryHeatingType2 string
                            // and the CHP fuel; then the RDSAP handler; then the boiler selection
                            // and its handler.
                            this.PrimaryHeatingType1.Text = data.PrimaryHeatingType1;
                            this.PrimaryHeatingType1_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.PrimaryHeatingType2RDSAP.Text = data.PrimaryHeatingType2RDSAP;
                            this.PrimaryHeatingType2 = data.PrimaryHeatingType2;
                            // this type is derived so we need to load this field before listing the boilers
                            // otherwise we will have a prblem
                            this.CHPfuel.Text = data.CHPFuel;
                            this.PrimaryHeatingType2RDSAP_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.BoilerSelect.Text = data.BoilerSelect;
                            this.BoilerSelect_SelectedIndexChanged(new Object(), new System.EventArgs());
                            // The restored boiler selection decides which details come back. When
                            // IsBoilerEfficiencySourceDatabase accepts BoilerSelect.Text, the
                            // manufacturer, model and version chain is replayed with its handlers
                            // and heating types 3 and 4 are marked not applicable. Otherwise the
                            // three database lists are marked not applicable and types 3 and 4 are
                            // restored with their handlers.
                            if (SAP2005.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text))
                            {
                                this.BoilerManufacturer.Text = data.BoilerManufacturer;
                                this.BoilerManufacturer_SelectedIndexChanged(new Object(), new System.EventArgs());
                                this.BoilerModel.Text = data.BoilerModel;
                                this.BoilerModel_SelectedIndexChanged(new Object(), new System.EventArgs());
                                this.BoilerVersion.Text = data.BoilerVersion;
                                this.BoilerVersion_SelectedIndexChanged(new Object(), new System.EventArgs());
                                // Efficiency is written after the version handler, so the box
                                // holds the stored figure when this branch ends.
                                this.BoilerEfficiency.Text = data.BoilerEfficiency.ToString();

                                SAP2005General.MakeListNA(ref PrimaryHeatingType3);
                                SAP2005General.MakeListNA(ref PrimaryHeatingType4);
                            }
                            else // ( I.e. It came from list3 or list4/5 - e.g. the sels-gov-Others ) 
                            {
                                SAP2005General.MakeListNA(ref BoilerManufacturer);
                                SAP2005General.MakeListNA(ref BoilerModel);
                                SAP2005General.MakeListNA(ref BoilerVersion);
                                // In this branch the stored efficiency is written before the type
                                // 3 and type 4 handlers run, the reverse of the database branch.
                                this.BoilerEfficiency.Text = data.BoilerEfficiency.ToString();
                                this.PrimaryHeatingType3.Text = data.PrimaryHeatingType3;
                                this.PrimaryHeatingType3_SelectedIndexChanged(new Object(), new System.EventArgs());
                                this.PrimaryHeatingType4.Text = data.PrimaryHeatingType4;
                                this.PrimaryHeatingType4_SelectedIndexChanged(new Object(), new System.EventArgs());
                            }

                            // The control type handler runs before emitter, chimney count, flue
                            // and fan values are written.
                            this.PrimaryHeatingControlType.Text = data.PrimaryHeatingControlType;
                            this.PrimaryHeatingControlType_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.PrimaryHeatingEmitterType.Text = data.PrimaryHeatingEmitterType;
                            this.NoOfOpenChimneys.Text = data.NoOfOpenChimneys.ToString();
                            this.FlueType.Text = data.FlueType;
                            this.FanAssistedPresent.Checked = data.FanAssistedPresent;
                            // The meter list is refilled only when the RDSAP primary heating is
                            // not Electricity. Scotland gets four choices, including 24-hour;
                            // other regions get three, and a stored 24-hour is shown as empty. For
                            // example, region England and Wales with a stored 24-hour meter leaves
                            // MeterType blank, while Scotland shows 24-hour.
                            if (this.PrimaryHeatingType2RDSAP.Text != "Electricity")
                            {
                                if (this.PropertyRegion.Text == "Scotland")
                                {
                                    SAP2005General.FillListPA(ref MeterType, new string[] { "Single", "Dual", "24-hour", "Unknown" });
                                    this.MeterType.Text = data.MeterType;
                                }
                                else
                                {
                                    SAP2005General.FillListPA(ref MeterType, new string[] { "Single", "Dual", "Unknown" });
                                    if (data.MeterType == "24-hour")
                                        this.MeterType.Text = "";
                                    else
                                        this.MeterType.Text = data.MeterType;
                                }
                            }
                            // The meter handler runs in every case. With electric primary heating,
                            // the MeterType control is neither refilled nor given the stored value
                            // here, so SaveMeterType is the only place this method keeps it.
                            this.MeterType_SelectedIndexChanged(new Object(), new System.EventArgs());
                            // Mains gas, distribution type and the three CHP figures are written
                            // directly; the CHP numbers are shown as their ToString text.
                            this.MainsGasAvailable.Checked = data.MainsGasAvailable;
                            this.MainsDistributionType.Text = data.MainsDistributionType;
                            this.CHPFraction.Text = (data.CHPfraction).ToString();
                            this.CHPElectricalEfficiency.Text = (data.CHPElectricalEfficiency).ToString();
                            this.CHPHeatEfficiency.Text = (data.CHPHeatEfficiency).ToString();

                            // RefreshSecondaryHeating runs after the primary heating is fully
                            // restored and before the stored secondary type is written. The
                            // secondary type 1 handler then runs before its second level is set.
                            RefreshSecondaryHeating();
                            this.SecondaryHeatingType1.Text = data.SecondaryHeatingType1;
                            this.SecondaryHeatingType1_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.SecondaryHeatingType2.Text = data.SecondaryHeatingType2;

                            // RefreshWaterHeating runs before any water value is written. Both the
                            // RDSAP and plain water heating types are set before the RDSAP handler
                            // runs, then the cylinder chain follows: size, then insulation type,
                            // each with its handler, then thickness.
                            RefreshWaterHeating();
                            this.WaterHeatingTypeRDSAP.Text = data.WaterHeatingTypeRDSAP;
                            this.WaterHeatingType.Text = data.WaterHeatingType;
                            this.WaterHeatingTypeRDSAP_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.CylinderSize.Text = data.CylinderSize;
                            this.CylinderSize_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.CylinderInsulationType.Text = data.CylinderInsulationType;
                            this.CylinderInsulationType_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.CylinderInsulationThickness.Text = data.CylinderInsulationThickness;
                            this.CylinderStatPresent.Checked = data.CylinderStatPresent;
                            this.SolarHeatingPresent.Checked = data.SolarHeatingPresent;

                            // The PV percentage is written after the PV handler, so the handler's
                            // effect on PV controls comes before the stored figure.
                            this.LELpercentage.Text = (data.LELPercentage).ToString();
                            this.PVpresent.Checked = data.PVPresent;
                            this.PVpresent_CheckStateChanged(new Object(), new System.EventArgs());
                            this.PVpercentage.Text = (data.PVPercentage).ToString();

                            // Conservatory values are written without any handler being called, so
                            // this block itself does not change the enabled state of these
                            // controls.
                            this.ConservatoryType.Text = data.ConservatoryType;
                            this.ConservatoryArea.Text = data.ConservatoryArea.ToString();
                            this.ConservatoryPerimeter.Text = data.ConservatoryPerimeter.ToString();
                            this.ConservatoryHeight.Text = data.ConservatoryHeight;
                            this.ConservatoryDoubleGlazed.Checked = data.ConservatoryDoubleGlazed;

                            // The corridor type handler runs before the block wall length, floor
                            // level, storey count and floor type are written.
                            this.BlockCorridorType.Text = data.BlockCorridorType;
                            this.BlockCorridorType_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.BlockWallLength.Text = data.BlockWallLength.ToString();
                            this.BlockFloorLevel.Text = data.BlockFloorLevel.ToString();
                            this.BlockNoOfStoreys.Text = data.BlockNoOfStoreys.ToString();
                            this.BlockFloorType.Text = data.BlockFloorType;

                            // Terrain type and the WT flag are restored without handlers.
                            this.TerrainType.Text = data.TerrainType;
                            this.WTPresent.Checked = data.WTPresent;

                            // Each floor insulation value is followed by its handler before its
                            // evidence is written; ground-floor construction is written before
                            // insulation for the main building and both extensions.
                            this.BasementFloorInsulation.Text = data.BasementFloorInsulation;
                            this.BasementFloorInsulation_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.BasementFloorInsulationEvidence.Text = data.BasementFloorInsulationEvidence;

                            this.GroundFloorConstruction.Text = data.GroundFloorConstruction;
                            this.GroundFloorInsulation.Text = data.GroundFloorInsulation;
                            this.GroundFloorInsulation_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.GroundFloorInsulationEvidence.Text = data.GroundFloorInsulationEvidence;

                            this.FirstFloorInsulation.Text = data.FirstFloorInsulation;
                            this.FirstFloorInsulation_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.FirstFloorInsulationEvidence.Text = data.FirstFloorInsulationEvidence;

                            this.GroundFloorConstructionExtension.Text = data.GroundFloorConstructionExtension;
                            this.GroundFloorInsulationExtension.Text = data.GroundFloorInsulationExtension;
                            this.GroundFloorInsulationExtension_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.GroundFloorInsulationEvidenceExtension.Text = data.GroundFloorInsulationEvidenceExtension;

                            this.GroundFloorConstructionExtension2.Text = data.GroundFloorConstructionExtension2;
                            this.GroundFloorInsulationExtension2.Text = data.GroundFloorInsulationExtension2;
                            this.GroundFloorInsulationExtension2_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.GroundFloorInsulationEvidenceExtension2.Text = data.GroundFloorInsulationEvidenceExtension2;

                            // Rooms-in-roof is restored for the main building and each extension:
                            // insulation type, its handler, then thickness and evidence.
                            this.RoomsInRoofInsulationTypeMain.Text = data.RoomsInRoofInsulationTypeMain;
                            this.RoomsInRoofInsulationTypeMain_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.RoomsInRoofInsulationThicknessMain.Text = data.RoomsInRoofInsulationThicknessMain;
                            this.RoomsInRoofInsulationEvidenceMain.Text = data.RoomsInRoofInsulationEvidenceMain;

                            this.RoomsInRoofInsulationTypeExtension.Text = data.RoomsInRoofInsulationTypeExtension;
                            this.RoomsInRoofInsulationTypeExtension_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.RoomsInRoofInsulationThicknessExtension.Text = data.RoomsInRoofInsulationThicknessExtension;
                            this.RoomsInRoofInsulationEvidenceExtension.Text = data.RoomsInRoofInsulationEvidenceExtension;

                            this.RoomsInRoofInsulationTypeExtension2.Text = data.RoomsInRoofInsulationTypeExtension2;
                            this.RoomsInRoofInsulationTypeExtension2_SelectedIndexChanged(new Object(), new System.EventArgs());
                            this.RoomsInRoofInsulationThicknessExtension2.Text = data.RoomsInRoofInsulationThicknessExtension2;
                            this.RoomsInRoofInsulationEvidenceExtension2.Text = data.RoomsInRoofInsulationEvidenceExtension2;

                            // These flags are restored after every handler above, so those
                            // handlers cannot change them afterwards within this load.
                            this.RoofInsulationExtraMain.Checked = data.RoofInsulationExtraMain;
                            this.RoofInsulationExtraExtension2.Checked = data.RoofInsulationExtraExtension2;
                            this.WelshEPC.Checked = data.WelshEPC;
                            this.ScotlandCR.Checked = data.ScotlandCR;
                            this.ScotlandER.Checked = data.ScotlandER;
                            // The stored RPD code is matched to its EnglishText in the same lookup
                            // table used to fill the list; a code of 3 gives the criteria "Code =
                            // 3". If no row is found, RPD keeps its current text.
                            object RPDName = null;
                            if (sqlInterface.sqlFindField("983 RdSAP2005-SAP - RPD", "EnglishText", ref RPDName, "Code = " + data.RPD, ""))
                                this.RPD.Text = RPDName.ToString();

                            // The ten stored addenda codes are passed to LoadAddenda as one array,
                            // first to tenth.
                            LoadAddenda(new long[]{data.Addenda1,data.Addenda2,data.Addenda3,data.Addenda4,data.Addenda5,data.Addenda6,data.Addenda7,data.Addenda8,data.Addenda9,data.Addenda10});

                            // RoofConstructionMain and WaterHeatingTypeRDSAP are written a second
                            // time, after every handler above, so they end the load holding the
                            // stored values. Second-extension roof access, main roof evidence and
                            // second-extension roof evidence are restored only here.
                            this.RoofConstructionMain.Text = data.RoofConstructionMain;
                            this.RoofAccessExtension2.Checked = data.RoofAccessExtension2;
                            this.WaterHeatingTypeRDSAP.Text = data.WaterHeatingTypeRDSAP;
                            this.RoofInsulationEvidenceMain.Text = data.RoofInsulationEvidenceMain;
                            this.RoofInsulationEvidenceExtension2.Text = data.RoofInsulationEvidenceExtension2;
                            // The primary and controls codes go into string members; the secondary
                            // and water codes and the water heating fuel go into controls.
                            this.HeatingCodePrimary = data.HeatingCodePrimary.ToString();
                            this.FuelCodePrimary = data.FuelCodePrimary.ToString();
                            this.HeatingCodeControls = data.HeatingCodeControls.ToString();
                            this.HeatingCodeSecondary.Text = data.HeatingCodeSecondary.ToString();
                            this.FuelCodeSecondary.Text = data.FuelCodeSecondary.ToString();
                            this.HeatingCodeWater.Text = data.HeatingCodeWater.ToString();
                            this.FuelCodeWater.Text = data.FuelCodeWater.ToString();
                            this.WaterHeatingFuel.Text = data.WaterHeatingFuel;
                            this.Comments.Text = data.Comments;
                        }
                }

                //make sure we extension list boxes have the correct state
                if (!BasementPresent.Checked)
                {
                    // This block runs in both modes and after the edit path has written its
                    // values, so it has the last say. Without a basement, the basement floor
                    // insulation and evidence lists are marked not applicable.
                    SAP2005General.MakeListNA(ref BasementFloorInsulation);
                    SAP2005General.MakeListNA(ref BasementFloorInsulationEvidence);
                }

                // An extension whose age band reads Not Applicable has its roof and ground-floor
                // lists marked not applicable, and its roof access and extra-insulation boxes
                // unchecked and disabled. The create path sets that age band text above.
                if (AgeBandExtension.Text == "Not Applicable")
                {
                    SAP2005General.MakeListNA(ref RoofConstructionExtension);
                    this.RoofAccessExtension.Checked = false;
                    this.RoofAccessExtension.Enabled = false;
                    SAP2005General.MakeListNA(ref RoofInsulationTypeExtension);
                    SAP2005General.MakeListNA(ref RoofInsulationThicknessExtension);
                    this.RoofInsulationExtraExtension.Checked = false;
                    this.RoofInsulationExtraExtension.Enabled = false;
                    SAP2005General.MakeListNA(ref RoofInsulationEvidenceExtension);

                    SAP2005General.MakeListNA(ref GroundFloorConstructionExtension);
                    SAP2005General.MakeListNA(ref GroundFloorInsulationExtension);
                    SAP2005General.MakeListNA(ref GroundFloorInsulationEvidenceExtension);
                }

                // The second extension gets the same treatment, based on its own age band.
                if (AgeBandExtension2.Text == "Not Applicable")
                {
                    SAP2005General.MakeListNA(ref RoofConstructionExtension2);
                    this.RoofAccessExtension2.Checked = false;
                    this.RoofAccessExtension2.Enabled = false;
                    SAP2005General.MakeListNA(ref RoofInsulationTypeExtension2);
                    SAP2005General.MakeListNA(ref RoofInsulationThicknessExtension2);
                    this.RoofInsulationExtraExtension2.Checked = false;
                    this.RoofInsulationExtraExtension2.Enabled = false;
                    SAP2005General.MakeListNA(ref RoofInsulationEvidenceExtension2);

                    SAP2005General.MakeListNA(ref GroundFloorConstructionExtension2);
                    SAP2005General.MakeListNA(ref GroundFloorInsulationExtension2);
                    SAP2005General.MakeListNA(ref GroundFloorInsulationEvidenceExtension2);
                }

                // The three roof age bands are checked independently; each one that reads Not
                // Applicable marks its own rooms-in-roof type, thickness and evidence as not
                // applicable.
                if (AgeBandRoof.Text == "Not Applicable")
                {
                    SAP2005General.MakeListNA(ref RoomsInRoofInsulationTypeMain);
                    SAP2005General.MakeListNA(ref RoomsInRoofInsulationThicknessMain);
                    SAP2005General.MakeListNA(ref RoomsInRoofInsulationEvidenceMain);
                }
                if (AgeBandRoofExtension.Text == "Not Applicable")
                {
                    SAP2005General.MakeListNA(ref RoomsInRoofInsulationTypeExtension);
                    SAP2005General.MakeListNA(ref RoomsInRoofInsulationThicknessExtension);
                    SAP2005General.MakeListNA(ref RoomsInRoofInsulationEvidenceExtension);
                }
                if (AgeBandRoofExtension2.Text == "Not Applicable")
                {
                    SAP2005General.MakeListNA(ref RoomsInRoofInsulationTypeExtension2);
                    SAP2005General.MakeListNA(ref RoomsInRoofInsulationThicknessExtension2);
                    SAP2005General.MakeListNA(ref RoomsInRoofInsulationEvidenceExtension2);
                }

                // Cascading is switched back on only when the whole load finishes without an
                // exception, so changes made by the user after this point can cascade again.
                fCascade = true;
            }
            catch (Exception ex)
            {
                // The full exception text is logged first. HandleException then receives a message
                // naming the property code, e.g. Unable to retrieve RdSAP2005 Code '1234', and the
                // form is closed.
                mLogs.WriteExceptionToLog(ex.ToString());
                Lifespan.Core.Utilities.HandleException("Unable to retrieve RdSAP2005 Code '" + PropertyCode + "'", ex);
                this.Close();
            }
            finally
            {
                // This runs after a normal finish, the early return and the catch alike, restoring
                // the default cursor and closing the log section opened at the start.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                mLogs.WriteLogSectionFooter("Form_Shown");
            }
        }
        #endregion
    }

}
