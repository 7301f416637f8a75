/*
 * Builds and resets the RdSAP 2005 entry control. LoadAddenda rebuilds the addendum checklist from
 * database rows and ticks the codes passed to it. Clear hides the panels and puts the menu in
 * Create mode. It then drops the record being edited, removes the improvement-measures tab,
 * empties every input and refills the checklist with nothing ticked. The Load handler must run
 * before the control's events are raised, because it hooks this control to the parent
 * PropertyAssets form. contextMenuStripRdSAP2005_Mode is the single place where New, Edit and
 * Delete are enabled or disabled.
 */
using System;
using System.IO;
using System.Drawing;
using System.Windows.Forms;
using System.Data.SqlClient;
using System.Collections.Generic;
using Lifespan.Custom_Controls;
using Lifespan.Common;
using static Lifespan.Core.Utilities;

namespace Lifespan
{
    public partial class UserControlRdSAP2005 : UserControl
    {
        /// <summary>
        /// Rebuilds PanelAddendum with one checkbox per row of the addenda query, ticking a box
        /// when its Code matches any value in aItems. Passing null, or an empty array, ticks
        /// nothing. A code listed twice in aItems only ticks its box twice, with no other effect.
        /// </summary>
        private void LoadAddenda(params long[] aItems)
        {
            // Removes the checkboxes from any earlier call, so repeated loads replace the list
            // instead of stacking new boxes under the old ones.
            PanelAddendum.Controls.Clear();
            SqlDataReader dr = null;
            int I = 0;
            bool FoundData = false;
            SAP2005SqlInterface SqlRead = new SAP2005SqlInterface();
            // The loop below reads the current row before it calls Read. It therefore treats the
            // reader as already on the first row once sqlOpenDR returns true. When that call
            // returns false, the panel is left empty and keeps its previous size.
            if (SqlRead.sqlOpenDR(ref dr, "983 RdSAP2005-SAP - Addenda", "", "", "", 0))
            {
                I = 1;
                FoundData = true;
                while (FoundData)
                {
                    EnhancedCheckBox NewCheckBox = new EnhancedCheckBox();
                    NewCheckBox.ReadOnly = true;
                    // Each row's Code is compared with every requested code. A box is only ever
                    // set to checked here and is never cleared, so it starts unchecked unless it
                    // finds a match.
                    if (aItems != null)
                        for (int J = 0; J < aItems.Length; J++)
                            if (aItems[J] == ConvertAdapter.ToInt64(dr["Code"]))
                                NewCheckBox.Checked = true;

                    NewCheckBox.Text = dr["Circumstance"].ToString();
                    // The box name is built from the row's code, so a row with Code 12 produces a
                    // box named "Code12".
                    NewCheckBox.Name = "Code" + dr["Code"].ToString();
                    NewCheckBox.Font = new System.Drawing.Font("Tahoma", 8, FontStyle.Regular);
                    // Boxes are stacked 20 pixels apart. The first row sits at y 0, the second at
                    // y 20 and the third at y 40.
                    NewCheckBox.Location = new System.Drawing.Point(0, (I - 1) * 20);
                    // Each box is given the panel's current width, read before the panel is
                    // resized at the end of the method.
                    NewCheckBox.Size = new System.Drawing.Size(PanelAddendum.Size.Width, 20);
                    PanelAddendum.Controls.Add(NewCheckBox);
                    I++;
                    FoundData = dr.Read();
                }
                PanelAddendum.Size = new System.Drawing.Size(221, I * 18);
            }
            // Runs whether or not the open succeeded, so the reader is handed back to SqlRead on
            // both paths.
            SqlRead.sqlCloseDR(ref dr);
        }

        /// <summary>
        /// Returns the control to its empty state with no record loaded, and finishes by hiding the
        /// whole control. Because it calls LoadAddenda, every clear runs the addenda query again to
        /// rebuild the checklist with no boxes ticked.
        /// </summary>
        private void Clear()
        {
            // The entry panel, tabs and both group boxes are hidden until a record is shown again.
            RdSAP2005Panel.Visible = false;
            InputTabControl.Visible = false;
            groupBox1.Visible = false;
            groupBox2.Visible = false;
            // Create mode enables New only for users with the energy-efficiency module permission,
            // and it disables Edit and Delete.
            contextMenuStripRdSAP2005_Mode(Lifespan.Core.Utilities.EditMode.Create);
            // Drops the reference to the record being edited, so nothing from the previous record
            // stays attached after a clear.
            SAP2005WSEdit = null;

            // Layout is suspended while the improvement-measures tab is taken out, so the tab
            // control lays itself out once, after the removal.
            InputTabControl.SuspendLayout();
            InputTabControl.Controls.Remove(tabPageImprovementMeasures);
            InputTabControl.ResumeLayout();

            textBoxLodgedDate.Text = "";
            textBoxRRN.Text = "";
            // Restores the RRN label's default colour and regular weight. The new Font is built
            // from the label's current font with only the style changed.
            labelRRN.ForeColor = SystemColors.ControlText;
            labelRRN.Font = new System.Drawing.Font(labelRRN.Font, FontStyle.Regular);
            textBoxName.Text = "";
            textBoxCertificateNumber.Text = "";
            Address1.Text = "";
            Postcode.Text = "";
            SurveyDate.Text = "";
            RegionComboBox.Text = "";
            DwellingType1.Text = "";
            DwellingType2.Text = "";
            BasementPresent.Checked = false;
            VentilationType.Text = "";
            NoOfRooms.Text = "";
            NoOfHeatedRooms.Text = "";
            
            // Passing null rebuilds the addenda list with every box unticked.
            LoadAddenda(null);

            AgeBandMain.Text = "";
            NoOfStoreys.Text = "";
            WallConstructionMain.Text = "";
            WallInsulationMain.Text = "";
            AgeBandRoof.Text = "";

            WallLocationAlt.Text = "";
            WallConstructionAlt.Text = "";
            WallInsulationAlt.Text = "";
            WallAreaAlt.Text = "";

            RoofConstructionMain.Text = "";
            RoofInsulationTypeMain.Text = "";
            RoofInsulationThicknessMain.Text = "";

            AgeBandExtension.Text = "";
            NoOfStoreysExtension.Text = "";
            NoOfStoreysExtension.Text = "";
            WallConstructionExtension.Text = "";
            WallInsulationExtension.Text = "";
            RoofConstructionExtension.Text = "";
            RoofInsulationTypeExtension.Text = "";
            RoofInsulationThicknessExtension.Text = "";
            AgeBandRoofExtension.Text = "";

            AgeBandExtension2.Text = " ";
            NoOfStoreysExtension2.Text = "";
            WallConstructionExtension2.Text = "";
            WallInsulationExtension2.Text = "";
            RoofConstructionExtension2.Text = "";
            RoofInsulationTypeExtension2.Text = "";
            RoofInsulationThicknessExtension2.Text = "";
            AgeBandRoofExtension2.Text = "";

            WindowAreaMain.Text = "";
            DoubleGlazingInstalledMain.Text = "";
            WindowLocation1.Text = "";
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
            Rooflight1.Checked = false;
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

            DimensionType.Text = "";
            BasementFloorArea.Text = "";
            BasementFloorHeight.Text = "";
            BasementFloorPerimeter.Text = "";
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

            PrimaryHeatingType1.Text = "";
            PrimaryHeatingType2RDSAP.Text = "";
            CHPfuel.Text = "";
            BoilerSelect.Text = "";
            BoilerManufacturer.Text = "";
            BoilerModel.Text = "";
            BoilerVersion.Text = "";
            // Boiler efficiency is both emptied and disabled, so a cleared form starts with this
            // input locked.
            BoilerEfficiency.Enabled = false;
            BoilerEfficiency.Text = "";
            PrimaryHeatingType3.Text = "";
            PrimaryHeatingType4.Text = "";
            PrimaryHeatingControlType.Text = "";
            NoOfOpenChimneys.Text = "";
            FlueType.Text = "";
            FanAssistedPresent.Checked = false;
            PrimaryHeatingEmitterType.Text = "";
            MeterType.Text = "";
            MainsGasAvailable.Checked = false;
            MainsDistributionType.Text = "";
            // The three CHP inputs are cleared and disabled together, matching the disabled boiler
            // efficiency above.
            CHPFraction.Enabled = false;
            CHPFraction.Text = "";
            CHPElectricalEfficiency.Enabled = false;
            CHPElectricalEfficiency.Text = "";
            CHPHeatEfficiency.Enabled = false;
            CHPHeatEfficiency.Text = "";
            SecondaryHeatingType1.Text = "";
            SecondaryHeatingType2.Text = "";
            WaterHeatingTypeRDSAP.Text = "";
            CylinderSize.Text = "";
            CylinderInsulationType.Text = "";
            CylinderInsulationThickness.Text = "";
            CylinderStatPresent.Checked = false;
            SolarHeatingPresent.Checked = false;
            LELpercentage.Text = "";
            PVpresent.Checked = false;
            PVpercentage.Text = "";
            ConservatoryArea.Text = "";
            ConservatoryPerimeter.Text = "";
            ConservatoryHeight.Text = "";

            BlockCorridorType.Text = "";
            // Block wall length is disabled as well as emptied, like the boiler and CHP inputs.
            BlockWallLength.Enabled = false;
            BlockWallLength.Text = "";
            BlockFloorLevel.Text = "";
            BlockNoOfStoreys.Text = "";
            BlockFloorType.Text = "";
            Comments.Text = "";

            HeatingCodePrimary.Text = "";
            FuelCodePrimary.Text = "";
            HeatingCodeControls.Text = "";
            HeatingCodeSecondary.Text = "";
            FuelCodeSecondary.Text = "";
            HeatingCodeWater.Text = "";
            FuelCodeWater.Text = "";
            WaterHeatingFuel.Text = "";
            RdSAP2005_SAPCurrent.Text = "";
            RdSAP2005_EICurrent.Text = "";
            RdSAP2005_SAPPotential.Text = "";
            RdSAP2005_EIPotential.Text = "";

            // The clone-type label is shown text rather than user input, but it is still emptied
            // so that no previous record's value stays on screen.
            labelCloneType.Text = "";

            TransactionType.Text = string.Empty;
            ConservatoryType.Text = string.Empty;
            TerrainType.Text = string.Empty;
            WTPresent.Checked = false;
            BasementFloorInsulation.Text = string.Empty;

            GroundFloorConstruction.Text = string.Empty;
            GroundFloorInsulation.Text = string.Empty;
            GroundFloorConstructionExtension.Text = string.Empty;
            GroundFloorInsulationExtension.Text = string.Empty;
            GroundFloorConstructionExtension2.Text = string.Empty;
            GroundFloorInsulationExtension2.Text = string.Empty;

            RoomsInRoofInsulationTypeMain.Text = string.Empty;
            RoomsInRoofInsulationThicknessMain.Text = string.Empty;
            RoomsInRoofInsulationTypeExtension.Text = string.Empty;
            RoomsInRoofInsulationThicknessExtension.Text = string.Empty;
            RoomsInRoofInsulationTypeExtension2.Text = string.Empty;
            RoomsInRoofInsulationThicknessExtension2.Text = string.Empty;

            DoubleGlazingTypeMain.Text = string.Empty;
            DoubleGlazingMultipleMain.Checked = false;
            RoofAccessMain.Checked = false;
            RoofAccessExtension.Checked = false;
            RoofAccessExtension2.Checked = false;
            RoofInsulationExtraMain.Checked = false;
            RoofInsulationExtraExtension.Checked = false;
            RoofInsulationExtraExtension2.Checked = false;
            FirstFloorInsulation.Text = string.Empty;
            WelshEPC.Checked = false;
            ScotlandCR.Checked = false;
            ScotlandER.Checked = false;
            RPD.Text = string.Empty;

            PrimaryHeatingType2RDSAP.Text = string.Empty;
            WaterHeatingTypeRDSAP.Text = string.Empty;

            WallInsulationEvidenceMain.Text = string.Empty;
            WallInsulationEvidenceExtension.Text = string.Empty;
            WallInsulationEvidenceExtension2.Text = string.Empty;
            WallInsulationEvidenceAlt.Text = string.Empty;
            BasementFloorInsulationEvidence.Text = string.Empty;
            GroundFloorInsulationEvidence.Text = string.Empty;
            FirstFloorInsulationEvidence.Text = string.Empty;
            GroundFloorInsulationEvidenceExtension.Text = string.Empty;
            GroundFloorInsulationEvidenceExtension2.Text = string.Empty;
            RoofInsulationEvidenceMain.Text = string.Empty;
            RoofInsulationEvidenceExtension.Text = string.Empty;
            RoofInsulationEvidenceExtension2.Text = string.Empty;
            RoomsInRoofInsulationEvidenceMain.Text = string.Empty;
            RoomsInRoofInsulationEvidenceExtension.Text = string.Empty;
            RoomsInRoofInsulationEvidenceExtension2.Text = string.Empty;

            Comments.Text = string.Empty;
            ConservatoryType.Text = string.Empty;
            // The control is hidden last, after every field has been reset.
            this.Visible = false;
        }

        /// <summary>
        /// Runs once the control is loaded. It casts the hosting form to PropertyAssets, so hosting
        /// the control on any other form type throws InvalidCastException at this point.
        /// </summary>
        private void UserControlRdSAP2005_Load(object sender, EventArgs e)
        {
            PropertyAssets PropAss = (PropertyAssets)this.ParentForm;
            // The parent form's UpdateModules and ClearModules notifications are routed to this
            // control's updateControl and clearControl handlers.
            PropAss.UpdateModules += new PropertyAssets.UpdateHandler(updateControl);
            PropAss.ClearModules += new PropertyAssets.ClearHandler(clearControl);
            // Raising ReloadAddressList, or Finished after Filter By Selection, calls the parent's
            // LoadPropertyAddressList. ReloadAddressList stays null until this line has run.
            ReloadAddressList += new ReloadAddressListDelegate(PropAss.LoadPropertyAddressList);
            Finished += new MethodInvoker(PropAss.LoadPropertyAddressList);
            // The control starts hidden and stays hidden until other code shows it.
            this.Visible = false;
        }

        public delegate void ReloadAddressListDelegate();
        /// <summary>
        /// Raised with no arguments; any handler attached to it must take no parameters and return
        /// nothing.
        /// </summary>
        public event ReloadAddressListDelegate ReloadAddressList;

        /// <summary>
        /// Sets which context-menu actions are available for the given edit mode. In Create mode,
        /// New is enabled only when the current user's ModulesEnergyEfficiency setting equals 1,
        /// and Edit and Delete are disabled. In any other mode, New is disabled and Edit and Delete
        /// are enabled.
        /// </summary>
        private void contextMenuStripRdSAP2005_Mode(Lifespan.Core.Utilities.EditMode EditMode)
        {
            // Only the exact value 1 enables New; a setting of 0 or 2 leaves it disabled.
            if (EditMode == Lifespan.Core.Utilities.EditMode.Create)
                ToolStripMenuItemNew.Enabled = (SystemSettings.CurrentUser.ModulesEnergyEfficiency == 1);
            else
                ToolStripMenuItemNew.Enabled = false;

            // Edit and Delete are enabled only outside Create mode, so New can never be enabled at
            // the same time as Edit or Delete.
            ToolStripMenuItemEdit.Enabled = (EditMode != Lifespan.Core.Utilities.EditMode.Create);
            ToolStripMenuItemDelete.Enabled = (EditMode != Lifespan.Core.Utilities.EditMode.Create);
        }
    }
}
