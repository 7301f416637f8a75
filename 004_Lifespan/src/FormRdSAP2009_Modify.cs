/*
 * Holds the constants, working state and control fields of a tabbed Windows Forms form. Its pages
 * collect dwelling survey inputs (walls, floors, roofs, windows, dimensions, heating, water,
 * lighting, flats, notes) and show rating results and a grid of 22 lettered improvement rows. Only
 * fields and constants appear: index numbers for the 23 top-level tab pages and the five sub-pages
 * of each property-details page, flags and settings with starting values, calculation objects
 * grouped as normal and improved with an RHI copy of each, and control references. Field
 * initializers run before any constructor body, so values such as fModeNormal = true and
 * intLastIndex = -1 are already set when construction starts, while reference fields with no
 * initializer, including every control, are null until assigned. The using static directives let
 * members and nested types of Utilities, SAP2009Calculations and SAP2009 be named without their
 * class prefix.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Data.Common;
using System.Data.SqlClient;
using System.Windows.Forms;

using Lifespan.Core;
using static Lifespan.Core.Utilities;




using static RdSAP2009.SAP2009Calculations;
using static RdSAP2009.SAP2009;


namespace Lifespan {
	public partial class FormRdSAP2009_Modify : System.Windows.Forms.Form
	{
		
		#region "Constants"

		/// <summary>
		/// The folder name has no drive or separator, so it is a relative path segment, and where
		/// it ends up depends on whatever base directory it is combined with.
		/// </summary>
		private const string strOutputDir = "RdSAP2009Outputs";
		private const string strDefaultItem = "";

		/// <summary>
		/// Twenty-three constants run from 0 to 22 with no gaps or repeats, and each name pairs
		/// with one of the 23 top-level TabPage fields declared further down, from tpSurveyDetails
		/// to tpImprovementMeasures, giving one number per page.
		/// </summary>
		private const int intSurveyDetailsIndex = 0;
		private const int intGeneralDetailsIndex = 1;
		/// <summary>
		/// The main property-details page and its four extensions take the contiguous block 2 to 6,
		/// so extension n sits at 2 + n; for example extension 3 gives 2 + 3 = 5, which is
		/// intPropertyDetailsExtension3Index.
		/// </summary>
		private const int intPropertyDetailsMainIndex = 2;
		private const int intPropertyDetailsExtension1Index = 3;
		private const int intPropertyDetailsExtension2Index = 4;
		private const int intPropertyDetailsExtension3Index = 5;
		private const int intPropertyDetailsExtension4Index = 6;
		private const int intWindowsIndex = 7;
		/// <summary>
		/// The dimensions pages repeat that layout in the block 8 to 12, so extension n sits at 8 +
		/// n, and each dimensions value is its property-details counterpart plus 6: extension 1 is
		/// 3 on the property side and 3 + 6 = 9 here.
		/// </summary>
		private const int intDimensionsMainIndex = 8;
		private const int intDimensionsExtension1Index = 9;
		private const int intDimensionsExtension2Index = 10;
		private const int intDimensionsExtension3Index = 11;
		private const int intDimensionsExtension4Index = 12;
		/// <summary>
		/// The two main-heating pages sit next to each other at 13 and 14, and community, secondary
		/// and water heating follow at 15 to 17, so all five heating-related pages form one block
		/// from 13 to 17.
		/// </summary>
		private const int intMainHeating1Index = 13;
		private const int intMainHeating2Index = 14;
		private const int intCommunityHeatingIndex = 15;
		private const int intSecondaryHeatingIndex = 16;
		private const int intWaterHeatingIndex = 17;
		/// <summary>
		/// Lighting, conservatory, flats and notes take 18 to 21, between the heating block and the
		/// improvements page.
		/// </summary>
		private const int intLightingIndex = 18;
		private const int intConservatoryIndex = 19;
		private const int intFlatsIndex = 20;
		private const int intNotesIndex = 21;
		/// <summary>
		/// Improvements has the largest value, 22, so the count of top-level index constants is 22
		/// + 1 = 23.
		/// </summary>
		private const int intImprovementsIndex = 22;

		/// <summary>
		/// These five sub-page constants restart at 0, so their values overlap the top-level ones
		/// (0 is also intSurveyDetailsIndex). They count the five sub-pages A to E held by each
		/// property-details TabControl, not the outer pages.
		/// </summary>
		private const int intPropertyDetails_GeneralIndex = 0;
		private const int intPropertyDetails_WallsIndex = 1;
		private const int intPropertyDetails_FloorsIndex = 2;
		private const int intPropertyDetails_RoofIndex = 3;
		private const int intPropertyDetails_RoomsInRoofIndex = 4;

		#endregion

		#region Fields

		// New RHI Object
		//
		private RdSAP2009.SAP2009.HeatingValues objHeatingValues;
		/// <summary>
		/// Both heating objects are typed by nested classes of SAP2009 and written with the full
		/// RdSAP2009.SAP2009 path; neither has an initializer, so each stays null until assigned.
		/// </summary>
		private RdSAP2009.SAP2009.HeatingControls objHeatingControls;

		/// <summary>
		/// Starts false, which is already the default for a bool, so the initializer only makes the
		/// starting state explicit.
		/// </summary>
		private bool fImprovementsFound = false;

		/// <summary>
		/// Starts false like fImprovementsFound; the two flags are separate fields, so any of the
		/// four true/false combinations can occur.
		/// </summary>
		private bool fEnergyRatingsCalculated = false;

		/// <summary>
		/// Starts at -1, outside both the 0 to 22 range of the page constants and the 0 to 4 range
		/// of the sub-page constants, so until it is assigned it equals none of them.
		/// </summary>
		private int intLastIndex = -1;

		/// <summary>
		/// Starts false and stands alone; its value tells nothing about fImprovementsFound or
		/// fEnergyRatingsCalculated.
		/// </summary>
		private bool fInvoke_SelectImprovement = false;

		/// <summary>
		/// The only flag in this group that starts true, and because field initializers run first
		/// it is already true when any constructor code starts.
		/// </summary>
		private bool fModeNormal = true;

		/// <summary>
		/// A non-generic ArrayList stores items as object, so each item read back needs a cast, and
		/// a wrong cast fails only at run time. It starts null, so it must be assigned before
		/// anything is added or it is enumerated.
		/// </summary>
		private System.Collections.ArrayList aPropertyList = null;
		/// <summary>
		/// Typed by a member of RdSAP2005BusObj rather than an RdSAP2009 type, and starts at that
		/// type's Default member.
		/// </summary>
		private Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode intBatchApplyMode = Lifespan.Business_Objects.RdSAP2005BusObj.BatchApplyMode.Default;
		/// <summary>
		/// Starts as string.Empty rather than null, so string members such as Length or Equals can
		/// be called on it without a null check.
		/// </summary>
		private string strBatchApplyMode = string.Empty;
		/// <summary>
		/// Starts at paApplyHighlightedOnly; the full Lifespan.Core.Utilities path is spelled out
		/// even though Utilities is also imported with using static, and both name the same type.
		/// </summary>
		private Lifespan.Core.Utilities.paApply intApply = Lifespan.Core.Utilities.paApply.paApplyHighlightedOnly;
		private int intPropertyCode = 99;

		/// <summary>
		/// Starts false, like the other flag initializers above.
		/// </summary>
		private bool fNewSurvey = false;

		/// <summary>
		/// Declared without an access modifier, so C# makes it private; it has no initializer and
		/// is null until assigned.
		/// </summary>
		UpdateHandler bx;



		/// <summary>
		/// Private despite its capitalised name, and null until assigned since it has no
		/// initializer.
		/// </summary>
		private SAP2009Project Project;

		//
		// Normal Conditions:
		//
		private SAP2009Data		feNormal;
		/// <summary>
		/// The normal condition uses a trio of types, SAP2009Data, RdSAP2009Data and SAP2009Calc,
		/// and none of the three fields has an initializer, so all start null.
		/// </summary>
		private RdSAP2009Data	reNormal;
		/// <summary>
		/// SAP2009Calc is written with its full path although SAP2009Calculations is imported with
		/// using static; both spellings name the same nested type.
		/// </summary>
		private RdSAP2009.SAP2009Calculations.SAP2009Calc calcNormal;

		/// <summary>
		/// The RHI trio repeats the normal trio field for field, so the normal condition keeps two
		/// independent sets of data, RdSAP data and calculation object that can differ from each
		/// other.
		/// </summary>
		private SAP2009Data feNormalRHI;
		private RdSAP2009Data reNormalRHI;
		private RdSAP2009.SAP2009Calculations.SAP2009Calc calcNormalRHI;
		
		//
		// Improved Conditions:
		//
		private SAP2009Data		feImproved;
		/// <summary>
		/// The improved condition declares the same trio again. With its RHI copy that makes 2
		/// conditions × 2 variants × 3 types = 12 calculation-related fields, none initialised.
		/// </summary>
		private RdSAP2009Data	reImproved;
		private RdSAP2009.SAP2009Calculations.SAP2009Calc calcImproved;

		/// <summary>
		/// Improved RHI trio: the same three types as the improved trio, held in separate fields so
		/// the two sets can hold different objects.
		/// </summary>
		private SAP2009Data		feImprovedRHI;
		private RdSAP2009Data	reImprovedRHI;
		private RdSAP2009.SAP2009Calculations.SAP2009Calc calcImprovedRHI;

		// Compliance
		//
		private SAP2009Improvements im;

		private SAP2009EnergyBanding eb;

		/// <summary>
		/// A single energy-use reference, not split into normal, improved or RHI variants like the
		/// data and calculation fields above; null until assigned.
		/// </summary>
		private SAP2009EnergyUse EnergyUse;

		/// <summary>
		/// Unlike the calculation trios, the heat-demand reference exists only in an RHI form, with
		/// no non-RHI counterpart among these fields.
		/// </summary>
		private SAP2009HeatDemand HeatDemandRHI;

		private SAP2009Improvements imOld;

		/// <summary>
		/// Eight exclusion flags, all starting false. Because they are separate booleans rather
		/// than one value, any number of them can be true at once, including fExcludeNone together
		/// with others, since nothing in these declarations ties them together.
		/// </summary>
		private bool fExcludeNone = false;
		private bool fExcludeMain = false;
		private bool fExcludeMain2 = false;
		private bool fExcludeImmersion = false;
		private bool fExcludeInstantaneous = false;
		private bool fExcludeBoilerCirculator = false;
		private bool fExcludeRangeCooker = false;
		private bool fExcludeCommunityDHW = false;

#endregion


		#region "Windows Form Designer generated code"

		/// <summary>
		/// IContainer can hold components so that they are disposed together as a group; this field
		/// has no initializer and is null until assigned.
		/// </summary>
		private System.ComponentModel.IContainer components;
		/// <summary>
		/// Most controls are declared internal, so other types in the same assembly can reach them,
		/// while the layout panels, the dotted lines and the improvement-grid controls further down
		/// are private to this class.
		/// </summary>
		internal System.Windows.Forms.TabControl tcMain;
		/// <summary>
		/// Survey details inputs mix control types: dates come from a DateTimePicker and a TextBox,
		/// flags from CheckBoxes and choices from ComboBoxes.
		/// </summary>
		internal System.Windows.Forms.TabPage tpSurveyDetails;
		/// <summary>
		/// SuccessDate is a TextBox, so its value is free text rather than the DateTime that
		/// SurveyDate's Value gives, and any date read from it has to be parsed.
		/// </summary>
		internal System.Windows.Forms.TextBox SuccessDate;
		internal System.Windows.Forms.Label lblSuccessDate;
		/// <summary>
		/// CloneType is a ComboBox, so its setting is picked from a list rather than typed.
		/// </summary>
		internal System.Windows.Forms.ComboBox CloneType;
		internal System.Windows.Forms.CheckBox WelshEPC;
		internal System.Windows.Forms.DateTimePicker SurveyDate;
		/// <summary>
		/// Addenda is a ListView with one declared column, Col1.
		/// </summary>
		internal System.Windows.Forms.ListView Addenda;
		internal System.Windows.Forms.ColumnHeader Col1;
		internal System.Windows.Forms.Label lblRPD;
		internal System.Windows.Forms.ComboBox RPD;
		/// <summary>
		/// TransactionType and RPD are both ComboBoxes, each with a label carrying the lbl prefix,
		/// the naming pattern followed by most inputs on every page.
		/// </summary>
		internal System.Windows.Forms.ComboBox TransactionType;
		internal System.Windows.Forms.Label lblScotlandER;
		internal System.Windows.Forms.Label lblScotlandCR;
		internal System.Windows.Forms.Label lblWelshEPC;
		internal System.Windows.Forms.CheckBox ScotlandER;
		internal System.Windows.Forms.CheckBox ScotlandCR;
		internal System.Windows.Forms.Label lblTransactionType;
		internal System.Windows.Forms.Label lblSurveyDate;
		internal System.Windows.Forms.TextBox Postcode;
		internal System.Windows.Forms.TextBox Address1;
		internal System.Windows.Forms.Label lblPostcode;
		internal System.Windows.Forms.Label lblAddress1;
		internal System.Windows.Forms.Label lblSurveyDetails;
		internal System.Windows.Forms.TabPage tpGeneralDetails;
		/// <summary>
		/// Room counts are TextBoxes, so their Text is a string; any count read from them has to be
		/// converted, and non-numeric text will not convert.
		/// </summary>
		internal System.Windows.Forms.TextBox NoOfHeatedRooms;
		internal System.Windows.Forms.TextBox NoOfRooms;
		internal System.Windows.Forms.TextBox Region2;
		internal System.Windows.Forms.Label lblRegion2;
		internal System.Windows.Forms.TextBox RegionTextBox;
		internal System.Windows.Forms.Label lblRegion;
		/// <summary>
		/// The general details page has three dwelling type ComboBoxes numbered 1 to 3 plus terrain
		/// and ventilation ComboBoxes, each with its own label.
		/// </summary>
		internal System.Windows.Forms.ComboBox DwellingType3;
		internal System.Windows.Forms.Label lblDwellingType3;
		internal System.Windows.Forms.ComboBox TerrainType;
		internal System.Windows.Forms.Label lblTerrainType;
		internal System.Windows.Forms.Button CopyNoOfRooms;
		internal System.Windows.Forms.Label lblNoOfHeatedRooms;
		internal System.Windows.Forms.Label lblNoOfRooms;
		internal System.Windows.Forms.ComboBox VentilationType;
		internal System.Windows.Forms.Label lblVentilationType;
		internal System.Windows.Forms.Label lblGeneralDetails;
		internal System.Windows.Forms.ComboBox DwellingType2;
		internal System.Windows.Forms.Label lblDwellingType2;
		internal System.Windows.Forms.ComboBox DwellingType1;
		internal System.Windows.Forms.Label lblDwellingType1;
		/// <summary>
		/// The main property-details page nests its own TabControl, tcPropertyDetailsMain, with
		/// five sub-pages A to E covering age and storeys, walls, floors, roof, and rooms in roof.
		/// </summary>
		internal System.Windows.Forms.TabPage tpPropertyDetailsMain;
		internal System.Windows.Forms.Label lblPropertyDetailsMain;
		internal System.Windows.Forms.TabControl tcPropertyDetailsMain;
		internal System.Windows.Forms.TabPage tpPropertyDetailsMainA;
		internal System.Windows.Forms.Label Label40;
		internal System.Windows.Forms.ComboBox NoOfStoreys;
		internal System.Windows.Forms.Label lblNoOfStoreys;
		/// <summary>
		/// AgeBandMain and NoOfStoreys are ComboBoxes, so age band and storey count are both chosen
		/// from lists.
		/// </summary>
		internal System.Windows.Forms.ComboBox AgeBandMain;
		internal System.Windows.Forms.Label lblAgeBandMain;
		internal System.Windows.Forms.TabPage tpPropertyDetailsMainB;
		/// <summary>
		/// Sub-page B is the only wall sub-page that also declares an alternative wall set
		/// (location, construction, area, insulation and evidence with the Alt suffix); none of the
		/// four extensions has one.
		/// </summary>
		internal System.Windows.Forms.ComboBox WallInsulationEvidenceMain;
		internal System.Windows.Forms.Label lblWallInsulationEvidenceMain;
		internal System.Windows.Forms.Label lblWallLocationAlt;
		internal System.Windows.Forms.Label lblWallInsulationEvidenceAlt;
		internal System.Windows.Forms.ComboBox WallInsulationEvidenceAlt;
		internal System.Windows.Forms.Label lblWallConstructionAlt;
		internal System.Windows.Forms.ComboBox WallConstructionAlt;
		internal System.Windows.Forms.Label lblWallAreaAlt;
		/// <summary>
		/// WallAreaAlt is a TextBox while the other Alt wall inputs are ComboBoxes, so the area is
		/// typed in and the rest are chosen from lists.
		/// </summary>
		internal System.Windows.Forms.TextBox WallAreaAlt;
		internal System.Windows.Forms.Label lblWallInsulationAlt;
		internal System.Windows.Forms.ComboBox WallInsulationAlt;
		internal System.Windows.Forms.ComboBox WallLocationAlt;
		internal System.Windows.Forms.ComboBox WallInsulationMain;
		internal System.Windows.Forms.Label lblWallInsulationMain;
		internal System.Windows.Forms.ComboBox WallConstructionMain;
		internal System.Windows.Forms.Label lblWallConstructionMain;
		internal System.Windows.Forms.Label Label36;
		internal System.Windows.Forms.Label Label39;
		internal System.Windows.Forms.TabPage tpPropertyDetailsMainC;
		internal System.Windows.Forms.Label Label26;
		/// <summary>
		/// FirstFloorType appears only on the main floor sub-page; the extension floor sub-pages
		/// declare ground-floor controls only.
		/// </summary>
		internal System.Windows.Forms.ComboBox FirstFloorType;
		internal System.Windows.Forms.Label lblFirstFloorType;
		internal System.Windows.Forms.Label Label17;
		internal System.Windows.Forms.ComboBox GroundFloorInsulationEvidence;
		internal System.Windows.Forms.Label lblGroundFloorInsulationEvidence;
		internal System.Windows.Forms.ComboBox GroundFloorInsulation;
		internal System.Windows.Forms.Label lblGroundFloorInsulation;
		internal System.Windows.Forms.ComboBox GroundFloorConstruction;
		internal System.Windows.Forms.Label lblGroundFloorConstruction;
		/// <summary>
		/// Ground floor inputs come in a set of four ComboBoxes (type, construction, insulation,
		/// evidence), and each extension repeats the same four with its suffix.
		/// </summary>
		internal System.Windows.Forms.ComboBox GroundFloorType;
		internal System.Windows.Forms.Label lblGroundFloorType;
		internal System.Windows.Forms.Label Label25;
		internal System.Windows.Forms.TabPage tpPropertyDetailsMainD;
		/// <summary>
		/// Roof sub-pages pair two CheckBoxes, access and extra insulation, with ComboBoxes for
		/// construction, insulation type, thickness and evidence; every extension repeats this set
		/// with its own suffix.
		/// </summary>
		internal System.Windows.Forms.CheckBox RoofInsulationExtraMain;
		internal System.Windows.Forms.Label lblRoofInfoMain;
		internal System.Windows.Forms.Label lblRoofInsulationExtraMain;
		internal System.Windows.Forms.Label lblRoofAccessMain;
		internal System.Windows.Forms.CheckBox RoofAccessMain;
		internal System.Windows.Forms.ComboBox RoofInsulationEvidenceMain;
		internal System.Windows.Forms.Label lblRoofInsulationEvidenceMain;
		internal System.Windows.Forms.ComboBox RoofInsulationTypeMain;
		internal System.Windows.Forms.ComboBox RoofConstructionMain;
		internal System.Windows.Forms.Label Label46;
		internal System.Windows.Forms.Label lblRoofConstructionMain;
		internal System.Windows.Forms.ComboBox RoofInsulationThicknessMain;
		internal System.Windows.Forms.Label lblRoofInsulationTypeMain;
		internal System.Windows.Forms.Label lblRoofInsulationThicknessMain;
		internal System.Windows.Forms.TabPage tpPropertyDetailsMainE;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationEvidenceMain;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationEvidenceMain;
		/// <summary>
		/// Rooms-in-roof sub-pages carry separate thickness choices for the roof and for the walls,
		/// plus insulation type, evidence and a roof age band.
		/// </summary>
		internal System.Windows.Forms.ComboBox RoomsInRoofWallInsulationThicknessMain;
		internal System.Windows.Forms.Label lblRoomsInRoofWallInsulationThicknessMain;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationThicknessMain;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationThicknessMain;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationTypeMain;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationTypeMain;
		/// <summary>
		/// AgeBandRoof is a separate field from AgeBandMain, so the rooms-in-roof age can be set
		/// apart from the main building's.
		/// </summary>
		internal System.Windows.Forms.ComboBox AgeBandRoof;
		internal System.Windows.Forms.Label Label66;
		internal System.Windows.Forms.Label lblAgeBandRoof;
		/// <summary>
		/// Each extension page copies the main page's five-sub-page structure with its own
		/// TabControl and layout panels; Extension 1 uses the bare Extension suffix, while later
		/// ones add 2, 3 or 4.
		/// </summary>
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt1;
		internal System.Windows.Forms.Label lblPropertyDetailsExt1;
		internal System.Windows.Forms.TabControl tcPropertyDetailsExt1;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt1A;
		/// <summary>
		/// NoOfStoreysExtension is a ComboBox like NoOfStoreys on the main page, so extension
		/// storey counts are picked from a list too.
		/// </summary>
		internal System.Windows.Forms.ComboBox NoOfStoreysExtension;
		internal System.Windows.Forms.Label lblNoOfStoreysExtension;
		internal System.Windows.Forms.Label Label49;
		internal System.Windows.Forms.ComboBox AgeBandExtension;
		internal System.Windows.Forms.Label lblAgeBandExtension;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt1B;
		internal System.Windows.Forms.ComboBox WallInsulationEvidenceExtension;
		internal System.Windows.Forms.Label lblWallInsulationEvidenceExtension;
		internal System.Windows.Forms.ComboBox WallInsulationExtension;
		internal System.Windows.Forms.Label lblWallInsulationExtension;
		internal System.Windows.Forms.ComboBox WallConstructionExtension;
		internal System.Windows.Forms.Label lblWallConstructionExtension;
		internal System.Windows.Forms.Label Label53;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt1C;
		internal System.Windows.Forms.ComboBox GroundFloorInsulationEvidenceExtension;
		internal System.Windows.Forms.Label lblGroundFloorInsulationEvidenceExtension;
		internal System.Windows.Forms.ComboBox GroundFloorInsulationExtension;
		internal System.Windows.Forms.Label lblGroundFloorInsulationExtension;
		internal System.Windows.Forms.ComboBox GroundFloorConstructionExtension;
		internal System.Windows.Forms.Label lblGroundFloorConstructionExtension;
		internal System.Windows.Forms.ComboBox GroundFloorTypeExtension;
		internal System.Windows.Forms.Label lblGroundFloorTypeExtension;
		internal System.Windows.Forms.Label Label9;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt1D;
		internal System.Windows.Forms.ComboBox RoofInsulationEvidenceExtension;
		internal System.Windows.Forms.Label lblRoofInsulationEvidenceExtension;
		internal System.Windows.Forms.CheckBox RoofInsulationExtraExtension;
		internal System.Windows.Forms.Label lblRoofInfoExtension;
		internal System.Windows.Forms.Label lblRoofInsulationExtraExtension;
		internal System.Windows.Forms.Label lblRoofAccessExtension;
		internal System.Windows.Forms.CheckBox RoofAccessExtension;
		internal System.Windows.Forms.ComboBox RoofInsulationThicknessExtension;
		internal System.Windows.Forms.Label lblRoofInsulationThicknessExtension;
		internal System.Windows.Forms.ComboBox RoofInsulationTypeExtension;
		internal System.Windows.Forms.Label lblRoofInsulationTypeExtension;
		internal System.Windows.Forms.ComboBox RoofConstructionExtension;
		internal System.Windows.Forms.Label lblRoofConstructionExtension;
		internal System.Windows.Forms.Label Label64;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt1E;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationEvidenceExtension;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationEvidenceExtension;
		internal System.Windows.Forms.ComboBox RoomsInRoofWallInsulationThicknessExtension;
		internal System.Windows.Forms.Label lblRoomsInRoofWallInsulationThicknessExtension;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationThicknessExtension;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationThicknessExtension;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationTypeExtension;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationTypeExtension;
		internal System.Windows.Forms.Label Label177;
		internal System.Windows.Forms.ComboBox AgeBandRoofExtension;
		internal System.Windows.Forms.Label lblAgeBandRoofExtension;
		/// <summary>
		/// Extension 2's controls end in Extension2; apart from the suffix and the numbered spacer
		/// labels its control set matches Extension 1 control for control.
		/// </summary>
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt2;
		internal System.Windows.Forms.Label lblPropertyDetailsExt2;
		internal System.Windows.Forms.TabControl tcPropertyDetailsExt2;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt2A;
		internal System.Windows.Forms.ComboBox NoOfStoreysExtension2;
		internal System.Windows.Forms.Label lblNoOfStoreysExtension2;
		internal System.Windows.Forms.Label Label50;
		internal System.Windows.Forms.ComboBox AgeBandExtension2;
		internal System.Windows.Forms.Label lblAgeBandExtension2;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt2B;
		internal System.Windows.Forms.ComboBox WallInsulationEvidenceExtension2;
		internal System.Windows.Forms.Label lblWallInsulationEvidenceExtension2;
		internal System.Windows.Forms.ComboBox WallInsulationExtension2;
		internal System.Windows.Forms.Label lblWallInsulationExtension2;
		internal System.Windows.Forms.ComboBox WallConstructionExtension2;
		internal System.Windows.Forms.Label lblWallConstructionExtension2;
		internal System.Windows.Forms.Label Label58;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt2C;
		internal System.Windows.Forms.ComboBox GroundFloorInsulationEvidenceExtension2;
		internal System.Windows.Forms.Label lblGroundFloorInsulationEvidenceExtension2;
		internal System.Windows.Forms.ComboBox GroundFloorInsulationExtension2;
		internal System.Windows.Forms.Label lblGroundFloorInsulationExtension2;
		internal System.Windows.Forms.ComboBox GroundFloorConstructionExtension2;
		internal System.Windows.Forms.Label lblGroundFloorConstructionExtension2;
		internal System.Windows.Forms.ComboBox GroundFloorTypeExtension2;
		internal System.Windows.Forms.Label lblGroundFloorTypeExtension2;
		internal System.Windows.Forms.Label Label19;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt2D;
		internal System.Windows.Forms.ComboBox RoofInsulationEvidenceExtension2;
		internal System.Windows.Forms.Label lblRoofInsulationEvidenceExtension2;
		internal System.Windows.Forms.CheckBox RoofInsulationExtraExtension2;
		internal System.Windows.Forms.Label lblRoofInfoExtension2;
		internal System.Windows.Forms.Label lblRoofInsulationExtraExtension2;
		internal System.Windows.Forms.Label lblRoofAccessExtension2;
		internal System.Windows.Forms.CheckBox RoofAccessExtension2;
		internal System.Windows.Forms.ComboBox RoofInsulationThicknessExtension2;
		internal System.Windows.Forms.Label lblRoofInsulationThicknessExtension2;
		internal System.Windows.Forms.ComboBox RoofInsulationTypeExtension2;
		internal System.Windows.Forms.Label lblRoofInsulationTypeExtension2;
		internal System.Windows.Forms.ComboBox RoofConstructionExtension2;
		internal System.Windows.Forms.Label lblRoofConstructionExtension2;
		internal System.Windows.Forms.Label Label73;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt2E;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationEvidenceExtension2;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationEvidenceExtension2;
		internal System.Windows.Forms.ComboBox RoomsInRoofWallInsulationThicknessExtension2;
		internal System.Windows.Forms.Label lblRoomsInRoofWallInsulationThicknessExtension2;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationThicknessExtension2;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationThicknessExtension2;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationTypeExtension2;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationTypeExtension2;
		internal System.Windows.Forms.Label Label179;
		internal System.Windows.Forms.ComboBox AgeBandRoofExtension2;
		internal System.Windows.Forms.Label lblAgeBandRoofExtension2;
		/// <summary>
		/// Extension 3 repeats the same set of controls with the suffix Extension3.
		/// </summary>
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt3;
		internal System.Windows.Forms.Label lblPropertyDetailsExt3;
		internal System.Windows.Forms.TabControl tcPropertyDetailsExt3;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt3A;
		internal System.Windows.Forms.ComboBox NoOfStoreysExtension3;
		internal System.Windows.Forms.Label lblNoOfStoreysExtension3;
		internal System.Windows.Forms.Label Label3;
		internal System.Windows.Forms.ComboBox AgeBandExtension3;
		internal System.Windows.Forms.Label lblAgeBandExtension3;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt3B;
		internal System.Windows.Forms.ComboBox WallInsulationEvidenceExtension3;
		internal System.Windows.Forms.Label lblWallInsulationEvidenceExtension3;
		internal System.Windows.Forms.ComboBox WallInsulationExtension3;
		internal System.Windows.Forms.Label lblWallInsulationExtension3;
		internal System.Windows.Forms.ComboBox WallConstructionExtension3;
		internal System.Windows.Forms.Label lblWallConstructionExtension3;
		internal System.Windows.Forms.Label Label15;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt3C;
		internal System.Windows.Forms.ComboBox GroundFloorInsulationEvidenceExtension3;
		internal System.Windows.Forms.Label lblGroundFloorInsulationEvidenceExtension3;
		internal System.Windows.Forms.ComboBox GroundFloorInsulationExtension3;
		internal System.Windows.Forms.Label lblGroundFloorInsulationExtension3;
		internal System.Windows.Forms.ComboBox GroundFloorConstructionExtension3;
		internal System.Windows.Forms.Label lblGroundFloorConstructionExtension3;
		internal System.Windows.Forms.ComboBox GroundFloorTypeExtension3;
		internal System.Windows.Forms.Label lblGroundFloorTypeExtension3;
		internal System.Windows.Forms.Label Label22;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt3D;
		internal System.Windows.Forms.ComboBox RoofInsulationEvidenceExtension3;
		internal System.Windows.Forms.Label lblRoofInsulationEvidenceExtension3;
		internal System.Windows.Forms.CheckBox RoofInsulationExtraExtension3;
		internal System.Windows.Forms.Label lblRoofInfoExtension3;
		internal System.Windows.Forms.Label lblRoofInsulationExtraExtension3;
		internal System.Windows.Forms.Label lblRoofAccessExtension3;
		internal System.Windows.Forms.CheckBox RoofAccessExtension3;
		internal System.Windows.Forms.ComboBox RoofInsulationThicknessExtension3;
		internal System.Windows.Forms.Label lblRoofInsulationThicknessExtension3;
		internal System.Windows.Forms.ComboBox RoofInsulationTypeExtension3;
		internal System.Windows.Forms.Label lblRoofInsulationTypeExtension3;
		internal System.Windows.Forms.ComboBox RoofConstructionExtension3;
		internal System.Windows.Forms.Label lblRoofConstructionExtension3;
		internal System.Windows.Forms.Label Label34;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt3E;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationEvidenceExtension3;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationEvidenceExtension3;
		internal System.Windows.Forms.ComboBox RoomsInRoofWallInsulationThicknessExtension3;
		internal System.Windows.Forms.Label lblRoomsInRoofWallInsulationThicknessExtension3;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationThicknessExtension3;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationThicknessExtension3;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationTypeExtension3;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationTypeExtension3;
		internal System.Windows.Forms.Label Label43;
		internal System.Windows.Forms.ComboBox AgeBandRoofExtension3;
		internal System.Windows.Forms.Label lblAgeBandRoofExtension3;
		/// <summary>
		/// Extension 4 repeats the set with the suffix Extension4, which makes 4 extensions × 5
		/// sub-pages = 20 extension sub-pages beside the main page's 5.
		/// </summary>
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt4;
		internal System.Windows.Forms.Label lblPropertyDetailsExt4;
		internal System.Windows.Forms.TabControl tcPropertyDetailsExt4;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt4A;
		internal System.Windows.Forms.ComboBox NoOfStoreysExtension4;
		internal System.Windows.Forms.Label lblNoOfStoreysExtension4;
		internal System.Windows.Forms.Label Label6;
		internal System.Windows.Forms.ComboBox AgeBandExtension4;
		internal System.Windows.Forms.Label lblAgeBandExtension4;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt4B;
		internal System.Windows.Forms.ComboBox WallInsulationEvidenceExtension4;
		internal System.Windows.Forms.Label lblWallInsulationEvidenceExtension4;
		internal System.Windows.Forms.ComboBox WallInsulationExtension4;
		internal System.Windows.Forms.Label lblWallInsulationExtension4;
		internal System.Windows.Forms.ComboBox WallConstructionExtension4;
		internal System.Windows.Forms.Label lblWallConstructionExtension4;
		internal System.Windows.Forms.Label Label18;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt4C;
		internal System.Windows.Forms.ComboBox GroundFloorInsulationEvidenceExtension4;
		internal System.Windows.Forms.Label lblGroundFloorInsulationEvidenceExtension4;
		internal System.Windows.Forms.ComboBox GroundFloorInsulationExtension4;
		internal System.Windows.Forms.Label lblGroundFloorInsulationExtension4;
		internal System.Windows.Forms.ComboBox GroundFloorConstructionExtension4;
		internal System.Windows.Forms.Label lblGroundFloorConstructionExtension4;
		internal System.Windows.Forms.ComboBox GroundFloorTypeExtension4;
		internal System.Windows.Forms.Label lblGroundFloorTypeExtension4;
		internal System.Windows.Forms.Label Label29;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt4D;
		internal System.Windows.Forms.ComboBox RoofInsulationEvidenceExtension4;
		internal System.Windows.Forms.Label lblRoofInsulationEvidenceExtension4;
		internal System.Windows.Forms.CheckBox RoofInsulationExtraExtension4;
		internal System.Windows.Forms.Label lblRoofInfoExtension4;
		internal System.Windows.Forms.Label lblRoofInsulationExtraExtension4;
		internal System.Windows.Forms.Label lblRoofAccessExtension4;
		internal System.Windows.Forms.CheckBox RoofAccessExtension4;
		internal System.Windows.Forms.ComboBox RoofInsulationThicknessExtension4;
		internal System.Windows.Forms.Label lblRoofInsulationThicknessExtension4;
		internal System.Windows.Forms.ComboBox RoofInsulationTypeExtension4;
		internal System.Windows.Forms.Label lblRoofInsulationTypeExtension4;
		internal System.Windows.Forms.ComboBox RoofConstructionExtension4;
		internal System.Windows.Forms.Label lblRoofConstructionExtension4;
		internal System.Windows.Forms.Label Label42;
		internal System.Windows.Forms.TabPage tpPropertyDetailsExt4E;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationEvidenceExtension4;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationEvidenceExtension4;
		internal System.Windows.Forms.ComboBox RoomsInRoofWallInsulationThicknessExtension4;
		internal System.Windows.Forms.Label lblRoomsInRoofWallInsulationThicknessExtension4;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationThicknessExtension4;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationThicknessExtension4;
		internal System.Windows.Forms.ComboBox RoomsInRoofInsulationTypeExtension4;
		internal System.Windows.Forms.Label lblRoomsInRoofInsulationTypeExtension4;
		internal System.Windows.Forms.Label Label51;
		internal System.Windows.Forms.ComboBox AgeBandRoofExtension4;
		internal System.Windows.Forms.Label lblAgeBandRoofExtension4;
		/// <summary>
		/// The windows page holds 12 numbered rows, each with WindowLocation and WindowType
		/// ComboBoxes, a WindowArea TextBox and a Rooflight CheckBox, giving 12 × 4 = 48 row
		/// controls.
		/// </summary>
		internal System.Windows.Forms.TabPage tpWindows;
		/// <summary>
		/// Row controls are declared out of numeric order (11, 12, 7, 3 and so on), so declaration
		/// order says nothing about row order; match a row's controls by the number in their names.
		/// </summary>
		internal System.Windows.Forms.ComboBox WindowLocation11;
		internal System.Windows.Forms.ComboBox WindowLocation12;
		internal System.Windows.Forms.ComboBox WindowLocation7;
		internal System.Windows.Forms.ComboBox WindowLocation3;
		internal System.Windows.Forms.ComboBox WindowLocation6;
		internal System.Windows.Forms.ComboBox WindowLocation2;
		internal System.Windows.Forms.ComboBox WindowLocation1;
		internal System.Windows.Forms.ComboBox WindowLocation5;
		internal System.Windows.Forms.ComboBox WindowLocation8;
		internal System.Windows.Forms.ComboBox WindowLocation4;
		internal System.Windows.Forms.ComboBox WindowLocation9;
		internal System.Windows.Forms.ComboBox WindowLocation10;
		internal System.Windows.Forms.Label Label82;
		internal System.Windows.Forms.Label Label81;
		internal System.Windows.Forms.Label Label80;
		internal System.Windows.Forms.Label Label79;
		internal System.Windows.Forms.Label Label78;
		internal System.Windows.Forms.Label Label77;
		internal System.Windows.Forms.Label Label76;
		internal System.Windows.Forms.Label Label69;
		internal System.Windows.Forms.Label lblRooflight;
		internal System.Windows.Forms.Label lblWindowArea;
		internal System.Windows.Forms.Label lblWindowType;
		/// <summary>
		/// Window areas are TextBoxes, so each area arrives as text and must be converted to a
		/// number before any arithmetic.
		/// </summary>
		internal System.Windows.Forms.TextBox WindowArea3;
		internal System.Windows.Forms.Label lblWindowLocation;
		internal System.Windows.Forms.ComboBox WindowType3;
		internal System.Windows.Forms.TextBox WindowArea6;
		internal System.Windows.Forms.ComboBox WindowType7;
		internal System.Windows.Forms.ComboBox WindowType6;
		internal System.Windows.Forms.TextBox WindowArea2;
		internal System.Windows.Forms.TextBox WindowArea12;
		internal System.Windows.Forms.ComboBox WindowType2;
		internal System.Windows.Forms.TextBox WindowArea7;
		internal System.Windows.Forms.TextBox WindowArea1;
		internal System.Windows.Forms.ComboBox WindowType12;
		internal System.Windows.Forms.ComboBox WindowType1;
		internal System.Windows.Forms.TextBox WindowArea5;
		internal System.Windows.Forms.ComboBox WindowType5;
		internal System.Windows.Forms.TextBox WindowArea4;
		internal System.Windows.Forms.ComboBox WindowType8;
		internal System.Windows.Forms.ComboBox WindowType4;
		internal System.Windows.Forms.TextBox WindowArea11;
		internal System.Windows.Forms.TextBox WindowArea8;
		internal System.Windows.Forms.ComboBox WindowType11;
		internal System.Windows.Forms.ComboBox WindowType9;
		internal System.Windows.Forms.TextBox WindowArea10;
		internal System.Windows.Forms.TextBox WindowArea9;
		internal System.Windows.Forms.ComboBox WindowType10;
		internal System.Windows.Forms.Label Label86;
		internal System.Windows.Forms.Label Label85;
		internal System.Windows.Forms.Label Label84;
		internal System.Windows.Forms.Label Label83;
		internal System.Windows.Forms.CheckBox Rooflight3;
		internal System.Windows.Forms.CheckBox Rooflight6;
		internal System.Windows.Forms.CheckBox Rooflight2;
		internal System.Windows.Forms.CheckBox Rooflight1;
		internal System.Windows.Forms.CheckBox Rooflight5;
		internal System.Windows.Forms.CheckBox Rooflight7;
		internal System.Windows.Forms.CheckBox Rooflight4;
		internal System.Windows.Forms.CheckBox Rooflight8;
		internal System.Windows.Forms.CheckBox Rooflight12;
		internal System.Windows.Forms.CheckBox Rooflight11;
		internal System.Windows.Forms.CheckBox Rooflight10;
		internal System.Windows.Forms.CheckBox Rooflight9;
		/// <summary>
		/// Besides the 12 rows, the page has main-building glazing inputs: installed, area and type
		/// ComboBoxes, a percentage TextBox, a button named for 100 percent and a multiple-glazing
		/// CheckBox.
		/// </summary>
		internal System.Windows.Forms.ComboBox DoubleGlazingInstalledMain;
		internal System.Windows.Forms.Label lblDoubleGlazingInstalledMain;
		internal System.Windows.Forms.ComboBox WindowAreaMain;
		internal System.Windows.Forms.Label lblWindowAreaMain;
		internal System.Windows.Forms.Label lblWindows;
		internal System.Windows.Forms.Label lblWindowInfo;
		/// <summary>
		/// The glazing percentage is free text, and a TextBox enforces no range, so a value outside
		/// 0 to 100 can be typed.
		/// </summary>
		internal System.Windows.Forms.TextBox DoubleGlazingPercentageMain;
		internal System.Windows.Forms.ComboBox DoubleGlazingTypeMain;
		internal System.Windows.Forms.Label lblDoubleGlazingTypeMain;
		internal System.Windows.Forms.Label lblDoubleGlazingMultipleMain;
		internal System.Windows.Forms.Button DoubleGlazingPercentageMain100;
		internal System.Windows.Forms.CheckBox DoubleGlazingMultipleMain;
		internal System.Windows.Forms.Label lblDoubleGlazingPercentageMain;
		/// <summary>
		/// The main dimensions page has eight floor rows, ground through seventh, each with Area,
		/// Height and Perimeter TextBoxes, plus a RoofFloorArea TextBox: 8 × 3 + 1 = 25 inputs.
		/// </summary>
		internal System.Windows.Forms.TabPage tpDimensionsMain;
		/// <summary>
		/// DimensionType is declared only on the main dimensions page; the four extension dimension
		/// pages have none of their own.
		/// </summary>
		internal System.Windows.Forms.ComboBox DimensionType;
		internal System.Windows.Forms.TextBox RoofFloorArea;
		internal System.Windows.Forms.Label lblRoofFloorArea;
		/// <summary>
		/// Each of the five dimensions pages has one CopyGroundFloor button, suffixed to match its
		/// page.
		/// </summary>
		internal System.Windows.Forms.Button CopyGroundFloor;
		internal System.Windows.Forms.TextBox SeventhFloorPerimeter;
		internal System.Windows.Forms.TextBox SeventhFloorHeight;
		internal System.Windows.Forms.TextBox SeventhFloorArea;
		internal System.Windows.Forms.Label lblSeventhFloor;
		internal System.Windows.Forms.TextBox SixthFloorPerimeter;
		internal System.Windows.Forms.TextBox SixthFloorHeight;
		internal System.Windows.Forms.TextBox SixthFloorArea;
		internal System.Windows.Forms.Label lblSixthFloor;
		internal System.Windows.Forms.TextBox FifthFloorPerimeter;
		internal System.Windows.Forms.TextBox FifthFloorHeight;
		internal System.Windows.Forms.TextBox FifthFloorArea;
		internal System.Windows.Forms.Label lblFifthFloor;
		internal System.Windows.Forms.TextBox FourthFloorPerimeter;
		internal System.Windows.Forms.TextBox FourthFloorHeight;
		internal System.Windows.Forms.TextBox FourthFloorArea;
		internal System.Windows.Forms.Label lblFourthFloor;
		internal System.Windows.Forms.TextBox ThirdFloorPerimeter;
		internal System.Windows.Forms.TextBox ThirdFloorHeight;
		internal System.Windows.Forms.TextBox ThirdFloorArea;
		internal System.Windows.Forms.Label lblThirdFloor;
		internal System.Windows.Forms.TextBox SecondFloorPerimeter;
		internal System.Windows.Forms.TextBox SecondFloorHeight;
		internal System.Windows.Forms.TextBox SecondFloorArea;
		internal System.Windows.Forms.Label lblSecondFloor;
		internal System.Windows.Forms.TextBox FirstFloorPerimeter;
		internal System.Windows.Forms.TextBox FirstFloorHeight;
		internal System.Windows.Forms.TextBox FirstFloorArea;
		internal System.Windows.Forms.Label lblFirstFloor;
		internal System.Windows.Forms.TextBox GroundFloorPerimeter;
		internal System.Windows.Forms.TextBox GroundFloorHeight;
		internal System.Windows.Forms.TextBox GroundFloorArea;
		internal System.Windows.Forms.Label lblGroundFloor;
		internal System.Windows.Forms.Label Label93;
		internal System.Windows.Forms.Label Label91;
		internal System.Windows.Forms.Label Label90;
		internal System.Windows.Forms.Label Label89;
		internal System.Windows.Forms.Label lblDimensionsMain;
		internal System.Windows.Forms.Label lblDimensionType;
		/// <summary>
		/// Extension dimension pages repeat the 25-input layout, so main plus four extensions give
		/// 5 × 25 = 125 dimension TextBoxes, all entered as text.
		/// </summary>
		internal System.Windows.Forms.TabPage tpDimensionsExt1;
		internal System.Windows.Forms.TextBox RoofFloorAreaExtension;
		internal System.Windows.Forms.Label lblRoofFloorAreaExtension;
		internal System.Windows.Forms.Button CopyGroundFloorExtension;
		internal System.Windows.Forms.TextBox SeventhFloorPerimeterExtension;
		internal System.Windows.Forms.TextBox SeventhFloorHeightExtension;
		internal System.Windows.Forms.TextBox SeventhFloorAreaExtension;
		internal System.Windows.Forms.Label lblSeventhFloorExtension;
		internal System.Windows.Forms.TextBox SixthFloorPerimeterExtension;
		internal System.Windows.Forms.TextBox SixthFloorHeightExtension;
		internal System.Windows.Forms.TextBox SixthFloorAreaExtension;
		internal System.Windows.Forms.Label lblSixthFloorExtension;
		internal System.Windows.Forms.TextBox FifthFloorPerimeterExtension;
		internal System.Windows.Forms.TextBox FifthFloorHeightExtension;
		internal System.Windows.Forms.TextBox FifthFloorAreaExtension;
		internal System.Windows.Forms.Label lblFifthFloorExtension;
		internal System.Windows.Forms.TextBox FourthFloorPerimeterExtension;
		internal System.Windows.Forms.TextBox FourthFloorHeightExtension;
		internal System.Windows.Forms.TextBox FourthFloorAreaExtension;
		internal System.Windows.Forms.Label lblFourthFloorExtension;
		internal System.Windows.Forms.TextBox ThirdFloorPerimeterExtension;
		internal System.Windows.Forms.TextBox ThirdFloorHeightExtension;
		internal System.Windows.Forms.TextBox ThirdFloorAreaExtension;
		internal System.Windows.Forms.Label lblThirdFloorExtension;
		internal System.Windows.Forms.TextBox SecondFloorPerimeterExtension;
		internal System.Windows.Forms.TextBox SecondFloorHeightExtension;
		internal System.Windows.Forms.TextBox SecondFloorAreaExtension;
		internal System.Windows.Forms.Label lblSecondFloorExtension;
		internal System.Windows.Forms.TextBox FirstFloorPerimeterExtension;
		internal System.Windows.Forms.TextBox FirstFloorHeightExtension;
		internal System.Windows.Forms.TextBox FirstFloorAreaExtension;
		internal System.Windows.Forms.Label lblFirstFloorExtension;
		internal System.Windows.Forms.TextBox GroundFloorPerimeterExtension;
		internal System.Windows.Forms.TextBox GroundFloorHeightExtension;
		internal System.Windows.Forms.TextBox GroundFloorAreaExtension;
		internal System.Windows.Forms.Label lblGroundFloorExtension;
		internal System.Windows.Forms.Label Label103;
		internal System.Windows.Forms.Label Label104;
		internal System.Windows.Forms.Label Label105;
		internal System.Windows.Forms.Label Label106;
		internal System.Windows.Forms.Label lblDimensionsExt1;
		/// <summary>
		/// Extension 2 dimensions, suffix Extension2, with the same 25 inputs and copy button.
		/// </summary>
		internal System.Windows.Forms.TabPage tpDimensionsExt2;
		internal System.Windows.Forms.TextBox RoofFloorAreaExtension2;
		internal System.Windows.Forms.Label lblRoofFloorAreaExtension2;
		internal System.Windows.Forms.Button CopyGroundFloorExtension2;
		internal System.Windows.Forms.TextBox SeventhFloorPerimeterExtension2;
		internal System.Windows.Forms.TextBox SeventhFloorHeightExtension2;
		internal System.Windows.Forms.TextBox SeventhFloorAreaExtension2;
		internal System.Windows.Forms.Label lblSeventhFloorExtension2;
		internal System.Windows.Forms.TextBox SixthFloorPerimeterExtension2;
		internal System.Windows.Forms.TextBox SixthFloorHeightExtension2;
		internal System.Windows.Forms.TextBox SixthFloorAreaExtension2;
		internal System.Windows.Forms.Label lblSixthFloorExtension2;
		internal System.Windows.Forms.TextBox FifthFloorPerimeterExtension2;
		internal System.Windows.Forms.TextBox FifthFloorHeightExtension2;
		internal System.Windows.Forms.TextBox FifthFloorAreaExtension2;
		internal System.Windows.Forms.Label lblFifthFloorExtension2;
		internal System.Windows.Forms.TextBox FourthFloorPerimeterExtension2;
		internal System.Windows.Forms.TextBox FourthFloorHeightExtension2;
		internal System.Windows.Forms.TextBox FourthFloorAreaExtension2;
		internal System.Windows.Forms.Label lblFourthFloorExtension2;
		internal System.Windows.Forms.TextBox ThirdFloorPerimeterExtension2;
		internal System.Windows.Forms.TextBox ThirdFloorHeightExtension2;
		internal System.Windows.Forms.TextBox ThirdFloorAreaExtension2;
		internal System.Windows.Forms.Label lblThirdFloorExtension2;
		internal System.Windows.Forms.TextBox SecondFloorPerimeterExtension2;
		internal System.Windows.Forms.TextBox SecondFloorHeightExtension2;
		internal System.Windows.Forms.TextBox SecondFloorAreaExtension2;
		internal System.Windows.Forms.Label lblSecondFloorExtension2;
		internal System.Windows.Forms.TextBox FirstFloorPerimeterExtension2;
		internal System.Windows.Forms.TextBox FirstFloorHeightExtension2;
		internal System.Windows.Forms.TextBox FirstFloorAreaExtension2;
		internal System.Windows.Forms.Label lblFirstFloorExtension2;
		internal System.Windows.Forms.TextBox GroundFloorPerimeterExtension2;
		internal System.Windows.Forms.TextBox GroundFloorHeightExtension2;
		internal System.Windows.Forms.TextBox GroundFloorAreaExtension2;
		internal System.Windows.Forms.Label lblGroundFloorExtension2;
		internal System.Windows.Forms.Label Label119;
		internal System.Windows.Forms.Label Label120;
		internal System.Windows.Forms.Label Label121;
		internal System.Windows.Forms.Label Label122;
		internal System.Windows.Forms.Label lblDimensionsExt2;
		/// <summary>
		/// In Extensions 3 and 4 the copy button is declared before the roof-area TextBox, the
		/// reverse of Extensions 1 and 2; only the declaration order differs.
		/// </summary>
		internal System.Windows.Forms.TabPage tpDimensionsExt3;
		internal System.Windows.Forms.Button CopyGroundFloorExtension3;
		internal System.Windows.Forms.TextBox RoofFloorAreaExtension3;
		internal System.Windows.Forms.Label lblRoofFloorAreaExtension3;
		internal System.Windows.Forms.TextBox SeventhFloorPerimeterExtension3;
		internal System.Windows.Forms.TextBox SeventhFloorHeightExtension3;
		internal System.Windows.Forms.TextBox SeventhFloorAreaExtension3;
		internal System.Windows.Forms.Label lblSeventhFloorExtension3;
		internal System.Windows.Forms.TextBox SixthFloorPerimeterExtension3;
		internal System.Windows.Forms.TextBox SixthFloorHeightExtension3;
		internal System.Windows.Forms.TextBox SixthFloorAreaExtension3;
		internal System.Windows.Forms.Label lblSixthFloorExtension3;
		internal System.Windows.Forms.TextBox FifthFloorPerimeterExtension3;
		internal System.Windows.Forms.TextBox FifthFloorHeightExtension3;
		internal System.Windows.Forms.TextBox FifthFloorAreaExtension3;
		internal System.Windows.Forms.Label lblFifthFloorExtension3;
		internal System.Windows.Forms.TextBox FourthFloorPerimeterExtension3;
		internal System.Windows.Forms.TextBox FourthFloorHeightExtension3;
		internal System.Windows.Forms.TextBox FourthFloorAreaExtension3;
		internal System.Windows.Forms.Label lblFourthFloorExtension3;
		internal System.Windows.Forms.TextBox ThirdFloorPerimeterExtension3;
		internal System.Windows.Forms.TextBox ThirdFloorHeightExtension3;
		internal System.Windows.Forms.TextBox ThirdFloorAreaExtension3;
		internal System.Windows.Forms.Label lblThirdFloorExtension3;
		internal System.Windows.Forms.TextBox SecondFloorPerimeterExtension3;
		internal System.Windows.Forms.TextBox SecondFloorHeightExtension3;
		internal System.Windows.Forms.TextBox SecondFloorAreaExtension3;
		internal System.Windows.Forms.Label lblSecondFloorExtension3;
		internal System.Windows.Forms.TextBox FirstFloorPerimeterExtension3;
		internal System.Windows.Forms.TextBox FirstFloorHeightExtension3;
		internal System.Windows.Forms.TextBox FirstFloorAreaExtension3;
		internal System.Windows.Forms.Label lblFirstFloorExtension3;
		internal System.Windows.Forms.TextBox GroundFloorPerimeterExtension3;
		internal System.Windows.Forms.TextBox GroundFloorHeightExtension3;
		internal System.Windows.Forms.TextBox GroundFloorAreaExtension3;
		internal System.Windows.Forms.Label lblGroundFloorExtension3;
		internal System.Windows.Forms.Label Label30;
		internal System.Windows.Forms.Label Label31;
		internal System.Windows.Forms.Label Label32;
		internal System.Windows.Forms.Label Label33;
		internal System.Windows.Forms.Label lblDimensionsExt3;
		/// <summary>
		/// Extension 4 dimensions, suffix Extension4, again 25 inputs and one copy button.
		/// </summary>
		internal System.Windows.Forms.TabPage tpDimensionsExt4;
		internal System.Windows.Forms.Button CopyGroundFloorExtension4;
		internal System.Windows.Forms.TextBox RoofFloorAreaExtension4;
		internal System.Windows.Forms.Label lblRoofFloorAreaExtension4;
		internal System.Windows.Forms.TextBox SeventhFloorPerimeterExtension4;
		internal System.Windows.Forms.TextBox SeventhFloorHeightExtension4;
		internal System.Windows.Forms.TextBox SeventhFloorAreaExtension4;
		internal System.Windows.Forms.Label lblSeventhFloorExtension4;
		internal System.Windows.Forms.TextBox SixthFloorPerimeterExtension4;
		internal System.Windows.Forms.TextBox SixthFloorHeightExtension4;
		internal System.Windows.Forms.TextBox SixthFloorAreaExtension4;
		internal System.Windows.Forms.Label lblSixthFloorExtension4;
		internal System.Windows.Forms.TextBox FifthFloorPerimeterExtension4;
		internal System.Windows.Forms.TextBox FifthFloorHeightExtension4;
		internal System.Windows.Forms.TextBox FifthFloorAreaExtension4;
		internal System.Windows.Forms.Label lblFifthFloorExtension4;
		internal System.Windows.Forms.TextBox FourthFloorPerimeterExtension4;
		internal System.Windows.Forms.TextBox FourthFloorHeightExtension4;
		internal System.Windows.Forms.TextBox FourthFloorAreaExtension4;
		internal System.Windows.Forms.Label lblFourthFloorExtension4;
		internal System.Windows.Forms.TextBox ThirdFloorPerimeterExtension4;
		internal System.Windows.Forms.TextBox ThirdFloorHeightExtension4;
		internal System.Windows.Forms.TextBox ThirdFloorAreaExtension4;
		internal System.Windows.Forms.Label lblThirdFloorExtension4;
		internal System.Windows.Forms.TextBox SecondFloorPerimeterExtension4;
		internal System.Windows.Forms.TextBox SecondFloorHeightExtension4;
		internal System.Windows.Forms.TextBox SecondFloorAreaExtension4;
		internal System.Windows.Forms.Label lblSecondFloorExtension4;
		internal System.Windows.Forms.TextBox FirstFloorPerimeterExtension4;
		internal System.Windows.Forms.TextBox FirstFloorHeightExtension4;
		internal System.Windows.Forms.TextBox FirstFloorAreaExtension4;
		internal System.Windows.Forms.Label lblFirstFloorExtension4;
		internal System.Windows.Forms.TextBox GroundFloorPerimeterExtension4;
		internal System.Windows.Forms.TextBox GroundFloorHeightExtension4;
		internal System.Windows.Forms.TextBox GroundFloorAreaExtension4;
		internal System.Windows.Forms.Label lblGroundFloorExtension4;
		internal System.Windows.Forms.Label Label37;
		internal System.Windows.Forms.Label Label38;
		internal System.Windows.Forms.Label Label41;
		internal System.Windows.Forms.Label Label44;
		internal System.Windows.Forms.Label lblDimensionsExt4;
		/// <summary>
		/// Main heating 1 groups product-database ComboBoxes (manufacturer, model, version,
		/// select), four primary heating type ComboBoxes, flue, fan, emitter and control settings,
		/// and a section only this page has: meter type, mains gas availability and open chimney
		/// count.
		/// </summary>
		internal System.Windows.Forms.TabPage tpMainHeating1;
		internal System.Windows.Forms.ComboBox MeterType;
		internal System.Windows.Forms.Label lblMainHeatingOtherTitle;
		internal System.Windows.Forms.CheckBox MainsGasAvailable;
		/// <summary>
		/// NoOfOpenChimneys is a ComboBox, so the chimney count is chosen from a list, unlike the
		/// room counts, which are typed.
		/// </summary>
		internal System.Windows.Forms.ComboBox NoOfOpenChimneys;
		internal System.Windows.Forms.Label lblMainsGasAvailable;
		internal System.Windows.Forms.Label lblMeterType;
		internal System.Windows.Forms.Label lblNoOfOpenChimneys;
		/// <summary>
		/// Emitter and control types are ComboBoxes; the page's layout panels for options and other
		/// settings are declared among the private panels further down.
		/// </summary>
		internal System.Windows.Forms.ComboBox PrimaryHeatingControlType;
		internal System.Windows.Forms.ComboBox PrimaryHeatingEmitterType;
		internal System.Windows.Forms.Label lblMainHeatingControlsTitle;
		internal System.Windows.Forms.Label lblPrimaryHeatingEmitterType;
		internal System.Windows.Forms.CheckBox FanAssistedPresent;
		internal System.Windows.Forms.Label lblFanAssistedPresent;
		internal System.Windows.Forms.ComboBox FlueType;
		internal System.Windows.Forms.Label lblFlueType;
		internal System.Windows.Forms.Label lblMainHeatingOptionsTitle;
		internal System.Windows.Forms.Label BoilerTypeTitle;
		internal System.Windows.Forms.ComboBox PrimaryHeatingType3;
		internal System.Windows.Forms.ComboBox PrimaryHeatingType4;
		internal System.Windows.Forms.ComboBox BoilerSelect;
		internal System.Windows.Forms.Label lblBoilerSelect;
		internal System.Windows.Forms.ComboBox PrimaryHeatingType2;
		internal System.Windows.Forms.Label lblPrimaryHeatingType2;
		internal System.Windows.Forms.ComboBox PrimaryHeatingType1;
		internal System.Windows.Forms.Label lblMainHeating1;
		internal System.Windows.Forms.Label lblPrimaryHeatingType1;
		internal System.Windows.Forms.ComboBox BoilerVersion;
		internal System.Windows.Forms.Label lblBoilerManufacturer;
		internal System.Windows.Forms.Label lblBoilerModel;
		internal System.Windows.Forms.Label lblBoilerVersion;
		internal System.Windows.Forms.ComboBox BoilerManufacturer;
		internal System.Windows.Forms.ComboBox BoilerModel;
		internal System.Windows.Forms.Label ProductDatabaseTitle;
		/// <summary>
		/// Main heating 2 mirrors page 1 with an _2 suffix on each control but lacks the meter, gas
		/// and chimney inputs, and adds a BoilerFraction_2 TextBox and a BoilerDHWOnly_2 CheckBox.
		/// </summary>
		internal System.Windows.Forms.TabPage tpMainHeating2;
		internal System.Windows.Forms.Label Label1;
		internal System.Windows.Forms.Label lblBoilerFraction_2;
		/// <summary>
		/// The fraction is typed text, so the control itself enforces no range on it.
		/// </summary>
		internal System.Windows.Forms.TextBox BoilerFraction_2;
		internal System.Windows.Forms.CheckBox BoilerDHWOnly_2;
		internal System.Windows.Forms.Label lblBoilerDHWOnly_2;
		internal System.Windows.Forms.ComboBox PrimaryHeatingControlType_2;
		internal System.Windows.Forms.ComboBox PrimaryHeatingEmitterType_2;
		internal System.Windows.Forms.Label Label5;
		internal System.Windows.Forms.Label lblPrimaryHeatingEmitterType_2;
		internal System.Windows.Forms.CheckBox FanAssistedPresent_2;
		internal System.Windows.Forms.Label lblFanAssistedPresent_2;
		internal System.Windows.Forms.ComboBox FlueType_2;
		internal System.Windows.Forms.Label lblFlueType_2;
		internal System.Windows.Forms.Label Label11;
		internal System.Windows.Forms.Label BoilerTypeTitle_2;
		internal System.Windows.Forms.ComboBox PrimaryHeatingType3_2;
		internal System.Windows.Forms.ComboBox PrimaryHeatingType4_2;
		internal System.Windows.Forms.ComboBox BoilerVersion_2;
		internal System.Windows.Forms.Label lblBoilerManufacturer_2;
		internal System.Windows.Forms.Label lblBoilerModel_2;
		internal System.Windows.Forms.Label lblBoilerVersion_2;
		internal System.Windows.Forms.ComboBox BoilerManufacturer_2;
		internal System.Windows.Forms.ComboBox BoilerModel_2;
		internal System.Windows.Forms.Label ProductDatabaseTitle_2;
		internal System.Windows.Forms.ComboBox BoilerSelect_2;
		internal System.Windows.Forms.Label lblBoilerSelect_2;
		internal System.Windows.Forms.ComboBox PrimaryHeatingType2_2;
		internal System.Windows.Forms.Label lblPrimaryHeatingType2_2;
		internal System.Windows.Forms.ComboBox PrimaryHeatingType1_2;
		internal System.Windows.Forms.Label lblPrimaryHeatingType1_2;
		internal System.Windows.Forms.Label lblMainHeating2;
		/// <summary>
		/// Community heating inputs: a distribution type ComboBox, a CHP fuel ComboBox, and three
		/// TextBoxes for CHP fraction, heat efficiency and electrical efficiency, all entered as
		/// text.
		/// </summary>
		internal System.Windows.Forms.TabPage tpCommunityHeating;
		internal System.Windows.Forms.Label lbllblCommunityHeating2;
		internal System.Windows.Forms.ComboBox CHPfuel;
		internal System.Windows.Forms.Label lblCHPfuel;
		internal System.Windows.Forms.TextBox CHPHeatEfficiency;
		internal System.Windows.Forms.Label lblCHPHeatEfficiency;
		internal System.Windows.Forms.TextBox CHPElectricalEfficiency;
		internal System.Windows.Forms.Label lblCHPElectricalEfficiency;
		internal System.Windows.Forms.TextBox CHPFraction;
		internal System.Windows.Forms.Label lblCHPFraction;
		internal System.Windows.Forms.Label lblCommunityHeating1;
		internal System.Windows.Forms.ComboBox MainsDistributionType;
		internal System.Windows.Forms.Label lblCommunityHeating;
		internal System.Windows.Forms.Label lblMainsDistributionType;
		/// <summary>
		/// The secondary heating page has only two type ComboBoxes and their labels.
		/// </summary>
		internal System.Windows.Forms.TabPage tpSecondaryHeating;
		internal System.Windows.Forms.ComboBox SecondaryHeatingType2;
		internal System.Windows.Forms.Label lblSecondaryHeatingType2;
		internal System.Windows.Forms.ComboBox SecondaryHeatingType1;
		internal System.Windows.Forms.Label lblSecondaryHeatingType1;
		internal System.Windows.Forms.Label lblSecondaryHeating;
		/// <summary>
		/// The water heating page declares two groups of inputs: the water heating type, fuel,
		/// immersion, cylinder and solar controls, and the DHWOnly source, fuel, charging,
		/// distribution and efficiency controls; two layout panels, tlpWHIndividual and
		/// tlpWHCommunity, are declared further down.
		/// </summary>
		internal System.Windows.Forms.TabPage tpWaterHeating;
		internal System.Windows.Forms.ComboBox DHWOnlyMainsDistributionType;
		internal System.Windows.Forms.Label lblDHWOnlyMainsDistributionType;
		internal System.Windows.Forms.ComboBox DHWOnlyCharging;
		internal System.Windows.Forms.Label lblDHWOnlyCharging;
		internal System.Windows.Forms.Label lblDHWOnlyElectricalEfficiency;
		/// <summary>
		/// DHWOnly fraction and efficiencies are TextBoxes, as on the community page, so their
		/// values come in as text.
		/// </summary>
		internal System.Windows.Forms.TextBox DHWOnlyElectricalEfficiency;
		internal System.Windows.Forms.Label lblDHWOnlyFraction;
		internal System.Windows.Forms.TextBox DHWOnlyFraction;
		internal System.Windows.Forms.Label lblDHWOnlyHeatEfficiency;
		internal System.Windows.Forms.TextBox DHWOnlyHeatEfficiency;
		internal System.Windows.Forms.ComboBox DHWOnlyFuel;
		internal System.Windows.Forms.Label lblDHWOnlyFuel;
		internal System.Windows.Forms.ComboBox DHWOnlySource;
		internal System.Windows.Forms.Label lblDHWOnlySource;
		internal System.Windows.Forms.Label lblDHWOnlyTitle;
		internal System.Windows.Forms.ComboBox WaterHeatingType;
		internal System.Windows.Forms.Label lblWaterHeatingType;
		internal System.Windows.Forms.ComboBox WaterHeatingFuel;
		/// <summary>
		/// Immersion settings are two CheckBoxes, off-peak and separate cylinder, each an
		/// independent flag.
		/// </summary>
		internal System.Windows.Forms.CheckBox ElectricImmersionOffPeak;
		internal System.Windows.Forms.Label lblElectricImmersionOffPeak;
		internal System.Windows.Forms.CheckBox ElectricImmersionSeparateCylinder;
		internal System.Windows.Forms.Label lblElectricImmersionSeparateCylinder;
		internal System.Windows.Forms.Label lblSolarHeatingPresent;
		internal System.Windows.Forms.Label lblSolarHeatingTitle;
		internal System.Windows.Forms.Label lblCylinderStatPresent;
		/// <summary>
		/// Cylinder size, insulation type and insulation thickness are all ComboBoxes, so none of
		/// the cylinder values is typed.
		/// </summary>
		internal System.Windows.Forms.ComboBox CylinderInsulationThickness;
		internal System.Windows.Forms.Label lblCylinderInsulationThickness;
		internal System.Windows.Forms.Label lblWaterHeatingFuel;
		internal System.Windows.Forms.ComboBox CylinderInsulationType;
		internal System.Windows.Forms.Label lblCylinderInsulationType;
		internal System.Windows.Forms.Label lblCylinderTitle;
		internal System.Windows.Forms.ComboBox CylinderSize;
		internal System.Windows.Forms.Label lblCylinderSize;
		internal System.Windows.Forms.Label lblWaterHeating;
		/// <summary>
		/// The lighting page also carries PV, WT and fixed air conditioning inputs: PV present and
		/// known flags, power, percentage, angle, orientation and shading, plus WTPresent and
		/// FixedAirConditioningPresent CheckBoxes.
		/// </summary>
		internal System.Windows.Forms.TabPage tpLighting;
		internal System.Windows.Forms.Button CopyNoOfLights;
		/// <summary>
		/// PVPercentage, NoOfLEL, NoOfLights, PVPower and the LELPercentage TextBox declared later
		/// are all text inputs; CopyNoOfLights and PVPercentage100 are the page's buttons.
		/// </summary>
		internal System.Windows.Forms.TextBox PVPercentage;
		internal System.Windows.Forms.TextBox NoOfLEL;
		internal System.Windows.Forms.TextBox NoOfLights;
		internal System.Windows.Forms.Label lblWTPresent;
		internal System.Windows.Forms.CheckBox WTPresent;
		/// <summary>
		/// PV shading, orientation and angle are ComboBoxes, while PV power is typed into a
		/// TextBox.
		/// </summary>
		internal System.Windows.Forms.ComboBox PVShading;
		internal System.Windows.Forms.Label lblPVShading;
		internal System.Windows.Forms.ComboBox PVOrientation;
		internal System.Windows.Forms.Label lblPVOrientation;
		internal System.Windows.Forms.ComboBox PVAngle;
		internal System.Windows.Forms.Label lblPVAngle;
		internal System.Windows.Forms.TextBox PVPower;
		internal System.Windows.Forms.Label lblPVPower;
		internal System.Windows.Forms.Button PVPercentage100;
		internal System.Windows.Forms.CheckBox PVKnown;
		internal System.Windows.Forms.Label lblPVKnown;
		internal System.Windows.Forms.CheckBox FixedAirConditioningPresent;
		internal System.Windows.Forms.Label lblFixedAirConditioningPresent;
		internal System.Windows.Forms.Label lblLightingTitle;
		internal System.Windows.Forms.Label lblNoOfLEL;
		internal System.Windows.Forms.Label lblNoOfLights;
		internal System.Windows.Forms.Label lblOtherTitle;
		internal System.Windows.Forms.Label lblPVPercentage;
		internal System.Windows.Forms.CheckBox PVPresent;
		internal System.Windows.Forms.Label lblPVPresent;
		internal System.Windows.Forms.Label lblPVTitle;
		internal System.Windows.Forms.Label lblLighting;
		/// <summary>
		/// Conservatory area and perimeter are typed TextBoxes, height is a ComboBox, and type and
		/// double glazing are a ComboBox and a CheckBox.
		/// </summary>
		internal System.Windows.Forms.TabPage tpConservatory;
		internal System.Windows.Forms.ComboBox ConservatoryType;
		internal System.Windows.Forms.Label lblConservatoryType;
		internal System.Windows.Forms.CheckBox ConservatoryDoubleGlazed;
		internal System.Windows.Forms.Label lblConservatoryDoubleGlazed;
		internal System.Windows.Forms.ComboBox ConservatoryHeight;
		internal System.Windows.Forms.Label lblConservatoryHeight;
		internal System.Windows.Forms.TextBox ConservatoryPerimeter;
		internal System.Windows.Forms.Label lblConservatoryPerimeter;
		internal System.Windows.Forms.TextBox ConservatoryArea;
		internal System.Windows.Forms.Label lblConservatoryArea;
		internal System.Windows.Forms.Label lblConservatory;
		/// <summary>
		/// Flats page: block floor type, storeys, floor level and corridor type are ComboBoxes, and
		/// the wall length is the one TextBox.
		/// </summary>
		internal System.Windows.Forms.TabPage tpFlats;
		internal System.Windows.Forms.ComboBox BlockFloorType;
		internal System.Windows.Forms.Label lblBlockFloorType;
		internal System.Windows.Forms.ComboBox BlockNoOfStoreys;
		internal System.Windows.Forms.Label lblBlockNoOfStoreys;
		internal System.Windows.Forms.ComboBox BlockFloorLevel;
		internal System.Windows.Forms.Label lblBlockFloorLevel;
		internal System.Windows.Forms.TextBox BlockWallLength;
		internal System.Windows.Forms.ComboBox BlockCorridorType;
		internal System.Windows.Forms.Label lblBlockCorridorType;
		internal System.Windows.Forms.Label lblFlats;
		internal System.Windows.Forms.Label lblBlockWallLength;
		/// <summary>
		/// Notes are held in a single Comments TextBox on their own page.
		/// </summary>
		internal System.Windows.Forms.TabPage tpNotes;
		internal System.Windows.Forms.TextBox Comments;
		internal System.Windows.Forms.Label lblNotes;
		/// <summary>
		/// The form-level buttons are Close, Save, Next and Previous, with Calculate declared a few
		/// lines later.
		/// </summary>
		internal System.Windows.Forms.Button btnClose;
		internal System.Windows.Forms.Button btnSave;
		internal System.Windows.Forms.Button btnNext;
		internal System.Windows.Forms.Button btnPrevious;
		/// <summary>
		/// Every TableLayoutPanel is private, and most are named tlp followed by the name of a page
		/// or sub-page.
		/// </summary>
		private System.Windows.Forms.TableLayoutPanel tlpMain;
		internal System.Windows.Forms.Button btnCalculate;
		/// <summary>
		/// The improvement measures page is the last of the 23 top-level TabPages, the one paired
		/// with intImprovementsIndex = 22.
		/// </summary>
		internal System.Windows.Forms.TabPage tpImprovementMeasures;
		private System.Windows.Forms.TableLayoutPanel tlpSurveyDetails;
		internal System.Windows.Forms.Label lblCloneType;
		private System.Windows.Forms.TableLayoutPanel tlpGeneralDetails;
		private System.Windows.Forms.TableLayoutPanel tlpDimensionsMain;
		private System.Windows.Forms.TableLayoutPanel tlpDimensionsExt1;
		private System.Windows.Forms.TableLayoutPanel tlpDimensionsExt2;
		private System.Windows.Forms.TableLayoutPanel tlpDimensionsExt3;
		private System.Windows.Forms.TableLayoutPanel tlpDimensionsExt4;
		private System.Windows.Forms.TableLayoutPanel tlpNotes;
		private System.Windows.Forms.TableLayoutPanel tlpFlats;
		private System.Windows.Forms.TableLayoutPanel tlpConservatory;
		private System.Windows.Forms.TableLayoutPanel tlpLighting;
		private System.Windows.Forms.TableLayoutPanel tlpWaterHeating;
		private System.Windows.Forms.TableLayoutPanel tlpSecondaryHeating;
		private System.Windows.Forms.TableLayoutPanel tlpCommunityHeating;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsMain;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt1;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt2;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt3;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt4;
		internal System.Windows.Forms.Label label2;
		private System.Windows.Forms.TableLayoutPanel tlpWindows;
		/// <summary>
		/// DottedLine fields appear throughout the control list and are private like the layout
		/// panels.
		/// </summary>
		private DottedLine dl1;
		/// <summary>
		/// The improvement grid has 22 rows lettered A to V; each row declares Letter, Selected,
		/// Measure, Status, CostSaving, IndicativeCost, SAPchange, EIchange, CO2reduction and
		/// Cancelled controls, so 22 × 10 = 220 row controls, declared in mixed letter order.
		/// </summary>
		private System.Windows.Forms.TableLayoutPanel tlpImprovementMeasures;
		private System.Windows.Forms.Label label27;
		/// <summary>
		/// Only rows A, B and Q declare an extra Affects label; the other 19 rows have none.
		/// </summary>
		private System.Windows.Forms.Label B_Affects;
		private System.Windows.Forms.Label A_Affects;
		private System.Windows.Forms.Label lblEnhanced;
		private System.Windows.Forms.Label lblPotential;
		private System.Windows.Forms.Label lblCurrent;
		/// <summary>
		/// Summary ratings come in four columns, Current, Potential, Enhanced and S_Potential, each
		/// with SAPrating, EIrating, CO2emissions and EnergyCost labels: 4 × 4 = 16 labels.
		/// </summary>
		private System.Windows.Forms.Label Current_EIrating;
		private System.Windows.Forms.Label Current_SAPrating;
		private System.Windows.Forms.Label label12;
		private System.Windows.Forms.Label label28;
		private System.Windows.Forms.Label S_EIchange;
		private System.Windows.Forms.Label S_SAPchange;
		private System.Windows.Forms.Label S_CostSaving;
		private System.Windows.Forms.Label S_Status;
		private System.Windows.Forms.Label S_Measure;
		private System.Windows.Forms.Label R_EIchange;
		private System.Windows.Forms.Label R_SAPchange;
		private System.Windows.Forms.Label R_CostSaving;
		private System.Windows.Forms.Label R_Status;
		private System.Windows.Forms.Label R_Measure;
		private System.Windows.Forms.Label Q_EIchange;
		private System.Windows.Forms.Label Q_SAPchange;
		private System.Windows.Forms.Label Q_CostSaving;
		private System.Windows.Forms.Label Q_Status;
		private System.Windows.Forms.Label Q_Measure;
		private System.Windows.Forms.Label P_EIchange;
		private System.Windows.Forms.Label P_SAPchange;
		private System.Windows.Forms.Label P_CostSaving;
		private System.Windows.Forms.Label P_Status;
		private System.Windows.Forms.Label P_Measure;
		/// <summary>
		/// Cancelled cells are TextBoxes, not Labels, so unlike the other display cells in a row
		/// they can take typed text.
		/// </summary>
		private System.Windows.Forms.TextBox M_Cancelled;
		private System.Windows.Forms.TextBox L_Cancelled;
		private System.Windows.Forms.TextBox K_Cancelled;
		private System.Windows.Forms.TextBox J_Cancelled;
		private System.Windows.Forms.TextBox I_Cancelled;
		private System.Windows.Forms.TextBox H_Cancelled;
		private System.Windows.Forms.TextBox G_Cancelled;
		private System.Windows.Forms.TextBox F_Cancelled;
		/// <summary>
		/// Selected cells use the EnhancedCheckBox custom control from Lifespan.Custom_Controls
		/// rather than the standard CheckBox.
		/// </summary>
		private Lifespan.Custom_Controls.EnhancedCheckBox M_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox L_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox K_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox J_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox I_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox H_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox G_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox F_Selected;
		private System.Windows.Forms.Label O_EIchange;
		private System.Windows.Forms.Label O_SAPchange;
		private System.Windows.Forms.Label O_CostSaving;
		private System.Windows.Forms.Label O_Status;
		private System.Windows.Forms.Label O_Measure;
		private System.Windows.Forms.Label N_EIchange;
		private System.Windows.Forms.Label N_SAPchange;
		private System.Windows.Forms.Label N_CostSaving;
		private System.Windows.Forms.Label N_Status;
		private System.Windows.Forms.Label N_Measure;
		/// <summary>
		/// Three heading labels split the grid into low cost, further and higher cost measures.
		/// </summary>
		private System.Windows.Forms.Label lblFurtherMeasures;
		private System.Windows.Forms.Label Potential_SAPrating;
		private System.Windows.Forms.Label M_EIchange;
		private System.Windows.Forms.Label M_SAPchange;
		private System.Windows.Forms.Label M_CostSaving;
		private System.Windows.Forms.Label M_Status;
		private System.Windows.Forms.Label M_Measure;
		private System.Windows.Forms.Label L_EIchange;
		private System.Windows.Forms.Label L_SAPchange;
		private System.Windows.Forms.Label L_CostSaving;
		private System.Windows.Forms.Label L_Status;
		private System.Windows.Forms.Label L_Measure;
		private System.Windows.Forms.Label K_EIchange;
		private System.Windows.Forms.Label K_SAPchange;
		private System.Windows.Forms.Label K_CostSaving;
		private System.Windows.Forms.Label K_Status;
		private System.Windows.Forms.Label K_Measure;
		private System.Windows.Forms.Label J_EIchange;
		private System.Windows.Forms.Label J_SAPchange;
		private System.Windows.Forms.Label J_CostSaving;
		private System.Windows.Forms.Label J_Status;
		private System.Windows.Forms.Label J_Measure;
		private System.Windows.Forms.Label I_EIchange;
		private System.Windows.Forms.Label I_SAPchange;
		private System.Windows.Forms.Label I_CostSaving;
		private System.Windows.Forms.Label I_Status;
		private System.Windows.Forms.Label I_Measure;
		private System.Windows.Forms.Label H_EIchange;
		private System.Windows.Forms.Label H_SAPchange;
		private System.Windows.Forms.Label H_CostSaving;
		private System.Windows.Forms.Label H_Status;
		private System.Windows.Forms.Label H_Measure;
		private System.Windows.Forms.Label G_EIchange;
		private System.Windows.Forms.Label G_SAPchange;
		private System.Windows.Forms.Label G_CostSaving;
		private System.Windows.Forms.Label G_Status;
		private System.Windows.Forms.Label G_Measure;
		private System.Windows.Forms.Label F_EIchange;
		private System.Windows.Forms.Label F_SAPchange;
		private System.Windows.Forms.Label F_CostSaving;
		private System.Windows.Forms.Label F_Status;
		private System.Windows.Forms.Label F_Measure;
		private System.Windows.Forms.TextBox E_Cancelled;
		private System.Windows.Forms.TextBox D_Cancelled;
		private System.Windows.Forms.TextBox C_Cancelled;
		private System.Windows.Forms.TextBox B_Cancelled;
		private System.Windows.Forms.Label E_EIchange;
		private System.Windows.Forms.Label E_SAPchange;
		private System.Windows.Forms.Label E_CostSaving;
		private System.Windows.Forms.Label E_Status;
		private System.Windows.Forms.Label E_Measure;
		private System.Windows.Forms.Label D_EIchange;
		private System.Windows.Forms.Label D_SAPchange;
		private System.Windows.Forms.Label D_CostSaving;
		private System.Windows.Forms.Label D_Status;
		private System.Windows.Forms.Label D_Measure;
		private System.Windows.Forms.Label C_EIchange;
		private System.Windows.Forms.Label C_SAPchange;
		private System.Windows.Forms.Label C_CostSaving;
		private System.Windows.Forms.Label C_Status;
		private System.Windows.Forms.Label C_Measure;
		private System.Windows.Forms.Label B_EIchange;
		private System.Windows.Forms.Label B_SAPchange;
		private System.Windows.Forms.Label B_CostSaving;
		private System.Windows.Forms.Label B_Status;
		private System.Windows.Forms.Label B_Measure;
		private System.Windows.Forms.Label A_EIchange;
		private System.Windows.Forms.Label A_SAPchange;
		/// <summary>
		/// Column headings: Cancelled, EIChange, SAPChange, CostSaving, Measure, Selected, Status,
		/// IndicativeCost and CO2reduction each have a lbl-prefixed heading label, while the Letter
		/// and Affects cells have none.
		/// </summary>
		private System.Windows.Forms.Label lblCancelled;
		private System.Windows.Forms.Label lblEIChange;
		private System.Windows.Forms.Label lblSAPChange;
		private System.Windows.Forms.Label lblCostSaving;
		private System.Windows.Forms.Label lblMeasure;
		private System.Windows.Forms.Label lblSelected;
		private System.Windows.Forms.Label lblLowCostMeasures;
		private Lifespan.Custom_Controls.EnhancedCheckBox A_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox B_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox C_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox D_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox E_Selected;
		private System.Windows.Forms.Label A_Measure;
		private System.Windows.Forms.Label A_Status;
		private System.Windows.Forms.Label A_CostSaving;
		private System.Windows.Forms.TextBox A_Cancelled;
		private System.Windows.Forms.Label T_Measure;
		private System.Windows.Forms.Label U_Measure;
		private System.Windows.Forms.Label T_Status;
		private System.Windows.Forms.Label U_Status;
		private System.Windows.Forms.Label U_CostSaving;
		private System.Windows.Forms.Label T_CostSaving;
		private System.Windows.Forms.Label T_SAPchange;
		private System.Windows.Forms.Label T_EIchange;
		private System.Windows.Forms.Label U_SAPchange;
		private System.Windows.Forms.Label U_EIchange;
		private Lifespan.Custom_Controls.EnhancedCheckBox N_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox O_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox P_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox Q_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox R_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox S_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox T_Selected;
		private Lifespan.Custom_Controls.EnhancedCheckBox U_Selected;
		private System.Windows.Forms.TextBox N_Cancelled;
		private System.Windows.Forms.TextBox O_Cancelled;
		private System.Windows.Forms.TextBox P_Cancelled;
		private System.Windows.Forms.TextBox Q_Cancelled;
		private System.Windows.Forms.TextBox R_Cancelled;
		private System.Windows.Forms.TextBox S_Cancelled;
		private System.Windows.Forms.TextBox T_Cancelled;
		private System.Windows.Forms.TextBox U_Cancelled;
		private System.Windows.Forms.Label lblStatus;
		/// <summary>
		/// Enhanced_SAPrating sits with Potential_SAPrating and Current_SAPrating as one of the
		/// four SAP rating labels in the summary.
		/// </summary>
		private System.Windows.Forms.Label Enhanced_SAPrating;
		private Lifespan.Custom_Controls.EnhancedCheckBox V_Selected;
		private System.Windows.Forms.Label V_Measure;
		private System.Windows.Forms.Label lblIndicativeCost;
		private System.Windows.Forms.Label Potential_EIrating;
		private System.Windows.Forms.Label Enhanced_EIrating;
		/// <summary>
		/// Letter labels exist for every row from A to V, 22 in all.
		/// </summary>
		private System.Windows.Forms.Label A_Letter;
		private System.Windows.Forms.Label N_Letter;
		private System.Windows.Forms.Label O_Letter;
		private System.Windows.Forms.Label P_Letter;
		private System.Windows.Forms.Label Q_Letter;
		private System.Windows.Forms.Label R_Letter;
		private System.Windows.Forms.Label S_Letter;
		private System.Windows.Forms.Label T_Letter;
		private System.Windows.Forms.Label U_Letter;
		private System.Windows.Forms.Label V_Letter;
		private System.Windows.Forms.Label B_Letter;
		private System.Windows.Forms.Label C_Letter;
		private System.Windows.Forms.Label D_Letter;
		private System.Windows.Forms.Label E_Letter;
		private System.Windows.Forms.Label F_Letter;
		private System.Windows.Forms.Label G_Letter;
		private System.Windows.Forms.Label H_Letter;
		private System.Windows.Forms.Label I_Letter;
		private System.Windows.Forms.Label J_Letter;
		private System.Windows.Forms.Label K_Letter;
		private System.Windows.Forms.Label L_Letter;
		private System.Windows.Forms.Label M_Letter;
		/// <summary>
		/// IndicativeCost labels also cover all 22 rows; G_IndicativeCost is declared last, after
		/// the higher-cost heading label.
		/// </summary>
		private System.Windows.Forms.Label A_IndicativeCost;
		private System.Windows.Forms.Label J_IndicativeCost;
		private System.Windows.Forms.Label K_IndicativeCost;
		private System.Windows.Forms.Label L_IndicativeCost;
		private System.Windows.Forms.Label M_IndicativeCost;
		private System.Windows.Forms.Label N_IndicativeCost;
		private System.Windows.Forms.Label O_IndicativeCost;
		private System.Windows.Forms.Label P_IndicativeCost;
		private System.Windows.Forms.Label Q_IndicativeCost;
		private System.Windows.Forms.Label R_IndicativeCost;
		private System.Windows.Forms.Label S_IndicativeCost;
		private System.Windows.Forms.Label T_IndicativeCost;
		private System.Windows.Forms.Label U_IndicativeCost;
		private System.Windows.Forms.Label B_IndicativeCost;
		private System.Windows.Forms.Label C_IndicativeCost;
		private System.Windows.Forms.Label D_IndicativeCost;
		private System.Windows.Forms.Label E_IndicativeCost;
		private System.Windows.Forms.Label F_IndicativeCost;
		private System.Windows.Forms.Label H_IndicativeCost;
		private System.Windows.Forms.Label I_IndicativeCost;
		private System.Windows.Forms.Label V_Status;
		private System.Windows.Forms.Label V_IndicativeCost;
		private System.Windows.Forms.Label V_EIchange;
		private System.Windows.Forms.Label V_CostSaving;
		private System.Windows.Forms.Label V_SAPchange;
		private System.Windows.Forms.TextBox V_Cancelled;
		private System.Windows.Forms.Label lblHigherCostMeasures;
		private System.Windows.Forms.Label G_IndicativeCost;
		private DottedLine dottedLine20;
		private System.Windows.Forms.Label label24;
		/// <summary>
		/// dlEnglandTop and dlEnglandBottom, with dlScotlandTop and dlScotlandBottom declared
		/// later, are the named DottedLine pairs; the rest are numbered.
		/// </summary>
		private DottedLine dlEnglandTop;
		private DottedLine dottedLine22;
		private DottedLine dlEnglandBottom;
		private DottedLine dottedLine24;
		private DottedLine dottedLine25;
		private System.Windows.Forms.Label Q_Affects;
		internal System.Windows.Forms.Label lblImprovementMeasures;
		internal System.Windows.Forms.Label lblLELPercentage;
		internal System.Windows.Forms.TextBox LELPercentage;
		/// <summary>
		/// Next to the ratings panel fields, SAPrating, EIrating, CO2emissions and EnergyCost are
		/// internal TextBoxes, so unlike the private summary labels in the grid they are reachable
		/// from other types in the assembly.
		/// </summary>
		private System.Windows.Forms.Panel pRatings;
		private System.Windows.Forms.TableLayoutPanel tlpRatings;
		internal System.Windows.Forms.Label lblSAPrating;
		internal System.Windows.Forms.TextBox SAPrating;
		internal System.Windows.Forms.Label label13;
		internal System.Windows.Forms.TextBox EIrating;
		internal System.Windows.Forms.TextBox CO2emissions;
		internal System.Windows.Forms.Label lblCO2emissions;
		private DottedLine dottedLine1;
		private DottedLine dottedLine3;
		private DottedLine dottedLine2;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsMainA;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsMainC;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsMainB;
		private DottedLine dottedLine4;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsMainD;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsMainE;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt1A;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt1B;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt1C;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt1D;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt1E;
		private DottedLine dottedLine5;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt2A;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt2B;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt2C;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt2D;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt2E;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt3A;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt3B;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt3C;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt3D;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt3E;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt4A;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt4B;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt4C;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt4D;
		private System.Windows.Forms.TableLayoutPanel tlpPropertyDetailsExt4E;
		/// <summary>
		/// lvMain is a private ListView with one column, columnHeader1; Addenda on the survey page
		/// is the only other ListView.
		/// </summary>
		private System.Windows.Forms.ListView lvMain;
		private System.Windows.Forms.ColumnHeader columnHeader1;
		private System.Windows.Forms.TableLayoutPanel tlpMainHeating1;
		private System.Windows.Forms.TableLayoutPanel tlpMainHeating2;
		/// <summary>
		/// Each main-heating page has a boiler-database and a boiler-list layout panel; the second
		/// page's panels carry the _2 suffix.
		/// </summary>
		private System.Windows.Forms.TableLayoutPanel tlpBoilerDatabase;
		private System.Windows.Forms.TableLayoutPanel tlpBoilerList;
		internal System.Windows.Forms.Label lblPrimaryHeatingType3;
		internal System.Windows.Forms.Label lblPrimaryHeatingType4;
		private System.Windows.Forms.TableLayoutPanel tlpMainHeatingOptions;
		internal System.Windows.Forms.Label lblPrimaryHeatingControlType;
		private System.Windows.Forms.TableLayoutPanel tlpMainHeatingOther;
		private DottedLine dottedLine6;
		private DottedLine dottedLine7;
		private DottedLine dottedLine9;
		private DottedLine dottedLine8;
		private DottedLine dottedLine10;
		private System.Windows.Forms.TableLayoutPanel tlpBoilerDatabase_2;
		private System.Windows.Forms.TableLayoutPanel tlpBoilerList_2;
		internal System.Windows.Forms.Label lblPrimaryHeatingType3_2;
		internal System.Windows.Forms.Label lblPrimaryHeatingType4_2;
		private System.Windows.Forms.TableLayoutPanel tlpMainHeatingOptions_2;
		internal System.Windows.Forms.Label lblPrimaryHeatingControlType_2;
		private DottedLine dottedLine11;
		private DottedLine dottedLine12;
		private DottedLine dottedLine15;
		private DottedLine dottedLine14;
		private DottedLine dottedLine13;
		private System.Windows.Forms.TableLayoutPanel tlpWHIndividual;
		private System.Windows.Forms.TableLayoutPanel tlpWHCommunity;
		/// <summary>
		/// SolarHeatingPresent and CylinderStatPresent are declared late among the layout fields
		/// but are internal CheckBoxes like the other inputs.
		/// </summary>
		internal System.Windows.Forms.CheckBox SolarHeatingPresent;
		internal System.Windows.Forms.CheckBox CylinderStatPresent;
		private DottedLine dlSolarHeating;
		private DottedLine dlCylinder;
		private DottedLine dottedLine18;
		private DottedLine dottedLine19;
		private DottedLine dottedLine26;
		private DottedLine dottedLine28;
		private DottedLine dottedLine27;
		private DottedLine dottedLine29;
		private DottedLine dottedLine30;
		private DottedLine dottedLine31;
		private DottedLine dottedLine32;
		private DottedLine dottedLine33;
		private DottedLine dottedLine34;
		private DottedLine dottedLine35;
		private DottedLine dottedLine36;
		private DottedLine dottedLine37;
		private DottedLine dlWaterHeating;
		private DottedLine dottedLine39;
		private DottedLine dottedLine40;
		private DottedLine dottedLine41;
		private DottedLine dottedLine42;
		private DottedLine dottedLine43;
		private DottedLine dottedLine44;
		private DottedLine dottedLine45;
		private DottedLine dottedLine46;
		private DottedLine dottedLine47;
		private DottedLine dottedLine48;
		private DottedLine dottedLine49;
		private DottedLine dottedLine50;
		private DottedLine dottedLine51;
		private DottedLine dottedLine52;
		private DottedLine dottedLine53;
		private DottedLine dottedLine54;
		private DottedLine dottedLine55;
		private DottedLine dottedLine56;
		private DottedLine dottedLine57;
		private DottedLine dottedLine58;
		private DottedLine dottedLine59;
		private DottedLine dottedLine60;
		private DottedLine dottedLine61;
		private DottedLine dottedLine62;
		private DottedLine dottedLine63;
		private DottedLine dottedLine64;
		private DottedLine dottedLine65;
		internal System.Windows.Forms.Label lblScotland;
		private DottedLine dottedLine66;
		private DottedLine dottedLine67;
		private DottedLine dottedLine68;
		private DottedLine dottedLine69;
		private DottedLine dottedLine70;
		private DottedLine dottedLine71;
		private DottedLine dottedLine72;
		/// <summary>
		/// One ViewBoilerDetails button per main-heating page, the second with the _2 suffix.
		/// </summary>
		internal System.Windows.Forms.Button ViewBoilerDetails;
		internal System.Windows.Forms.Button ViewBoilerDetails_2;
		/// <summary>
		/// The S_Potential summary labels for SAP rating, EI rating, CO2 emissions and energy cost
		/// are declared here and just below, apart from the other three summary columns.
		/// </summary>
		private System.Windows.Forms.Label S_Potential_SAPrating;
		private DottedLine dlScotlandBottom;
		private DottedLine dlScotlandTop;
		private System.Windows.Forms.Label S_Potential_EIrating;
		/// <summary>
		/// SaveReports is an internal CheckBox, a single user-set flag reachable from the rest of
		/// the assembly.
		/// </summary>
		internal System.Windows.Forms.CheckBox SaveReports;
		/// <summary>
		/// CO2reduction labels cover all 22 rows, declared here from M down to A and then from V
		/// down to N.
		/// </summary>
		private System.Windows.Forms.Label lblCO2reduction;
		private System.Windows.Forms.Label M_CO2reduction;
		private System.Windows.Forms.Label L_CO2reduction;
		private System.Windows.Forms.Label K_CO2reduction;
		private System.Windows.Forms.Label J_CO2reduction;
		private System.Windows.Forms.Label I_CO2reduction;
		private System.Windows.Forms.Label H_CO2reduction;
		private System.Windows.Forms.Label G_CO2reduction;
		private System.Windows.Forms.Label F_CO2reduction;
		private System.Windows.Forms.Label E_CO2reduction;
		private System.Windows.Forms.Label D_CO2reduction;
		private System.Windows.Forms.Label C_CO2reduction;
		private System.Windows.Forms.Label B_CO2reduction;
		private System.Windows.Forms.Label A_CO2reduction;
		private System.Windows.Forms.Label V_CO2reduction;
		private System.Windows.Forms.Label U_CO2reduction;
		private System.Windows.Forms.Label T_CO2reduction;
		private System.Windows.Forms.Label S_CO2reduction;
		private System.Windows.Forms.Label R_CO2reduction;
		private System.Windows.Forms.Label Q_CO2reduction;
		private System.Windows.Forms.Label P_CO2reduction;
		private System.Windows.Forms.Label O_CO2reduction;
		private System.Windows.Forms.Label N_CO2reduction;
		private System.Windows.Forms.Label lblS_Potential;
		private System.Windows.Forms.Label Enhanced_CO2emissions;
		private System.Windows.Forms.Label Potential_CO2emissions;
		private System.Windows.Forms.Label S_Potential_CO2emissions;
		private System.Windows.Forms.Label Current_CO2emissions;
		internal System.Windows.Forms.Label label7;
		/// <summary>
		/// EnergyCost is the fourth internal result TextBox, alongside SAPrating, EIrating and
		/// CO2emissions.
		/// </summary>
		internal System.Windows.Forms.TextBox EnergyCost;
		private System.Windows.Forms.Label Current_EnergyCost;
		private System.Windows.Forms.Label Enhanced_EnergyCost;
		private System.Windows.Forms.Label Potential_EnergyCost;
		private System.Windows.Forms.Label S_Potential_EnergyCost;
		/// <summary>
		/// pbStatus is the last control field; a ProgressBar's Value must stay between its Minimum
		/// and Maximum, or setting it throws an exception.
		/// </summary>
		private System.Windows.Forms.ProgressBar pbStatus;
		#endregion
	}
}
