/*
 * Builds the header row for a ReducedEnergy CSV export: one static method on the partial SAP2009
 * class joins 466 fixed column names, in a fixed order, into a single comma-separated string. It
 * takes no arguments and reads no shared state, so every call returns the same text. The order
 * runs from identity and rating results, through survey details and building fabric for the main
 * part and four extensions, to windows, floor dimensions, two heating systems, hot water,
 * renewables, and finally per-system boiler codes. No line ending is appended.
 */
using System.Data.SqlServerCe;

using RdSAP2009;
using RdSAP2009;
using RdSAP983Calculation;

#region main.cs

using System.Drawing;
using System.Windows.Forms;
using System.Data.SqlServerCe;
using System.Xml.Serialization;

using RdSAP2009;
using RdSAP983Calculation;

#endregion

namespace Lifespan
{
	#region SAP2009
	/// <summary>
	/// Summary description for SAP2009.
	/// </summary>
	public partial class SAP2009
	{
		/// <summary>
		/// Return a string of field names for ReducedEnergy data ready for CSV export
		/// </summary>
		public static string FormatReducedEnergyFieldNames()
		{
			// Starts empty so the first name can be appended with no separator. Because every
			// later name carries its separator in front, the result has no leading comma and no
			// trailing one.
			string str = "";

			// Column 1 and the only name appended without a preceding comma. A column inserted
			// ahead of it would need to go in bare, and this name would then need a comma. The
			// column numbers given in the comments below count from here.
			str += "PropertyCode";
			// The names from Updated to CloneType are joined with a bare comma, unlike all later
			// columns.
			str += ",Updated";
			str += ",SurveyorName";
			str += ",Comments";
			str += ",CloneType";
			// Rating results come in groups. SAP and EI each have value, rating and band, while
			// DER and TER have value and rating only, giving ten columns from SAPValue to
			// TERRating.
			str += ",SAPValue";
			// From this name on, each separator is a comma followed by a space. The raw header
			// text for every later column therefore begins with a space, which code matching these
			// columns by exact name will see unless it trims fields.
			str += ", SAPRating";
			str += ", SAPBand";
			str += ", EIValue";
			str += ", EIRating";
			str += ", EIBand";
			str += ", DERValue";
			str += ", DERRating";
			str += ", TERValue";
			str += ", TERRating";
			str += ", PrimaryEnergy";
			str += ", PrimaryEnergyM2";
			str += ", EnergyCost";
			str += ", CO2emissions";
			str += ", RHISpaceHeating";
			str += ", RHIWaterHeating";
			// Survey metadata follows. Rows written under this header line up with it only if
			// their values come in this same order, so moving any name here shifts every column
			// after it.
			str += ", SAPversion";
			str += ", SAPsystem";
			str += ", SurveyDate";
			str += ", Competency";
			str += ", TransactionType";
			str += ", WelshEPC";
			str += ", ScotlandCR";
			str += ", ScotlandER";
			str += ", RPD";
			str += ", Region";
			str += ", Region2";
			str += ", DwellingType1";
			str += ", DwellingType2";
			str += ", DwellingType3";
			str += ", VentilationType";
			str += ", TerrainType";
			str += ", NoOfRooms";
			str += ", NoOfHeatedRooms";
			// Ten numbered addenda columns, Addenda1 to Addenda10, occupy columns 40 to 49.
			str += ", Addenda1";
			str += ", Addenda2";
			str += ", Addenda3";
			str += ", Addenda4";
			str += ", Addenda5";
			str += ", Addenda6";
			str += ", Addenda7";
			str += ", Addenda8";
			str += ", Addenda9";
			str += ", Addenda10";
			// Main-part fabric, 26 names. They include an alternative wall (WallLocationAlt to
			// WallAreaAlt) and FirstFloorType, neither of which the extension blocks below repeat.
			str += ", AgeBandMain";
			str += ", NoOfStoreys";
			str += ", WallConstructionMain";
			str += ", WallInsulationMain";
			str += ", WallInsulationEvidenceMain";
			str += ", WallLocationAlt";
			str += ", WallConstructionAlt";
			str += ", WallInsulationAlt";
			str += ", WallInsulationEvidenceAlt";
			str += ", WallAreaAlt";
			str += ", GroundFloorType";
			str += ", GroundFloorConstruction";
			str += ", GroundFloorInsulation";
			str += ", GroundFloorInsulationEvidence";
			str += ", FirstFloorType";
			str += ", RoofConstructionMain";
			str += ", RoofAccessMain";
			str += ", RoofInsulationTypeMain";
			str += ", RoofInsulationThicknessMain";
			str += ", RoofInsulationExtraMain";
			str += ", RoofInsulationEvidenceMain";
			str += ", AgeBandRoof";
			str += ", RoomsInRoofInsulationTypeMain";
			str += ", RoomsInRoofInsulationThicknessMain";
			str += ", RoomsInRoofWallInsulationThicknessMain";
			str += ", RoomsInRoofInsulationEvidenceMain";
			// This is the first of four extension blocks, each with the same 20 names in the same
			// order: age band, storeys, wall, ground floor, roof and rooms-in-roof. Only the
			// suffix changes, so a field's column in each extension is 20 further on than in the
			// one before. For example, AgeBandExtension is column 76 and AgeBandExtension2 is
			// column 96.
			str += ", AgeBandExtension";
			str += ", NoOfStoreysExtension";
			str += ", WallConstructionExtension";
			str += ", WallInsulationExtension";
			str += ", WallInsulationEvidenceExtension";
			str += ", GroundFloorTypeExtension";
			str += ", GroundFloorConstructionExtension";
			str += ", GroundFloorInsulationExtension";
			str += ", GroundFloorInsulationEvidenceExtension";
			str += ", RoofConstructionExtension";
			str += ", RoofAccessExtension";
			str += ", RoofInsulationTypeExtension";
			str += ", RoofInsulationThicknessExtension";
			str += ", RoofInsulationExtraExtension";
			str += ", RoofInsulationEvidenceExtension";
			str += ", AgeBandRoofExtension";
			str += ", RoomsInRoofInsulationTypeExtension";
			str += ", RoomsInRoofInsulationThicknessExtension";
			str += ", RoomsInRoofWallInsulationThicknessExtension";
			str += ", RoomsInRoofInsulationEvidenceExtension";
			str += ", AgeBandExtension2";
			str += ", NoOfStoreysExtension2";
			str += ", WallConstructionExtension2";
			str += ", WallInsulationExtension2";
			str += ", WallInsulationEvidenceExtension2";
			str += ", GroundFloorTypeExtension2";
			str += ", GroundFloorConstructionExtension2";
			str += ", GroundFloorInsulationExtension2";
			str += ", GroundFloorInsulationEvidenceExtension2";
			str += ", RoofConstructionExtension2";
			str += ", RoofAccessExtension2";
			str += ", RoofInsulationTypeExtension2";
			str += ", RoofInsulationThicknessExtension2";
			str += ", RoofInsulationExtraExtension2";
			str += ", RoofInsulationEvidenceExtension2";
			str += ", AgeBandRoofExtension2";
			str += ", RoomsInRoofInsulationTypeExtension2";
			str += ", RoomsInRoofInsulationThicknessExtension2";
			str += ", RoomsInRoofWallInsulationThicknessExtension2";
			str += ", RoomsInRoofInsulationEvidenceExtension2";
			str += ", AgeBandExtension3";
			str += ", NoOfStoreysExtension3";
			str += ", WallConstructionExtension3";
			str += ", WallInsulationExtension3";
			str += ", WallInsulationEvidenceExtension3";
			str += ", GroundFloorTypeExtension3";
			str += ", GroundFloorConstructionExtension3";
			str += ", GroundFloorInsulationExtension3";
			str += ", GroundFloorInsulationEvidenceExtension3";
			str += ", RoofConstructionExtension3";
			str += ", RoofAccessExtension3";
			str += ", RoofInsulationTypeExtension3";
			str += ", RoofInsulationThicknessExtension3";
			str += ", RoofInsulationExtraExtension3";
			str += ", RoofInsulationEvidenceExtension3";
			str += ", AgeBandRoofExtension3";
			str += ", RoomsInRoofInsulationTypeExtension3";
			str += ", RoomsInRoofInsulationThicknessExtension3";
			str += ", RoomsInRoofWallInsulationThicknessExtension3";
			str += ", RoomsInRoofInsulationEvidenceExtension3";
			// The fourth and last extension block, ending at column 155. Anything inserted after
			// it moves every window, dimension and heating column that follows.
			str += ", AgeBandExtension4";
			str += ", NoOfStoreysExtension4";
			str += ", WallConstructionExtension4";
			str += ", WallInsulationExtension4";
			str += ", WallInsulationEvidenceExtension4";
			str += ", GroundFloorTypeExtension4";
			str += ", GroundFloorConstructionExtension4";
			str += ", GroundFloorInsulationExtension4";
			str += ", GroundFloorInsulationEvidenceExtension4";
			str += ", RoofConstructionExtension4";
			str += ", RoofAccessExtension4";
			str += ", RoofInsulationTypeExtension4";
			str += ", RoofInsulationThicknessExtension4";
			str += ", RoofInsulationExtraExtension4";
			str += ", RoofInsulationEvidenceExtension4";
			str += ", AgeBandRoofExtension4";
			str += ", RoomsInRoofInsulationTypeExtension4";
			str += ", RoomsInRoofInsulationThicknessExtension4";
			str += ", RoomsInRoofWallInsulationThicknessExtension4";
			str += ", RoomsInRoofInsulationEvidenceExtension4";
			// Five main-part glazing columns come before the numbered window lists.
			str += ", WindowAreaMain";
			str += ", DoubleGlazingMultipleMain";
			str += ", DoubleGlazingPercentageMain";
			str += ", DoubleGlazingTypeMain";
			str += ", DoubleGlazingInstalledMain";
			// Windows are laid out by attribute rather than by window: twelve locations, then
			// twelve types, twelve areas and twelve Rooflight values. The four values for one
			// window therefore sit 12 columns apart; window 3 uses columns 163, 175, 187 and 199.
			str += ", WindowLocation1";
			str += ", WindowLocation2";
			str += ", WindowLocation3";
			str += ", WindowLocation4";
			str += ", WindowLocation5";
			str += ", WindowLocation6";
			str += ", WindowLocation7";
			str += ", WindowLocation8";
			str += ", WindowLocation9";
			str += ", WindowLocation10";
			str += ", WindowLocation11";
			str += ", WindowLocation12";
			str += ", WindowType1";
			str += ", WindowType2";
			str += ", WindowType3";
			str += ", WindowType4";
			str += ", WindowType5";
			str += ", WindowType6";
			str += ", WindowType7";
			str += ", WindowType8";
			str += ", WindowType9";
			str += ", WindowType10";
			str += ", WindowType11";
			str += ", WindowType12";
			str += ", WindowArea1";
			str += ", WindowArea2";
			str += ", WindowArea3";
			str += ", WindowArea4";
			str += ", WindowArea5";
			str += ", WindowArea6";
			str += ", WindowArea7";
			str += ", WindowArea8";
			str += ", WindowArea9";
			str += ", WindowArea10";
			str += ", WindowArea11";
			str += ", WindowArea12";
			str += ", Rooflight1";
			str += ", Rooflight2";
			str += ", Rooflight3";
			str += ", Rooflight4";
			str += ", Rooflight5";
			str += ", Rooflight6";
			str += ", Rooflight7";
			str += ", Rooflight8";
			str += ", Rooflight9";
			str += ", Rooflight10";
			str += ", Rooflight11";
			str += ", Rooflight12";
			// A single DimensionType column, number 209, comes before all floor measurements.
			str += ", DimensionType";
			// Main-part dimensions cover Ground through Seventh floor, each with area, height and
			// perimeter, then RoofFloorArea. That makes 25 columns, from 210 to 234.
			str += ", GroundFloorArea";
			str += ", GroundFloorHeight";
			str += ", GroundFloorPerimeter";
			str += ", FirstFloorArea";
			str += ", FirstFloorHeight";
			str += ", FirstFloorPerimeter";
			str += ", SecondFloorArea";
			str += ", SecondFloorHeight";
			str += ", SecondFloorPerimeter";
			str += ", ThirdFloorArea";
			str += ", ThirdFloorHeight";
			str += ", ThirdFloorPerimeter";
			str += ", FourthFloorArea";
			str += ", FourthFloorHeight";
			str += ", FourthFloorPerimeter";
			str += ", FifthFloorArea";
			str += ", FifthFloorHeight";
			str += ", FifthFloorPerimeter";
			str += ", SixthFloorArea";
			str += ", SixthFloorHeight";
			str += ", SixthFloorPerimeter";
			str += ", SeventhFloorArea";
			str += ", SeventhFloorHeight";
			str += ", SeventhFloorPerimeter";
			str += ", RoofFloorArea";
			// The same 25-name dimension block repeats for each of the four extensions with only
			// the suffix changed. GroundFloorAreaExtension is column 235, and each later
			// extension's counterpart is 25 columns further on, up to GroundFloorAreaExtension4 at
			// column 310.
			str += ", GroundFloorAreaExtension";
			str += ", GroundFloorHeightExtension";
			str += ", GroundFloorPerimeterExtension";
			str += ", FirstFloorAreaExtension";
			str += ", FirstFloorHeightExtension";
			str += ", FirstFloorPerimeterExtension";
			str += ", SecondFloorAreaExtension";
			str += ", SecondFloorHeightExtension";
			str += ", SecondFloorPerimeterExtension";
			str += ", ThirdFloorAreaExtension";
			str += ", ThirdFloorHeightExtension";
			str += ", ThirdFloorPerimeterExtension";
			str += ", FourthFloorAreaExtension";
			str += ", FourthFloorHeightExtension";
			str += ", FourthFloorPerimeterExtension";
			str += ", FifthFloorAreaExtension";
			str += ", FifthFloorHeightExtension";
			str += ", FifthFloorPerimeterExtension";
			str += ", SixthFloorAreaExtension";
			str += ", SixthFloorHeightExtension";
			str += ", SixthFloorPerimeterExtension";
			str += ", SeventhFloorAreaExtension";
			str += ", SeventhFloorHeightExtension";
			str += ", SeventhFloorPerimeterExtension";
			str += ", RoofFloorAreaExtension";
			str += ", GroundFloorAreaExtension2";
			str += ", GroundFloorHeightExtension2";
			str += ", GroundFloorPerimeterExtension2";
			str += ", FirstFloorAreaExtension2";
			str += ", FirstFloorHeightExtension2";
			str += ", FirstFloorPerimeterExtension2";
			str += ", SecondFloorAreaExtension2";
			str += ", SecondFloorHeightExtension2";
			str += ", SecondFloorPerimeterExtension2";
			str += ", ThirdFloorAreaExtension2";
			str += ", ThirdFloorHeightExtension2";
			str += ", ThirdFloorPerimeterExtension2";
			str += ", FourthFloorAreaExtension2";
			str += ", FourthFloorHeightExtension2";
			str += ", FourthFloorPerimeterExtension2";
			str += ", FifthFloorAreaExtension2";
			str += ", FifthFloorHeightExtension2";
			str += ", FifthFloorPerimeterExtension2";
			str += ", SixthFloorAreaExtension2";
			str += ", SixthFloorHeightExtension2";
			str += ", SixthFloorPerimeterExtension2";
			str += ", SeventhFloorAreaExtension2";
			str += ", SeventhFloorHeightExtension2";
			str += ", SeventhFloorPerimeterExtension2";
			str += ", RoofFloorAreaExtension2";
			str += ", GroundFloorAreaExtension3";
			str += ", GroundFloorHeightExtension3";
			str += ", GroundFloorPerimeterExtension3";
			str += ", FirstFloorAreaExtension3";
			str += ", FirstFloorHeightExtension3";
			str += ", FirstFloorPerimeterExtension3";
			str += ", SecondFloorAreaExtension3";
			str += ", SecondFloorHeightExtension3";
			str += ", SecondFloorPerimeterExtension3";
			str += ", ThirdFloorAreaExtension3";
			str += ", ThirdFloorHeightExtension3";
			str += ", ThirdFloorPerimeterExtension3";
			str += ", FourthFloorAreaExtension3";
			str += ", FourthFloorHeightExtension3";
			str += ", FourthFloorPerimeterExtension3";
			str += ", FifthFloorAreaExtension3";
			str += ", FifthFloorHeightExtension3";
			str += ", FifthFloorPerimeterExtension3";
			str += ", SixthFloorAreaExtension3";
			str += ", SixthFloorHeightExtension3";
			str += ", SixthFloorPerimeterExtension3";
			str += ", SeventhFloorAreaExtension3";
			str += ", SeventhFloorHeightExtension3";
			str += ", SeventhFloorPerimeterExtension3";
			str += ", RoofFloorAreaExtension3";
			str += ", GroundFloorAreaExtension4";
			str += ", GroundFloorHeightExtension4";
			str += ", GroundFloorPerimeterExtension4";
			str += ", FirstFloorAreaExtension4";
			str += ", FirstFloorHeightExtension4";
			str += ", FirstFloorPerimeterExtension4";
			str += ", SecondFloorAreaExtension4";
			str += ", SecondFloorHeightExtension4";
			str += ", SecondFloorPerimeterExtension4";
			str += ", ThirdFloorAreaExtension4";
			str += ", ThirdFloorHeightExtension4";
			str += ", ThirdFloorPerimeterExtension4";
			str += ", FourthFloorAreaExtension4";
			str += ", FourthFloorHeightExtension4";
			str += ", FourthFloorPerimeterExtension4";
			str += ", FifthFloorAreaExtension4";
			str += ", FifthFloorHeightExtension4";
			str += ", FifthFloorPerimeterExtension4";
			str += ", SixthFloorAreaExtension4";
			str += ", SixthFloorHeightExtension4";
			str += ", SixthFloorPerimeterExtension4";
			str += ", SeventhFloorAreaExtension4";
			str += ", SeventhFloorHeightExtension4";
			str += ", SeventhFloorPerimeterExtension4";
			str += ", RoofFloorAreaExtension4";
			// First heating system: 15 columns from PrimaryHeatingType1 to NoOfOpenChimneys. They
			// include boiler selection by manufacturer, model and version, plus meter, mains gas
			// and chimney fields.
			str += ", PrimaryHeatingType1";
			str += ", PrimaryHeatingType2";
			str += ", BoilerSelect";
			str += ", BoilerManufacturer";
			str += ", BoilerModel";
			str += ", BoilerVersion";
			str += ", PrimaryHeatingType3";
			str += ", PrimaryHeatingType4";
			str += ", PrimaryHeatingControlType";
			str += ", FlueType";
			str += ", FanAssistedPresent";
			str += ", PrimaryHeatingEmitterType";
			str += ", MeterType";
			str += ", MainsGasAvailable";
			str += ", NoOfOpenChimneys";
			// Second heating system, marked by the _2 suffix. It is not a copy of the block above:
			// it adds BoilerDHWOnly_2 and BoilerFraction_2 and has no counterparts for MeterType,
			// MainsGasAvailable or NoOfOpenChimneys. The two blocks cannot be mapped to each other
			// by a fixed offset.
			str += ", PrimaryHeatingType1_2";
			str += ", PrimaryHeatingType2_2";
			str += ", BoilerSelect_2";
			str += ", BoilerManufacturer_2";
			str += ", BoilerModel_2";
			str += ", BoilerVersion_2";
			str += ", PrimaryHeatingType3_2";
			str += ", PrimaryHeatingType4_2";
			str += ", BoilerDHWOnly_2";
			str += ", BoilerFraction_2";
			str += ", PrimaryHeatingControlType_2";
			str += ", FlueType_2";
			str += ", FanAssistedPresent_2";
			str += ", PrimaryHeatingEmitterType_2";
			// CHP fields run fuel, heat efficiency, electrical efficiency, then fraction, followed
			// by MainsDistributionType.
			str += ", CHPFuel";
			str += ", CHPHeatEfficiency";
			str += ", CHPElectricalEfficiency";
			str += ", CHPfraction";
			str += ", MainsDistributionType";
			// Secondary heating comes next, then water heating: fuel, immersion options, cylinder
			// size, insulation, cylinder stat and solar presence.
			str += ", SecondaryHeatingType1";
			str += ", SecondaryHeatingType2";
			str += ", WaterHeatingType";
			str += ", ElectricImmersionSeparateCylinder";
			str += ", ElectricImmersionOffPeak";
			str += ", WaterHeatingFuel";
			str += ", CylinderSize";
			str += ", CylinderInsulationType";
			str += ", CylinderInsulationThickness";
			str += ", CylinderStatPresent";
			str += ", SolarHeatingPresent";
			// These DHWOnly columns resemble the CHP ones but add Source and Charging. Here
			// Fraction comes before ElectricalEfficiency, the reverse of the CHP order, so the two
			// groups cannot be filled by one shared routine in the same sequence.
			str += ", DHWOnlySource";
			str += ", DHWOnlyFuel";
			str += ", DHWOnlyHeatEfficiency";
			str += ", DHWOnlyFraction";
			str += ", DHWOnlyElectricalEfficiency";
			str += ", DHWOnlyCharging";
			str += ", DHWOnlyMainsDistributionType";
			// Lighting counts, then PV details, wind and fixed air conditioning presence.
			str += ", NoOfLights";
			str += ", NoOfLEL";
			str += ", LELPercentage";
			str += ", PVPresent";
			str += ", PVKnown";
			str += ", PVPower";
			str += ", PVOrientation";
			str += ", PVAngle";
			str += ", PVShading";
			str += ", PVPercentage";
			str += ", WTPresent";
			str += ", FixedAirConditioningPresent";
			// Conservatory dimensions and glazing, then block corridor, wall length, floor level
			// and storeys.
			str += ", ConservatoryType";
			str += ", ConservatoryArea";
			str += ", ConservatoryPerimeter";
			str += ", ConservatoryHeight";
			str += ", ConservatoryDoubleGlazed";
			str += ", BlockCorridorType";
			str += ", BlockWallLength";
			str += ", BlockFloorLevel";
			str += ", BlockNoOfStoreys";
			// Version and date pairs for ED and for the boiler database.
			str += ", EDVersion";
			str += ", EDDate";
			str += ", BoilerDatabaseVersion";
			str += ", BoilerDatabaseDate";
			str += ", HeatingSeparate";
			// From here the columns hold per-system boiler and heating codes. There are 24 names
			// for the first system, then the same 24 with an _2 suffix in exactly the same order,
			// so each second-system column is 24 further on than its first-system twin.
			// PrimaryHeatingGroup is column 413 and PrimaryHeatingGroup_2 is column 437.
			str += ", PrimaryHeatingGroup";
			str += ", BoilerEfficiency";
			str += ", BoilerCode";
			str += ", AutoFanAssisted";
			str += ", NoOfWarmAir";
			str += ", CondensingBoiler";
			str += ", HeatingCodePrimary";
			str += ", FuelCodePrimary";
			str += ", HeatingCodeControls";
			// The names from here to _HWVessel begin with an underscore. It is part of the header
			// text and must be kept by anything that matches on it.
			str += ", _LastYearOfManufacture";
			str += ", _MainType";
			str += ", _FlueType";
			str += ", _StoreType";
			str += ", _StoreVolume";
			str += ", _StoreInsulationType";
			str += ", _StoreInsulationThickness";
			str += ", _AutoCombi";
			str += ", _StorageCombi";
			str += ", _Combi";
			str += ", _FanAssisted";
			str += ", _BoilerECase";
			str += ", _BoilerEWater";
			str += ", _ServiceProvision";
			str += ", _HWVessel";
			// This second-system twin block ends with _HWVessel_2 at column 460.
			str += ", PrimaryHeatingGroup_2";
			str += ", BoilerEfficiency_2";
			str += ", BoilerCode_2";
			str += ", AutoFanAssisted_2";
			str += ", NoOfWarmAir_2";
			str += ", CondensingBoiler_2";
			str += ", HeatingCodePrimary_2";
			str += ", FuelCodePrimary_2";
			str += ", HeatingCodeControls_2";
			str += ", _LastYearOfManufacture_2";
			str += ", _MainType_2";
			str += ", _FlueType_2";
			str += ", _StoreType_2";
			str += ", _StoreVolume_2";
			str += ", _StoreInsulationType_2";
			str += ", _StoreInsulationThickness_2";
			str += ", _AutoCombi_2";
			str += ", _StorageCombi_2";
			str += ", _Combi_2";
			str += ", _FanAssisted_2";
			str += ", _BoilerECase_2";
			str += ", _BoilerEWater_2";
			str += ", _ServiceProvision_2";
			str += ", _HWVessel_2";
			// Closing codes for secondary heating, water heating and the DHW-only source, none of
			// which has an _2 counterpart. DHWOnlyFuelCode is the last column, number 466.
			str += ", HeatingCodeSecondary";
			str += ", FuelCodeSecondary";
			str += ", HeatingCodeWater";
			str += ", FuelCodeWater";
			str += ", DHWOnlyHeatingCode";
			str += ", DHWOnlyFuelCode";

			// Returns the header with no trailing separator and no line ending, so any newline has
			// to come from the way the caller writes it.
			return str;
		}

	}
	#endregion
}
