/*
 * Translates integer clone-type codes to display strings and back, and defines a record of public
 * fields that carries one of those codes alongside many other values. GetCloneType and
 * GetCloneTypeIndex are near inverses: the codes 1, 3, 4 and 5 round-trip through their names,
 * while any unrecognised name becomes 2, which decodes to "UnLodged" through the default branch.
 * The nested SAP2005DataReduced class has no behaviour of its own except a property that decodes
 * its CloneType field. That property uses the same codes but returns "Unknown" rather than
 * "UnLodged" for unmatched values. None of the members share state; the static methods never touch
 * an instance, so they can be called in any order.
 */
using System;

namespace Lifespan
{
    public partial class SAP2005
    {
        /// <summary>
        /// Decodes a clone-type code by exact integer match. Code 2 has no case of its own, so it
        /// shares the default branch with every other unlisted value. For example, 0, -1, 2 and 6
        /// all return "UnLodged".
        /// </summary>
        public static string GetCloneType(int CloneTypeIndex)
        {
            switch (CloneTypeIndex)
            {
                // Code 1 is the only value that yields "Lodged". GetCloneTypeIndex maps that
                // string back to 1, so this pair round-trips.
                case 1:
                    return "Lodged";
                // Code 3 round-trips with "Cloned" in GetCloneTypeIndex.
                case 3:
                    return "Cloned";
                // Code 4 round-trips with "Converted" in GetCloneTypeIndex.
                case 4:
                    return "Converted";
                // The returned text contains two ampersand characters. GetCloneTypeIndex accepts
                // this spelling and also the single-ampersand one, so either maps back to 5.
                case 5:
                    return "Lodged && Updated";
                // The default also produces the label for code 2, which is what GetCloneTypeIndex
                // returns for any name it does not recognise. For example,
                // GetCloneType(GetCloneTypeIndex("Unknown")) gives 2 and then "UnLodged".
                default:
                    return "UnLodged";
            }
        }

        /// <summary>
        /// Encodes a clone-type label as an integer using C#'s ordinal, case-sensitive string
        /// switch. "lodged" in lower case therefore does not match "Lodged" and returns 2. A null
        /// argument matches no case label and also reaches the default, returning 2, without
        /// throwing.
        /// </summary>
        public static int GetCloneTypeIndex(string CloneType)
        {
            // Only exact, whole-string matches count. Leading or trailing spaces send the value to
            // the default branch.
            switch (CloneType)
            {
                // Maps back to the 1 that GetCloneType turns into "Lodged".
                case "Lodged":
                    return 1;
                // Maps back to the 3 that GetCloneType turns into "Cloned".
                case "Cloned":
                    return 3;
                // Maps back to the 4 that GetCloneType turns into "Converted".
                case "Converted":
                    return 4;
                // Two spellings fall through to the same result, so both "Lodged && Updated" and
                // "Lodged & Updated" give 5. Decoding 5 always yields the double-ampersand form,
                // so text stored with a single ampersand comes back spelled differently after a
                // round trip.
                case "Lodged && Updated":
                case "Lodged & Updated":
                    return 5;
                // Every unmatched string, including "UnLodged" itself and the "Unknown" produced
                // by the nested property, becomes 2. As a result "UnLodged" round-trips, but
                // "Unknown" turns into "UnLodged" when encoded and decoded again.
                default:
                    return 2;
            }
        }

        /// <summary>
        /// Mutable data holder made entirely of public fields with no constructor, validation or
        /// cross-field checks. Any caller can set any field independently, and nothing keeps
        /// related fields consistent with one another. Reference-type string fields are explicitly
        /// set to null, numeric fields start at zero, bool fields start false, and the DateTime?
        /// fields start null.
        /// </summary>
        public class SAP2005DataReduced
        {
            /// <summary>
            /// String fields like this one start as null rather than empty. Code that reads them
            /// must handle null before calling string methods.
            /// </summary>
            public string AgeBandExtension = null;
            public string AgeBandMain = null;
            public string AgeBandRoof = null;
            /// <summary>
            /// The basement values are independent numbers. BasementPresent is not checked against
            /// them, so a false flag can sit beside non-zero area, height and perimeter.
            /// </summary>
            public double BasementFloorArea;
            public double BasementFloorHeight;
            public double BasementFloorPerimeter;
            public bool BasementPresent;
            public string BlockCorridorType = null;
            public short BlockFloorLevel;
            public string BlockFloorType = null;
            public short BlockNoOfStoreys;
            public double BlockWallLength;
            public double BoilerEfficiency;
            public string BoilerManufacturer = null;
            public string BoilerModel = null;
            public string BoilerSelect = null;
            public string BoilerVersion = null;
            public double CO2Emissions;
            public string Competency = null;
            public double ConservatoryArea;
            public bool ConservatoryDoubleGlazed;
            public string ConservatoryHeight = null;
            public double ConservatoryPerimeter;
            public bool ConservatoryPresent;
            public string ConsultantName = null;
            public string CylinderInsulationThickness = null;
            public string CylinderInsulationType = null;
            public string CylinderSize = null;
            public bool CylinderStatPresent;
            public double DERrating;
            public double DERValue;
            public string DimensionType = null;
            public string DoubleGlazingInstalledMain = null;
            public short DoubleGlazingPercentageMain;
            public string DoubleGlazingInstalledExtension = null;
            public short DoubleGlazingPercentageExtension;
            public string DwellingType1 = null;
            public string DwellingType2 = null;
            public string EIBand = null;
            public short EIRating;
            public double EIValue;
            public int EnergyCode;
            public double EnergyCost;
            public double FirstFloorArea;
            public double FirstFloorAreaExtension;
            public double FirstFloorHeight;
            public double FirstFloorHeightExtension;
            public double GroundFloorArea;
            public double GroundFloorAreaExtension;
            public double GroundFloorHeight;
            public double GroundFloorHeightExtension;
            public double GroundFloorPerimeter;
            public double GroundFloorPerimeterExtension;
            public string ImmersionType = null;
            public short LELPercentage;
            public bool MainsGasAvailable;
            public short NoOfOpenChimneys;
            public short NoOfRooms;
            public short NoOfStoreys;
            public short NoOfStoreysExtension;
            public double PrimaryEnergy;
            public double PrimaryEnergyM2;
            public string PrimaryHeatingControlType = null;
            public string PrimaryHeatingEmitterType = null;
            public string PrimaryHeatingType1 = null;
            public string PrimaryHeatingType2 = null;
            public string PrimaryHeatingType3 = null;
            public string PrimaryHeatingType4 = null;
            public int PropertyCode;
            public short PVPercentage;
            public bool PVPresent;
            public string Region = null;
            public string RoofConstructionExtension = null;
            public string RoofConstructionMain = null;
            public double RoofFloorArea;
            public string RoofInsulationThicknessExtension = null;
            public string RoofInsulationThicknessMain = null;
            public string RoofInsulationTypeExtension = null;
            public string RoofInsulationTypeMain = null;
            public string SAPBand = null;
            public short SAPrating;
            public string SAPSystem = null;
            public double SAPValue;
            public string SAPversion = null;
            public string SecondaryHeatingType1 = null;
            public string SecondaryHeatingType2 = null;
            public double SecondFloorArea;
            public double SecondFloorAreaExtension;
            public double SecondFloorHeight;
            public double SecondFloorHeightExtension;
            public bool SolarHeatingPresent;
            /// <summary>
            /// Nullable, so an unset survey date is null rather than a default DateTime value.
            /// Callers need to test HasValue before using Value.
            /// </summary>
            public DateTime? SurveyDate;
            public string SurveyorName = null;
            public string Telephone = null;
            public double TERRating;
            public double TERValue;
            public double ThirdFloorArea;
            public double ThirdFloorAreaExtension;
            public double ThirdFloorHeight;
            public double ThirdFloorHeightExtension;
            public string VentilationType = null;
            public double WallAreaAlt;
            public string WallConstructionAlt = null;
            public string WallConstructionExtension = null;
            public string WallConstructionMain = null;
            public string WallInsulationAlt = null;
            public string WallInsulationExtension = null;
            public string WallInsulationMain = null;
            public string WallLocationAlt = null;
            public string WaterHeatingType = null;
            public string WindowAreaMain = null;
            public string WindowAreaExtension = null;
            public short NoOfOpenFlues;
            public short NoOfGasFires;
            public double SolarHeatingCylinderSize;
            public string BoilerDatabaseVersion = null;
            /// <summary>
            /// Nullable like SurveyDate, so it starts null until assigned.
            /// </summary>
            public DateTime? BoilerDatabaseDate;
            public int BoilerCode;
            public bool AutoFanAssisted;
            /// <summary>
            /// Holds the integer code that the GetCloneType property at the bottom of this class
            /// decodes. A new instance starts at 0, which decodes to "Unknown" there and to
            /// "UnLodged" through the outer static GetCloneType.
            /// </summary>
            public int CloneType;
            public short NoOfWarmAir;
            public bool Updated;
            public string CHPFuel = null;
            public bool CommunityHeatingKnown;
            public string MainsDistributionType = null;
            public double CHPfraction;
            public double CHPElectricalEfficiency;
            public double CHPHeatEfficiency;
            public string FlueType = null;
            public bool FanAssistedPresent;
            public string MeterType = null;
            public int NoOfHeatedRooms;
            public double FirstFloorPerimeter;
            public double SecondFloorPerimeter;
            public double ThirdFloorPerimeter;
            public double FirstFloorPerimeterExtension;
            public double SecondFloorPerimeterExtension;
            public double ThirdFloorPerimeterExtension;
            public int PrimaryHeatingGroup;
            public bool CondensingBoiler;
            // SAP 2005 Update
            public string AgeBandExtension2 = null;
            public short NoOfStoreysExtension2;
            public string WallConstructionExtension2 = null;
            public string WallInsulationExtension2 = null;
            public string RoofConstructionExtension2 = null;
            public string RoofInsulationTypeExtension2 = null;
            public string RoofInsulationThicknessExtension2 = null;
            public string WindowAreaExtension2 = null;
            public short DoubleGlazingPercentageExtension2;
            public string DoubleGlazingInstalledExtension2 = null;
            /// <summary>
            /// The twelve numbered WindowLocation slots share index numbers with WindowType,
            /// WindowArea and Rooflight. Nothing in this class links these slots by index or
            /// records how many of them are in use.
            /// </summary>
            public string WindowLocation1 = null;
            public string WindowLocation2 = null;
            public string WindowLocation3 = null;
            public string WindowLocation4 = null;
            public string WindowLocation5 = null;
            public string WindowLocation6 = null;
            public string WindowLocation7 = null;
            public string WindowLocation8 = null;
            public string WindowLocation9 = null;
            public string WindowLocation10 = null;
            public string WindowLocation11 = null;
            public string WindowLocation12 = null;
            public string WindowType1 = null;
            public string WindowType2 = null;
            public string WindowType3 = null;
            public string WindowType4 = null;
            public string WindowType5 = null;
            public string WindowType6 = null;
            public string WindowType7 = null;
            public string WindowType8 = null;
            public string WindowType9 = null;
            public string WindowType10 = null;
            public string WindowType11 = null;
            public string WindowType12 = null;
            /// <summary>
            /// Window areas default to 0.0. An unused slot cannot be told apart from a zero area by
            /// this field alone.
            /// </summary>
            public double WindowArea1;
            public double WindowArea2;
            public double WindowArea3;
            public double WindowArea4;
            public double WindowArea5;
            public double WindowArea6;
            public double WindowArea7;
            public double WindowArea8;
            public double WindowArea9;
            public double WindowArea10;
            public double WindowArea11;
            public double WindowArea12;
            /// <summary>
            /// Fourth to seventh floors extend the ground-to-third floor fields defined earlier.
            /// Together they give eight levels of area, height and perimeter for the main set, the
            /// Extension set and the Extension2 set.
            /// </summary>
            public double FourthFloorArea;
            public double FifthFloorArea;
            public double SixthFloorArea;
            public double SeventhFloorArea;
            public double FourthFloorHeight;
            public double FifthFloorHeight;
            public double SixthFloorHeight;
            public double SeventhFloorHeight;
            public double FourthFloorPerimeter;
            public double FifthFloorPerimeter;
            public double SixthFloorPerimeter;
            public double SeventhFloorPerimeter;
            public double FourthFloorAreaExtension;
            public double FifthFloorAreaExtension;
            public double SixthFloorAreaExtension;
            public double SeventhFloorAreaExtension;
            public double FourthFloorHeightExtension;
            public double FifthFloorHeightExtension;
            public double SixthFloorHeightExtension;
            public double SeventhFloorHeightExtension;
            public double FourthFloorPerimeterExtension;
            public double FifthFloorPerimeterExtension;
            public double SixthFloorPerimeterExtension;
            public double SeventhFloorPerimeterExtension;
            /// <summary>
            /// The Extension2 floor set starts at the ground floor here and runs to the seventh
            /// floor. It follows the same area, then height, then perimeter grouping as the main
            /// and Extension sets.
            /// </summary>
            public double GroundFloorAreaExtension2;
            public double FirstFloorAreaExtension2;
            public double SecondFloorAreaExtension2;
            public double ThirdFloorAreaExtension2;
            public double FourthFloorAreaExtension2;
            public double FifthFloorAreaExtension2;
            public double SixthFloorAreaExtension2;
            public double SeventhFloorAreaExtension2;
            public double GroundFloorHeightExtension2;
            public double FirstFloorHeightExtension2;
            public double SecondFloorHeightExtension2;
            public double ThirdFloorHeightExtension2;
            public double FourthFloorHeightExtension2;
            public double FifthFloorHeightExtension2;
            public double SixthFloorHeightExtension2;
            public double SeventhFloorHeightExtension2;
            public double GroundFloorPerimeterExtension2;
            public double FirstFloorPerimeterExtension2;
            public double SecondFloorPerimeterExtension2;
            public double ThirdFloorPerimeterExtension2;
            public double FourthFloorPerimeterExtension2;
            public double FifthFloorPerimeterExtension2;
            public double SixthFloorPerimeterExtension2;
            public double SeventhFloorPerimeterExtension2;
            /// <summary>
            /// Glazing areas are plain doubles beside the DoubleGlazingPercentage short fields. The
            /// class does not derive either value from the other.
            /// </summary>
            public double DoubleGlazingAreaMain;
            public double SingleGlazingAreaMain;
            public double DoubleGlazingAreaExtension;
            public double SingleGlazingAreaExtension;
            /// <summary>
            /// The leading underscore has no effect on access. These fields are public and can be
            /// read or written like any other field.
            /// </summary>
            public string _StoreType = null;
            public string _MainType = null;
            public bool _AutoCombi;
            public bool _StorageCombi;
            public bool _Combi;
            public string _FlueType = null;
            public bool _FanAssisted;
            public double _StoreVolume;
            public string _StoreInsulationType = null;
            public short _StoreInsulationThickness;
            public string _LastYearOfManufacture = null;
            /// <summary>
            /// Rooflight flags default to false for all twelve slots.
            /// </summary>
            public bool Rooflight1;
            public bool Rooflight2;
            public bool Rooflight3;
            public bool Rooflight4;
            public bool Rooflight5;
            public bool Rooflight6;
            public bool Rooflight7;
            public bool Rooflight8;
            public bool Rooflight9;
            public bool Rooflight10;
            public bool Rooflight11;
            public bool Rooflight12;
            public string AgeBandRoofExtension = null;
            public string AgeBandRoofExtension2 = null;
            public double RoofFloorAreaExtension;
            public double RoofFloorAreaExtension2;
            /// <summary>
            /// These integer codes start at 0. They are not tied to the string heating and fuel
            /// fields such as PrimaryHeatingType1 or WaterHeatingFuel, so each pair must be set
            /// separately.
            /// </summary>
            public int HeatingCodePrimary;
            public int FuelCodePrimary;
            public int HeatingCodeControls;
            public int HeatingCodeSecondary;
            public int FuelCodeSecondary;
            public int HeatingCodeWater;
            public int FuelCodeWater;
            public string WaterHeatingFuel = null;
            public string TransactionType = null;
            public string ConservatoryType = null;
            public string TerrainType = null;
            public bool WTPresent;
            public string BasementFloorInsulation = null;
            public string GroundFloorConstruction = null;
            public string GroundFloorInsulation = null;
            public string GroundFloorConstructionExtension = null;
            public string GroundFloorInsulationExtension = null;
            public string GroundFloorConstructionExtension2 = null;
            public string GroundFloorInsulationExtension2 = null;
            public string RoomsInRoofInsulationTypeMain = null;
            public string RoomsInRoofInsulationThicknessMain = null;
            public string RoomsInRoofInsulationTypeExtension = null;
            public string RoomsInRoofInsulationThicknessExtension = null;
            public string RoomsInRoofInsulationTypeExtension2 = null;
            public string RoomsInRoofInsulationThicknessExtension2 = null;
            public string DoubleGlazingTypeMain = null;
            public bool DoubleGlazingMultipleMain;
            public bool RoofAccessMain;
            public bool RoofAccessExtension;
            public bool RoofAccessExtension2;
            public bool RoofInsulationExtraMain;
            public bool RoofInsulationExtraExtension;
            public bool RoofInsulationExtraExtension2;
            public string FirstFloorInsulation = null;
            /// <summary>
            /// These three bool flags are independent. Any combination, including all true, can be
            /// stored.
            /// </summary>
            public bool WelshEPC;
            public bool ScotlandCR;
            public bool ScotlandER;
            public string PrimaryHeatingType2RDSAP = null;
            public string WaterHeatingTypeRDSAP = null;
            // New - for evidence check at addendum entry
            public string WallInsulationEvidenceMain = null;
            public string WallInsulationEvidenceExtension = null;
            public string WallInsulationEvidenceExtension2 = null;
            public string WallInsulationEvidenceAlt = null;
            public string BasementFloorInsulationEvidence = null;
            public string GroundFloorInsulationEvidence = null;
            public string FirstFloorInsulationEvidence = null;
            public string GroundFloorInsulationEvidenceExtension = null;
            public string GroundFloorInsulationEvidenceExtension2 = null;
            public string RoofInsulationEvidenceMain = null;
            public string RoofInsulationEvidenceExtension = null;
            public string RoofInsulationEvidenceExtension2 = null;
            public string RoomsInRoofInsulationEvidenceMain = null;
            public string RoomsInRoofInsulationEvidenceExtension = null;
            public string RoomsInRoofInsulationEvidenceExtension2 = null;
            /// <summary>
            /// Stored alongside SAPValue and EIValue as separate doubles. Nothing here copies the
            /// current values into these fields.
            /// </summary>
            public double SAPValueOld;
            public double EIValueOld;
            public string Comments = null;
            public int RPD;
            public string EDVersion = null;
            /// <summary>
            /// Nullable date that starts null like the other DateTime? fields.
            /// </summary>
            public DateTime? EDDate;
            // Addenda
            // Addenda 1
            public long Addenda1 = 0;
            // Addenda 2
            public long Addenda2 = 0;
            // Addenda 3
            public long Addenda3 = 0;
            // Addenda 4
            public long Addenda4 = 0;
            // Addenda 5
            public long Addenda5 = 0;
            // Addenda 6
            public long Addenda6 = 0;
            // Addenda 7
            public long Addenda7 = 0;
            // Addenda 8
            public long Addenda8 = 0;
            // Addenda 9
            public long Addenda9 = 0;
            // Addenda 10
            public long Addenda10 = 0;
            // Private variables which should not be accessed directly
            public double _BoilerECase;
            /// <summary>
            /// Public despite the preceding comment, so the compiler does not stop outside code
            /// from reading or writing it.
            /// </summary>
            public double _BoilerEWater;
            public bool _TimerPresent;

            /// <summary>
            /// A read-only property that happens to share its name with the outer class's static
            /// method. Inside this class the name refers to the property. It decodes the instance's
            /// own CloneType field using the same codes 1, 3, 4 and 5. It differs in the fallback:
            /// CloneType 2 yields "Unknown" here but "UnLodged" from SAP2005.GetCloneType(2).
            /// </summary>
            public string GetCloneType
            {
                get
                {
                    // CloneType is read again on every access, so the result follows any later
                    // change to the field. Nothing is cached.
                    switch (CloneType)
                    {
                        case 1:
                            return "Lodged";
                        case 3:
                            return "Cloned";
                        case 4:
                            return "Converted";
                        case 5:
                            // Same double-ampersand spelling as the outer method, so
                            // SAP2005.GetCloneTypeIndex maps this back to 5.
                            return "Lodged && Updated";
                        default:
                            // Covers 0, 2 and every other unlisted code. Passing "Unknown" to
                            // SAP2005.GetCloneTypeIndex gives 2, so storing that result changes a
                            // code such as 0 or 7 into 2.
                            return "Unknown";
                    }
                }
            }
        }
    }
}
