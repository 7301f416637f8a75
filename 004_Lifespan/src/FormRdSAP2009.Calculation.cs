/*
 * Checks the inputs on the RdSAP 2009 modify form in a fixed order and stops at the first one that
 * is blank or fails a number check. ValidateData is one long if/else-if chain. The branch that
 * fails records the control to focus, the page index used by both the list view lvMain and the tab
 * control tcMain, an optional property-details sub-tab index, and the message text. Three flags
 * computed before the chain switch whole groups of checks on or off. Many later checks rely on
 * earlier ones having passed: the storey counts are parsed before the dimension checks convert
 * them to numbers. After the chain the method returns true when no branch failed; otherwise it
 * opens the failing page, focuses the field, shows the message and returns false.
 */
using System;
using dotnetCHARTING;
using System.Windows.Forms;

namespace Lifespan
{
    public partial class FormRdSAP2009_Modify : System.Windows.Forms.Form
    {
        /// <summary>
        /// Returns true when every checked input passes, and false after reporting the first
        /// problem found. Only one problem is reported per call, the earliest in the chain, so a
        /// user with several gaps fixes them one at a time and validates again. The chain visits
        /// the pages in this order: survey, general, property details for the main building and
        /// four extensions, windows, dimensions, heating, water, lighting and PV, conservatory, and
        /// flats. Moving a branch changes which error the user sees first. Moving a dimension check
        /// above its storey parse can let Convert.ToInt32 meet unaccepted text, which throws
        /// FormatException.
        /// </summary>
        private bool ValidateData()
        {
            // Holds the control that receives focus when validation fails. Every failing branch
            // below replaces this placeholder with the offending field. Focus is only called when
            // a branch has failed, so the placeholder itself is never focused.
            Control con = new Control();
            // Page index shared by the list view items and the main tab pages. The value -1 means
            // no branch has failed yet. Each failing branch assigns it, so whenever the failure
            // block runs it holds the index chosen by that branch.
            int MainPanelIndex = -1;
            // Sub-tab indices for the property-details tab controls: the main building first, then
            // extensions one to four. They stay at -1 unless a property-details branch for that
            // building fails. Only one branch can run per call, so at most one of the five is ever
            // set. That lets the failure block pick a single sub-tab with a plain else-if chain.
            int PropertyTypeMainIndex = -1;
            int PropertyTypeExtension1Index = -1;
            int PropertyTypeExtension2Index = -1;
            int PropertyTypeExtension3Index = -1;
            int PropertyTypeExtension4Index = -1;
            // Text passed to SAP2005General.InfoMessage, written as one fixed string by whichever
            // branch fails. Several messages are shared between the main building and the
            // extensions, such as Invalid Age Band or Invalid Ground Floor Area. The page and
            // sub-tab that the failure block opens are what tell the user which building the
            // message means.
            string Msg = string.Empty;
            // booDGLCalc, booConservatoryExists and booCommunityOnly are each assigned from the
            // form before the chain starts. Their false defaults here never reach a check; only
            // the values computed below do.
            bool booDGLCalc = false;
            bool booConservatoryExists = false;
            // Stays false unless control falls through every branch to the final else. Both the
            // failure block and the return value read it, so it is the single signal of success.
            bool booValidData = false;
            bool booCommunityOnly = false;

            // The twelve per-window glazing rows are only checked when the main window area is one
            // of the two extreme settings or the multiple-glazing box is ticked. For example, a
            // main window area of Typical with the box clear leaves booDGLCalc false. Every row
            // check in the DGL region then short-circuits on its first operand and is skipped.
            if (WindowAreaMain.Text == "Much Less than Typical" || WindowAreaMain.Text == "Much Greater than Typical" || DoubleGlazingMultipleMain.Checked)
            {
                booDGLCalc = true;
            }
            else
            {
                booDGLCalc = false;
            }
            // Only the exact text Not Separated turns on the conservatory area, perimeter and
            // height checks. Any other conservatory type leaves them off, including an empty one.
            // An empty type is still rejected by its own branch, which comes before those three
            // checks.
            booConservatoryExists = (ConservatoryType.Text == "Not Separated");
            // Computed once from the water heating type before the chain, using the SAP2009
            // helper. It gates the seven community hot-water checks near the end of the chain. If
            // WaterHeatingType is empty, this flag holds whatever the helper returns for empty
            // text. That case never reaches a community check, because the empty type is rejected
            // by its own branch first.
            booCommunityOnly = SAP2009.IsWH_CommunityHotWaterOnly(WaterHeatingType.Text);

            // Survey details are checked first: house number, postcode, transaction type and
            // related party disclosure. Each fails only when its text is exactly the empty string.
            // A value made only of spaces is not equal to "" and passes these four tests.
            if (Address1.Text == "")
            {
                // The standard shape of a failing branch: the control to focus, the index of the
                // page holding it, and the message to show. Property-details branches also set one
                // sub-tab index. The order of these assignments inside a branch makes no
                // difference, because nothing is read until the chain has finished.
                con = Address1;
                MainPanelIndex = intSurveyDetailsIndex;
                Msg = "Invalid House Number";
            }
            else if (Postcode.Text == "")
            {
                // The postcode comes after the house number, so an address missing both reports
                // only the house number on the first attempt. Focus goes to the Postcode control
                // itself, while the message asks the user to edit the address.
                MainPanelIndex = intSurveyDetailsIndex;
                con = Postcode;
                Msg = "Invalid Postcode.  Please Edit the Address and Correct the Postcode.";
            }
            else if (TransactionType.Text == "")
            {
                MainPanelIndex = intSurveyDetailsIndex;
                // Transaction type and related party disclosure close the survey group. A failure
                // in any of these four survey branches opens the page at intSurveyDetailsIndex.
                con = TransactionType;
                Msg = "Invalid Transaction Type";
            }
            else if (RPD.Text == "")
            {
                MainPanelIndex = intSurveyDetailsIndex;
                con = RPD;
                Msg = "Invalid Related Party Disclosure";
            }

            else if (RegionTextBox.Text == "" || Region2.Text == string.Empty)
            {
                // Either region box being empty fails this branch, but focus always goes to
                // RegionTextBox, even when only Region2 is blank. The message treats an empty
                // region as a postcode whose regional data was not found, and sends the user back
                // to the address. This branch moves to the general details page, unlike the
                // postcode branch above, which stays on the survey page.
                MainPanelIndex = intGeneralDetailsIndex;
                con = RegionTextBox;
                Msg = "Invalid Postcode.  Regional Data Not Found.  Please Edit the Address and Correct the Postcode.";
            }
            else if (DwellingType1.Text == "")
            {
                // General details: dwelling type, detachment, flat or maisonette position,
                // ventilation and terrain must each be non-empty. These are plain text tests with
                // no dependence on one another. The flat position is required whatever the
                // dwelling type, as far as this method is concerned.
                MainPanelIndex = intGeneralDetailsIndex;
                con = DwellingType1;
                Msg = "Invalid Dwelling Type";
            }
            else if (DwellingType2.Text == "")
            {
                MainPanelIndex = intGeneralDetailsIndex;
                con = DwellingType2;
                Msg = "Invalid Detachment";
            }
            else if (DwellingType3.Text == "")
            {
                MainPanelIndex = intGeneralDetailsIndex;
                con = DwellingType3;
                Msg = "Invalid Flat or Maisonette Position";
            }
            else if (VentilationType.Text == "")
            {
                MainPanelIndex = intGeneralDetailsIndex;
                con = VentilationType;
                Msg = "Invalid Ventilation Type";
            }
            else if (TerrainType.Text == "")
            {
                MainPanelIndex = intGeneralDetailsIndex;
                con = TerrainType;
                Msg = "Invalid Terrain Type";
            }
            else if (!SAP2005General.IsValidNumber(NoOfRooms.Text))
            {
                // The number of habitable rooms is the first numeric check in the chain. It uses
                // the one-argument form of SAP2005General.IsValidNumber, so what counts as valid,
                // such as signs, decimals or zero, is decided entirely by that helper.
                MainPanelIndex = intGeneralDetailsIndex;
                con = NoOfRooms;
                Msg = "Invalid No of Habitable Rooms";
            }
            else if (!SAP2005General.IsValidNumber(NoOfHeatedRooms.Text, true))
            {
                // The heated-room count uses the IsValidNumber overload with a true flag, while
                // the habitable-room count above uses the one-argument form. The two counts are
                // therefore not held to the same test here. Neither is compared with the other, so
                // this method accepts a heated-room count larger than the room count.
                MainPanelIndex = intGeneralDetailsIndex;
                con = NoOfHeatedRooms;
                Msg = "Invalid No of Heated Habitable Rooms";
            }
            else if (AgeBandMain.Text == "")
            {
                // Start of the main building's property details. A failure here sets both the main
                // page index and PropertyTypeMainIndex, so the failure block also switches
                // tcPropertyDetailsMain to the general sub-tab where the age band lives.
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_GeneralIndex;
                con = AgeBandMain;
                Msg = "Invalid Age Band";
            }
            else if (!int.TryParse(NoOfStoreys.Text, out _))
            {
                // int.TryParse is used here instead of IsValidNumber because the dimension checks
                // later call Convert.ToInt32 on this same text. Once this branch passes, those
                // conversions cannot throw FormatException or OverflowException. A decimal such as
                // 2.5 fails here, and so does empty text. A negative whole number such as -1
                // parses, and with it every storey-gated dimension check later is skipped, because
                // none of their thresholds is met.
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_GeneralIndex;
                con = NoOfStoreys;
                Msg = "Invalid No of Floors";
            }
            else if (WallConstructionMain.Text == "")
            {
                // Main walls: construction, insulation and insulation evidence must all be
                // non-empty. Each failure switches the main property tab control to the walls
                // sub-tab.
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_WallsIndex;
                con = WallConstructionMain;
                Msg = "Invalid Wall Construction";
            }
            else if (WallInsulationMain.Text == "")
            {
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_WallsIndex;
                con = WallInsulationMain;
                Msg = "Invalid Wall Insulation";
            }
            else if (WallInsulationEvidenceMain.Text == "")
            {
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_WallsIndex;
                con = WallInsulationEvidenceMain;
                Msg = "Invalid Wall Insulation Evidence";
            }
            else if (WallLocationAlt.Text == "")
            {
                // The alternative wall location is always required. The three alternative wall
                // fields after it (construction, insulation and evidence) are also required
                // whatever the location, since their conditions do not look at WallLocationAlt.
                // Only the alternative wall area below depends on the location.
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_WallsIndex;
                con = WallLocationAlt;
                Msg = "Invalid Alternative Wall Location";
            }
            else if (WallConstructionAlt.Text == "")
            {
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_WallsIndex;
                con = WallConstructionAlt;
                Msg = "Invalid Alternative Wall Construction";
            }
            else if (WallInsulationAlt.Text == "")
            {
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_WallsIndex;
                con = WallInsulationAlt;
                Msg = "Invalid Alternative Wall Insulation";
            }
            else if (WallInsulationEvidenceAlt.Text == "")
            {
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_WallsIndex;
                con = WallInsulationEvidenceAlt;
                Msg = "Invalid Alternative Wall Insulation Evidence";
            }
            else if (WallLocationAlt.Text != "Not Applicable" && !SAP2005General.IsValidNumber(WallAreaAlt.Text))
            {
                // The alternative wall area is only checked when a real alternative wall exists.
                // For example, with WallLocationAlt set to Not Applicable the first operand is
                // false and WallAreaAlt is never read, even if it is empty. With any other
                // location, the area must pass IsValidNumber.
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_WallsIndex;
                con = WallAreaAlt;
                Msg = "Invalid Alternative Wall Area (m²)";
            }
            else if (GroundFloorType.Text == "")
            {
                // Main floors: the ground floor type, construction, insulation and insulation
                // evidence must each be non-empty, and each failure opens the floors sub-tab.
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_FloorsIndex;
                con = GroundFloorType;
                Msg = "Invalid Ground Floor Type";
            }
            else if (GroundFloorConstruction.Text == "")
            {
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_FloorsIndex;
                con = GroundFloorConstruction;
                Msg = "Invalid Ground Floor Construction";
            }
            else if (GroundFloorInsulation.Text == "")
            {
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_FloorsIndex;
                con = GroundFloorInsulation;
                Msg = "Invalid Ground Floor Insulation";
            }
            else if (GroundFloorInsulationEvidence.Text == "")
            {
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_FloorsIndex;
                con = GroundFloorInsulationEvidence;
                Msg = "Invalid Ground Floor Insulation Evidence";
            }
            else if (FirstFloorType.Text == "")
            {
                // The first floor type is only asked for on the main building. The extension floor
                // groups below stop at ground floor insulation evidence.
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_FloorsIndex;
                con = FirstFloorType;
                Msg = "Invalid First Floor Type";
            }
            else if (RoofConstructionMain.Text == "")
            {
                // Main roof: construction, insulation type, insulation thickness and insulation
                // evidence are all plain non-empty tests. The thickness is treated as text here
                // and is never parsed as a number in this method.
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_RoofIndex;
                con = RoofConstructionMain;
                Msg = "Invalid Roof Construction";
            }
            else if (RoofInsulationTypeMain.Text == "")
            {
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_RoofIndex;
                con = RoofInsulationTypeMain;
                Msg = "Invalid Roof Insulation Type";
            }
            else if (RoofInsulationThicknessMain.Text == "")
            {
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_RoofIndex;
                con = RoofInsulationThicknessMain;
                Msg = "Invalid Roof Insulation Thickness";
            }
            else if (RoofInsulationEvidenceMain.Text == "")
            {
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_RoofIndex;
                con = RoofInsulationEvidenceMain;
                Msg = "Invalid Roof Insulation Evidence";
            }
            else if (AgeBandRoof.Text == "")
            {
                // The rooms-in-roof age band is required even when there are no rooms in the roof.
                // The dimension checks later compare it with Not Applicable to decide whether a
                // rooms-in-roof floor area is needed, so that value is how an absent roof room is
                // recorded.
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_RoomsInRoofIndex;
                con = AgeBandRoof;
                Msg = "Invalid Rooms-in-Roof Age Band";
            }
            else if (RoomsInRoofInsulationTypeMain.SelectedItem.ToString() == "")
            {
                // These rooms-in-roof insulation checks compare the string form of the list's
                // selected item, not its Text property. The wall insulation thickness check
                // between them uses Text instead. So a value typed into one of these lists without
                // being selected is not what this check sees.
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationTypeMain;
                Msg = "Invalid Rooms-in-Roof Insulation Type";
            }
            else if (RoomsInRoofInsulationThicknessMain.SelectedItem.ToString() == "")
            {
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationThicknessMain;
                Msg = "Invalid Rooms-in-Roof Ceiling Insulation Thickness";
            }
            else if (RoomsInRoofWallInsulationThicknessMain.Text == "")
            {
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofWallInsulationThicknessMain;
                Msg = "Invalid Rooms-in-Roof Wall Insulation Thickness";
            }
            else if (RoomsInRoofInsulationEvidenceMain.SelectedItem.ToString() == "")
            {
                MainPanelIndex = intPropertyDetailsMainIndex;
                PropertyTypeMainIndex = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationEvidenceMain;
                Msg = "Invalid Rooms-in-Roof Insulation Evidence";
            }
            else if (AgeBandExtension.Text == "")
            {
                // Extension 1 repeats the main building's property checks, without the alternative
                // wall and first floor fields. None of these conditions reads AgeBandExtension. An
                // extension that is not in use must therefore still have non-empty text in every
                // one of its property fields to pass. Failures select tcPropertyDetailsExt1
                // through PropertyTypeExtension1Index.
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_GeneralIndex;
                con = AgeBandExtension;
                Msg = "Invalid Age Band";
            }
            else if (!int.TryParse(NoOfStoreysExtension.Text, out _))
            {
                // The extension storey count is parsed whether or not the extension is in use.
                // This is what makes Convert.ToInt32 safe in the extension 1 dimension checks
                // later. Those checks only convert the count after the age band test, but they
                // still rely on this branch having passed first.
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_GeneralIndex;
                con = NoOfStoreysExtension;
                Msg = "Invalid No of Floors";
            }
            else if (WallConstructionExtension.Text == "")
            {
                // Extension 1 walls have a single construction, insulation and evidence set. There
                // is no alternative wall for the extensions.
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_WallsIndex;
                con = WallConstructionExtension;
                Msg = "Invalid Wall Construction";
            }
            else if (WallInsulationExtension.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_WallsIndex;
                con = WallInsulationExtension;
                Msg = "Invalid Wall Insulation";
            }
            else if (WallInsulationEvidenceExtension.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_WallsIndex;
                con = WallInsulationEvidenceExtension;
                Msg = "Invalid Wall Insulation Evidence";
            }
            else if (GroundFloorTypeExtension.Text == "")
            {
                // Extension 1 floors check ground floor type, construction, insulation and
                // evidence. A failure sets the floors sub-tab on the extension 1 tab control, not
                // on the main one.
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorTypeExtension;
                Msg = "Invalid Ground Floor Type";
            }
            else if (GroundFloorConstructionExtension.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorConstructionExtension;
                Msg = "Invalid Ground Floor Construction";
            }
            else if (GroundFloorInsulationExtension.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorInsulationExtension;
                Msg = "Invalid Ground Floor Insulation";
            }
            else if (GroundFloorInsulationEvidenceExtension.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorInsulationEvidenceExtension;
                Msg = "Invalid Ground Floor Insulation Evidence";
            }
            else if (RoofConstructionExtension.Text == "")
            {
                // Extension 1 roof fields mirror the main roof checks exactly, including the
                // unparsed thickness text.
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_RoofIndex;
                con = RoofConstructionExtension;
                Msg = "Invalid Roof Construction";
            }
            else if (RoofInsulationTypeExtension.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_RoofIndex;
                con = RoofInsulationTypeExtension;
                Msg = "Invalid Roof Insulation Type";
            }
            else if (RoofInsulationThicknessExtension.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_RoofIndex;
                con = RoofInsulationThicknessExtension;
                Msg = "Invalid Roof Insulation Thickness";
            }
            else if (RoofInsulationEvidenceExtension.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_RoofIndex;
                con = RoofInsulationEvidenceExtension;
                Msg = "Invalid Roof Insulation Evidence";
            }
            else if (AgeBandRoofExtension.Text == "")
            {
                // The extension 1 rooms-in-roof age band later decides whether
                // RoofFloorAreaExtension is checked on the dimensions page. The three insulation
                // list checks after it again read the selected item rather than the text.
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_RoomsInRoofIndex;
                con = AgeBandRoofExtension;
                Msg = "Invalid Rooms-in-Roof Age Band";
            }
            else if (RoomsInRoofInsulationTypeExtension.SelectedItem.ToString() == "")
            {
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationTypeExtension;
                Msg = "Invalid Rooms-in-Roof Insulation Type";
            }
            else if (RoomsInRoofInsulationThicknessExtension.SelectedItem.ToString() == "")
            {
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationThicknessExtension;
                Msg = "Invalid Rooms-in-Roof Ceiling Insulation Thickness";
            }
            else if (RoomsInRoofWallInsulationThicknessExtension.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofWallInsulationThicknessExtension;
                Msg = "Invalid Rooms-in-Roof Wall Insulation Thickness";
            }
            else if (RoomsInRoofInsulationEvidenceExtension.SelectedItem.ToString() == "")
            {
                MainPanelIndex = intPropertyDetailsExtension1Index;
                PropertyTypeExtension1Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationEvidenceExtension;
                Msg = "Invalid Rooms-in-Roof Insulation Evidence";
            }
            else if (AgeBandExtension2.Text == "")
            {
                // Extension 2 runs the same sequence as extension 1, field for field. Only the
                // control names and the sub-tab index variable differ, so a change to one
                // extension's checks normally needs the same change in all four.
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_GeneralIndex;
                con = AgeBandExtension2;
                Msg = "Invalid Age Band";
            }
            else if (!int.TryParse(NoOfStoreysExtension2.Text, out _))
            {
                // Parsing NoOfStoreysExtension2 here guards the Convert.ToInt32 calls in the
                // extension 2 dimension checks, just as the main and extension 1 storey checks do
                // for theirs.
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_GeneralIndex;
                con = NoOfStoreysExtension2;
                Msg = "Invalid No of Floors";
            }
            else if (WallConstructionExtension2.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_WallsIndex;
                con = WallConstructionExtension2;
                Msg = "Invalid Wall Construction";
            }
            else if (WallInsulationExtension2.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_WallsIndex;
                con = WallInsulationExtension2;
                Msg = "Invalid Wall Insulation";
            }
            else if (WallInsulationEvidenceExtension2.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_WallsIndex;
                con = WallInsulationEvidenceExtension2;
                Msg = "Invalid Wall Insulation Evidence";
            }
            else if (GroundFloorTypeExtension2.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorTypeExtension2;
                Msg = "Invalid Ground Floor Type";
            }
            else if (GroundFloorConstructionExtension2.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorConstructionExtension2;
                Msg = "Invalid Ground Floor Construction";
            }
            else if (GroundFloorInsulationExtension2.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorInsulationExtension2;
                Msg = "Invalid Ground Floor Insulation";
            }
            else if (GroundFloorInsulationEvidenceExtension2.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorInsulationEvidenceExtension2;
                Msg = "Invalid Ground Floor Insulation Evidence";
            }
            else if (RoofConstructionExtension2.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_RoofIndex;
                con = RoofConstructionExtension2;
                Msg = "Invalid Roof Construction";
            }
            else if (RoofInsulationTypeExtension2.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_RoofIndex;
                con = RoofInsulationTypeExtension2;
                Msg = "Invalid Roof Insulation Type";
            }
            else if (RoofInsulationThicknessExtension2.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_RoofIndex;
                con = RoofInsulationThicknessExtension2;
                Msg = "Invalid Roof Insulation Thickness";
            }
            else if (RoofInsulationEvidenceExtension2.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_RoofIndex;
                con = RoofInsulationEvidenceExtension2;
                Msg = "Invalid Roof Insulation Evidence";
            }
            else if (AgeBandRoofExtension2.Text == "")
            {
                // Extension 2 rooms-in-roof group: the age band, three selected-item checks and
                // the wall thickness text. A failure opens the rooms-in-roof sub-tab of
                // tcPropertyDetailsExt2.
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_RoomsInRoofIndex;
                con = AgeBandRoofExtension2;
                Msg = "Invalid Rooms-in-Roof Age Band";
            }
            else if (RoomsInRoofInsulationTypeExtension2.SelectedItem.ToString() == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationTypeExtension2;
                Msg = "Invalid Rooms-in-Roof Insulation Type";
            }
            else if (RoomsInRoofInsulationThicknessExtension2.SelectedItem.ToString() == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationThicknessExtension2;
                Msg = "Invalid Rooms-in-Roof Ceiling Insulation Thickness";
            }
            else if (RoomsInRoofWallInsulationThicknessExtension2.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofWallInsulationThicknessExtension2;
                Msg = "Invalid Rooms-in-Roof Wall Insulation Thickness";
            }
            else if (RoomsInRoofInsulationEvidenceExtension2.SelectedItem.ToString() == "")
            {
                MainPanelIndex = intPropertyDetailsExtension2Index;
                PropertyTypeExtension2Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationEvidenceExtension2;
                Msg = "Invalid Rooms-in-Roof Insulation Evidence";
            }


            else if (AgeBandExtension3.Text == "")
            {
                // Extension 3 property checks follow the same order as the other extensions. A
                // failure records PropertyTypeExtension3Index, which the failure block tests only
                // after the main, extension 1 and extension 2 indices are found unset.
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_GeneralIndex;
                con = AgeBandExtension3;
                Msg = "Invalid Age Band";
            }
            else if (!int.TryParse(NoOfStoreysExtension3.Text, out _))
            {
                // Parsing NoOfStoreysExtension3 here guards the later Convert.ToInt32 calls for
                // extension 3 dimensions, in the same way as the other storey checks.
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_GeneralIndex;
                con = NoOfStoreysExtension3;
                Msg = "Invalid No of Floors";
            }
            else if (WallConstructionExtension3.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_WallsIndex;
                con = WallConstructionExtension3;
                Msg = "Invalid Wall Construction";
            }
            else if (WallInsulationExtension3.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_WallsIndex;
                con = WallInsulationExtension3;
                Msg = "Invalid Wall Insulation";
            }
            else if (WallInsulationEvidenceExtension3.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_WallsIndex;
                con = WallInsulationEvidenceExtension3;
                Msg = "Invalid Wall Insulation Evidence";
            }
            else if (GroundFloorTypeExtension3.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorTypeExtension3;
                Msg = "Invalid Ground Floor Type";
            }
            else if (GroundFloorConstructionExtension3.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorConstructionExtension3;
                Msg = "Invalid Ground Floor Construction";
            }
            else if (GroundFloorInsulationExtension3.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorInsulationExtension3;
                Msg = "Invalid Ground Floor Insulation";
            }
            else if (GroundFloorInsulationEvidenceExtension3.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorInsulationEvidenceExtension3;
                Msg = "Invalid Ground Floor Insulation Evidence";
            }
            else if (RoofConstructionExtension3.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_RoofIndex;
                con = RoofConstructionExtension3;
                Msg = "Invalid Roof Construction";
            }
            else if (RoofInsulationTypeExtension3.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_RoofIndex;
                con = RoofInsulationTypeExtension3;
                Msg = "Invalid Roof Insulation Type";
            }
            else if (RoofInsulationThicknessExtension3.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_RoofIndex;
                con = RoofInsulationThicknessExtension3;
                Msg = "Invalid Roof Insulation Thickness";
            }
            else if (RoofInsulationEvidenceExtension3.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_RoofIndex;
                con = RoofInsulationEvidenceExtension3;
                Msg = "Invalid Roof Insulation Evidence";
            }
            else if (AgeBandRoofExtension3.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_RoomsInRoofIndex;
                con = AgeBandRoofExtension3;
                Msg = "Invalid Rooms-in-Roof Age Band";
            }
            else if (RoomsInRoofInsulationTypeExtension3.SelectedItem.ToString() == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationTypeExtension3;
                Msg = "Invalid Rooms-in-Roof Insulation Type";
            }
            else if (RoomsInRoofInsulationThicknessExtension3.SelectedItem.ToString() == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationThicknessExtension3;
                Msg = "Invalid Rooms-in-Roof Ceiling Insulation Thickness";
            }
            else if (RoomsInRoofWallInsulationThicknessExtension3.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofWallInsulationThicknessExtension3;
                Msg = "Invalid Rooms-in-Roof Wall Insulation Thickness";
            }
            else if (RoomsInRoofInsulationEvidenceExtension3.SelectedItem.ToString() == "")
            {
                MainPanelIndex = intPropertyDetailsExtension3Index;
                PropertyTypeExtension3Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationEvidenceExtension3;
                Msg = "Invalid Rooms-in-Roof Insulation Evidence";
            }

            else if (AgeBandExtension4.Text == "")
            {
                // Extension 4 is the last property-details group. Once it passes, every building's
                // age band, storey count, walls, floors, roof and rooms-in-roof fields hold text,
                // and all five storey counts are known to parse as integers.
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_GeneralIndex;
                con = AgeBandExtension4;
                Msg = "Invalid Age Band";
            }
            else if (!int.TryParse(NoOfStoreysExtension4.Text, out _))
            {
                // The last storey parse. After it, every Convert.ToInt32 in the dimension section
                // operates on text that int.TryParse has already accepted.
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_GeneralIndex;
                con = NoOfStoreysExtension4;
                Msg = "Invalid No of Floors";
            }
            else if (WallConstructionExtension4.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_WallsIndex;
                con = WallConstructionExtension4;
                Msg = "Invalid Wall Construction";
            }
            else if (WallInsulationExtension4.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_WallsIndex;
                con = WallInsulationExtension4;
                Msg = "Invalid Wall Insulation";
            }
            else if (WallInsulationEvidenceExtension4.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_WallsIndex;
                con = WallInsulationEvidenceExtension4;
                Msg = "Invalid Wall Insulation Evidence";
            }
            else if (GroundFloorTypeExtension4.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorTypeExtension4;
                Msg = "Invalid Ground Floor Type";
            }
            else if (GroundFloorConstructionExtension4.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorConstructionExtension4;
                Msg = "Invalid Ground Floor Construction";
            }
            else if (GroundFloorInsulationExtension4.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorInsulationExtension4;
                Msg = "Invalid Ground Floor Insulation";
            }
            else if (GroundFloorInsulationEvidenceExtension4.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_FloorsIndex;
                con = GroundFloorInsulationEvidenceExtension4;
                Msg = "Invalid Ground Floor Insulation Evidence";
            }
            else if (RoofConstructionExtension4.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_RoofIndex;
                con = RoofConstructionExtension4;
                Msg = "Invalid Roof Construction";
            }
            else if (RoofInsulationTypeExtension4.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_RoofIndex;
                con = RoofInsulationTypeExtension4;
                Msg = "Invalid Roof Insulation Type";
            }
            else if (RoofInsulationThicknessExtension4.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_RoofIndex;
                con = RoofInsulationThicknessExtension4;
                Msg = "Invalid Roof Insulation Thickness";
            }
            else if (RoofInsulationEvidenceExtension4.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_RoofIndex;
                con = RoofInsulationEvidenceExtension4;
                Msg = "Invalid Roof Insulation Evidence";
            }
            else if (AgeBandRoofExtension4.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_RoomsInRoofIndex;
                con = AgeBandRoofExtension4;
                Msg = "Invalid Rooms-in-Roof Age Band";
            }
            else if (RoomsInRoofInsulationTypeExtension4.SelectedItem.ToString() == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationTypeExtension4;
                Msg = "Invalid Rooms-in-Roof Insulation Type";
            }
            else if (RoomsInRoofInsulationThicknessExtension4.SelectedItem.ToString() == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationThicknessExtension4;
                Msg = "Invalid Rooms-in-Roof Ceiling Insulation Thickness";
            }
            else if (RoomsInRoofWallInsulationThicknessExtension4.Text == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofWallInsulationThicknessExtension4;
                Msg = "Invalid Rooms-in-Roof Wall Insulation Thickness";
            }
            else if (RoomsInRoofInsulationEvidenceExtension4.SelectedItem.ToString() == "")
            {
                MainPanelIndex = intPropertyDetailsExtension4Index;
                PropertyTypeExtension4Index = intPropertyDetails_RoomsInRoofIndex;
                con = RoomsInRoofInsulationEvidenceExtension4;
                Msg = "Invalid Rooms-in-Roof Insulation Evidence";
            }

            else if (WindowAreaMain.Text == "")
            {
                // Windows page. The main window area is required here, but its value was already
                // read at the top of the method to decide booDGLCalc. An empty area simply leaves
                // the row checks off, and this branch reports it before any row is reached.
                MainPanelIndex = intWindowsIndex;
                con = WindowAreaMain;
                Msg = "Invalid Window Area Type";
            }

            else if (!SAP2005General.IsValidNumber(DoubleGlazingPercentageMain.Text, "0", "100"))
            {
                // The multiple-glazing percentage must pass IsValidNumber with the bounds given as
                // text, and the message states the range as 0 to 100. This check comes before the
                // two glazing type checks, which compare the same text with "0".
                MainPanelIndex = intWindowsIndex;
                con = DoubleGlazingPercentageMain;
                Msg = "Percent Multiple Glazed MUST be between 0 and 100";
            }

            else if (DoubleGlazingPercentageMain.Text != "0" && DoubleGlazingTypeMain.Text == "")
            {
                // The test compares text, not the parsed value, so only the literal 0 skips the
                // glazing type requirement. For example, 50 requires a type, and so would any
                // other spelling of zero that the range check above accepts.
                MainPanelIndex = intWindowsIndex;
                con = DoubleGlazingTypeMain;
                Msg = "Invalid Multiple Glazing Type";
            }
            else if (DoubleGlazingPercentageMain.Text != "0" && DoubleGlazingTypeMain.Text == "Double" && DoubleGlazingInstalledMain.Text == "")
            {
                // The installed field is only required when some glazing is present and the type
                // is exactly Double. Other multiple glazing types skip it, as does a percentage of
                // 0.
                MainPanelIndex = intWindowsIndex;
                con = DoubleGlazingInstalledMain;
                Msg = "Invalid Multiple Glazing Installed";
            }

            #region DGL Calc Validation

            else if (booDGLCalc && WindowLocation1.Text == "")
            {
                // Each of the twelve glazing rows has three steps: location always, then type and
                // area unless the location is Not Applicable. For example, if row 3's location is
                // Not Applicable, it passes the location check, skips type and area, and checking
                // moves on to row 4. All twelve rows need some location when booDGLCalc is true,
                // even if fewer windows are described.
                MainPanelIndex = intWindowsIndex;
                con = WindowLocation1;
                Msg = "Invalid Glazing Location (1)";
            }
            else if (booDGLCalc && WindowLocation1.Text != "Not Applicable" && WindowType1.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowType1;
                Msg = "Invalid Glazing Type (1)";
            }
            else if (booDGLCalc && WindowLocation1.Text != "Not Applicable" && !SAP2005General.IsValidNumber(WindowArea1.Text))
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowArea1;
                Msg = "Invalid Glazed Area (1)";
            }

            else if (booDGLCalc && WindowLocation2.Text == "")
            {
                // Row 2 repeats row 1 with its own controls and numbered messages. The number in
                // the message is how the user tells the twelve rows apart, since all of them open
                // the same windows page.
                MainPanelIndex = intWindowsIndex;
                con = WindowLocation2;
                Msg = "Invalid Glazing Location (2)";
            }
            else if (booDGLCalc && WindowLocation2.Text != "Not Applicable" && WindowType2.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowType2;
                Msg = "Invalid Glazing Type (2)";
            }
            else if (booDGLCalc && WindowLocation2.Text != "Not Applicable" && !SAP2005General.IsValidNumber(WindowArea2.Text))
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowArea2;
                Msg = "Invalid Glazed Area (2)";
            }

            else if (booDGLCalc && WindowLocation3.Text == "")
            {
                // Row 3 uses the same three checks. Row areas go through the one-argument
                // IsValidNumber, so the twelve areas are not checked against the main window area
                // or against each other.
                MainPanelIndex = intWindowsIndex;
                con = WindowLocation3;
                Msg = "Invalid Glazing Location (3)";
            }
            else if (booDGLCalc && WindowLocation3.Text != "Not Applicable" && WindowType3.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowType3;
                Msg = "Invalid Glazing Type (3)";
            }
            else if (booDGLCalc && WindowLocation3.Text != "Not Applicable" && !SAP2005General.IsValidNumber(WindowArea3.Text))
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowArea3;
                Msg = "Invalid Glazed Area (3)";
            }

            else if (booDGLCalc && WindowLocation4.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowLocation4;
                Msg = "Invalid Glazing Location (4)";
            }
            else if (booDGLCalc && WindowLocation4.Text != "Not Applicable" && WindowType4.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowType4;
                Msg = "Invalid Glazing Type (4)";
            }
            else if (booDGLCalc && WindowLocation4.Text != "Not Applicable" && !SAP2005General.IsValidNumber(WindowArea4.Text))
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowArea4;
                Msg = "Invalid Glazed Area (4)";
            }

            else if (booDGLCalc && WindowLocation5.Text == "")
            {
                // Row 5 follows the same pattern, with Not Applicable as the only location that
                // relieves the type and area fields.
                MainPanelIndex = intWindowsIndex;
                con = WindowLocation5;
                Msg = "Invalid Glazing Location (5)";
            }
            else if (booDGLCalc && WindowLocation5.Text != "Not Applicable" && WindowType5.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowType5;
                Msg = "Invalid Glazing Type (5)";
            }
            else if (booDGLCalc && WindowLocation5.Text != "Not Applicable" && !SAP2005General.IsValidNumber(WindowArea5.Text))
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowArea5;
                Msg = "Invalid Glazed Area (5)";
            }

            else if (booDGLCalc && WindowLocation6.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowLocation6;
                Msg = "Invalid Glazing Location (6)";
            }
            else if (booDGLCalc && WindowLocation6.Text != "Not Applicable" && WindowType6.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowType6;
                Msg = "Invalid Glazing Type (6)";
            }
            else if (booDGLCalc && WindowLocation6.Text != "Not Applicable" && !SAP2005General.IsValidNumber(WindowArea6.Text))
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowArea6;
                Msg = "Invalid Glazed Area (6)";
            }

            else if (booDGLCalc && WindowLocation7.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowLocation7;
                Msg = "Invalid Glazing Location (7)";
            }
            else if (booDGLCalc && WindowLocation7.Text != "Not Applicable" && WindowType7.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowType7;
                Msg = "Invalid Glazing Type (7)";
            }
            else if (booDGLCalc && WindowLocation7.Text != "Not Applicable" && !SAP2005General.IsValidNumber(WindowArea7.Text))
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowArea7;
                Msg = "Invalid Glazed Area (7)";
            }

            else if (booDGLCalc && WindowLocation8.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowLocation8;
                Msg = "Invalid Glazing Location (8)";
            }
            else if (booDGLCalc && WindowLocation8.Text != "Not Applicable" && WindowType8.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowType8;
                Msg = "Invalid Glazing Type (8)";
            }
            else if (booDGLCalc && WindowLocation8.Text != "Not Applicable" && !SAP2005General.IsValidNumber(WindowArea8.Text))
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowArea8;
                Msg = "Invalid Glazed Area (8)";
            }

            else if (booDGLCalc && WindowLocation9.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowLocation9;
                Msg = "Invalid Glazing Location (9)";
            }
            else if (booDGLCalc && WindowLocation9.Text != "Not Applicable" && WindowType9.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowType9;
                Msg = "Invalid Glazing Type (9)";
            }
            else if (booDGLCalc && WindowLocation9.Text != "Not Applicable" && !SAP2005General.IsValidNumber(WindowArea9.Text))
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowArea9;
                Msg = "Invalid Glazed Area (9)";
            }

            else if (booDGLCalc && WindowLocation10.Text == "")
            {
                // Row 10 follows the same pattern. The row checks never look at
                // DoubleGlazingPercentageMain, so the two glazing descriptions can disagree
                // without failing here.
                MainPanelIndex = intWindowsIndex;
                con = WindowLocation10;
                Msg = "Invalid Glazing Location (10)";
            }
            else if (booDGLCalc && WindowLocation10.Text != "Not Applicable" && WindowType10.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowType10;
                Msg = "Invalid Glazing Type (10)";
            }
            else if (booDGLCalc && WindowLocation10.Text != "Not Applicable" && !SAP2005General.IsValidNumber(WindowArea10.Text))
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowArea10;
                Msg = "Invalid Glazed Area (10)";
            }

            else if (booDGLCalc && WindowLocation11.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowLocation11;
                Msg = "Invalid Glazing Location (11)";
            }
            else if (booDGLCalc && WindowLocation11.Text != "Not Applicable" && WindowType11.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowType11;
                Msg = "Invalid Glazing Type (11)";
            }
            else if (booDGLCalc && WindowLocation11.Text != "Not Applicable" && !SAP2005General.IsValidNumber(WindowArea11.Text))
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowArea11;
                Msg = "Invalid Glazed Area (11)";
            }

            else if (booDGLCalc && WindowLocation12.Text == "")
            {
                // Row 12 is the last glazing row. When booDGLCalc is false, all thirty-six row
                // conditions are skipped and checking goes straight to the dimensions page.
                MainPanelIndex = intWindowsIndex;
                con = WindowLocation12;
                Msg = "Invalid Glazing Location (12)";
            }
            else if (booDGLCalc && WindowLocation12.Text != "Not Applicable" && WindowType12.Text == "")
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowType12;
                Msg = "Invalid Glazing Type (12)";
            }
            else if (booDGLCalc && WindowLocation12.Text != "Not Applicable" && !SAP2005General.IsValidNumber(WindowArea12.Text))
            {
                MainPanelIndex = intWindowsIndex;
                con = WindowArea12;
                Msg = "Invalid Glazed Area (12)";
            }
            #endregion

            else if (DimensionType.Text == "")
            {
                // Main dimensions start with the dimension type, which must be non-empty. Nothing
                // here compares it with the numbers that follow.
                MainPanelIndex = intDimensionsMainIndex;
                con = DimensionType;
                Msg = "Invalid Dimension Type";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorArea.Text))
            {
                // Main floor dimensions are gated only on the storey count, not on any age band,
                // because the main building always exists. Each level needs area, height and
                // perimeter to pass IsValidNumber. Convert.ToInt32 cannot fail here because
                // NoOfStoreys passed int.TryParse earlier. A count of 0 passes that parse and
                // skips all eight levels.
                MainPanelIndex = intDimensionsMainIndex;
                con = GroundFloorArea;
                Msg = "Invalid Ground Floor Area (m²)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorHeight.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = GroundFloorHeight;
                Msg = "Invalid Ground Floor Height (m)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorPerimeter.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = GroundFloorPerimeter;
                Msg = "Invalid Ground Floor Perimeter (m)";
            }

            else if (Convert.ToInt32(NoOfStoreys.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorArea.Text))
            {
                // Each level's threshold is its position counted from one. For example, with
                // NoOfStoreys set to 2, the ground and first floor checks (six fields) run. The
                // threshold of 3 for the second floor is not met, so its fields and every higher
                // level are ignored even if they are empty.
                MainPanelIndex = intDimensionsMainIndex;
                con = FirstFloorArea;
                Msg = "Invalid First Floor Area (m²)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorHeight.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = FirstFloorHeight;
                Msg = "Invalid First Floor Height (m)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorPerimeter.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = FirstFloorPerimeter;
                Msg = "Invalid First Floor Perimeter (m)";
            }

            else if (Convert.ToInt32(NoOfStoreys.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorArea.Text))
            {
                // Second floor fields are checked only when the building has at least three
                // storeys.
                MainPanelIndex = intDimensionsMainIndex;
                con = SecondFloorArea;
                Msg = "Invalid Second Floor Area (m²)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorHeight.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = SecondFloorHeight;
                Msg = "Invalid Second Floor Height (m)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorPerimeter.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = SecondFloorPerimeter;
                Msg = "Invalid Second Floor Perimeter (m)";
            }

            else if (Convert.ToInt32(NoOfStoreys.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorArea.Text))
            {
                // Third floor fields need at least four storeys. The same area, height and
                // perimeter triple is checked at every level.
                MainPanelIndex = intDimensionsMainIndex;
                con = ThirdFloorArea;
                Msg = "Invalid Third Floor Area (m²)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorHeight.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = ThirdFloorHeight;
                Msg = "Invalid Third Floor Height (m)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorPerimeter.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = ThirdFloorPerimeter;
                Msg = "Invalid Third Floor Perimeter (m)";
            }

            else if (Convert.ToInt32(NoOfStoreys.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorArea.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = FourthFloorArea;
                Msg = "Invalid Fourth Floor Area (m²)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorHeight.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = FourthFloorHeight;
                Msg = "Invalid Fourth Floor Height (m)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorPerimeter.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = FourthFloorPerimeter;
                Msg = "Invalid Fourth Floor Perimeter (m)";
            }

            else if (Convert.ToInt32(NoOfStoreys.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorArea.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = FifthFloorArea;
                Msg = "Invalid Fifth Floor Area (m²)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorHeight.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = FifthFloorHeight;
                Msg = "Invalid Fifth Floor Height (m)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorPerimeter.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = FifthFloorPerimeter;
                Msg = "Invalid Fifth Floor Perimeter (m)";
            }

            else if (Convert.ToInt32(NoOfStoreys.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorArea.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = SixthFloorArea;
                Msg = "Invalid Sixth Floor Area (m²)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorHeight.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = SixthFloorHeight;
                Msg = "Invalid Sixth Floor Height (m)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorPerimeter.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = SixthFloorPerimeter;
                Msg = "Invalid Sixth Floor Perimeter (m)";
            }

            else if (Convert.ToInt32(NoOfStoreys.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorArea.Text))
            {
                // The seventh floor is the highest level with inputs, needing a count of 8 or
                // more. A count above 8, such as 10, still checks only these eight levels and
                // raises no error for the extra storeys.
                MainPanelIndex = intDimensionsMainIndex;
                con = SeventhFloorArea;
                Msg = "Invalid Seventh Floor Area (m²)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorHeight.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = SeventhFloorHeight;
                Msg = "Invalid Seventh Floor Height (m)";
            }
            else if (Convert.ToInt32(NoOfStoreys.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorPerimeter.Text))
            {
                MainPanelIndex = intDimensionsMainIndex;
                con = SeventhFloorPerimeter;
                Msg = "Invalid Seventh Floor Perimeter (m)";
            }

            else if (AgeBandRoof.Text != "Not Applicable" && !SAP2005General.IsValidNumber(RoofFloorArea.Text))
            {
                // The rooms-in-roof floor area is required whenever the roof room age band is
                // anything other than Not Applicable. This is the only place in the method where
                // that age band's value, rather than its mere presence, changes what is checked.
                MainPanelIndex = intDimensionsMainIndex;
                con = RoofFloorArea;
                Msg = "Invalid Rooms-in-Roof Floor Area (m²)";
            }

            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorAreaExtension.Text))
            {
                // Extension dimension checks carry three conditions joined by &&. If the age band
                // is Not Applicable, evaluation stops at once and the storey text is not
                // converted. For example, with an age band set and NoOfStoreysExtension set to 1,
                // the ground floor's area, height and perimeter are checked, and the first floor
                // threshold of 2 is not met.
                MainPanelIndex = intDimensionsExtension1Index;
                con = GroundFloorAreaExtension;
                Msg = "Invalid Ground Floor Area (m²)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorHeightExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = GroundFloorHeightExtension;
                Msg = "Invalid Ground Floor Height (m)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorPerimeterExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = GroundFloorPerimeterExtension;
                Msg = "Invalid Ground Floor Perimeter (m)";
            }

            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorAreaExtension.Text))
            {
                // The extension 1 first floor fields need a count of at least two. Failures open
                // the page at intDimensionsExtension1Index, the extension's own dimensions page,
                // not the main dimensions page.
                MainPanelIndex = intDimensionsExtension1Index;
                con = FirstFloorAreaExtension;
                Msg = "Invalid First Floor Area (m²)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorHeightExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = FirstFloorHeightExtension;
                Msg = "Invalid First Floor Height (m)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorPerimeterExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = FirstFloorPerimeterExtension;
                Msg = "Invalid First Floor Perimeter (m)";
            }

            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorAreaExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = SecondFloorAreaExtension;
                Msg = "Invalid Second Floor Area (m²)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorHeightExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = SecondFloorHeightExtension;
                Msg = "Invalid Second Floor Height (m)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorPerimeterExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = SecondFloorPerimeterExtension;
                Msg = "Invalid Second Floor Perimeter (m)";
            }

            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorAreaExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = ThirdFloorAreaExtension;
                Msg = "Invalid Third Floor Area (m²)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorHeightExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = ThirdFloorHeightExtension;
                Msg = "Invalid Third Floor Height (m)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorPerimeterExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = ThirdFloorPerimeterExtension;
                Msg = "Invalid Third Floor Perimeter (m)";
            }

            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorAreaExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = FourthFloorAreaExtension;
                Msg = "Invalid Fourth Floor Area (m²)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorHeightExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = FourthFloorHeightExtension;
                Msg = "Invalid Fourth Floor Height (m)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorPerimeterExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = FourthFloorPerimeterExtension;
                Msg = "Invalid Fourth Floor Perimeter (m)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorAreaExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = FifthFloorAreaExtension;
                Msg = "Invalid Fifth Floor Area (m²)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorHeightExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = FifthFloorHeightExtension;
                Msg = "Invalid Fifth Floor Height (m)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorPerimeterExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = FifthFloorPerimeterExtension;
                Msg = "Invalid Fifth Floor Perimeter (m)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorAreaExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = SixthFloorAreaExtension;
                Msg = "Invalid Sixth Floor Area (m²)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorHeightExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = SixthFloorHeightExtension;
                Msg = "Invalid Sixth Floor Height (m)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorPerimeterExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = SixthFloorPerimeterExtension;
                Msg = "Invalid Sixth Floor Perimeter (m)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorAreaExtension.Text))
            {
                // The seventh floor of extension 1 completes its storey ladder. As with the main
                // building, counts above 8 raise no further checks.
                MainPanelIndex = intDimensionsExtension1Index;
                con = SeventhFloorAreaExtension;
                Msg = "Invalid Seventh Floor Area (m²)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorHeightExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = SeventhFloorHeightExtension;
                Msg = "Invalid Seventh Floor Height (m)";
            }
            else if (AgeBandExtension.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorPerimeterExtension.Text))
            {
                MainPanelIndex = intDimensionsExtension1Index;
                con = SeventhFloorPerimeterExtension;
                Msg = "Invalid Seventh Floor Perimeter (m)";
            }

            else if (AgeBandRoofExtension.Text != "Not Applicable" && !SAP2005General.IsValidNumber(RoofFloorAreaExtension.Text))
            {
                // The extension 1 rooms-in-roof area depends only on AgeBandRoofExtension, not on
                // AgeBandExtension. So it is required for any roof room age band other than Not
                // Applicable, even if the extension's own age band is Not Applicable.
                MainPanelIndex = intDimensionsExtension1Index;
                con = RoofFloorAreaExtension;
                Msg = "Invalid Rooms-in-Roof Floor Area (m²)";
            }

            // Extension 2
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorAreaExtension2.Text))
            {
                // Extension 2 dimensions reuse the extension 1 pattern, with AgeBandExtension2 as
                // the switch and NoOfStoreysExtension2, parsed on the property page, as the level
                // count.
                MainPanelIndex = intDimensionsExtension2Index;
                con = GroundFloorAreaExtension2;
                Msg = "Invalid Ground Floor Area (m²)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorHeightExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = GroundFloorHeightExtension2;
                Msg = "Invalid Ground Floor Height (m)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorPerimeterExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = GroundFloorPerimeterExtension2;
                Msg = "Invalid Ground Floor Perimeter (m)";
            }

            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorAreaExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = FirstFloorAreaExtension2;
                Msg = "Invalid First Floor Area (m²)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorHeightExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = FirstFloorHeightExtension2;
                Msg = "Invalid First Floor Height (m)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorPerimeterExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = FirstFloorPerimeterExtension2;
                Msg = "Invalid First Floor Perimeter (m)";
            }

            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorAreaExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = SecondFloorAreaExtension2;
                Msg = "Invalid Second Floor Area (m²)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorHeightExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = SecondFloorHeightExtension2;
                Msg = "Invalid Second Floor Height (m)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorPerimeterExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = SecondFloorPerimeterExtension2;
                Msg = "Invalid Second Floor Perimeter (m)";
            }

            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorAreaExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = ThirdFloorAreaExtension2;
                Msg = "Invalid Third Floor Area (m²)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorHeightExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = ThirdFloorHeightExtension2;
                Msg = "Invalid Third Floor Height (m)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorPerimeterExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = ThirdFloorPerimeterExtension2;
                Msg = "Invalid Third Floor Perimeter (m)";
            }

            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorAreaExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = FourthFloorAreaExtension2;
                Msg = "Invalid Fourth Floor Area (m²)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorHeightExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = FourthFloorHeightExtension2;
                Msg = "Invalid Fourth Floor Height (m)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorPerimeterExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = FourthFloorPerimeterExtension2;
                Msg = "Invalid Fourth Floor Perimeter (m)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorAreaExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = FifthFloorAreaExtension2;
                Msg = "Invalid Fifth Floor Area (m²)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorHeightExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = FifthFloorHeightExtension2;
                Msg = "Invalid Fifth Floor Height (m)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorPerimeterExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = FifthFloorPerimeterExtension2;
                Msg = "Invalid Fifth Floor Perimeter (m)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorAreaExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = SixthFloorAreaExtension2;
                Msg = "Invalid Sixth Floor Area (m²)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorHeightExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = SixthFloorHeightExtension2;
                Msg = "Invalid Sixth Floor Height (m)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorPerimeterExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = SixthFloorPerimeterExtension2;
                Msg = "Invalid Sixth Floor Perimeter (m)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorAreaExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = SeventhFloorAreaExtension2;
                Msg = "Invalid Seventh Floor Area (m²)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorHeightExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = SeventhFloorHeightExtension2;
                Msg = "Invalid Seventh Floor Height (m)";
            }
            else if (AgeBandExtension2.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension2.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorPerimeterExtension2.Text))
            {
                MainPanelIndex = intDimensionsExtension2Index;
                con = SeventhFloorPerimeterExtension2;
                Msg = "Invalid Seventh Floor Perimeter (m)";
            }

            else if (AgeBandRoofExtension2.Text != "Not Applicable" && !SAP2005General.IsValidNumber(RoofFloorAreaExtension2.Text))
            {
                // The extension 2 rooms-in-roof area follows the same rule as extension 1, with
                // AgeBandRoofExtension2 as its only gate.
                MainPanelIndex = intDimensionsExtension2Index;
                con = RoofFloorAreaExtension2;
                Msg = "Invalid Rooms-in-Roof Floor Area (m²)";
            }


            // Extension 3
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorAreaExtension3.Text))
            {
                // Extension 3 dimensions use the same eight-level ladder. Failures open
                // intDimensionsExtension3Index and set no property sub-tab, so the failure block
                // leaves the property tab controls as they were.
                MainPanelIndex = intDimensionsExtension3Index;
                con = GroundFloorAreaExtension3;
                Msg = "Invalid Ground Floor Area (m²)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorHeightExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = GroundFloorHeightExtension3;
                Msg = "Invalid Ground Floor Height (m)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorPerimeterExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = GroundFloorPerimeterExtension3;
                Msg = "Invalid Ground Floor Perimeter (m)";
            }

            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorAreaExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = FirstFloorAreaExtension3;
                Msg = "Invalid First Floor Area (m²)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorHeightExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = FirstFloorHeightExtension3;
                Msg = "Invalid First Floor Height (m)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorPerimeterExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = FirstFloorPerimeterExtension3;
                Msg = "Invalid First Floor Perimeter (m)";
            }

            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorAreaExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = SecondFloorAreaExtension3;
                Msg = "Invalid Second Floor Area (m²)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorHeightExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = SecondFloorHeightExtension3;
                Msg = "Invalid Second Floor Height (m)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorPerimeterExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = SecondFloorPerimeterExtension3;
                Msg = "Invalid Second Floor Perimeter (m)";
            }

            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorAreaExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = ThirdFloorAreaExtension3;
                Msg = "Invalid Third Floor Area (m²)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorHeightExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = ThirdFloorHeightExtension3;
                Msg = "Invalid Third Floor Height (m)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorPerimeterExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = ThirdFloorPerimeterExtension3;
                Msg = "Invalid Third Floor Perimeter (m)";
            }

            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorAreaExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = FourthFloorAreaExtension3;
                Msg = "Invalid Fourth Floor Area (m²)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorHeightExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = FourthFloorHeightExtension3;
                Msg = "Invalid Fourth Floor Height (m)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorPerimeterExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = FourthFloorPerimeterExtension3;
                Msg = "Invalid Fourth Floor Perimeter (m)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorAreaExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = FifthFloorAreaExtension3;
                Msg = "Invalid Fifth Floor Area (m²)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorHeightExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = FifthFloorHeightExtension3;
                Msg = "Invalid Fifth Floor Height (m)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorPerimeterExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = FifthFloorPerimeterExtension3;
                Msg = "Invalid Fifth Floor Perimeter (m)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorAreaExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = SixthFloorAreaExtension3;
                Msg = "Invalid Sixth Floor Area (m²)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorHeightExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = SixthFloorHeightExtension3;
                Msg = "Invalid Sixth Floor Height (m)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorPerimeterExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = SixthFloorPerimeterExtension3;
                Msg = "Invalid Sixth Floor Perimeter (m)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorAreaExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = SeventhFloorAreaExtension3;
                Msg = "Invalid Seventh Floor Area (m²)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorHeightExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = SeventhFloorHeightExtension3;
                Msg = "Invalid Seventh Floor Height (m)";
            }
            else if (AgeBandExtension3.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension3.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorPerimeterExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = SeventhFloorPerimeterExtension3;
                Msg = "Invalid Seventh Floor Perimeter (m)";
            }

            else if (AgeBandRoofExtension3.Text != "Not Applicable" && !SAP2005General.IsValidNumber(RoofFloorAreaExtension3.Text))
            {
                MainPanelIndex = intDimensionsExtension3Index;
                con = RoofFloorAreaExtension3;
                Msg = "Invalid Rooms-in-Roof Floor Area (m²)";
            }

            // Extension 4
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorAreaExtension4.Text))
            {
                // Extension 4 dimensions are the last storey ladder, with the same rule: the age
                // band first, then the count threshold, then the field's number test.
                MainPanelIndex = intDimensionsExtension4Index;
                con = GroundFloorAreaExtension4;
                Msg = "Invalid Ground Floor Area (m²)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorHeightExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = GroundFloorHeightExtension4;
                Msg = "Invalid Ground Floor Height (m)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 1 && !SAP2005General.IsValidNumber(GroundFloorPerimeterExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = GroundFloorPerimeterExtension4;
                Msg = "Invalid Ground Floor Perimeter (m)";
            }

            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorAreaExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = FirstFloorAreaExtension4;
                Msg = "Invalid First Floor Area (m²)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorHeightExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = FirstFloorHeightExtension4;
                Msg = "Invalid First Floor Height (m)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 2 && !SAP2005General.IsValidNumber(FirstFloorPerimeterExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = FirstFloorPerimeterExtension4;
                Msg = "Invalid First Floor Perimeter (m)";
            }

            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorAreaExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = SecondFloorAreaExtension4;
                Msg = "Invalid Second Floor Area (m²)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorHeightExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = SecondFloorHeightExtension4;
                Msg = "Invalid Second Floor Height (m)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 3 && !SAP2005General.IsValidNumber(SecondFloorPerimeterExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = SecondFloorPerimeterExtension4;
                Msg = "Invalid Second Floor Perimeter (m)";
            }

            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorAreaExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = ThirdFloorAreaExtension4;
                Msg = "Invalid Third Floor Area (m²)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorHeightExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = ThirdFloorHeightExtension4;
                Msg = "Invalid Third Floor Height (m)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 4 && !SAP2005General.IsValidNumber(ThirdFloorPerimeterExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = ThirdFloorPerimeterExtension4;
                Msg = "Invalid Third Floor Perimeter (m)";
            }

            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorAreaExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = FourthFloorAreaExtension4;
                Msg = "Invalid Fourth Floor Area (m²)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorHeightExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = FourthFloorHeightExtension4;
                Msg = "Invalid Fourth Floor Height (m)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 5 && !SAP2005General.IsValidNumber(FourthFloorPerimeterExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = FourthFloorPerimeterExtension4;
                Msg = "Invalid Fourth Floor Perimeter (m)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorAreaExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = FifthFloorAreaExtension4;
                Msg = "Invalid Fifth Floor Area (m²)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorHeightExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = FifthFloorHeightExtension4;
                Msg = "Invalid Fifth Floor Height (m)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 6 && !SAP2005General.IsValidNumber(FifthFloorPerimeterExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = FifthFloorPerimeterExtension4;
                Msg = "Invalid Fifth Floor Perimeter (m)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorAreaExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = SixthFloorAreaExtension4;
                Msg = "Invalid Sixth Floor Area (m²)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorHeightExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = SixthFloorHeightExtension4;
                Msg = "Invalid Sixth Floor Height (m)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 7 && !SAP2005General.IsValidNumber(SixthFloorPerimeterExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = SixthFloorPerimeterExtension4;
                Msg = "Invalid Sixth Floor Perimeter (m)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorAreaExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = SeventhFloorAreaExtension4;
                Msg = "Invalid Seventh Floor Area (m²)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorHeightExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = SeventhFloorHeightExtension4;
                Msg = "Invalid Seventh Floor Height (m)";
            }
            else if (AgeBandExtension4.Text != "Not Applicable" && Convert.ToInt32(NoOfStoreysExtension4.Text) >= 8 && !SAP2005General.IsValidNumber(SeventhFloorPerimeterExtension4.Text))
            {
                MainPanelIndex = intDimensionsExtension4Index;
                con = SeventhFloorPerimeterExtension4;
                Msg = "Invalid Seventh Floor Perimeter (m)";
            }

            else if (AgeBandRoofExtension4.Text != "Not Applicable" && !SAP2005General.IsValidNumber(RoofFloorAreaExtension4.Text))
            {
                // This is the last dimension check; after it the chain moves on to heating. The
                // dimension section as a whole only checks that each needed value passes
                // IsValidNumber. It does not compare floors with each other or with the building
                // totals.
                MainPanelIndex = intDimensionsExtension4Index;
                con = RoofFloorAreaExtension4;
                Msg = "Invalid Rooms-in-Roof Floor Area (m²)";
            }

            else if (PrimaryHeatingType1.Text == "")
            {
                // Main heating system 1: source, fuel and efficiency source must be non-empty
                // before any of the conditional heating checks run. BoilerSelect has to be filled
                // first because the following branches pass it to
                // SAP2009.IsBoilerEfficiencySourceDatabase.
                MainPanelIndex = intMainHeating1Index;
                con = PrimaryHeatingType1;
                Msg = "Invalid Heating Source";
            }
            else if (PrimaryHeatingType2.Text == "")
            {
                MainPanelIndex = intMainHeating1Index;
                con = PrimaryHeatingType2;
                Msg = "Invalid Heating Fuel";
            }
            else if (BoilerSelect.Text == "")
            {
                MainPanelIndex = intMainHeating1Index;
                con = BoilerSelect;
                Msg = "Invalid Efficiency Source";
            }

            else if (SAP2009.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text) && BoilerManufacturer.Text == "")
            {
                // When the efficiency source counts as a database entry, the brand, model and
                // model qualifier are required, and the manual type and description are not
                // checked.
                MainPanelIndex = intMainHeating1Index;
                con = BoilerManufacturer;
                Msg = "Invalid Brand Name";
            }
            else if (SAP2009.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text) && BoilerModel.Text == "")
            {
                MainPanelIndex = intMainHeating1Index;
                con = BoilerModel;
                Msg = "Invalid Model Name";
            }
            else if (SAP2009.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text) && BoilerVersion.Text == "")
            {
                MainPanelIndex = intMainHeating1Index;
                con = BoilerVersion;
                Msg = "Invalid Model Qualifier";
            }
            else if (!SAP2009.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text) && PrimaryHeatingType3.Text == "")
            {
                // In the other case, the manual heating type and description are required instead
                // of the database fields. Exactly one of the two groups is checked for any value
                // of BoilerSelect.
                MainPanelIndex = intMainHeating1Index;
                con = PrimaryHeatingType3;
                Msg = "Invalid Main Heating Type";
            }
            else if (!SAP2009.IsBoilerEfficiencySourceDatabase(BoilerSelect.Text) && PrimaryHeatingType4.Text == "")
            {
                MainPanelIndex = intMainHeating1Index;
                con = PrimaryHeatingType4;
                Msg = "Invalid Main Heating Description";
            }
            else if (PrimaryHeatingControlType.Text == "")
            {
                // Control type, flue type and emitter type are required for system 1 whichever
                // efficiency source was chosen.
                MainPanelIndex = intMainHeating1Index;
                con = PrimaryHeatingControlType;
                Msg = "Invalid Main Heating Control Type";
            }
            else if (FlueType.Text == "")
            {
                MainPanelIndex = intMainHeating1Index;
                con = FlueType;
                Msg = "Invalid Flue Type";
            }
            else if (PrimaryHeatingEmitterType.Text == "")
            {
                MainPanelIndex = intMainHeating1Index;
                con = PrimaryHeatingEmitterType;
                Msg = "Invalid Emitter Type";
            }
            else if (MeterType.Text == "")
            {
                // The electricity meter type is only checked among the system 1 fields. The second
                // system has no meter check of its own.
                MainPanelIndex = intMainHeating1Index;
                con = MeterType;
                Msg = "Invalid Electricity Meter Type";
            }

            else if (PrimaryHeatingType1_2.Text == "")
            {
                // The second heating system's source is always required. The text None turns off
                // every other system 2 check, so a dwelling with one system must still choose None
                // here.
                MainPanelIndex = intMainHeating2Index;
                con = PrimaryHeatingType1_2;
                Msg = "Invalid Heating Source";
            }
            else if (PrimaryHeatingType1_2.Text != "None" && PrimaryHeatingType2_2.Text == "")
            {
                // For a second system that is not None, the fuel and efficiency source come next.
                // BoilerSelect_2 must be non-empty before it decides which of the two field groups
                // is required.
                MainPanelIndex = intMainHeating2Index;
                con = PrimaryHeatingType2_2;
                Msg = "Invalid Main Heating Fuel";
            }
            else if (PrimaryHeatingType1_2.Text != "None" && BoilerSelect_2.Text == "")
            {
                MainPanelIndex = intMainHeating2Index;
                con = BoilerSelect_2;
                Msg = "Invalid Boiler Source";
            }
            else if (PrimaryHeatingType1_2.Text != "None" && SAP2009.IsBoilerEfficiencySourceDatabase(BoilerSelect_2.Text) && BoilerManufacturer_2.Text == "")
            {
                // The same database or manual split as system 1, but every condition also begins
                // with the None test, so no system 2 field is read when there is no second system.
                MainPanelIndex = intMainHeating2Index;
                con = BoilerManufacturer_2;
                Msg = "Invalid Brand Name";
            }
            else if (PrimaryHeatingType1_2.Text != "None" && SAP2009.IsBoilerEfficiencySourceDatabase(BoilerSelect_2.Text) && BoilerModel_2.Text == "")
            {
                MainPanelIndex = intMainHeating2Index;
                con = BoilerModel_2;
                Msg = "Invalid Model Name";
            }
            else if (PrimaryHeatingType1_2.Text != "None" && SAP2009.IsBoilerEfficiencySourceDatabase(BoilerSelect_2.Text) && BoilerVersion_2.Text == "")
            {
                MainPanelIndex = intMainHeating2Index;
                con = BoilerVersion_2;
                Msg = "Invalid Model Qualifier";
            }
            else if (PrimaryHeatingType1_2.Text != "None" && !SAP2009.IsBoilerEfficiencySourceDatabase(BoilerSelect_2.Text) && PrimaryHeatingType3_2.Text == "")
            {
                // The manual type and description for system 2 are required only when the source
                // is not a database entry.
                MainPanelIndex = intMainHeating2Index;
                con = PrimaryHeatingType3_2;
                Msg = "Invalid Main Heating Type";
            }
            else if (PrimaryHeatingType1_2.Text != "None" && !SAP2009.IsBoilerEfficiencySourceDatabase(BoilerSelect_2.Text) && PrimaryHeatingType4_2.Text == "")
            {
                MainPanelIndex = intMainHeating2Index;
                con = PrimaryHeatingType4_2;
                Msg = "Invalid Main Heating Description";
            }
            else if (PrimaryHeatingType1_2.Text != "None" && !BoilerDHWOnly_2.Checked && !SAP2005General.IsValidNumber(BoilerFraction_2.Text, "0.01", "0.99"))
            {
                // The share of heated floor area served by system 2 must pass IsValidNumber with
                // bounds 0.01 and 0.99, matching the message's greater than 0 and less than 1. The
                // check is skipped when BoilerDHWOnly_2 is ticked, so a second system that only
                // heats water needs no fraction.
                MainPanelIndex = intMainHeating2Index;
                con = BoilerFraction_2;
                Msg = "Fraction of Heated Floor Area Served by 2nd System MUST be greater than 0 and less than 1";
            }
            else if (PrimaryHeatingType1_2.Text != "None" && PrimaryHeatingControlType_2.Text == "")
            {
                // Control, flue and emitter types complete the second system. They are required
                // for any source other than None.
                MainPanelIndex = intMainHeating2Index;
                con = PrimaryHeatingControlType_2;
                Msg = "Invalid Main Heating Control Type";
            }
            else if (PrimaryHeatingType1_2.Text != "None" && FlueType_2.Text == "")
            {
                MainPanelIndex = intMainHeating2Index;
                con = FlueType_2;
                Msg = "Invalid Flue Type";
            }
            else if (PrimaryHeatingType1_2.Text != "None" && PrimaryHeatingEmitterType_2.Text == "")
            {
                MainPanelIndex = intMainHeating2Index;
                con = PrimaryHeatingEmitterType_2;
                Msg = "Invalid Emitter Type";
            }

            #region CHP Costs Validation
            else if (PrimaryHeatingType1.Text == "Community scheme - CHP" && CHPfuel.Text == "")
            {
                // The CHP fields are only checked when heating system 1's source is exactly
                // Community scheme - CHP. Fuel must be non-empty, and the heat efficiency,
                // electrical efficiency and fraction must each pass IsValidNumber. These values
                // are never compared with each other.
                MainPanelIndex = intCommunityHeatingIndex;
                con = CHPfuel;
                Msg = "Invalid CHP Fuel";
            }
            else if (PrimaryHeatingType1.Text == "Community scheme - CHP" && !SAP2005General.IsValidNumber(CHPHeatEfficiency.Text))
            {
                MainPanelIndex = intCommunityHeatingIndex;
                con = CHPHeatEfficiency;
                Msg = "Invalid Heat Efficiency";
            }
            else if (PrimaryHeatingType1.Text == "Community scheme - CHP" && !SAP2005General.IsValidNumber(CHPElectricalEfficiency.Text))
            {
                MainPanelIndex = intCommunityHeatingIndex;
                con = CHPElectricalEfficiency;
                Msg = "Invalid Electrical Efficiency";
            }
            else if (PrimaryHeatingType1.Text == "Community scheme - CHP" && !SAP2005General.IsValidNumber(CHPFraction.Text))
            {
                MainPanelIndex = intCommunityHeatingIndex;
                con = CHPFraction;
                Msg = "Invalid Fraction of Heat";
            }
            else if (SAP2009.IsMH_Community(PrimaryHeatingType1.Text) && MainsDistributionType.Text == "")
            {
                // Any source that SAP2009.IsMH_Community accepts needs a heat distribution system.
                // This check comes after the CHP fields, so a CHP scheme with several gaps reports
                // its CHP data first.
                MainPanelIndex = intCommunityHeatingIndex;
                con = MainsDistributionType;
                Msg = "Invalid Heat Distribution System";
            }
            #endregion

            else if (SecondaryHeatingType1.Text == "")
            {
                // Secondary heating: the fuel is always required, and the text None relieves the
                // type field, just as None relieves the second main system.
                MainPanelIndex = intSecondaryHeatingIndex;
                con = SecondaryHeatingType1;
                Msg = "Invalid Secondary Heating Fuel";
            }
            else if (SecondaryHeatingType1.Text != "None" && SecondaryHeatingType2.Text == "")
            {
                MainPanelIndex = intSecondaryHeatingIndex;
                con = SecondaryHeatingType2;
                Msg = "Invalid Secondary Heating Type";
            }

            else if (WaterHeatingType.Text == "")
            {
                // Water heating: type, fuel, cylinder volume, cylinder insulation type and
                // insulation thickness are all plain non-empty tests, required whatever the type.
                // The cylinder fields therefore need some entry even when the type has no
                // cylinder.
                MainPanelIndex = intWaterHeatingIndex;
                con = WaterHeatingType;
                Msg = "Invalid Water Heating Type";
            }
            else if (WaterHeatingFuel.Text == "")
            {
                MainPanelIndex = intWaterHeatingIndex;
                con = WaterHeatingFuel;
                Msg = "Invalid Water Heating Fuel Type";
            }
            else if (CylinderSize.Text == "")
            {
                MainPanelIndex = intWaterHeatingIndex;
                con = CylinderSize;
                Msg = "Invalid Hot Water Cylinder Volume";
            }
            else if (CylinderInsulationType.Text == "")
            {
                MainPanelIndex = intWaterHeatingIndex;
                con = CylinderInsulationType;
                Msg = "Invalid Hot Water Cylinder Insulation Type";
            }
            else if (CylinderInsulationThickness.Text == "")
            {
                MainPanelIndex = intWaterHeatingIndex;
                con = CylinderInsulationThickness;
                Msg = "Invalid Hot Water Cylinder Insulation Thickness";
            }
            else if (booCommunityOnly && DHWOnlySource.Text == "")
            {
                // These checks apply only when booCommunityOnly was set from the water heating
                // type at the start. Source and fuel must be non-empty, and the heat efficiency
                // must pass IsValidNumber.
                MainPanelIndex = intWaterHeatingIndex;
                con = DHWOnlySource;
                Msg = "Invalid Community Heat Source";
            }
            else if (booCommunityOnly && DHWOnlyFuel.Text == "")
            {
                MainPanelIndex = intWaterHeatingIndex;
                con = DHWOnlyFuel;
                Msg = "Invalid Community Heating Fuel";
            }
            else if (booCommunityOnly && !SAP2005General.IsValidNumber(DHWOnlyHeatEfficiency.Text))
            {
                MainPanelIndex = intWaterHeatingIndex;
                con = DHWOnlyHeatEfficiency;
                Msg = "Invalid Efficiency (%)";
            }
            else if (booCommunityOnly && DHWOnlySource.Text == "CHP" && !SAP2005General.IsValidNumber(DHWOnlyElectricalEfficiency.Text))
            {
                // The CHP electrical efficiency is required only when the community hot-water
                // source is exactly CHP. Any other source skips it and goes on to the fraction of
                // heat.
                MainPanelIndex = intWaterHeatingIndex;
                con = DHWOnlyElectricalEfficiency;
                Msg = "Invalid CHP Electrical Efficiency (%)";
            }
            else if (booCommunityOnly && !SAP2005General.IsValidNumber(DHWOnlyFraction.Text))
            {
                // The fraction of heat uses the one-argument IsValidNumber, so unlike
                // BoilerFraction_2 no bounds are passed here.
                MainPanelIndex = intWaterHeatingIndex;
                con = DHWOnlyFraction;
                Msg = "Invalid Fraction of Heat";
            }
            else if (booCommunityOnly && DHWOnlyCharging.Text == "")
            {
                // The charging method and distribution system close the community hot-water group.
                // Both are plain non-empty tests under booCommunityOnly.
                MainPanelIndex = intWaterHeatingIndex;
                con = DHWOnlyCharging;
                Msg = "Invalid Charging Method";
            }
            else if (booCommunityOnly && DHWOnlyMainsDistributionType.Text == "")
            {
                MainPanelIndex = intWaterHeatingIndex;
                con = DHWOnlyMainsDistributionType;
                Msg = "Invalid Heat Distribution System";
            }

            else if (!SAP2005General.IsValidNumber(NoOfLights.Text))
            {
                // Lighting: the total number of fixed outlets must pass IsValidNumber before the
                // low-energy count is checked against it.
                MainPanelIndex = intLightingIndex;
                con = NoOfLights;
                Msg = "Invalid Total Fixed Lighting Outlets";
            }
            else if (!SAP2005General.IsValidNumber(NoOfLEL.Text, "0", NoOfLights.Text))
            {
                // The low-energy count uses the same bounds form as the percentage checks, with
                // "0" and the total outlet text as the bounds. The total has just passed its own
                // check, so for example a total of 10 bounds the low-energy outlets by 10.
                MainPanelIndex = intLightingIndex;
                con = NoOfLEL;
                Msg = "Invalid Low Energy Fixed Lighting Outlets";
            }

            #region PV Costs Validation
            else if (PVPresent.Checked && PVKnown.Checked && !SAP2005General.IsValidNumber(PVPower.Text))
            {
                // When PV is present and its details are known, the power must pass IsValidNumber
                // and the angle, orientation and shading must be non-empty. The roof percentage
                // below is not checked in that case.
                MainPanelIndex = intLightingIndex;
                con = PVPower;
                Msg = "Invalid PV Power (kWp)";
            }
            else if (PVPresent.Checked && PVKnown.Checked && PVAngle.Text == "")
            {
                MainPanelIndex = intLightingIndex;
                con = PVAngle;
                Msg = "Invalid PV Angle";
            }
            else if (PVPresent.Checked && PVKnown.Checked && PVOrientation.Text == "")
            {
                MainPanelIndex = intLightingIndex;
                con = PVOrientation;
                Msg = "Invalid PV Orientation";
            }
            else if (PVPresent.Checked && PVKnown.Checked && PVShading.Text == "")
            {
                MainPanelIndex = intLightingIndex;
                con = PVShading;
                Msg = "Invalid PV Shading";
            }
            else if (PVPresent.Checked && !PVKnown.Checked && !SAP2005General.IsValidNumber(PVPercentage.Text, "1", "100"))
            {
                // When PV is present but its details are not known, the share of roof area is
                // required instead. Its bounds of 1 and 100 mean, going by the message, that zero
                // is not accepted. If PVPresent is clear, no PV field is read at all.
                MainPanelIndex = intLightingIndex;
                con = PVPercentage;
                Msg = "Invalid Percentage of Roof Area with PVs MUST be between 1 and 100";
            }
            #endregion

            else if (ConservatoryType.Text == "")
            {
                // A conservatory type is always required. Its value also set booConservatoryExists
                // at the top, and only Not Separated makes the three size checks below apply.
                MainPanelIndex = intConservatoryIndex;
                con = ConservatoryType;
                Msg = "Invalid Conservatory Type";
            }

            #region Conservatory Costs Validation
            else if (booConservatoryExists && !SAP2005General.IsValidNumber(ConservatoryArea.Text))
            {
                // For a conservatory that is not separated, the area and perimeter must each pass
                // IsValidNumber.
                MainPanelIndex = intConservatoryIndex;
                con = ConservatoryArea;
                Msg = "Invalid Conservatory Area (m²)";
            }
            else if (booConservatoryExists && !SAP2005General.IsValidNumber(ConservatoryPerimeter.Text))
            {
                MainPanelIndex = intConservatoryIndex;
                con = ConservatoryPerimeter;
                Msg = "Invalid Conservatory Perimeter (m)";
            }
            else if (booConservatoryExists && ConservatoryHeight.Text == "")
            {
                // The conservatory height is tested only for non-empty text, not as a number,
                // unlike the area and perimeter just above.
                MainPanelIndex = intConservatoryIndex;
                con = ConservatoryHeight;
                Msg = "Invalid Conservatory Height";
            }
            #endregion

            #region Flats Validation
            else if (SAP2009.IsFlat(DwellingType1.Text) && BlockCorridorType.Text == "")
            {
                // Flat checks run only when SAP2009.IsFlat accepts the dwelling type. A corridor
                // type is then always required.
                MainPanelIndex = intFlatsIndex;
                con = BlockCorridorType;
                Msg = "Invalid Corridor Type";
            }
            else if (SAP2009.IsFlat(DwellingType1.Text) && BlockCorridorType.Text == "Unheated Corridor" && !SAP2005General.IsValidNumber(BlockWallLength.Text))
            {
                // The wall length shared with the corridor is needed only for the exact corridor
                // type Unheated Corridor. Other corridor types skip it.
                MainPanelIndex = intFlatsIndex;
                con = BlockWallLength;
                Msg = "Invalid Length of Wall Between Flat and Corridor (m)";
            }
            else if (SAP2009.IsFlat(DwellingType1.Text) && !SAP2005General.IsValidNumber(BlockFloorLevel.Text, true))
            {
                // The storey level and the number of storeys in the block both use the
                // IsValidNumber overload with a true flag. Neither value is compared with the
                // other, so this method does not require the level to lie within the block.
                MainPanelIndex = intFlatsIndex;
                con = BlockFloorLevel;
                Msg = "Invalid Storey Level";
            }
            else if (SAP2009.IsFlat(DwellingType1.Text) && !SAP2005General.IsValidNumber(BlockNoOfStoreys.Text, true))
            {
                MainPanelIndex = intFlatsIndex;
                con = BlockNoOfStoreys;
                Msg = "Invalid No of Storeys in Block";
            }
            #endregion

            else
            {
                // Reached only when every earlier condition was false. This is the single place
                // where the method declares the form valid.
                booValidData = true;
            }

            // Runs only after a branch has failed. At that point MainPanelIndex, con and Msg have
            // all been set by that branch, and at most one property sub-tab index is non-negative.
            if (!booValidData)
            {
                // Clearing the selection first means the failing page is the only highlighted
                // entry, even if the list view allows several selected items.
                lvMain.SelectedItems.Clear();
                // The same index selects the list view item and the main tab page, so the order of
                // lvMain's items must match the order of tcMain's pages for the highlighted entry
                // and the opened page to agree.
                lvMain.Items[MainPanelIndex].Selected = true;
                // The failing page must be shown before focus is set, because the field lives on
                // that page.
                tcMain.SelectedIndex = MainPanelIndex;
                // A failure on a property-details page also needs the right sub-tab, walls or roof
                // for example. The first non-negative index wins. Since only one can be set, the
                // order of these tests does not matter. Failures on other pages leave all five at
                // -1, and no sub-tab is changed.
                if (PropertyTypeMainIndex >= 0)
                {
                    tcPropertyDetailsMain.SelectedIndex = PropertyTypeMainIndex;
                }
                else if (PropertyTypeExtension1Index >= 0)
                {
                    tcPropertyDetailsExt1.SelectedIndex = PropertyTypeExtension1Index;
                }
                else if (PropertyTypeExtension2Index >= 0)
                {
                    tcPropertyDetailsExt2.SelectedIndex = PropertyTypeExtension2Index;
                }
                else if (PropertyTypeExtension3Index >= 0)
                {
                    tcPropertyDetailsExt3.SelectedIndex = PropertyTypeExtension3Index;
                }
                else if (PropertyTypeExtension4Index >= 0)
                {
                    tcPropertyDetailsExt4.SelectedIndex = PropertyTypeExtension4Index;
                }
                // Control.Focus only succeeds on a visible, enabled control, so the page and
                // sub-tab switches above must come first. If the field cannot take focus, focus
                // stays where it was and the message is still shown.
                con.Focus();
                // The message is shown after the field has been brought into view and focused, so
                // the page behind it already shows the field being reported.
                SAP2005General.InfoMessage(Msg);
            }

            // Callers receive true only when the final else ran. A false result means the form has
            // already shown the problem to the user, so the caller does not need to report it
            // again.
            return booValidData;

        }
    }
}
