/*
 * Translates field names into readable labels for this part of DataDictionary through a single
 * private lookup method built on one string switch. A listed name returns its fixed label, and
 * some listed names return an empty string. Any other name, null included, comes back unchanged.
 * No state is read or written, so calls can come in any order and repeat with the same result.
 * Several keys share one label, so a label cannot always be traced back to a single field name.
 */
using System;
using System.Windows.Forms;

namespace Lifespan.Business_Objects
{
    public partial class DataDictionary
    {
        /// <summary>
        /// Has no access modifier, so it is private to DataDictionary and can be reached only from
        /// code inside this partial class. It gets its result from a single switch with no other
        /// lookups, computation or side effects. It returns one of three kinds of value: a label
        /// that differs from the key, such as "Site Notes" for "Comments"; an empty string for keys
        /// that are listed on purpose with no label; or the key itself, which comes from either an
        /// explicit case or the default arm.
        /// </summary>
        string GetRdSap2009HumanDescription(string Fieldname)
        {

            // Matching on a string switch is exact and case-sensitive. For example, "comments"
            // matches no case and is returned as "comments", not "Site Notes". A null Fieldname
            // also matches no case and reaches the default arm, which returns null rather than
            // throwing. The compiler rejects duplicate case constants, so each key can appear only
            // once, and the order of the cases has no effect on which one is chosen.
            switch (Fieldname)
            {
                // The label is unrelated to the key's wording, so searching the labels for
                // "Comments" will not find this entry. Only the key side of the switch ties it to
                // the field.
                case "Comments":
                    return "Site Notes";

                // The label does not mention cloning. A caller showing this label gets "Current
                // Status" for the raw field "CloneType".
                case "CloneType":
                    return "Current Status";

                // The age band keys follow a pattern used throughout the switch: the main part has
                // a bare label, and the Extension variant adds an "Extension" prefix. The
                // Extension2 variants further down use "Add Extension".
                case "AgeBandExtension":
                    return "Extension Age Band";

                case "AgeBandMain":
                    return "Age Band";

                case "AgeBandRoof":
                    return "Roof Age Band";

                // Measured quantities carry their unit in the label, "(m2)" for areas and "(m)"
                // for heights and perimeters. The unit exists only in this text, because the
                // switch does not convert or check any value.
                case "BasementFloorArea":
                    return "Basement Floor Area (m2)";

                case "BasementFloorHeight":
                    return "Basement Floor Height (m)";

                case "BasementFloorPerimeter":
                    return "Basement Floor Perimeter (m)";

                case "BasementPresent":
                    return "Basement Present";

                case "BlockCorridorType":
                    return "Corridor Type";

                case "BlockFloorLevel":
                    return "Storey Level";

                case "BlockFloorType":
                    return "Floor Type";

                case "BlockNoOfStoreys":
                    return "No of Storeys in Block";

                case "BlockWallLength":
                    return "Length of Wall Between Flat and Corridor (m)";

                // This case returns the key text unchanged, which is the same string the default
                // arm would give. Its result is therefore identical to that of an unlisted name.
                // Other identity entries, such as CO2emissions, Competency, EIrating, SAPband and
                // PropertyCode, behave the same way.
                case "BoilerEfficiency":
                    return "BoilerEfficiency";

                // The four boiler entries drop the "Boiler" prefix and return single words:
                // "Brand", "Model", "Source" and "Qualifier". The label alone does not say that
                // these fields belong to the boiler.
                case "BoilerManufacturer":
                    return "Brand";

                case "BoilerModel":
                    return "Model";

                case "BoilerSelect":
                    return "Source";

                case "BoilerVersion":
                    return "Qualifier";

                case "CO2emissions":
                    return "CO2emissions";

                case "Competency":
                    return "Competency";

                case "ConservatoryArea":
                    return "Conservatory Area (m2)";

                case "ConservatoryDoubleGlazed":
                    return "Double Glazed";

                case "ConservatoryHeight":
                    return "Height (No of Half Storeys of Main Dwelling)";

                case "ConservatoryPerimeter":
                    return "Conservatory Perimeter (m)";

                case "ConservatoryPresent":
                    return "Conservatory";

                case "ConsultantName":
                    return "Consultant Name";

                // "Cyl" abbreviates the cylinder in these labels, while the keys spell it out. For
                // example, "CylinderSize" returns "Cyl Volume", so the label's wording differs
                // from the key in more than spacing.
                case "CylinderInsulationThickness":
                    return "Cyl Ins Thickness";

                case "CylinderInsulationType":
                    return "Cyl Ins Type";

                case "CylinderSize":
                    return "Cyl Volume";

                case "CylinderStatPresent":
                    return "Cyl Stat";

                case "DERrating":
                    return "DER rating";

                case "DERvalue":
                    return "DER value";

                case "DimensionType":
                    return "Dimension Type";

                // The main glazing pair has short labels, "DG Installed" and "Percent DG". The
                // Extension pair adds the "Extension" prefix, giving for example "Extension
                // Percent DG" for "DoubleGlazingPercentageExtension".
                case "DoubleGlazingInstalledMain":
                    return "DG Installed";

                case "DoubleGlazingPercentageMain":
                    return "Percent DG";

                case "DoubleGlazingInstalledExtension":
                    return "Extension DG Installed";

                case "DoubleGlazingPercentageExtension":
                    return "Extension Percent DG";

                // The numbered dwelling type keys map to labels with different meanings.
                // "DwellingType1" gives "Built Form" and "DwellingType2" gives "Detachment/
                // Position", so the number in the key does not appear in the label.
                case "DwellingType1":
                    return "Built Form";

                case "DwellingType2":
                    return "Detachment/ Position";

                case "EIband":
                    return "EI band";

                case "EIrating":
                    return "EIrating";

                case "EIvalue":
                    return "EIvalue";

                case "EnergyCode":
                    return "EnergyCode";

                case "EnergyCost":
                    return "EnergyCost";

                case "FirstFloorArea":
                    return "First Floor Area (m2)";

                case "FirstFloorAreaExtension":
                    return "Extension First Floor Area (m2)";

                case "FirstFloorHeight":
                    return "First Floor Height (m)";

                case "FirstFloorHeightExtension":
                    return "Extension First Floor Height (m)";

                case "GroundFloorArea":
                    return "Ground Floor Area (m2)";

                case "GroundFloorAreaExtension":
                    return "Extension Ground Floor Area (m2)";

                case "GroundFloorHeight":
                    return "Ground Floor Height (m)";

                case "GroundFloorHeightExtension":
                    return "Extension Ground Floor Height (m)";

                case "GroundFloorPerimeter":
                    return "Ground Floor Perimeter (m)";

                case "GroundFloorPerimeterExtension":
                    return "Extension Ground Floor Perimeter (m)";

                case "ImmersionType":
                    return "ImmersionType";

                case "LELpercentage":
                    return "% of Fixed Low Energy Lighting Outlets";

                case "MainsGasAvailable":
                    return "Mains Gas";

                case "NoOfOpenChimneys":
                    return "Fireplaces";

                case "NoOfRooms":
                    return "No of Habitable Rooms";

                // "NoOfStoreys" and "NoOfStoreysExtension" both return "No of Floors" because the
                // Extension key gets no prefix here. A caller that turns a label back into a key
                // cannot tell these two apart.
                case "NoOfStoreys":
                    return "No of Floors";

                case "NoOfStoreysExtension":
                    return "No of Floors";

                case "PrimaryEnergy":
                    return "PrimaryEnergy";

                case "PrimaryEnergyM2":
                    return "PrimaryEnergyM2";

                case "PrimaryHeatingControlType":
                    return "Main Heating System Controls";

                case "PrimaryHeatingEmitterType":
                    return "Emitter";

                // The four primary heating type keys map to unrelated labels. Types 1 and 2 become
                // "Heat" and "Fuel". Types 3 and 4 both name the same table and differ only by the
                // "(1)" and "(2)" suffix.
                case "PrimaryHeatingType1":
                    return "Heat";

                case "PrimaryHeatingType2":
                    return "Fuel";

                case "PrimaryHeatingType3":
                    return "SAP 2005 Table 4b (1)";

                case "PrimaryHeatingType4":
                    return "SAP 2005 Table 4b (2)";

                case "PropertyCode":
                    return "PropertyCode";

                // The label is returned exactly as written, spelling included, since the switch
                // only passes literals through.
                case "PVpercentage":
                    return "% of Eternal Roof Area with PVs";

                case "PVpresent":
                    return "Photovoltaic Unit";

                case "Region":
                    return "Region";

                case "RoofConstructionExtension":
                    return "Extension Roof Construction";

                case "RoofConstructionMain":
                    return "Roof Construction";

                // "RoofFloorArea" is labelled as a rooms-in-roof area, not a roof or floor area.
                // Its Extension and Extension2 forms further down follow the usual prefixes.
                case "RoofFloorArea":
                    return "Rooms in Roof Area(m2)";

                case "RoofInsulationThicknessExtension":
                    return "Extension Ins Thickness";

                case "RoofInsulationThicknessMain":
                    return "Ins Thickness";

                case "RoofInsulationTypeExtension":
                    return "Extension Insulation";

                case "RoofInsulationTypeMain":
                    return "Insulation";

                case "SAPband":
                    return "SAPband";

                case "SAPrating":
                    return "SAPrating";

                case "SAPsystem":
                    return "SAPsystem";

                case "SAPvalue":
                    return "SAPvalue";

                case "SAPversion":
                    return "SAPversion";

                case "SecondaryHeatingType1":
                    return "Heating Fuel";

                case "SecondaryHeatingType2":
                    return "Heating Type";

                case "SecondFloorArea":
                    return "Second Floor Area (m2)";

                case "SecondFloorAreaExtension":
                    return "Extension Second Floor Area (m2)";

                case "SecondFloorHeight":
                    return "Second Floor Height (m)";

                case "SecondFloorHeightExtension":
                    return "Extension Second Floor Height (m)";

                case "SolarHeatingPresent":
                    return "Solar Water Htg Panel";

                case "SurveyDate":
                    return "Survey Date";

                case "SurveyorName":
                    return "Surveyor Name";

                // Telephone and the two TER keys are listed but return an empty string, so the
                // caller gets no text instead of the raw field name that an unlisted key would
                // give. Removing such a case would change the result from empty to the key itself.
                case "Telephone":
                    return "";

                case "TERrating":
                    return "";

                case "TERvalue":
                    return "";

                case "ThirdFloorArea":
                    return "Third Floor Area (m2)";

                case "ThirdFloorAreaExtension":
                    return "Extension Third Floor Area (m2)";

                case "ThirdFloorHeight":
                    return "Third Floor Height (m)";

                case "ThirdFloorHeightExtension":
                    return "Extension Third Floor Height (m)";

                case "VentilationType":
                    return "Ventilation Type";

                case "WallAreaAlt":
                    return "Alt Wall Area (m2)";

                // "WallConstructionAlt" and "WallConstructionMain" both return "Wall
                // Construction". The Alt entries around it otherwise use an "Alt" prefix, as in
                // "Alt Wall Insulation", so this key breaks that pattern.
                case "WallConstructionAlt":
                    return "Wall Construction";

                case "WallConstructionExtension":
                    return "Extension Wall Construction";

                case "WallConstructionMain":
                    return "Wall Construction";

                case "WallInsulationAlt":
                    return "Alt Wall Insulation";

                case "WallInsulationExtension":
                    return "Extension Wall Insulation";

                case "WallInsulationMain":
                    return "Wall Insulation";

                case "WallLocationAlt":
                    return "Alt Wall Location";

                case "WaterHeatingType":
                    return "Water Htg Type";

                // The window area keys here produce labels ending in "Type" and have no unit. The
                // Extension2 variant further down instead ends in "Area(m2)", so the three related
                // keys do not share one label form.
                case "WindowAreaMain":
                    return "Window Area Type";

                case "WindowAreaExtension":
                    return "Extension Window Area Type";

                // This run of keys all returns an empty string. Keep them listed if a blank label
                // is wanted, because a deleted case would fall to the default and echo the key.
                case "NoOfOpenFlues":
                    return "";

                case "NoOfGasFires":
                    return "";

                case "SolarHeatingCylinderSize":
                    return "";

                case "BoilerDatabaseVersion":
                    return "";

                case "BoilerDatabaseDate":
                    return "";

                case "BoilerCode":
                    return "";

                case "AutoFanAssisted":
                    return "";

                case "NoOfWarmAir":
                    return "";

                case "Updated":
                    return "";

                // Only "CHPFuel" keeps the CHP prefix in its label. The fraction and the two
                // efficiency entries below drop it, so "CHPFraction" reads simply "Fraction of
                // Heat".
                case "CHPFuel":
                    return "CHP Fuel";

                case "CommunityHeatingKnown":
                    return "";

                case "MainsDistributionType":
                    return "Heat Distribution System";

                case "CHPFraction":
                    return "Fraction of Heat";

                case "CHPElectricalEfficiency":
                    return "Electrical Efficiency";

                case "CHPHeatEfficiency":
                    return "Heat Efficiency";

                case "FlueType":
                    return "Flue Type";

                case "FanAssistedPresent":
                    return "Fan Flue";

                case "MeterType":
                    return "Meter";

                // This label differs from "NoOfRooms" only by the word "Heated", which keeps the
                // two room-count labels distinct.
                case "NoOfHeatedRooms":
                    return "No of Heated Habitable Rooms";

                // The upper-floor perimeter entries come well after the ground-floor ones.
                // Position in the switch does not matter because matching is by exact key, so new
                // keys can be added anywhere as long as the text is not already used.
                case "FirstFloorPerimeter":
                    return "First Floor Perimeter (m)";

                case "SecondFloorPerimeter":
                    return "Second Floor Perimeter (m)";

                case "ThirdFloorPerimeter":
                    return "Third Floor Perimeter (m)";

                case "FirstFloorPerimeterExtension":
                    return "Extension First Floor Perimeter (m)";

                case "SecondFloorPerimeterExtension":
                    return "Extension Second Floor Perimeter (m)";

                case "ThirdFloorPerimeterExtension":
                    return "Extension Third Floor Perimeter (m)";

                case "PrimaryHeatingGroup":
                    return "";

                case "CondensingBoiler":
                    return "";

                // Keys ending in "Extension2" consistently get an "Add Extension" prefix. For
                // example, "AgeBandExtension2" returns "Add Extension Age Band", while
                // "AgeBandExtension" returns "Extension Age Band".
                case "AgeBandExtension2":
                    return "Add Extension Age Band";

                case "NoOfStoreysExtension2":
                    return "Add Extension No of Floors";

                case "WallConstructionExtension2":
                    return "Add Extension Wall Construction";

                case "WallInsulationExtension2":
                    return "Add Extension Wall Insulation";

                case "RoofConstructionExtension2":
                    return "Add Extension Roof Construction";

                case "RoofInsulationTypeExtension2":
                    return "Add Extension Roof Insulation";

                case "RoofInsulationThicknessExtension2":
                    return "Add Extension Roof Ins Thickness";

                case "WindowAreaExtension2":
                    return "Add Extension Window Area(m2)";

                case "DoubleGlazingPercentageExtension2":
                    return "Add Extension Percentage DG";

                case "DoubleGlazingInstalledExtension2":
                    return "Add Extension DG Installed";

                // Window locations are listed for indexes 1 through 12 only. "WindowLocation13"
                // matches no case, so the default arm returns "WindowLocation13" unchanged instead
                // of "Window Location 13". The WindowType and WindowArea series below have the
                // same 1 to 12 range.
                case "WindowLocation1":
                    return "Window Location 1";

                case "WindowLocation2":
                    return "Window Location 2";

                case "WindowLocation3":
                    return "Window Location 3";

                case "WindowLocation4":
                    return "Window Location 4";

                case "WindowLocation5":
                    return "Window Location 5";

                case "WindowLocation6":
                    return "Window Location 6";

                case "WindowLocation7":
                    return "Window Location 7";

                case "WindowLocation8":
                    return "Window Location 8";

                case "WindowLocation9":
                    return "Window Location 9";

                case "WindowLocation10":
                    return "Window Location 10";

                case "WindowLocation11":
                    return "Window Location 11";

                case "WindowLocation12":
                    return "Window Location 12";

                // The WindowType keys are labelled "Glazing Type" with the same index. For
                // example, "WindowType7" returns "Glazing Type 7".
                case "WindowType1":
                    return "Glazing Type 1";

                case "WindowType2":
                    return "Glazing Type 2";

                case "WindowType3":
                    return "Glazing Type 3";

                case "WindowType4":
                    return "Glazing Type 4";

                case "WindowType5":
                    return "Glazing Type 5";

                case "WindowType6":
                    return "Glazing Type 6";

                case "WindowType7":
                    return "Glazing Type 7";

                case "WindowType8":
                    return "Glazing Type 8";

                case "WindowType9":
                    return "Glazing Type 9";

                case "WindowType10":
                    return "Glazing Type 10";

                case "WindowType11":
                    return "Glazing Type 11";

                case "WindowType12":
                    return "Glazing Type 12";

                // Unlike the main floor areas, these numbered window area labels carry no unit
                // suffix.
                case "WindowArea1":
                    return "Window Area 1";

                case "WindowArea2":
                    return "Window Area 2";

                case "WindowArea3":
                    return "Window Area 3";

                case "WindowArea4":
                    return "Window Area 4";

                case "WindowArea5":
                    return "Window Area 5";

                case "WindowArea6":
                    return "Window Area 6";

                case "WindowArea7":
                    return "Window Area 7";

                case "WindowArea8":
                    return "Window Area 8";

                case "WindowArea9":
                    return "Window Area 9";

                case "WindowArea10":
                    return "Window Area 10";

                case "WindowArea11":
                    return "Window Area 11";

                case "WindowArea12":
                    return "Window Area 12";

                // Floors four to seven of the main part follow the ground to third floor pattern,
                // with unit suffixes. Any floor beyond the seventh, such as "EighthFloorArea", is
                // not listed and is returned unchanged.
                case "FourthFloorArea":
                    return "Fourth Floor Area (m2)";

                case "FifthFloorArea":
                    return "Fifth Floor Area (m2)";

                case "SixthFloorArea":
                    return "Sixth Floor Area (m2)";

                case "SeventhFloorArea":
                    return "Seventh Floor Area (m2)";

                case "FourthFloorHeight":
                    return "Fourth Floor Height (m)";

                case "FifthFloorHeight":
                    return "Fifth Floor Height (m)";

                case "SixthFloorHeight":
                    return "Sixth Floor Height (m)";

                case "SeventhFloorHeight":
                    return "Seventh Floor Height (m)";

                case "FourthFloorPerimeter":
                    return "Fourth Floor Perimeter (m)";

                case "FifthFloorPerimeter":
                    return "Fifth Floor Perimeter (m)";

                case "SixthFloorPerimeter":
                    return "Sixth Floor Perimeter (m)";

                case "SeventhFloorPerimeter":
                    return "Seventh Floor Perimeter (m)";

                // The Extension variants of floors four to seven follow the same prefix rule. For
                // example, "FifthFloorHeightExtension" returns "Extension Fifth Floor Height (m)".
                case "FourthFloorAreaExtension":
                    return "Extension Fourth Floor Area (m2)";

                case "FifthFloorAreaExtension":
                    return "Extension Fifth Floor Area (m2)";

                case "SixthFloorAreaExtension":
                    return "Extension Sixth Floor Area (m2)";

                case "SeventhFloorAreaExtension":
                    return "Extension Seventh Floor Area (m2)";

                case "FourthFloorHeightExtension":
                    return "Extension Fourth Floor Height (m)";

                case "FifthFloorHeightExtension":
                    return "Extension Fifth Floor Height (m)";

                case "SixthFloorHeightExtension":
                    return "Extension Sixth Floor Height (m)";

                case "SeventhFloorHeightExtension":
                    return "Extension Seventh Floor Height (m)";

                case "FourthFloorPerimeterExtension":
                    return "Extension Fourth Floor Perimeter (m)";

                case "FifthFloorPerimeterExtension":
                    return "Extension Fifth Floor Perimeter (m)";

                case "SixthFloorPerimeterExtension":
                    return "Extension Sixth Floor Perimeter (m)";

                case "SeventhFloorPerimeterExtension":
                    return "Extension Seventh Floor Perimeter (m)";

                // Area and height keys ending in "Extension2" cover ground to seventh floor and
                // use the "Add Extension" prefix.
                case "GroundFloorAreaExtension2":
                    return "Add Extension Ground Floor Area (m2)";

                case "FirstFloorAreaExtension2":
                    return "Add Extension First Floor Area (m2)";

                case "SecondFloorAreaExtension2":
                    return "Add Extension Second Floor Area (m2)";

                case "ThirdFloorAreaExtension2":
                    return "Add Extension Third Floor Area (m2)";

                case "FourthFloorAreaExtension2":
                    return "Add Extension Fourth Floor Area (m2)";

                case "FifthFloorAreaExtension2":
                    return "Add Extension Fifth Floor Area (m2)";

                case "SixthFloorAreaExtension2":
                    return "Add Extension Sixth Floor Area (m2)";

                case "SeventhFloorAreaExtension2":
                    return "Add Extension Seventh Floor Area (m2)";

                case "GroundFloorHeightExtension2":
                    return "Add Extension Ground Floor Height (m)";

                case "FirstFloorHeightExtension2":
                    return "Add Extension First Floor Height (m)";

                case "SecondFloorHeightExtension2":
                    return "Add Extension Second Floor Height (m)";

                case "ThirdFloorHeightExtension2":
                    return "Add Extension Third Floor Height (m)";

                case "FourthFloorHeightExtension2":
                    return "Add Extension Fourth Floor Height (m)";

                case "FifthFloorHeightExtension2":
                    return "Add Extension Fifth Floor Height (m)";

                case "SixthFloorHeightExtension2":
                    return "Add Extension Sixth Floor Height (m)";

                case "SeventhFloorHeightExtension2":
                    return "Add Extension Seventh Floor Height (m)";

                // The Extension2 perimeter labels begin with "Add" but leave out "Extension". For
                // example, "ThirdFloorPerimeterExtension2" returns "Add Third Floor Perimeter
                // (m)", which differs in form from the matching area and height labels.
                case "GroundFloorPerimeterExtension2":
                    return "Add Ground Floor Perimeter (m)";

                case "FirstFloorPerimeterExtension2":
                    return "Add First Floor Perimeter (m)";

                case "SecondFloorPerimeterExtension2":
                    return "Add Second Floor Perimeter (m)";

                case "ThirdFloorPerimeterExtension2":
                    return "Add Third Floor Perimeter (m)";

                case "FourthFloorPerimeterExtension2":
                    return "Add Fourth Floor Perimeter (m)";

                case "FifthFloorPerimeterExtension2":
                    return "Add Fifth Floor Perimeter (m)";

                case "SixthFloorPerimeterExtension2":
                    return "Add Sixth Floor Perimeter (m)";

                case "SeventhFloorPerimeterExtension2":
                    return "Add Seventh Floor Perimeter (m)";

                // The main glazing areas have no unit in their labels, while the Extension ones
                // carry "(m2)" with no space before it.
                case "DoubleGlazingAreaMain":
                    return "DG Area";

                case "SingleGlazingAreaMain":
                    return "SG Area";

                case "DoubleGlazingAreaExtension":
                    return "Extension DG Area(m2)";

                case "SingleGlazingAreaExtension":
                    return "Extension SG Area(m2)";

                // Every key that begins with an underscore returns an empty string. They are still
                // matched individually by exact text, so a new underscore key gets a blank label
                // only if a case is added for it.
                case "_StoreType":
                    return "";

                case "_MainType":
                    return "";

                case "_AutoCombi":
                    return "";

                case "_StorageCombi":
                    return "";

                case "_Combi":
                    return "";

                case "_FlueType":
                    return "";

                case "_FanAssisted":
                    return "";

                case "_StoreVolume":
                    return "";

                case "_StoreInsulationType":
                    return "";

                case "_StoreInsulationThickness":
                    return "";

                case "_LastYearOfManufacture":
                    return "";

                // Rooflights run from 1 to 12, like the window series. The label adds a space
                // before the index, so "Rooflight10" returns "Rooflight 10".
                case "Rooflight1":
                    return "Rooflight 1";

                case "Rooflight2":
                    return "Rooflight 2";

                case "Rooflight3":
                    return "Rooflight 3";

                case "Rooflight4":
                    return "Rooflight 4";

                case "Rooflight5":
                    return "Rooflight 5";

                case "Rooflight6":
                    return "Rooflight 6";

                case "Rooflight7":
                    return "Rooflight 7";

                case "Rooflight8":
                    return "Rooflight 8";

                case "Rooflight9":
                    return "Rooflight 9";

                case "Rooflight10":
                    return "Rooflight 10";

                case "Rooflight11":
                    return "Rooflight 11";

                case "Rooflight12":
                    return "Rooflight 12";

                // "AgeBandRoofExtension" returns the same label as "AgeBandExtension", and its
                // Extension2 form matches "AgeBandExtension2". The word "Roof" is not in the
                // label, so the two keys cannot be told apart by their label.
                case "AgeBandRoofExtension":
                    return "Extension Age Band";

                case "AgeBandRoofExtension2":
                    return "Add Extension Age Band";

                case "RoofFloorAreaExtension":
                    return "Extension Rooms in Roof Area(m2)";

                case "RoofFloorAreaExtension2":
                    return "Add Extension Rooms in Roof Area(m2)";

                // The code keys for primary, secondary and water heating, and for their fuels,
                // return an empty string rather than their own names.
                case "HeatingCodePrimary":
                    return "";

                case "FuelCodePrimary":
                    return "";

                case "HeatingCodeControls":
                    return "";

                case "HeatingCodeSecondary":
                    return "";

                case "FuelCodeSecondary":
                    return "";

                case "HeatingCodeWater":
                    return "";

                case "FuelCodeWater":
                    return "";

                // The label has no water prefix, so it reads the same as the fuel labels used for
                // other systems.
                case "WaterHeatingFuel":
                    return "Fuel Type";

                case "TransactionType":
                    return "Transaction Type";

                // "ConservatoryType" and "ConservatoryPresent" both return "Conservatory", which
                // is another shared label.
                case "ConservatoryType":
                    return "Conservatory";

                case "TerrainType":
                    return "Terrain Type";

                case "WTPresent":
                    return "Wind Turbine";

                // Floor construction and insulation labels follow the same pattern as elsewhere: a
                // bare main label, then "Extension" and "Add Extension" versions for the Extension
                // and Extension2 keys.
                case "BasementFloorInsulation":
                    return "Basement Insulation Type";

                case "GroundFloorConstruction":
                    return "Ground Floor Construction";

                case "GroundFloorInsulation":
                    return "Ground Floor Insulation Type";

                case "GroundFloorConstructionExtension":
                    return "Extension Ground Floor Construction";

                case "GroundFloorInsulationExtension":
                    return "Extension Ground Floor Insulation";

                case "GroundFloorConstructionExtension2":
                    return "Add Extension Ground Floor Construction";

                case "GroundFloorInsulationExtension2":
                    return "Add Extension Ground Floor Insulation";

                case "RoomsInRoofInsulationTypeMain":
                    return "Rooms in Roof Insulation Type";

                case "RoomsInRoofInsulationThicknessMain":
                    return "Rooms in Roof Insulation Thickness";

                case "RoomsInRoofInsulationTypeExtension":
                    return "Extension Rooms in Roof Insulation Type";

                case "RoomsInRoofInsulationThicknessExtension":
                    return "Extension Rooms in Roof Insulation Thickness";

                case "RoomsInRoofInsulationTypeExtension2":
                    return "Add Extension Rooms in Roof Insulation Type";

                case "RoomsInRoofInsulationThicknessExtension2":
                    return "Add Extension Rooms in Roof Insulation Thickness";

                // These main glazing keys use "MG" in their labels where the earlier glazing keys
                // use "DG". For example, "DoubleGlazingMultipleMain" returns "MG Installed".
                case "DoubleGlazingTypeMain":
                    return "MG Type";

                case "DoubleGlazingMultipleMain":
                    return "MG Installed";

                // The roof access keys are labelled as loft access, with the usual prefixes for
                // the Extension and Extension2 forms.
                case "RoofAccessMain":
                    return "Loft Access";

                case "RoofAccessExtension":
                    return "Extension Loft Access";

                case "RoofAccessExtension2":
                    return "Add Extension Loft Access";

                case "RoofInsulationExtraMain":
                    return "Roof Additional Ins";

                case "RoofInsulationExtraExtension":
                    return "Extension Roof Additional Ins";

                case "RoofInsulationExtraExtension2":
                    return "Add Extension Roof Additional Ins";

                case "FirstFloorInsulation":
                    return "First Floor Insulation Type";

                // From here the cases have no blank lines between them. This is layout only, and
                // matching works exactly as above.
                case "WelshEPC":
                    return "Welsh Language EPC";
                case "ScotlandCR":
                    return "Cost Rating Shown on EPC";
                case "ScotlandER":
                    return "Energy Report Required";
                case "RPD":
                    return "Related Party Disclosure";
                case "PrimaryHeatingType2RDSAP":
                    return "Main Heating Fuel";
                // "WaterHeatingTypeRDSAP" returns the same "Water Htg Type" label as
                // "WaterHeatingType", while "PrimaryHeatingType2RDSAP" has its own label, distinct
                // from the "Fuel" label of "PrimaryHeatingType2".
                case "WaterHeatingTypeRDSAP":
                    return "Water Htg Type";
                // Each insulation evidence label names its part: main, Extension, "Add Extension"
                // and "Alternative". The Alt key spells out its prefix here, where other Alt keys
                // use "Alt".
                case "WallInsulationEvidenceMain":
                    return "Wall Insulation Evidence";
                case "WallInsulationEvidenceExtension":
                    return "Extension Wall Insulation Evidence";
                case "WallInsulationEvidenceExtension2":
                    return "Add Extension Wall Insulation Evidence";
                case "WallInsulationEvidenceAlt":
                    return "Alternative Wall Insulation Evidence";
                case "BasementFloorInsulationEvidence":
                    return "Basement Insulation Evidence";
                case "GroundFloorInsulationEvidence":
                    return "Ground Floor Insulation Evidence";
                case "FirstFloorInsulationEvidence":
                    return "First Floor Insulation Evidence";
                case "GroundFloorInsulationEvidenceExtension":
                    return "Extension Ground Floor Insulation Evidence";
                case "GroundFloorInsulationEvidenceExtension2":
                    return "Add Extension Ground Floor Insulation Evidence";
                case "RoofInsulationEvidenceMain":
                    return "Roof Insulation Evidence";
                case "RoofInsulationEvidenceExtension":
                    return "Extension Roof Insulation Evidence";
                case "RoofInsulationEvidenceExtension2":
                    return "Add Extension Roof Insulation Evidence";
                case "RoomsInRoofInsulationEvidenceMain":
                    return "Rooms in Roof Insulation Evidence";
                case "RoomsInRoofInsulationEvidenceExtension":
                    return "Extension Rooms in Roof Insulation Evidence";
                case "RoomsInRoofInsulationEvidenceExtension2":
                    return "Add Extension Rooms in Roof Insulation Evidence";
                // The keys ending in "Old" return an empty string. Case matters in the match:
                // "SAPValue" with a capital V is not listed and is returned unchanged, while
                // "SAPvalue" hits its own case. Both happen to give back the same text.
                case "SAPValueOld":
                    return "";
                case "EIValueOld":
                    return "";
                // Every name not listed, including null, falls through to here and is returned as
                // given. The method therefore never yields an empty label for an unknown key, and
                // callers cannot tell an unlisted name from a listed identity entry such as
                // "Region".
                default:
                    return Fieldname;
            }

        }

    }
}
