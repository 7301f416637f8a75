/*
 * Builds a bracketed, comma-separated list of field names from a fixed name list, of the kind used
 * as a SQL column list. The parameterised method walks the list in order. It can qualify each name
 * with a bracketed table prefix. In the PDA form it leaves out a short set of survey-person and
 * free-text fields. The parameterless overload asks for every name without a prefix. Each name
 * goes on its own line with its comma at the start of the line, and the comma before the first
 * name is cut off at the end, so the loop never needs to know which entry came first.
 */
using System.Collections.Generic;
using System.Text;

namespace Lifespan
{
    public partial class SAP2005
    {
        /// <summary>
        /// Returns one line per field name, in the order of ReducedData, such as
        /// "[T].[AgeBandExtension]" when TablePrefix is "T". Every later line starts with a comma,
        /// as in ",[T].[AgeBandMain]", and the whole text ends with a newline. With PDATable true,
        /// the four names in PDATableRemove are dropped, and everything else matches the false
        /// case.
        /// </summary>
        public static string FormatReducedEnergyFieldNames(string TablePrefix, bool PDATable)
        {
            // The order of this array is the order of the output. Names are emitted exactly as
            // written, leading underscores included. Removal is decided by comparing against these
            // exact spellings, so renaming an entry here without renaming it in PDATableRemove
            // would stop it being removed.
            string[] ReducedData ={
                "AgeBandExtension",
                "AgeBandMain",
                "AgeBandRoof",
                "BasementFloorArea",
                "BasementFloorHeight",
                "BasementFloorPerimeter",
                "BasementPresent",
                "BlockCorridorType",
                "BlockFloorLevel",
                "BlockFloorType",
                "BlockNoOfStoreys",
                "BlockWallLength",
                "BoilerEfficiency",
                "BoilerManufacturer",
                "BoilerModel",
                "BoilerSelect",
                "BoilerVersion",
                "CO2emissions",
                "Competency",
                "ConservatoryArea",
                "ConservatoryDoubleGlazed",
                "ConservatoryHeight",
                "ConservatoryPerimeter",
                "ConservatoryPresent",
                "ConsultantName",
                "CylinderInsulationThickness",
                "CylinderInsulationType",
                "CylinderSize",
                "CylinderStatPresent",
                "DERrating",
                "DERvalue",
                "DimensionType",
                "DoubleGlazingInstalledMain",
                "DoubleGlazingPercentageMain",
                "DoubleGlazingInstalledExtension",
                "DoubleGlazingPercentageExtension",
                "DwellingType1",
                "DwellingType2",
                "EIband",
                "EIrating",
                "EIvalue",
                "EnergyCode",
                "EnergyCost",
                "FirstFloorArea",
                "FirstFloorAreaExtension",
                "FirstFloorHeight",
                "FirstFloorHeightExtension",
                "GroundFloorArea",
                "GroundFloorAreaExtension",
                "GroundFloorHeight",
                "GroundFloorHeightExtension",
                "GroundFloorPerimeter",
                "GroundFloorPerimeterExtension",
                "ImmersionType",
                "LELpercentage",
                "MainsGasAvailable",
                "NoOfOpenChimneys",
                "NoOfRooms",
                "NoOfStoreys",
                "NoOfStoreysExtension",
                "PrimaryEnergy",
                "PrimaryEnergyM2",
                "PrimaryHeatingControlType",
                "PrimaryHeatingEmitterType",
                "PrimaryHeatingType1",
                "PrimaryHeatingType2",
                "PrimaryHeatingType3",
                "PrimaryHeatingType4",
                "PropertyCode",
                "PVpercentage",
                "PVpresent",
                "Region",
                "RoofConstructionExtension",
                "RoofConstructionMain",
                "RoofFloorArea",
                "RoofInsulationThicknessExtension",
                "RoofInsulationThicknessMain",
                "RoofInsulationTypeExtension",
                "RoofInsulationTypeMain",
                "SAPband",
                "SAPrating",
                "SAPsystem",
                "SAPvalue",
                "SAPversion",
                "SecondaryHeatingType1",
                "SecondaryHeatingType2",
                "SecondFloorArea",
                "SecondFloorAreaExtension",
                "SecondFloorHeight",
                "SecondFloorHeightExtension",
                "SolarHeatingPresent",
                "SurveyDate",
                "SurveyorName",
                "Telephone",
                "TERrating",
                "TERvalue",
                "ThirdFloorArea",
                "ThirdFloorAreaExtension",
                "ThirdFloorHeight",
                "ThirdFloorHeightExtension",
                "VentilationType",
                "WallAreaAlt",
                "WallConstructionAlt",
                "WallConstructionExtension",
                "WallConstructionMain",
                "WallInsulationAlt",
                "WallInsulationExtension",
                "WallInsulationMain",
                "WallLocationAlt",
                "WaterHeatingType",
                "WindowAreaMain",
                "WindowAreaExtension",
                "NoOfOpenFlues",
                "NoOfGasFires",
                "SolarHeatingCylinderSize",
                "BoilerDatabaseVersion",
                "BoilerDatabaseDate",
                "BoilerCode",
                "AutoFanAssisted",
                "NoOfWarmAir",
                "Updated",
                "CHPFuel",
                "CommunityHeatingKnown",
                "MainsDistributionType",
                "CHPFraction",
                "CHPElectricalEfficiency",
                "CHPHeatEfficiency",
                "FlueType",
                "FanAssistedPresent",
                "MeterType",
                "NoOfHeatedRooms",
                "FirstFloorPerimeter",
                "SecondFloorPerimeter",
                "ThirdFloorPerimeter",
                "FirstFloorPerimeterExtension",
                "SecondFloorPerimeterExtension",
                "ThirdFloorPerimeterExtension",
                "PrimaryHeatingGroup",
                "CondensingBoiler",
                "AgeBandExtension2",
                "NoOfStoreysExtension2",
                "WallConstructionExtension2",
                "WallInsulationExtension2",
                "RoofConstructionExtension2",
                "RoofInsulationTypeExtension2",
                "RoofInsulationThicknessExtension2",
                "WindowAreaExtension2",
                "DoubleGlazingPercentageExtension2",
                "DoubleGlazingInstalledExtension2",
                "WindowLocation1",
                "WindowLocation2",
                "WindowLocation3",
                "WindowLocation4",
                "WindowLocation5",
                "WindowLocation6",
                "WindowLocation7",
                "WindowLocation8",
                "WindowLocation9",
                "WindowLocation10",
                "WindowLocation11",
                "WindowLocation12",
                "WindowType1",
                "WindowType2",
                "WindowType3",
                "WindowType4",
                "WindowType5",
                "WindowType6",
                "WindowType7",
                "WindowType8",
                "WindowType9",
                "WindowType10",
                "WindowType11",
                "WindowType12",
                "WindowArea1",
                "WindowArea2",
                "WindowArea3",
                "WindowArea4",
                "WindowArea5",
                "WindowArea6",
                "WindowArea7",
                "WindowArea8",
                "WindowArea9",
                "WindowArea10",
                "WindowArea11",
                "WindowArea12",
                "FourthFloorArea",
                "FifthFloorArea",
                "SixthFloorArea",
                "SeventhFloorArea",
                "FourthFloorHeight",
                "FifthFloorHeight",
                "SixthFloorHeight",
                "SeventhFloorHeight",
                "FourthFloorPerimeter",
                "FifthFloorPerimeter",
                "SixthFloorPerimeter",
                "SeventhFloorPerimeter",
                "FourthFloorAreaExtension",
                "FifthFloorAreaExtension",
                "SixthFloorAreaExtension",
                "SeventhFloorAreaExtension",
                "FourthFloorHeightExtension",
                "FifthFloorHeightExtension",
                "SixthFloorHeightExtension",
                "SeventhFloorHeightExtension",
                "FourthFloorPerimeterExtension",
                "FifthFloorPerimeterExtension",
                "SixthFloorPerimeterExtension",
                "SeventhFloorPerimeterExtension",
                "GroundFloorAreaExtension2",
                "FirstFloorAreaExtension2",
                "SecondFloorAreaExtension2",
                "ThirdFloorAreaExtension2",
                "FourthFloorAreaExtension2",
                "FifthFloorAreaExtension2",
                "SixthFloorAreaExtension2",
                "SeventhFloorAreaExtension2",
                "GroundFloorHeightExtension2",
                "FirstFloorHeightExtension2",
                "SecondFloorHeightExtension2",
                "ThirdFloorHeightExtension2",
                "FourthFloorHeightExtension2",
                "FifthFloorHeightExtension2",
                "SixthFloorHeightExtension2",
                "SeventhFloorHeightExtension2",
                "GroundFloorPerimeterExtension2",
                "FirstFloorPerimeterExtension2",
                "SecondFloorPerimeterExtension2",
                "ThirdFloorPerimeterExtension2",
                "FourthFloorPerimeterExtension2",
                "FifthFloorPerimeterExtension2",
                "SixthFloorPerimeterExtension2",
                "SeventhFloorPerimeterExtension2",
                "DoubleGlazingAreaMain",
                "SingleGlazingAreaMain",
                "DoubleGlazingAreaExtension",
                "SingleGlazingAreaExtension",
                "_StoreType",
                "_MainType",
                "_AutoCombi",
                "_StorageCombi",
                "_Combi",
                "_FlueType",
                "_FanAssisted",
                "_StoreVolume",
                "_StoreInsulationType",
                "_StoreInsulationThickness",
                "_LastYearOfManufacture",
                "Rooflight1",
                "Rooflight2",
                "Rooflight3",
                "Rooflight4",
                "Rooflight5",
                "Rooflight6",
                "Rooflight7",
                "Rooflight8",
                "Rooflight9",
                "Rooflight10",
                "Rooflight11",
                "Rooflight12",
                "AgeBandRoofExtension",
                "AgeBandRoofExtension2",
                "RoofFloorAreaExtension",
                "RoofFloorAreaExtension2",
                "HeatingCodePrimary",
                "FuelCodePrimary",
                "HeatingCodeControls",
                "HeatingCodeSecondary",
                "FuelCodeSecondary",
                "HeatingCodeWater",
                "FuelCodeWater",
                "WaterHeatingFuel",
                "TransactionType",
                "ConservatoryType",
                "TerrainType",
                "WTPresent",
                "BasementFloorInsulation",
                "GroundFloorConstruction",
                "GroundFloorInsulation",
                "GroundFloorConstructionExtension",
                "GroundFloorInsulationExtension",
                "GroundFloorConstructionExtension2",
                "GroundFloorInsulationExtension2",
                "RoomsInRoofInsulationTypeMain",
                "RoomsInRoofInsulationThicknessMain",
                "RoomsInRoofInsulationTypeExtension",
                "RoomsInRoofInsulationThicknessExtension",
                "RoomsInRoofInsulationTypeExtension2",
                "RoomsInRoofInsulationThicknessExtension2",
                "DoubleGlazingTypeMain",
                "DoubleGlazingMultipleMain",
                "RoofAccessMain",
                "RoofAccessExtension",
                "RoofAccessExtension2",
                "RoofInsulationExtraMain",
                "RoofInsulationExtraExtension",
                "RoofInsulationExtraExtension2",
                "FirstFloorInsulation",
                "WelshEPC",
                "ScotlandCR",
                "ScotlandER",
                "PrimaryHeatingType2RDSAP",
                "WaterHeatingTypeRDSAP",
                "WallInsulationEvidenceMain",
                "WallInsulationEvidenceExtension",
                "WallInsulationEvidenceExtension2",
                "WallInsulationEvidenceAlt",
                "BasementFloorInsulationEvidence",
                "GroundFloorInsulationEvidence",
                "FirstFloorInsulationEvidence",
                "GroundFloorInsulationEvidenceExtension",
                "GroundFloorInsulationEvidenceExtension2",
                "RoofInsulationEvidenceMain",
                "RoofInsulationEvidenceExtension",
                "RoofInsulationEvidenceExtension2",
                "RoomsInRoofInsulationEvidenceMain",
                "RoomsInRoofInsulationEvidenceExtension",
                "RoomsInRoofInsulationEvidenceExtension2",
                "SAPValueOld",
                "EIValueOld",
                "Comments",
                "CloneType",
                "EDVersion",
                "EDDate",
                "RPD",
                "Addenda1",
                "Addenda2",
                "Addenda3",
                "Addenda4",
                "Addenda5",
                "Addenda6",
                "Addenda7",
                "Addenda8",
                "Addenda9",
                "Addenda10",
                "_BoilerECase",
                "_BoilerEWater"

            };
            // subtract the fields we don't want for PDATable
            string[] PDATableRemove = {
                "ConsultantName",
                "SurveyorName",
                "SurveyDate",
                "Comments"
            };

            // Collects the finished lines. The leading comma of the first line is trimmed off this
            // text once the loop ends.
            System.Text.StringBuilder sb = new System.Text.StringBuilder();

            // A single forward pass keeps the output order the same as the array order. A name
            // listed twice in ReducedData would be emitted twice, because nothing checks for
            // duplicates.
            for (int i = 0; i < ReducedData.Length; i++)
            {
                // Every entry starts with its separator rather than ending with one. This avoids a
                // special case for the last entry. The one unwanted separator, in front of the
                // first name, is removed after the loop.
                string line = ",";
                // A null prefix and an empty prefix are treated alike, and both give bare "[Name]"
                // entries with no qualifier.
                if (!string.IsNullOrEmpty(TablePrefix))
                {
                    // The prefix is placed inside brackets as given, followed by a dot. For
                    // example, "Survey" becomes "[Survey].". If the prefix itself contains
                    // brackets or dots, they pass through unchanged.
                    line += "[" + TablePrefix + "].";
                }
                // Filtering only happens for the PDA form. Otherwise every name in ReducedData is
                // written out.
                if (PDATable)
                {
                    // Marks whether the current name is on the removal list. A fresh flag is made
                    // for each name, so one removal cannot carry over to the next name.
                    bool skip = false;
                    // if this is a 'remove' field, skip it
                    for (int j = 0; j < PDATableRemove.Length; j++)
                    {
                        // This is an ordinal, case-sensitive string comparison. "comments" would
                        // not match "Comments", for example, and would not be removed.
                        if (ReducedData[i] == PDATableRemove[j])
                        {
                            // A match means this name must not appear in the PDA output at all.
                            // The comma and prefix already built into line are thrown away with
                            // it.
                            skip = true;
                            // Each name can match at most once, so the scan stops at the first
                            // hit.
                            break;
                        }
                    }
                    // skip this field
                    if (skip) continue;
                }
                // Brackets go around the name, so the leading underscore names come out as
                // "[_StoreType]" and so on.
                line += "[" + ReducedData[i] + "]";
                // AppendLine adds Environment.NewLine after each entry. This puts one entry per
                // line and leaves a trailing newline after the last name.
                sb.AppendLine(line);
            }
            // Drops the first character of the text, which is the comma in front of the first
            // entry. With no prefix and PDATable false, the text then starts "[AgeBandExtension]"
            // followed by a newline and ",[AgeBandMain]". This relies on at least one line being
            // appended, since Remove on an empty string would throw. The first name in the array
            // is not on the removal list, so it is always emitted.
            return sb.ToString().Remove(0, 1);
        }

        /// <summary>
        /// Convenience form that gives the complete, unqualified list.
        /// </summary>
        public static string FormatReducedEnergyFieldNames()
        {
            // A null prefix gives bare "[Name]" entries, and false keeps every field, including
            // the four removed in the PDA form.
            return FormatReducedEnergyFieldNames(null, false);
        }
    }
}
