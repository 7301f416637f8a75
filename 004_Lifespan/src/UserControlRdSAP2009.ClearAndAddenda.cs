/*
 * Fills the addenda checklist from the ED_Addenda source, resets every input on the RdSAP 2009
 * form to empty or unchecked, wires the control to its parent form when it loads, and sets which
 * context-menu items are enabled. ClearFormData calls contextMenuStripRdSAP2005_Mode with Create
 * and then LoadAddenda(null), so each clear rebuilds the addenda list from the data source with
 * nothing ticked and resets the menu. The Load handler needs the parent form to be a
 * PropertyAssets. It subscribes this control's update and clear handlers to that form's events and
 * routes ReloadAddressList to the form's address loader. Both the Load handler and ClearFormData
 * leave the control hidden.
 */
using System;
using System.Data.SqlClient;
using System.Drawing;
using System.Windows.Forms;
using Aspose.Cells;
using Aspose.Words;

using dotnetCHARTING;
using Lifespan;
using Lifespan.Core;

using Common = Lifespan.Common;
using Font = System.Drawing.Font;

namespace Lifespan
{
    public partial class UserControlRdSAP2009 : System.Windows.Forms.UserControl
    {
        /// <summary>
        /// Builds one list item per ED_Addenda row, labelled with its Circumstance, and ticks the
        /// rows whose Code appears in aItems. Because aItems is a params array, callers can pass
        /// codes inline, an array, or null for an unticked list.
        /// </summary>
        private void LoadAddenda(params long[] aItems)
        {
            // The list is emptied first so that repeated calls, such as one per form clear,
            // replace the rows rather than adding to them.
            lvAddenda.Items.Clear();

            // The reader starts as null and is passed by ref, so sqlOpenDR supplies the instance
            // that the loop reads and sqlCloseDR later receives.
            SqlDataReader oDataReader = null;
            // bRead starts true, so the loop reads the current row before Read() is ever called.
            // It therefore uses the position the reader has when sqlOpenDR returns true, and each
            // pass then ends by advancing to the next row.
            bool bRead = true;

            SAP2005SqlInterface oSAP2005SqlInterface = new SAP2005SqlInterface();
            // When the open call returns false, no rows are added and the list stays empty, but
            // the close call below still runs.
            if (oSAP2005SqlInterface.sqlOpenDR(ref oDataReader, "ED_Addenda"))
            {
                while (bRead == true)
                {
                    // Users want the "Circumstances" listed
                    ListViewItem oIte = new ListViewItem(oDataReader["Circumstance"].ToString());

                    // A null aItems, as ClearFormData passes, skips the matching step, so every
                    // row is added unticked.
                    if (aItems != null)
                    {
                        // Each row is checked against every requested code, and the loop does not
                        // stop at a match. Example: with aItems {3, 7}, a row whose Code converts
                        // to 7 is ticked and a row with Code 5 is not. A code listed twice simply
                        // sets Checked to true twice.
                        for (Int32 i = 0; i < aItems.Length; i++)
                        {
                            // The Code column is converted to Int64 on each comparison so that it
                            // can be compared with the long values in aItems.
                            if (aItems[i] == Lifespan.Common.ConvertAdapter.ToInt64(oDataReader["Code"]))
                            {
                                oIte.Checked = true;
                            }
                        }
                    }

                    lvAddenda.Items.Add(oIte);

                    // The loop ends when Read() returns false, which means the row read last in
                    // the body is the final row returned.
                    bRead = oDataReader.Read();
                }
            }

            // Runs whether or not the open succeeded, and is passed the same by-ref reader that
            // sqlOpenDR filled.
            oSAP2005SqlInterface.sqlCloseDR(ref oDataReader);
        }

        #region Clear Form
        /// <summary>
        /// Returns every field on the form to a blank state, hides the form's sections, and finally
        /// hides the whole control. It restores the menu to Create mode and reloads the addenda
        /// list from the data source, so clearing the form also queries the data source.
        /// </summary>
        private void ClearFormData()
        {

            // The panel, the tab control and both group boxes are hidden, so nothing from the
            // previous record stays on screen until the control is filled again.
            panelRdSAP2009.Visible = false;

            // RdSAP pages
            tcMain.Visible = false;
            gbRatings.Visible = false;
            gbLodgement.Visible = false;



            // Putting the menu in Create mode enables New only for users whose energy-efficiency
            // module flag is 1, and sets Edit and Delete to the opposite of New.
            this.contextMenuStripRdSAP2005_Mode(Core.Utilities.EditMode.Create);

            #region Rating tab
            // These are the current, potential and enhanced SAP and EI rating boxes, plus current
            // CO2 emissions.
            SAPRatingCurrent.Text = "";
            EIRatingCurrent.Text = "";
            SAPRatingPotential.Text = "";
            EIRatingPotential.Text = "";
            SAPRatingEnhanced.Text = "";
            EIRatingEnhanced.Text = "";
            CO2emissionsCurrent.Text = "";

            LodgedDate.Text = "";
            RRN.Text = "";
            // labelRRN gets the system control-text colour and a regular-style copy of its own
            // font. This removes any other colour or style set on it elsewhere, so the next record
            // starts with the default look.
            labelRRN.ForeColor = SystemColors.ControlText;
            labelRRN.Font = new Font(labelRRN.Font, FontStyle.Regular);

            DEAName.Text = "";
            DEACertificateNumber.Text = "";
            lblCloneType.Text = "";
            Address1.Text = "";
            Postcode.Text = "";
            SurveyDate.Text = "";
            TransactionType.Text = "";

            // The checkboxes for the Welsh EPC and the two Scotland options are unticked. RPD is
            // set to String.Empty, which is the same value as "".
            WelshEPC.Checked = false;
            ScotlandCR.Checked = false;
            ScotlandER.Checked = false;
            RPD.Text = String.Empty;
            #endregion

            #region Special Features
            RegionTextBox.Text = "";
            Region2.Text = "";
            DwellingType1.Text = "";
            DwellingType2.Text = "";
            DwellingType3.Text = "";
            VentilationType.Text = "";
            TerrainType.Text = "";
            NoOfRooms.Text = "";
            NoOfHeatedRooms.Text = "";
            // Passing null reloads every addenda row with no item ticked, unlike a normal load
            // that supplies codes to tick.
            this.LoadAddenda(null);
            #endregion

            #region Main property details
            // The main property's construction fields: age band, storeys, main and alternative
            // walls, ground and first floor, roof and rooms-in-roof. Checkboxes are unticked and
            // text is emptied.
            AgeBandMain.Text = "";
            NoOfStoreys.Text = "";

            WallConstructionMain.Text = "";
            WallInsulationMain.Text = "";
            WallInsulationEvidenceMain.Text = "";

            WallLocationAlt.Text = "";
            WallConstructionAlt.Text = "";
            WallInsulationAlt.Text = "";
            WallInsulationEvidenceAlt.Text = "";
            WallAreaAlt.Text = "";

            GroundFloorType.Text = "";
            GroundFloorConstruction.Text = "";
            GroundFloorInsulation.Text = "";
            GroundFloorInsulationEvidence.Text = "";
            FirstFloorType.Text = "";

            RoofConstructionMain.Text = "";
            RoofAccessMain.Checked = false;

            RoofInsulationTypeMain.Text = "";
            RoofInsulationThicknessMain.Text = "";
            RoofInsulationExtraMain.Checked = false;
            RoofInsulationEvidenceMain.Text = "";

            AgeBandRoof.Text = "";

            RoomsInRoofInsulationTypeMain.Text = "";
            RoomsInRoofInsulationThicknessMain.Text = "";
            RoomsInRoofWallInsulationThicknessMain.Text = "";
            RoomsInRoofInsulationEvidenceMain.Text = "";

            #endregion

            #region Age band
            // The same set of fields is repeated for four extensions, each with its own suffix.
            // From extension 2 onwards the floor field is named GroundFloorConstruction instead of
            // GroundFloorType.
            AgeBandExtension.Text = "";
            NoOfStoreysExtension.Text = "";

            WallConstructionExtension.Text = "";
            WallInsulationExtension.Text = "";
            WallInsulationEvidenceExtension.Text = "";

            GroundFloorTypeExtension.Text = "";
            GroundFloorInsulationExtension.Text = "";
            GroundFloorInsulationEvidenceExtension.Text = "";

            RoofConstructionExtension.Text = "";
            RoofAccessExtension.Checked = false;

            RoofInsulationTypeExtension.Text = "";
            RoofInsulationThicknessExtension.Text = "";
            RoofInsulationExtraExtension.Checked = false;
            RoofInsulationEvidenceExtension.Text = "";

            AgeBandRoofExtension.Text = "";

            RoomsInRoofInsulationTypeExtension.Text = "";
            RoomsInRoofInsulationThicknessExtension.Text = "";
            RoomsInRoofWallInsulationThicknessExtension.Text = "";
            RoomsInRoofInsulationEvidenceExtension.Text = "";


            // This age band box is set to a single space rather than "", so a later check for an
            // empty string on this control will not match after a clear. The same applies to
            // extensions 3 and 4.
            AgeBandExtension2.Text = " ";
            NoOfStoreysExtension2.Text = "";

            WallConstructionExtension2.Text = "";
            WallInsulationExtension2.Text = "";
            WallInsulationEvidenceExtension2.Text = "";

            GroundFloorConstructionExtension2.Text = "";
            GroundFloorInsulationExtension2.Text = "";
            GroundFloorInsulationEvidenceExtension2.Text = "";

            RoofConstructionExtension2.Text = "";
            RoofAccessExtension2.Checked = false;

            RoofInsulationTypeExtension2.Text = "";
            RoofInsulationThicknessExtension2.Text = "";
            RoofInsulationExtraExtension2.Checked = false;
            RoofInsulationEvidenceExtension2.Text = "";

            AgeBandRoofExtension2.Text = "";

            RoomsInRoofInsulationTypeExtension2.Text = "";
            RoomsInRoofInsulationThicknessExtension2.Text = "";
            RoomsInRoofWallInsulationThicknessExtension2.Text = "";
            RoomsInRoofInsulationEvidenceExtension2.Text = "";


            AgeBandExtension3.Text = " ";
            NoOfStoreysExtension3.Text = "";

            WallConstructionExtension3.Text = "";
            WallInsulationExtension3.Text = "";
            WallInsulationEvidenceExtension3.Text = "";

            GroundFloorConstructionExtension3.Text = "";
            GroundFloorInsulationExtension3.Text = "";
            GroundFloorInsulationEvidenceExtension3.Text = "";

            RoofConstructionExtension3.Text = "";
            RoofAccessExtension3.Checked = false;

            RoofInsulationTypeExtension3.Text = "";
            RoofInsulationThicknessExtension3.Text = "";
            RoofInsulationExtraExtension3.Checked = false;
            RoofInsulationEvidenceExtension3.Text = "";

            AgeBandRoofExtension3.Text = "";

            RoomsInRoofInsulationTypeExtension3.Text = "";
            RoomsInRoofInsulationThicknessExtension3.Text = "";
            RoomsInRoofWallInsulationThicknessExtension3.Text = "";
            RoomsInRoofInsulationEvidenceExtension3.Text = "";


            AgeBandExtension4.Text = " ";
            NoOfStoreysExtension4.Text = "";

            WallConstructionExtension4.Text = "";
            WallInsulationExtension4.Text = "";
            WallInsulationEvidenceExtension4.Text = "";

            GroundFloorConstructionExtension4.Text = "";
            GroundFloorInsulationExtension4.Text = "";
            GroundFloorInsulationEvidenceExtension4.Text = "";

            RoofConstructionExtension4.Text = "";
            RoofAccessExtension4.Checked = false;

            RoofInsulationTypeExtension4.Text = "";
            RoofInsulationThicknessExtension4.Text = "";
            RoofInsulationExtraExtension4.Checked = false;
            RoofInsulationEvidenceExtension4.Text = "";

            AgeBandRoofExtension4.Text = "";

            RoomsInRoofInsulationTypeExtension4.Text = "";
            RoomsInRoofInsulationThicknessExtension4.Text = "";
            RoomsInRoofWallInsulationThicknessExtension4.Text = "";
            RoomsInRoofInsulationEvidenceExtension4.Text = "";
            #endregion

            #region Openings
            // The main window area and the double-glazing fields are reset here, followed by the
            // twelve numbered window rows. Each row has a location, a type, an area and a
            // rooflight checkbox.
            WindowAreaMain.Text = "";
            DoubleGlazingMultipleMain.Checked = false;
            DoubleGlazingPercentageMain.Text = "";
            DoubleGlazingTypeMain.Text = "";
            DoubleGlazingInstalledMain.Text = "";

            // Clear windows
            WindowLocation1.Text = "";
            // Windows 1 to 12 are cleared column by column. A newly added window row needs its
            // location, type, area and rooflight control added to each of these four blocks.
            WindowLocation2.Text = "";
            WindowLocation3.Text = "";
            WindowLocation4.Text = "";
            WindowLocation5.Text = "";
            WindowLocation6.Text = "";
            WindowLocation7.Text = "";
            WindowLocation8.Text = "";
            WindowLocation9.Text = "";
            WindowLocation10.Text = "";
            WindowLocation11.Text = "";
            WindowLocation12.Text = "";

            WindowType1.Text = "";
            WindowType2.Text = "";
            WindowType3.Text = "";
            WindowType4.Text = "";
            WindowType5.Text = "";
            WindowType6.Text = "";
            WindowType7.Text = "";
            WindowType8.Text = "";
            WindowType9.Text = "";
            WindowType10.Text = "";
            WindowType11.Text = "";
            WindowType12.Text = "";

            WindowArea1.Text = "";
            WindowArea2.Text = "";
            WindowArea3.Text = "";
            WindowArea4.Text = "";
            WindowArea5.Text = "";
            WindowArea6.Text = "";
            WindowArea7.Text = "";
            WindowArea8.Text = "";
            WindowArea9.Text = "";
            WindowArea10.Text = "";
            WindowArea11.Text = "";
            WindowArea12.Text = "";

            // Clear rooflights
            Rooflight1.Checked = false;
            // All twelve rooflight checkboxes are unticked, matching the twelve window rows above.
            Rooflight2.Checked = false;
            Rooflight3.Checked = false;
            Rooflight4.Checked = false;
            Rooflight5.Checked = false;
            Rooflight6.Checked = false;
            Rooflight7.Checked = false;
            Rooflight8.Checked = false;
            Rooflight9.Checked = false;
            Rooflight10.Checked = false;
            Rooflight11.Checked = false;
            Rooflight12.Checked = false;
            #endregion

            #region Dimensions
            // The dimension type is cleared first. Area, height and perimeter are then cleared for
            // the ground to seventh floors and the roof area, for the main building and for each
            // of the four extensions.
            DimensionType.Text = "";

            GroundFloorArea.Text = "";
            GroundFloorHeight.Text = "";
            GroundFloorPerimeter.Text = "";

            FirstFloorArea.Text = "";
            FirstFloorHeight.Text = "";
            FirstFloorPerimeter.Text = "";

            SecondFloorArea.Text = "";
            SecondFloorHeight.Text = "";
            SecondFloorPerimeter.Text = "";

            ThirdFloorArea.Text = "";
            ThirdFloorHeight.Text = "";
            ThirdFloorPerimeter.Text = "";

            FourthFloorArea.Text = "";
            FourthFloorHeight.Text = "";
            FourthFloorPerimeter.Text = "";

            FifthFloorArea.Text = "";
            FifthFloorHeight.Text = "";
            FifthFloorPerimeter.Text = "";

            SixthFloorArea.Text = "";
            SixthFloorHeight.Text = "";
            SixthFloorPerimeter.Text = "";

            SeventhFloorArea.Text = "";
            SeventhFloorHeight.Text = "";
            SeventhFloorPerimeter.Text = "";

            RoofFloorArea.Text = "";

            // The same per-floor blocks follow for extensions 1 to 4, in the same
            // ground-to-seventh-floor order and each ending with its roof area.
            GroundFloorAreaExtension.Text = "";
            GroundFloorHeightExtension.Text = "";
            GroundFloorPerimeterExtension.Text = "";

            FirstFloorAreaExtension.Text = "";
            FirstFloorHeightExtension.Text = "";
            FirstFloorPerimeterExtension.Text = "";

            SecondFloorAreaExtension.Text = "";
            SecondFloorHeightExtension.Text = "";
            SecondFloorPerimeterExtension.Text = "";

            ThirdFloorAreaExtension.Text = "";
            ThirdFloorHeightExtension.Text = "";
            ThirdFloorPerimeterExtension.Text = "";

            FourthFloorAreaExtension.Text = "";
            FourthFloorHeightExtension.Text = "";
            FourthFloorPerimeterExtension.Text = "";

            FifthFloorAreaExtension.Text = "";
            FifthFloorHeightExtension.Text = "";
            FifthFloorPerimeterExtension.Text = "";

            SixthFloorAreaExtension.Text = "";
            SixthFloorHeightExtension.Text = "";
            SixthFloorPerimeterExtension.Text = "";

            SeventhFloorAreaExtension.Text = "";
            SeventhFloorHeightExtension.Text = "";
            SeventhFloorPerimeterExtension.Text = "";

            RoofFloorAreaExtension.Text = "";


            GroundFloorAreaExtension2.Text = "";
            GroundFloorHeightExtension2.Text = "";
            GroundFloorPerimeterExtension2.Text = "";

            FirstFloorAreaExtension2.Text = "";
            FirstFloorHeightExtension2.Text = "";
            FirstFloorPerimeterExtension2.Text = "";

            SecondFloorAreaExtension2.Text = "";
            SecondFloorHeightExtension2.Text = "";
            SecondFloorPerimeterExtension2.Text = "";

            ThirdFloorAreaExtension2.Text = "";
            ThirdFloorHeightExtension2.Text = "";
            ThirdFloorPerimeterExtension2.Text = "";

            FourthFloorAreaExtension2.Text = "";
            FourthFloorHeightExtension2.Text = "";
            FourthFloorPerimeterExtension2.Text = "";

            FifthFloorAreaExtension2.Text = "";
            FifthFloorHeightExtension2.Text = "";
            FifthFloorPerimeterExtension2.Text = "";

            SixthFloorAreaExtension2.Text = "";
            SixthFloorHeightExtension2.Text = "";
            SixthFloorPerimeterExtension2.Text = "";

            SeventhFloorAreaExtension2.Text = "";
            SeventhFloorHeightExtension2.Text = "";
            SeventhFloorPerimeterExtension2.Text = "";

            RoofFloorAreaExtension2.Text = "";


            GroundFloorAreaExtension3.Text = "";
            GroundFloorHeightExtension3.Text = "";
            GroundFloorPerimeterExtension3.Text = "";

            FirstFloorAreaExtension3.Text = "";
            FirstFloorHeightExtension3.Text = "";
            FirstFloorPerimeterExtension3.Text = "";

            SecondFloorAreaExtension3.Text = "";
            SecondFloorHeightExtension3.Text = "";
            SecondFloorPerimeterExtension3.Text = "";

            ThirdFloorAreaExtension3.Text = "";
            ThirdFloorHeightExtension3.Text = "";
            ThirdFloorPerimeterExtension3.Text = "";

            FourthFloorAreaExtension3.Text = "";
            FourthFloorHeightExtension3.Text = "";
            FourthFloorPerimeterExtension3.Text = "";

            FifthFloorAreaExtension3.Text = "";
            FifthFloorHeightExtension3.Text = "";
            FifthFloorPerimeterExtension3.Text = "";

            SixthFloorAreaExtension3.Text = "";
            SixthFloorHeightExtension3.Text = "";
            SixthFloorPerimeterExtension3.Text = "";

            SeventhFloorAreaExtension3.Text = "";
            SeventhFloorHeightExtension3.Text = "";
            SeventhFloorPerimeterExtension3.Text = "";

            RoofFloorAreaExtension3.Text = "";


            GroundFloorAreaExtension4.Text = "";
            GroundFloorHeightExtension4.Text = "";
            GroundFloorPerimeterExtension4.Text = "";

            FirstFloorAreaExtension4.Text = "";
            FirstFloorHeightExtension4.Text = "";
            FirstFloorPerimeterExtension4.Text = "";

            SecondFloorAreaExtension4.Text = "";
            SecondFloorHeightExtension4.Text = "";
            SecondFloorPerimeterExtension4.Text = "";

            ThirdFloorAreaExtension4.Text = "";
            ThirdFloorHeightExtension4.Text = "";
            ThirdFloorPerimeterExtension4.Text = "";

            FourthFloorAreaExtension4.Text = "";
            FourthFloorHeightExtension4.Text = "";
            FourthFloorPerimeterExtension4.Text = "";

            FifthFloorAreaExtension4.Text = "";
            FifthFloorHeightExtension4.Text = "";
            FifthFloorPerimeterExtension4.Text = "";

            SixthFloorAreaExtension4.Text = "";
            SixthFloorHeightExtension4.Text = "";
            SixthFloorPerimeterExtension4.Text = "";

            SeventhFloorAreaExtension4.Text = "";
            SeventhFloorHeightExtension4.Text = "";
            SeventhFloorPerimeterExtension4.Text = "";

            RoofFloorAreaExtension4.Text = "";

            #endregion

            #region Main heating
            // The first heating system's fields are cleared: type selectors, boiler lookup,
            // controls, flue, emitter, meter, mains gas availability and open chimneys.
            PrimaryHeatingType1.Text = "";
            PrimaryHeatingType2.Text = "";
            BoilerSelect.Text = "";
            BoilerManufacturer.Text = "";
            BoilerModel.Text = "";
            BoilerVersion.Text = "";


            PrimaryHeatingType3.Text = "";
            PrimaryHeatingType4.Text = "";
            PrimaryHeatingControlType.Text = "";
            FlueType.Text = "";
            FanAssistedPresent.Checked = false;
            PrimaryHeatingEmitterType.Text = "";
            MeterType.Text = "";
            MainsGasAvailable.Checked = false;
            NoOfOpenChimneys.Text = "";
            #endregion

            #region Secondary heating
            // Fields with the _2 suffix belong to a second heating system and repeat the main
            // heating fields. The second system also has a DHW-only flag and a fraction, and is
            // followed by the CHP fields and the two secondary heater type boxes.
            PrimaryHeatingType1_2.Text = "";
            PrimaryHeatingType2_2.Text = "";
            BoilerSelect_2.Text = "";
            BoilerManufacturer_2.Text = "";
            BoilerModel_2.Text = "";
            BoilerVersion_2.Text = "";


            PrimaryHeatingType3_2.Text = "";
            PrimaryHeatingType4_2.Text = "";
            BoilerDHWOnly_2.Checked = false;
            BoilerFraction_2.Text = "";
            PrimaryHeatingControlType_2.Text = "";
            FlueType_2.Text = "";
            FanAssistedPresent_2.Checked = false;
            PrimaryHeatingEmitterType_2.Text = "";

            CHPfuel.Text = "";
            CHPHeatEfficiency.Text = "";
            CHPElectricalEfficiency.Text = "";
            CHPFraction.Text = "";
            MainsDistributionType.Text = "";

            SecondaryHeatingType1.Text = "";
            SecondaryHeatingType2.Text = "";
            #endregion

            #region Hot water
            // The hot water fields are reset: type, immersion options, fuel, cylinder size and
            // insulation, cylinder thermostat and solar heating.
            WaterHeatingType.Text = "";
            ElectricImmersionSeparateCylinder.Checked = false;
            ElectricImmersionOffPeak.Checked = false;
            WaterHeatingFuel.Text = "";
            CylinderSize.Text = "";
            CylinderInsulationType.Text = "";
            CylinderInsulationThickness.Text = "";
            CylinderStatPresent.Checked = false;
            SolarHeatingPresent.Checked = false;
            #endregion

            #region DHW-only source
            // The DHW-only source fields are cleared: source, fuel, heat and electrical
            // efficiencies, fraction, charging and distribution type.
            DHWOnlySource.Text = "";
            DHWOnlyFuel.Text = "";
            DHWOnlyHeatEfficiency.Text = "";
            DHWOnlyFraction.Text = "";
            DHWOnlyElectricalEfficiency.Text = "";
            DHWOnlyCharging.Text = "";
            DHWOnlyMainsDistributionType.Text = "";
            #endregion

            #region Lighting
            // The lighting counts and the low-energy percentage are emptied.
            NoOfLights.Text = "";
            NoOfLEL.Text = "";
            LELpercentage.Text = "";
            #endregion

            #region Renewable
            // The photovoltaic fields and the wind turbine checkbox are reset, along with the PV
            // power, angle, orientation, shading and percentage boxes.
            PVpresent.Checked = false;
            PVknown.Checked = false;
            PVpower.Text = "";
            PVangle.Text = "";
            PVorientation.Text = "";
            PVshading.Text = "";
            PVpercentage.Text = "";
            WTPresent.Checked = false;
            #endregion

            #region Air conditioning
            FixedAirConditioningPresent.Checked = false;
            #endregion

            #region Conservatory
            // The conservatory type, area, perimeter, height and double-glazed flag are cleared,
            // followed by the block details used for flats.
            ConservatoryType.Text = "";
            ConservatoryArea.Text = "";
            ConservatoryPerimeter.Text = "";
            ConservatoryHeight.Text = "";
            ConservatoryDoubleGlazed.Checked = false;
            #endregion

            #region Flat
            BlockCorridorType.Text = "";
            BlockWallLength.Text = "";
            BlockFloorLevel.Text = "";
            BlockNoOfStoreys.Text = "";
            #endregion

            Comments.Text = "";
            // The control is hidden last, after all fields are blank, which matches the hidden
            // state set in the Load handler.
            this.Visible = false;
        }
        #endregion


        /// <summary>
        /// When the control loads, it connects to its parent form's events and hides itself until
        /// it is asked to show a record.
        /// </summary>
        private void UserControlRdSAP2009_Load(object sender, System.EventArgs e)
        {
            // The parent form must be a PropertyAssets. Any other form type makes this cast throw,
            // and a null ParentForm makes the subscriptions below throw.
            PropertyAssets oPropertyAssets = (PropertyAssets)this.ParentForm;
            // The parent's UpdateModules and ClearModules events are routed to updateControl and
            // clearControl, so this control follows the parent form's update and clear requests.
            oPropertyAssets.UpdateModules += new PropertyAssets.UpdateHandler(updateControl);
            oPropertyAssets.ClearModules += new PropertyAssets.ClearHandler(clearControl);
            // Raising ReloadAddressList from this control calls the parent's
            // LoadPropertyAddressList, which refreshes the address list held on the parent form.
            this.ReloadAddressList += new UserControlRdSAP2009.ReloadAddressListDelegate(oPropertyAssets.LoadPropertyAddressList);

            //Visibility to false, rather than panel1.Visible, as it gives consistent behaviour whilst switching between user controls
            this.Visible = false;
        }

        /// <summary>
        /// Sets the New, Edit and Delete menu items from the edit mode and the current user's
        /// settings. Edit and Delete are always the inverse of New.
        /// </summary>
        private void contextMenuStripRdSAP2005_Mode(Core.Utilities.EditMode EditMode)
        {
            if (EditMode == Core.Utilities.EditMode.Create)
            {
                // New is enabled only when ModulesEnergyEfficiency equals exactly 1, so any other
                // value disables it.
                ToolStripMenuItemNew.Enabled = Lifespan.SystemSettings.CurrentUser.ModulesEnergyEfficiency == 1;
            }
            else
            {
                // Any mode other than Create turns New off, which in turn enables Edit and Delete.
                ToolStripMenuItemNew.Enabled = false;
            }
            // Edit and Delete are derived from New's final state. Example: Create mode with the
            // flag at 1 gives New on and Edit and Delete off. Create mode with the flag at 0 gives
            // New off and Edit and Delete on.
            ToolStripMenuItemEdit.Enabled = !ToolStripMenuItemNew.Enabled;
            ToolStripMenuItemDelete.Enabled = !ToolStripMenuItemNew.Enabled;
        }
    }
}
