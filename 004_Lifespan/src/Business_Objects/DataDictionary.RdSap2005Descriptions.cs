/*
 * Translates an internal field name into the label shown for it, using one private method of the
 * partial DataDictionary class that is a single string switch. Each case returns a fixed literal,
 * so the method keeps no state, needs no setup and gives the same answer for the same input in any
 * order of calls. Names with no case fall through to the default branch and come back unchanged. A
 * group of listed names map to an empty string instead. Because the method is private, only other
 * members of DataDictionary can call it.
 */
using System;

namespace Lifespan.Business_Objects
{
	/// <summary>
	/// Stores the human description for a fieldname for any RdSAP
	/// </summary>
	public partial class DataDictionary
	{
		/// <summary>
		/// Returns the human readable version of the field.
		/// </summary>
		/// <param name="Fieldname">Fieldname</param>
		/// <returns>Human Description</returns>
		private string GetRdSap2005HumanDescription ( string Fieldname )
		{
			// C# string switches use ordinal, case-sensitive equality, so only an exact spelling
			// matches: "Comments" yields "Site Notes", but "comments" or "Comments " reaches the
			// default and is returned as typed. A null Fieldname matches no constant case, so it
			// also lands in the default and the method returns null rather than throwing. The
			// compiler rejects two identical case labels, so each field name can appear here only
			// once; adding a key that already exists fails the build rather than overriding the
			// earlier entry.
			switch ( Fieldname )
			{
				// Case order has no effect on the result, since at most one constant label can
				// match, so new entries can go anywhere; the braces around each return only open a
				// block scope.
				case "Comments":
					{
						return "Site Notes";
					}
				// The label need not resemble the key: CloneType is shown as "Current Status", so
				// text derived from the field name would differ from what this method returns.
				case "CloneType":
					{
						return "Current Status";
					}
				// Main, extension and roof age bands share the "Age Band" stem and differ only by
				// prefix, a pattern repeated for most main and extension pairs further down.
				case "AgeBandExtension":
					{
						return "Extension Age Band";
					}
				case "AgeBandMain":
					{
						return "Age Band";
					}
				case "AgeBandRoof":
					{
						return "Roof Age Band";
					}
				// Units are carried inside the label in brackets, m2 for areas and m for heights
				// and perimeters; they are returned as text only, and no value is converted here.
				case "BasementFloorArea":
					{
						return "Basement Floor Area (m2)";
					}
				case "BasementFloorHeight":
					{
						return "Basement Floor Height (m)";
					}
				case "BasementFloorPerimeter":
					{
						return "Basement Floor Perimeter (m)";
					}
				case "BasementPresent":
					{
						return "Basement Present";
					}
				case "BlockCorridorType":
					{
						return "Corridor Type";
					}
				case "BlockFloorLevel":
					{
						return "Storey Level";
					}
				case "BlockFloorType":
					{
						return "Floor Type";
					}
				// The Block prefix of these keys is dropped from the shown text, e.g.
				// BlockFloorLevel becomes "Storey Level" and BlockFloorType becomes "Floor Type".
				case "BlockNoOfStoreys":
					{
						return "No of Storeys in Block";
					}
				case "BlockWallLength":
					{
						return "Length of Wall Between Flat and Corridor (m)";
					}
				// The returned text is identical to the key, so the result is the same as if the
				// case were absent and the default echoed the name; the same holds for
				// CO2emissions, Competency, EIrating, EIvalue, EnergyCode, EnergyCost,
				// ImmersionType, PrimaryEnergy, PrimaryEnergyM2, PropertyCode, Region and the five
				// SAP keys.
				case "BoilerEfficiency":
					{
						return "BoilerEfficiency";
					}
				// Boiler manufacturer, model, select and version map to single words with no
				// "Boiler" in them, so the returned text alone does not say which group of fields
				// it belongs to.
				case "BoilerManufacturer":
					{
						return "Brand";
					}
				case "BoilerModel":
					{
						return "Model";
					}
				case "BoilerSelect":
					{
						return "Source";
					}
				case "BoilerVersion":
					{
						return "Qualifier";
					}
				case "CO2emissions":
					{
						return "CO2emissions";
					}
				case "Competency":
					{
						return "Competency";
					}
				case "ConservatoryArea":
					{
						return "Conservatory Area (m2)";
					}
				case "ConservatoryDoubleGlazed":
					{
						return "Double Glazed";
					}
				// ConservatoryHeight is counted in half storeys of the main dwelling rather than
				// metres, and the label says so instead of carrying an (m) unit.
				case "ConservatoryHeight":
					{
						return "Height (No of Half Storeys of Main Dwelling)";
					}
				case "ConservatoryPerimeter":
					{
						return "Conservatory Perimeter (m)";
					}
				case "ConservatoryPresent":
					{
						return "Conservatory";
					}
				case "ConsultantName":
					{
						return "Consultant Name";
					}
				// Cylinder fields use the abbreviated prefix "Cyl" in the returned text; the
				// abbreviation is not expanded anywhere in this method.
				case "CylinderInsulationThickness":
					{
						return "Cyl Ins Thickness";
					}
				case "CylinderInsulationType":
					{
						return "Cyl Ins Type";
					}
				case "CylinderSize":
					{
						return "Cyl Volume";
					}
				case "CylinderStatPresent":
					{
						return "Cyl Stat";
					}
				case "DERrating":
					{
						return "DER rating";
					}
				case "DERvalue":
					{
						return "DER value";
					}
				case "DimensionType":
					{
						return "Dimension Type";
					}
				// Main-dwelling glazing labels have no prefix, while the matching Extension keys
				// just below prepend "Extension " to the same wording.
				case "DoubleGlazingInstalledMain":
					{
						return "DG Installed";
					}
				case "DoubleGlazingPercentageMain":
					{
						return "Percent DG";
					}
				case "DoubleGlazingInstalledExtension":
					{
						return "Extension DG Installed";
					}
				case "DoubleGlazingPercentageExtension":
					{
						return "Extension Percent DG";
					}
				// DwellingType1 and DwellingType2 are told apart only by the trailing digit in the
				// key; the labels give "Built Form" and "Detachment/ Position", with the space
				// after the slash kept as written.
				case "DwellingType1":
					{
						return "Built Form";
					}
				case "DwellingType2":
					{
						return "Detachment/ Position";
					}
				case "EIband":
					{
						return "EI band";
					}
				case "EIrating":
					{
						return "EIrating";
					}
				case "EIvalue":
					{
						return "EIvalue";
					}
				case "EnergyCode":
					{
						return "EnergyCode";
					}
				case "EnergyCost":
					{
						return "EnergyCost";
					}
				case "FirstFloorArea":
					{
						return "First Floor Area (m2)";
					}
				case "FirstFloorAreaExtension":
					{
						return "Extension First Floor Area (m2)";
					}
				case "FirstFloorHeight":
					{
						return "First Floor Height (m)";
					}
				case "FirstFloorHeightExtension":
					{
						return "Extension First Floor Height (m)";
					}
				case "GroundFloorArea":
					{
						return "Ground Floor Area (m2)";
					}
				case "GroundFloorAreaExtension":
					{
						return "Extension Ground Floor Area (m2)";
					}
				case "GroundFloorHeight":
					{
						return "Ground Floor Height (m)";
					}
				case "GroundFloorHeightExtension":
					{
						return "Extension Ground Floor Height (m)";
					}
				case "GroundFloorPerimeter":
					{
						return "Ground Floor Perimeter (m)";
					}
				case "GroundFloorPerimeterExtension":
					{
						return "Extension Ground Floor Perimeter (m)";
					}
				case "ImmersionType":
					{
						return "ImmersionType";
					}
				case "LELpercentage":
					{
						return "% of Fixed Low Energy Lighting Outlets";
					}
				case "MainsGasAvailable":
					{
						return "Mains Gas";
					}
				case "NoOfOpenChimneys":
					{
						return "Fireplaces";
					}
				case "NoOfRooms":
					{
						return "No of Habitable Rooms";
					}
				case "NoOfStoreys":
					{
						return "No of Floors";
					}
				// NoOfStoreys and NoOfStoreysExtension both return "No of Floors", so a
				// description alone does not identify its field; labels are also shared by
				// WallConstructionMain and WallConstructionAlt, AgeBandExtension and
				// AgeBandRoofExtension, AgeBandExtension2 and AgeBandRoofExtension2,
				// WaterHeatingType and WaterHeatingTypeRDSAP, and ConservatoryPresent and
				// ConservatoryType.
				case "NoOfStoreysExtension":
					{
						return "No of Floors";
					}
				case "PrimaryEnergy":
					{
						return "PrimaryEnergy";
					}
				case "PrimaryEnergyM2":
					{
						return "PrimaryEnergyM2";
					}
				case "PrimaryHeatingControlType":
					{
						return "Main Heating System Controls";
					}
				case "PrimaryHeatingEmitterType":
					{
						return "Emitter";
					}
				// The four PrimaryHeatingType keys are numbered 1 to 4; 1 and 2 get the plain
				// labels Heat and Fuel, while 3 and 4 are labelled by a table reference with (1)
				// and (2) suffixes.
				case "PrimaryHeatingType1":
					{
						return "Heat";
					}
				case "PrimaryHeatingType2":
					{
						return "Fuel";
					}
				case "PrimaryHeatingType3":
					{
						return "SAP 2005 Table 4b (1)";
					}
				case "PrimaryHeatingType4":
					{
						return "SAP 2005 Table 4b (2)";
					}
				case "PropertyCode":
					{
						return "PropertyCode";
					}
				case "PVpercentage":
					{
						return "% of Eternal Roof Area with PVs";
					}
				case "PVpresent":
					{
						return "Photovoltaic Unit";
					}
				case "Region":
					{
						return "Region";
					}
				case "RoofConstructionExtension":
					{
						return "Extension Roof Construction";
					}
				case "RoofConstructionMain":
					{
						return "Roof Construction";
					}
				case "RoofFloorArea":
					{
						return "Rooms in Roof Area(m2)";
					}
				case "RoofInsulationThicknessExtension":
					{
						return "Extension Ins Thickness";
					}
				case "RoofInsulationThicknessMain":
					{
						return "Ins Thickness";
					}
				case "RoofInsulationTypeExtension":
					{
						return "Extension Insulation";
					}
				case "RoofInsulationTypeMain":
					{
						return "Insulation";
					}
				case "SAPband":
					{
						return "SAPband";
					}
				case "SAPrating":
					{
						return "SAPrating";
					}
				case "SAPsystem":
					{
						return "SAPsystem";
					}
				case "SAPvalue":
					{
						return "SAPvalue";
					}
				case "SAPversion":
					{
						return "SAPversion";
					}
				case "SecondaryHeatingType1":
					{
						return "Heating Fuel";
					}
				case "SecondaryHeatingType2":
					{
						return "Heating Type";
					}
				case "SecondFloorArea":
					{
						return "Second Floor Area (m2)";
					}
				case "SecondFloorAreaExtension":
					{
						return "Extension Second Floor Area (m2)";
					}
				case "SecondFloorHeight":
					{
						return "Second Floor Height (m)";
					}
				case "SecondFloorHeightExtension":
					{
						return "Extension Second Floor Height (m)";
					}
				case "SolarHeatingPresent":
					{
						return "Solar Water Htg Panel";
					}
				case "SurveyDate":
					{
						return "Survey Date";
					}
				case "SurveyorName":
					{
						return "Surveyor Name";
					}
				// From here on a number of keys return the empty string; because an explicit case
				// exists, the default is not reached for them, so the caller gets "" rather than
				// the key echoed back.
				case "Telephone":
					{
						return "";
					}
				case "TERrating":
					{
						return "";
					}
				case "TERvalue":
					{
						return "";
					}
				case "ThirdFloorArea":
					{
						return "Third Floor Area (m2)";
					}
				case "ThirdFloorAreaExtension":
					{
						return "Extension Third Floor Area (m2)";
					}
				case "ThirdFloorHeight":
					{
						return "Third Floor Height (m)";
					}
				case "ThirdFloorHeightExtension":
					{
						return "Extension Third Floor Height (m)";
					}
				case "VentilationType":
					{
						return "Ventilation Type";
					}
				// Alt keys sit beside the Main and Extension keys; WallAreaAlt carries an area
				// unit, while WallLocationAlt and WallInsulationAlt are plain labels.
				case "WallAreaAlt":
					{
						return "Alt Wall Area (m2)";
					}
				// WallConstructionAlt returns the same text as WallConstructionMain, with no "Alt"
				// prefix, unlike the other Alt labels around it.
				case "WallConstructionAlt":
					{
						return "Wall Construction";
					}
				case "WallConstructionExtension":
					{
						return "Extension Wall Construction";
					}
				case "WallConstructionMain":
					{
						return "Wall Construction";
					}
				case "WallInsulationAlt":
					{
						return "Alt Wall Insulation";
					}
				case "WallInsulationExtension":
					{
						return "Extension Wall Insulation";
					}
				case "WallInsulationMain":
					{
						return "Wall Insulation";
					}
				case "WallLocationAlt":
					{
						return "Alt Wall Location";
					}
				case "WaterHeatingType":
					{
						return "Water Htg Type";
					}
				case "WindowAreaMain":
					{
						return "Window Area Type";
					}
				case "WindowAreaExtension":
					{
						return "Extension Window Area Type";
					}

				// NoOfOpenFlues, NoOfGasFires, SolarHeatingCylinderSize, BoilerDatabaseVersion,
				// BoilerDatabaseDate and BoilerCode all return empty text; deleting one of these
				// cases would make the default return the raw key instead.
				case "NoOfOpenFlues":
					{
						return "";
					}

				case "NoOfGasFires":
					{
						return "";
					}

				case "SolarHeatingCylinderSize":
					{
						return "";
					}

				case "BoilerDatabaseVersion":
					{
						return "";
					}

				case "BoilerDatabaseDate":
					{
						return "";
					}

				case "BoilerCode":
					{
						return "";
					}

				case "AutoFanAssisted":
					{
						return "";
					}
				case "NoOfWarmAir":
					{
						return "";
					}
				case "Updated":
					{
						return "";
					}
				// CHPFuel, CHPFraction and the two CHP efficiency keys get labels, while
				// CommunityHeatingKnown between them returns empty text.
				case "CHPFuel":
					{
						return "CHP Fuel";
					}
				case "CommunityHeatingKnown":
					{
						return "";
					}
				case "MainsDistributionType":
					{
						return "Heat Distribution System";
					}
				case "CHPFraction":
					{
						return "Fraction of Heat";
					}
				case "CHPElectricalEfficiency":
					{
						return "Electrical Efficiency";
					}
				case "CHPHeatEfficiency":
					{
						return "Heat Efficiency";
					}
				case "FlueType":
					{
						return "Flue Type";
					}
				case "FanAssistedPresent":
					{
						return "Fan Flue";
					}
				case "MeterType":
					{
						return "Meter";
					}
				case "NoOfHeatedRooms":
					{
						return "No of Heated Habitable Rooms";
					}
				// Per-storey perimeters follow the same ordinal naming as areas and heights, with
				// each label ending in (m).
				case "FirstFloorPerimeter":
					{
						return "First Floor Perimeter (m)";
					}
				case "SecondFloorPerimeter":
					{
						return "Second Floor Perimeter (m)";
					}
				case "ThirdFloorPerimeter":
					{
						return "Third Floor Perimeter (m)";
					}
				case "FirstFloorPerimeterExtension":
					{
						return "Extension First Floor Perimeter (m)";
					}
				case "SecondFloorPerimeterExtension":
					{
						return "Extension Second Floor Perimeter (m)";
					}
				case "ThirdFloorPerimeterExtension":
					{
						return "Extension Third Floor Perimeter (m)";
					}
				// PrimaryHeatingGroup and CondensingBoiler also map to empty text rather than to
				// their own names.
				case "PrimaryHeatingGroup":
					{
						return "";
					}
				case "CondensingBoiler":
					{
						return "";
					}
				// Keys ending in Extension2 form a second extension set; their labels start with
				// "Add Extension" where the first set starts with "Extension", e.g.
				// AgeBandExtension2 gives "Add Extension Age Band" against "Extension Age Band".
				case "AgeBandExtension2":
					{
						return "Add Extension Age Band";
					}
				case "NoOfStoreysExtension2":
					{
						return "Add Extension No of Floors";
					}
				case "WallConstructionExtension2":
					{
						return "Add Extension Wall Construction";
					}
				case "WallInsulationExtension2":
					{
						return "Add Extension Wall Insulation";
					}
				case "RoofConstructionExtension2":
					{
						return "Add Extension Roof Construction";
					}
				case "RoofInsulationTypeExtension2":
					{
						return "Add Extension Roof Insulation";
					}
				case "RoofInsulationThicknessExtension2":
					{
						return "Add Extension Roof Ins Thickness";
					}
				case "WindowAreaExtension2":
					{
						return "Add Extension Window Area(m2)";
					}
				case "DoubleGlazingPercentageExtension2":
					{
						return "Add Extension Percentage DG";
					}
				case "DoubleGlazingInstalledExtension2":
					{
						return "Add Extension DG Installed";
					}
				// Window locations, glazing types and areas below run 1 to 12 with the number
				// copied into the label, e.g. WindowType7 gives "Glazing Type 7"; an index of 13
				// has no case, so "WindowType13" would be returned unchanged.
				case "WindowLocation1":
					{
						return "Window Location 1";
					}
				case "WindowLocation2":
					{
						return "Window Location 2";
					}
				case "WindowLocation3":
					{
						return "Window Location 3";
					}
				case "WindowLocation4":
					{
						return "Window Location 4";
					}
				case "WindowLocation5":
					{
						return "Window Location 5";
					}
				case "WindowLocation6":
					{
						return "Window Location 6";
					}
				case "WindowLocation7":
					{
						return "Window Location 7";
					}
				case "WindowLocation8":
					{
						return "Window Location 8";
					}
				case "WindowLocation9":
					{
						return "Window Location 9";
					}
				case "WindowLocation10":
					{
						return "Window Location 10";
					}
				case "WindowLocation11":
					{
						return "Window Location 11";
					}
				case "WindowLocation12":
					{
						return "Window Location 12";
					}
				case "WindowType1":
					{
						return "Glazing Type 1";
					}
				case "WindowType2":
					{
						return "Glazing Type 2";
					}
				case "WindowType3":
					{
						return "Glazing Type 3";
					}
				case "WindowType4":
					{
						return "Glazing Type 4";
					}
				case "WindowType5":
					{
						return "Glazing Type 5";
					}
				case "WindowType6":
					{
						return "Glazing Type 6";
					}
				case "WindowType7":
					{
						return "Glazing Type 7";
					}
				case "WindowType8":
					{
						return "Glazing Type 8";
					}
				case "WindowType9":
					{
						return "Glazing Type 9";
					}
				case "WindowType10":
					{
						return "Glazing Type 10";
					}
				case "WindowType11":
					{
						return "Glazing Type 11";
					}
				case "WindowType12":
					{
						return "Glazing Type 12";
					}
				// Unlike the per-storey areas, the numbered window area labels carry no unit.
				case "WindowArea1":
					{
						return "Window Area 1";
					}
				case "WindowArea2":
					{
						return "Window Area 2";
					}
				case "WindowArea3":
					{
						return "Window Area 3";
					}
				case "WindowArea4":
					{
						return "Window Area 4";
					}
				case "WindowArea5":
					{
						return "Window Area 5";
					}
				case "WindowArea6":
					{
						return "Window Area 6";
					}
				case "WindowArea7":
					{
						return "Window Area 7";
					}
				case "WindowArea8":
					{
						return "Window Area 8";
					}
				case "WindowArea9":
					{
						return "Window Area 9";
					}
				case "WindowArea10":
					{
						return "Window Area 10";
					}
				case "WindowArea11":
					{
						return "Window Area 11";
					}
				case "WindowArea12":
					{
						return "Window Area 12";
					}
				// Fourth to Seventh storey keys extend the Ground-to-Third set above, giving eight
				// storeys for the main part and the first extension; an Eighth key would fall
				// through to the default.
				case "FourthFloorArea":
					{
						return "Fourth Floor Area (m2)";
					}
				case "FifthFloorArea":
					{
						return "Fifth Floor Area (m2)";
					}
				case "SixthFloorArea":
					{
						return "Sixth Floor Area (m2)";
					}
				case "SeventhFloorArea":
					{
						return "Seventh Floor Area (m2)";
					}
				case "FourthFloorHeight":
					{
						return "Fourth Floor Height (m)";
					}
				case "FifthFloorHeight":
					{
						return "Fifth Floor Height (m)";
					}
				case "SixthFloorHeight":
					{
						return "Sixth Floor Height (m)";
					}
				case "SeventhFloorHeight":
					{
						return "Seventh Floor Height (m)";
					}
				case "FourthFloorPerimeter":
					{
						return "Fourth Floor Perimeter (m)";
					}
				case "FifthFloorPerimeter":
					{
						return "Fifth Floor Perimeter (m)";
					}
				case "SixthFloorPerimeter":
					{
						return "Sixth Floor Perimeter (m)";
					}
				case "SeventhFloorPerimeter":
					{
						return "Seventh Floor Perimeter (m)";
					}
				case "FourthFloorAreaExtension":
					{
						return "Extension Fourth Floor Area (m2)";
					}
				case "FifthFloorAreaExtension":
					{
						return "Extension Fifth Floor Area (m2)";
					}
				case "SixthFloorAreaExtension":
					{
						return "Extension Sixth Floor Area (m2)";
					}
				case "SeventhFloorAreaExtension":
					{
						return "Extension Seventh Floor Area (m2)";
					}
				case "FourthFloorHeightExtension":
					{
						return "Extension Fourth Floor Height (m)";
					}
				case "FifthFloorHeightExtension":
					{
						return "Extension Fifth Floor Height (m)";
					}
				case "SixthFloorHeightExtension":
					{
						return "Extension Sixth Floor Height (m)";
					}
				case "SeventhFloorHeightExtension":
					{
						return "Extension Seventh Floor Height (m)";
					}
				case "FourthFloorPerimeterExtension":
					{
						return "Extension Fourth Floor Perimeter (m)";
					}
				case "FifthFloorPerimeterExtension":
					{
						return "Extension Fifth Floor Perimeter (m)";
					}
				case "SixthFloorPerimeterExtension":
					{
						return "Extension Sixth Floor Perimeter (m)";
					}
				case "SeventhFloorPerimeterExtension":
					{
						return "Extension Seventh Floor Perimeter (m)";
					}
				// The second-extension storey keys cover Ground to Seventh for area, height and
				// perimeter, 24 keys in all.
				case "GroundFloorAreaExtension2":
					{
						return "Add Extension Ground Floor Area (m2)";
					}
				case "FirstFloorAreaExtension2":
					{
						return "Add Extension First Floor Area (m2)";
					}
				case "SecondFloorAreaExtension2":
					{
						return "Add Extension Second Floor Area (m2)";
					}
				case "ThirdFloorAreaExtension2":
					{
						return "Add Extension Third Floor Area (m2)";
					}
				case "FourthFloorAreaExtension2":
					{
						return "Add Extension Fourth Floor Area (m2)";
					}
				case "FifthFloorAreaExtension2":
					{
						return "Add Extension Fifth Floor Area (m2)";
					}
				case "SixthFloorAreaExtension2":
					{
						return "Add Extension Sixth Floor Area (m2)";
					}
				case "SeventhFloorAreaExtension2":
					{
						return "Add Extension Seventh Floor Area (m2)";
					}
				case "GroundFloorHeightExtension2":
					{
						return "Add Extension Ground Floor Height (m)";
					}
				case "FirstFloorHeightExtension2":
					{
						return "Add Extension First Floor Height (m)";
					}
				case "SecondFloorHeightExtension2":
					{
						return "Add Extension Second Floor Height (m)";
					}
				case "ThirdFloorHeightExtension2":
					{
						return "Add Extension Third Floor Height (m)";
					}
				case "FourthFloorHeightExtension2":
					{
						return "Add Extension Fourth Floor Height (m)";
					}
				case "FifthFloorHeightExtension2":
					{
						return "Add Extension Fifth Floor Height (m)";
					}
				case "SixthFloorHeightExtension2":
					{
						return "Add Extension Sixth Floor Height (m)";
					}
				case "SeventhFloorHeightExtension2":
					{
						return "Add Extension Seventh Floor Height (m)";
					}
				// The second-extension perimeter labels start with "Add" followed directly by the
				// storey, e.g. GroundFloorPerimeterExtension2 gives "Add Ground Floor Perimeter
				// (m)".
				case "GroundFloorPerimeterExtension2":
					{
						return "Add Ground Floor Perimeter (m)";
					}
				case "FirstFloorPerimeterExtension2":
					{
						return "Add First Floor Perimeter (m)";
					}
				case "SecondFloorPerimeterExtension2":
					{
						return "Add Second Floor Perimeter (m)";
					}
				case "ThirdFloorPerimeterExtension2":
					{
						return "Add Third Floor Perimeter (m)";
					}
				case "FourthFloorPerimeterExtension2":
					{
						return "Add Fourth Floor Perimeter (m)";
					}
				case "FifthFloorPerimeterExtension2":
					{
						return "Add Fifth Floor Perimeter (m)";
					}
				case "SixthFloorPerimeterExtension2":
					{
						return "Add Sixth Floor Perimeter (m)";
					}
				case "SeventhFloorPerimeterExtension2":
					{
						return "Add Seventh Floor Perimeter (m)";
					}
				// Main glazing areas are abbreviated DG and SG with no unit, while the extension
				// pair adds "Extension" and "(m2)" with no space before the bracket.
				case "DoubleGlazingAreaMain":
					{
						return "DG Area";
					}
				case "SingleGlazingAreaMain":
					{
						return "SG Area";
					}
				case "DoubleGlazingAreaExtension":
					{
						return "Extension DG Area(m2)";
					}
				case "SingleGlazingAreaExtension":
					{
						return "Extension SG Area(m2)";
					}
				// Keys with a leading underscore all return empty text; the underscore is part of
				// the key, so "_FlueType" and "FlueType" are separate cases, the latter giving
				// "Flue Type", and "StoreType" without the underscore would be echoed by the
				// default.
				case "_StoreType":
					{
						return "";
					}
				case "_MainType":
					{
						return "";
					}
				case "_AutoCombi":
					{
						return "";
					}
				case "_StorageCombi":
					{
						return "";
					}
				case "_Combi":
					{
						return "";
					}
				case "_FlueType":
					{
						return "";
					}
				case "_FanAssisted":
					{
						return "";
					}
				case "_StoreVolume":
					{
						return "";
					}
				case "_StoreInsulationType":
					{
						return "";
					}
				case "_StoreInsulationThickness":
					{
						return "";
					}
				case "_LastYearOfManufacture":
					{
						return "";
					}
				// Rooflight1 to Rooflight12 match the count of the numbered window keys, each
				// label inserting a space before the number.
				case "Rooflight1":
					{
						return "Rooflight 1";
					}
				case "Rooflight2":
					{
						return "Rooflight 2";
					}
				case "Rooflight3":
					{
						return "Rooflight 3";
					}
				case "Rooflight4":
					{
						return "Rooflight 4";
					}
				case "Rooflight5":
					{
						return "Rooflight 5";
					}
				case "Rooflight6":
					{
						return "Rooflight 6";
					}
				case "Rooflight7":
					{
						return "Rooflight 7";
					}
				case "Rooflight8":
					{
						return "Rooflight 8";
					}
				case "Rooflight9":
					{
						return "Rooflight 9";
					}
				case "Rooflight10":
					{
						return "Rooflight 10";
					}
				case "Rooflight11":
					{
						return "Rooflight 11";
					}
				case "Rooflight12":
					{
						return "Rooflight 12";
					}
				// Extension roof age bands reuse the extension age band labels exactly, so the
				// prefix is the only part of the text that varies.
				case "AgeBandRoofExtension":
					{
						return "Extension Age Band";
					}
				case "AgeBandRoofExtension2":
					{
						return "Add Extension Age Band";
					}
				case "RoofFloorAreaExtension":
					{
						return "Extension Rooms in Roof Area(m2)";
					}
				case "RoofFloorAreaExtension2":
					{
						return "Add Extension Rooms in Roof Area(m2)";
					}
				// The heating and fuel code keys for primary, controls, secondary and water all
				// return empty text.
				case "HeatingCodePrimary":
					{
						return "";
					}
				case "FuelCodePrimary":
					{
						return "";
					}
				case "HeatingCodeControls":
					{
						return "";
					}
				case "HeatingCodeSecondary":
					{
						return "";
					}
				case "FuelCodeSecondary":
					{
						return "";
					}
				case "HeatingCodeWater":
					{
						return "";
					}
				case "FuelCodeWater":
					{
						return "";
					}
				// WaterHeatingFuel is labelled only "Fuel Type", with no mention of water in the
				// returned text.
				case "WaterHeatingFuel":
					{
						return "Fuel Type";
					}
				case "TransactionType":
					{
						return "Transaction Type";
					}
				case "ConservatoryType":
					{
						return "Conservatory";
					}
				case "TerrainType":
					{
						return "Terrain Type";
					}
				case "WTPresent":
					{
						return "Wind Turbine";
					}
				// Floor construction and insulation keys follow the same Extension and Extension2
				// prefixing, while the main ground floor keys have no Main suffix.
				case "BasementFloorInsulation":
					{
						return "Basement Insulation Type";
					}
				case "GroundFloorConstruction":
					{
						return "Ground Floor Construction";
					}
				case "GroundFloorInsulation":
					{
						return "Ground Floor Insulation Type";
					}
				case "GroundFloorConstructionExtension":
					{
						return "Extension Ground Floor Construction";
					}
				case "GroundFloorInsulationExtension":
					{
						return "Extension Ground Floor Insulation";
					}
				case "GroundFloorConstructionExtension2":
					{
						return "Add Extension Ground Floor Construction";
					}
				case "GroundFloorInsulationExtension2":
					{
						return "Add Extension Ground Floor Insulation";
					}
				// Rooms-in-roof insulation keys come in Type and Thickness pairs for Main,
				// Extension and Extension2.
				case "RoomsInRoofInsulationTypeMain":
					{
						return "Rooms in Roof Insulation Type";
					}
				case "RoomsInRoofInsulationThicknessMain":
					{
						return "Rooms in Roof Insulation Thickness";
					}
				case "RoomsInRoofInsulationTypeExtension":
					{
						return "Extension Rooms in Roof Insulation Type";
					}
				case "RoomsInRoofInsulationThicknessExtension":
					{
						return "Add Extension Rooms in Roof Insulation Thickness";
					}
				case "RoomsInRoofInsulationTypeExtension2":
					{
						return "Add Extension Rooms in Roof Insulation Type";
					}
				case "RoomsInRoofInsulationThicknessExtension2":
					{
						return "Add Extension Rooms in Roof Insulation Thickness";
					}
				// Although the keys say DoubleGlazing, these two main-dwelling labels use the MG
				// abbreviation.
				case "DoubleGlazingTypeMain":
					{
						return "MG Type";
					}
				case "DoubleGlazingMultipleMain":
					{
						return "MG Installed";
					}
				case "RoofAccessMain":
					{
						return "Loft Access";
					}
				case "RoofAccessExtension":
					{
						return "Extension Loft Access";
					}
				case "RoofAccessExtension2":
					{
						return "Add Extension Loft Access";
					}
				case "RoofInsulationExtraMain":
					{
						return "Roof Additional Ins";
					}
				case "RoofInsulationExtraExtension":
					{
						return "Extension Roof Additional Ins";
					}
				case "RoofInsulationExtraExtension2":
					{
						return "Add Extension Roof Additional Ins";
					}
				case "FirstFloorInsulation":
					{
						return "First Floor Insulation Type";
					}
				// WelshEPC, ScotlandCR, ScotlandER and RPD have labels that share little text with
				// their keys, so this switch is where their shown wording comes from.
				case "WelshEPC":
					{
						return "Welsh Language EPC";
					}
				case "ScotlandCR":
					{
						return "Cost Rating Shown on EPC";
					}
				case "ScotlandER":
					{
						return "Energy Report Required";
					}
				case "RPD":
					{
						return "Related Party Disclosure";
					}
				// Keys with an RDSAP suffix are separate cases from their unsuffixed counterparts;
				// PrimaryHeatingType2RDSAP gives "Main Heating Fuel", where PrimaryHeatingType2
				// gives "Fuel".
				case "PrimaryHeatingType2RDSAP":
					{
						return "Main Heating Fuel";
					}
				case "WaterHeatingTypeRDSAP":
					{
						return "Water Htg Type";
					}
				// Evidence keys mirror the insulation keys for walls, floors, roof and rooms in
				// roof, each label ending in "Evidence" with the usual Extension and Add Extension
				// prefixes.
				case "WallInsulationEvidenceMain":
					{
						return "Wall Insulation Evidence";
					}
				case "WallInsulationEvidenceExtension":
					{
						return "Extension Wall Insulation Evidence";
					}
				case "WallInsulationEvidenceExtension2":
					{
						return "Add Extension Wall Insulation Evidence";
					}
				case "WallInsulationEvidenceAlt":
					{
						return "Alternative Wall Insulation Evidence";
					}
				case "BasementFloorInsulationEvidence":
					{
						return "Basement Insulation Evidence";
					}
				case "GroundFloorInsulationEvidence":
					{
						return "Ground Floor Insulation Evidence";
					}
				case "FirstFloorInsulationEvidence":
					{
						return "First Floor Insulation Evidence";
					}
				case "GroundFloorInsulationEvidenceExtension":
					{
						return "Extension Ground Floor Insulation Evidence";
					}
				case "GroundFloorInsulationEvidenceExtension2":
					{
						return "Add Extension Ground Floor Insulation Evidence";
					}
				case "RoofInsulationEvidenceMain":
					{
						return "Roof Insulation Evidence";
					}
				case "RoofInsulationEvidenceExtension":
					{
						return "Extension Roof Insulation Evidence";
					}
				case "RoofInsulationEvidenceExtension2":
					{
						return "Add Extension Roof Insulation Evidence";
					}
				case "RoomsInRoofInsulationEvidenceMain":
					{
						return "Rooms in Roof Insulation Evidence";
					}
				case "RoomsInRoofInsulationEvidenceExtension":
					{
						return "Extension Rooms in Roof Insulation Evidence";
					}
				case "RoomsInRoofInsulationEvidenceExtension2":
					{
						return "Add Extension Rooms in Roof Insulation Evidence";
					}
				// SAPValueOld and EIValueOld return empty text; their keys capitalise Value, so
				// under case-sensitive matching they never collide with SAPvalue and EIvalue.
				case "SAPValueOld":
					{
						return "";
					}
				case "EIValueOld":
					{
						return "";
					}
				default:
					{
						// Returning the argument lets an unknown name display as itself instead of
						// failing, e.g. "Foo" returns "Foo"; for null input the result is null.
						return Fieldname;
					}
			}
		}
	}
}
