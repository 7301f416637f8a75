/*
 * Translates between integer clone-type codes and their text labels, and defines RdSAP2009Data, a
 * flat record of public fields for one assessment. The static GetCloneType turns a code into a
 * label and GetCloneTypeIndex turns a label back into a code, so codes 1 to 5 round-trip through
 * the pair. Any other code or label falls back to the unlodged entry, code 2. RdSAP2009Data stores
 * its code in CloneType and has its own GetCloneType property, whose labels and fallback differ
 * from the static method's. The record has no constructor and no members besides that property, so
 * every field starts at its type's default until a caller sets it.
 */
using System;
using System.Windows.Forms;
using Lifespan;
using Lifespan.Common;

namespace Lifespan
{
    public partial class SAP2009
    {
        /// <summary>
        /// Returns the label for a clone-type code by switching on the value. Codes 1 to 5 each
        /// have their own label. Every other value, including 0 and negatives, falls through to the
        /// final return and yields the same label as code 2. For example, GetCloneType(0) and
        /// GetCloneType(9) both give "UnLodged", and GetCloneTypeIndex of that result gives 2, so
        /// an unknown code comes back as 2 after a round trip.
        /// </summary>
        public static string GetCloneType(int CloneTypeIndex)
        {
            switch (CloneTypeIndex)
            {
                case 1:
                    return "Lodged";
                case 2:
                    return "UnLodged";
                case 3:
                    return "Cloned";
                case 4:
                    return "Converted";
                case 5:
                    // The label keeps two ampersands in its text. GetCloneTypeIndex accepts this
                    // exact form and also a single-ampersand form, and both map back to 5.
                    return "Lodged && Updated";
            }
            // Reached for any code outside 1 to 5. The spelling is identical to case 2, so the
            // result parses back to 2 instead of failing to match.
            return "UnLodged";
        }

        /// <summary>
        /// Reverse of GetCloneType, matching the label by exact, case-sensitive string comparison.
        /// "Unlodged" or "unlodged" therefore miss case 2 and reach 2 only through the fallback. A
        /// null label matches no case and, because a switch on a null string does not throw, also
        /// ends at the fallback and yields 2.
        /// </summary>
        public static int GetCloneTypeIndex(string CloneType)
        {
            switch (CloneType)
            {
                case "Lodged":
                    return 1;
                case "UnLodged":
                    return 2;
                case "Cloned":
                    return 3;
                case "Converted":
                    return 4;
                // Both spellings give 5. The label exactly as GetCloneType produces it and the
                // same label with its doubled ampersand collapsed to one are read as the same
                // code.
                case "Lodged && Updated":
                case "Lodged & Updated":
                    return 5;
            }
            // Any unmatched label, including the "Unknown" text from the nested property and null,
            // is treated as code 2, so this method never signals an unrecognised label.
            return 2;
        }

        /// <summary>
        /// Holds one assessment as plain public fields with no validation. Fields repeat in sets
        /// marked by a name suffix: Extension and Extension2 to Extension4, the window slots 1 to
        /// 12, and the _2 heating set. A field added to one set must also be added to its sibling
        /// sets to keep the layout in step. New instances have null strings, zero numbers, false
        /// flags and null dates.
        /// </summary>
        public class RdSAP2009Data
        {
            public string SurveyorName;
            public bool Updated;
            public string SAPSystem;
            public string SAPversion;
            public string Competency;
            /// <summary>
            /// Numeric code read by the GetCloneType property below, and the value to pass to the
            /// outer static method. Its default of 0 is outside 1 to 5, so a fresh record reads as
            /// "Unknown" through the property but as "UnLodged" through the static method.
            /// </summary>
            public int CloneType;
            /// <summary>
            /// Nullable, so an unset date stays null instead of reading as DateTime.MinValue.
            /// EDDate and BoilerDatabaseDate follow the same rule.
            /// </summary>
            public DateTime? SurveyDate;
            public string TransactionType;
            public bool WelshEPC;
            public bool ScotlandCR;
            public bool ScotlandER;
            public int RPD;
            public string Region;
            public string Region2;
            public string DwellingType1;
            public string DwellingType2;
            public string DwellingType3;
            public string VentilationType;
            public string TerrainType;
            /// <summary>
            /// Declared as short while NoOfHeatedRooms is int. Assigning the heated count here
            /// needs an explicit cast, which wraps silently above 32767 in an unchecked context.
            /// </summary>
            public short NoOfRooms;
            public int NoOfHeatedRooms;
            /// <summary>
            /// Ten numbered long slots with no collection behind them. Code that handles all of
            /// them must name each field in turn, and a new record has all ten at zero.
            /// </summary>
            public long Addenda1;
            public long Addenda2;
            public long Addenda3;
            public long Addenda4;
            public long Addenda5;
            public long Addenda6;
            public long Addenda7;
            public long Addenda8;
            public long Addenda9;
            public long Addenda10;

            /// <summary>
            /// Main building fabric: age band, storeys, walls, floors and roof, each with
            /// insulation and evidence fields. The extension groups below repeat most of it but
            /// have no alternative-wall fields and no FirstFloorType.
            /// </summary>
            public string AgeBandMain;
            public short NoOfStoreys;
            public string WallConstructionMain;
            public string WallInsulationMain;
            public string WallInsulationEvidenceMain;
            /// <summary>
            /// Alternative wall set, present only for the main block. WallAreaAlt is a double; the
            /// other alternative-wall fields are strings.
            /// </summary>
            public string WallLocationAlt;
            public string WallConstructionAlt;
            public string WallInsulationAlt;
            public string WallInsulationEvidenceAlt;
            public double WallAreaAlt;
            public string GroundFloorType;
            public string GroundFloorConstruction;
            public string GroundFloorInsulation;
            public string GroundFloorInsulationEvidence;
            public string FirstFloorType;
            public string RoofConstructionMain;
            public bool RoofAccessMain;
            public string RoofInsulationTypeMain;
            /// <summary>
            /// Insulation thickness is stored as a string, not a number, here and in every
            /// extension, so any arithmetic on it must parse it first.
            /// </summary>
            public string RoofInsulationThicknessMain;
            public bool RoofInsulationExtraMain;
            public string RoofInsulationEvidenceMain;
            public string AgeBandRoof;
            public string RoomsInRoofInsulationTypeMain;
            public string RoomsInRoofInsulationThicknessMain;
            public string RoomsInRoofWallInsulationThicknessMain;
            public string RoomsInRoofInsulationEvidenceMain;
            /// <summary>
            /// First extension block. Extension2, Extension3 and Extension4 below repeat these
            /// twenty fields in the same order, each with its own suffix.
            /// </summary>
            public string AgeBandExtension;
            public short NoOfStoreysExtension;
            public string WallConstructionExtension;
            public string WallInsulationExtension;
            public string WallInsulationEvidenceExtension;
            public string GroundFloorTypeExtension;
            public string GroundFloorConstructionExtension;
            public string GroundFloorInsulationExtension;
            public string GroundFloorInsulationEvidenceExtension;
            public string RoofConstructionExtension;
            public bool RoofAccessExtension;
            public string RoofInsulationTypeExtension;
            public string RoofInsulationThicknessExtension;
            public bool RoofInsulationExtraExtension;
            public string RoofInsulationEvidenceExtension;
            public string AgeBandRoofExtension;
            public string RoomsInRoofInsulationTypeExtension;
            public string RoomsInRoofInsulationThicknessExtension;
            public string RoomsInRoofWallInsulationThicknessExtension;
            public string RoomsInRoofInsulationEvidenceExtension;
            public string AgeBandExtension2;
            public short NoOfStoreysExtension2;
            public string WallConstructionExtension2;
            public string WallInsulationExtension2;
            public string WallInsulationEvidenceExtension2;
            public string GroundFloorTypeExtension2;
            public string GroundFloorConstructionExtension2;
            public string GroundFloorInsulationExtension2;
            public string GroundFloorInsulationEvidenceExtension2;
            public string RoofConstructionExtension2;
            public bool RoofAccessExtension2;
            public string RoofInsulationTypeExtension2;
            public string RoofInsulationThicknessExtension2;
            public bool RoofInsulationExtraExtension2;
            public string RoofInsulationEvidenceExtension2;
            public string AgeBandRoofExtension2;
            public string RoomsInRoofInsulationTypeExtension2;
            public string RoomsInRoofInsulationThicknessExtension2;
            public string RoomsInRoofWallInsulationThicknessExtension2;
            public string RoomsInRoofInsulationEvidenceExtension2;
            public string AgeBandExtension3;
            public short NoOfStoreysExtension3;
            public string WallConstructionExtension3;
            public string WallInsulationExtension3;
            public string WallInsulationEvidenceExtension3;
            public string GroundFloorTypeExtension3;
            public string GroundFloorConstructionExtension3;
            public string GroundFloorInsulationExtension3;
            public string GroundFloorInsulationEvidenceExtension3;
            public string RoofConstructionExtension3;
            public bool RoofAccessExtension3;
            public string RoofInsulationTypeExtension3;
            public string RoofInsulationThicknessExtension3;
            public bool RoofInsulationExtraExtension3;
            public string RoofInsulationEvidenceExtension3;
            public string AgeBandRoofExtension3;
            public string RoomsInRoofInsulationTypeExtension3;
            public string RoomsInRoofInsulationThicknessExtension3;
            public string RoomsInRoofWallInsulationThicknessExtension3;
            public string RoomsInRoofInsulationEvidenceExtension3;
            public string AgeBandExtension4;
            public short NoOfStoreysExtension4;
            public string WallConstructionExtension4;
            public string WallInsulationExtension4;
            public string WallInsulationEvidenceExtension4;
            public string GroundFloorTypeExtension4;
            public string GroundFloorConstructionExtension4;
            public string GroundFloorInsulationExtension4;
            public string GroundFloorInsulationEvidenceExtension4;
            public string RoofConstructionExtension4;
            public bool RoofAccessExtension4;
            public string RoofInsulationTypeExtension4;
            public string RoofInsulationThicknessExtension4;
            public bool RoofInsulationExtraExtension4;
            public string RoofInsulationEvidenceExtension4;
            public string AgeBandRoofExtension4;
            public string RoomsInRoofInsulationTypeExtension4;
            public string RoomsInRoofInsulationThicknessExtension4;
            public string RoomsInRoofWallInsulationThicknessExtension4;
            public string RoomsInRoofInsulationEvidenceExtension4;
            /// <summary>
            /// Main window settings come first, followed by twelve window slots spread over four
            /// parallel sets. WindowLocationN, WindowTypeN, WindowAreaN and RooflightN with the
            /// same N together form one slot.
            /// </summary>
            public string WindowAreaMain;
            public bool DoubleGlazingMultipleMain;
            public short DoubleGlazingPercentageMain;
            public string DoubleGlazingTypeMain;
            public string DoubleGlazingInstalledMain;
            public string WindowLocation1;
            public string WindowLocation2;
            public string WindowLocation3;
            public string WindowLocation4;
            public string WindowLocation5;
            public string WindowLocation6;
            public string WindowLocation7;
            public string WindowLocation8;
            public string WindowLocation9;
            public string WindowLocation10;
            public string WindowLocation11;
            public string WindowLocation12;
            public string WindowType1;
            public string WindowType2;
            public string WindowType3;
            public string WindowType4;
            public string WindowType5;
            public string WindowType6;
            public string WindowType7;
            public string WindowType8;
            public string WindowType9;
            public string WindowType10;
            public string WindowType11;
            public string WindowType12;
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
            /// <summary>
            /// Dimensions are held per storey as area, height and perimeter for the ground through
            /// seventh floors, plus one roof area. That gives 25 fields for the main block.
            /// </summary>
            public string DimensionType;
            public double GroundFloorArea;
            public double GroundFloorHeight;
            public double GroundFloorPerimeter;
            public double FirstFloorArea;
            public double FirstFloorHeight;
            public double FirstFloorPerimeter;
            public double SecondFloorArea;
            public double SecondFloorHeight;
            public double SecondFloorPerimeter;
            public double ThirdFloorArea;
            public double ThirdFloorHeight;
            public double ThirdFloorPerimeter;
            public double FourthFloorArea;
            public double FourthFloorHeight;
            public double FourthFloorPerimeter;
            public double FifthFloorArea;
            public double FifthFloorHeight;
            public double FifthFloorPerimeter;
            public double SixthFloorArea;
            public double SixthFloorHeight;
            public double SixthFloorPerimeter;
            public double SeventhFloorArea;
            public double SeventhFloorHeight;
            public double SeventhFloorPerimeter;
            public double RoofFloorArea;
            /// <summary>
            /// The extension dimensions repeat the main block's 25-field layout four times.
            /// Extension2 starts at GroundFloorAreaExtension2, and Extension3 and Extension4 follow
            /// in the same way.
            /// </summary>
            public double GroundFloorAreaExtension;
            public double GroundFloorHeightExtension;
            public double GroundFloorPerimeterExtension;
            public double FirstFloorAreaExtension;
            public double FirstFloorHeightExtension;
            public double FirstFloorPerimeterExtension;
            public double SecondFloorAreaExtension;
            public double SecondFloorHeightExtension;
            public double SecondFloorPerimeterExtension;
            public double ThirdFloorAreaExtension;
            public double ThirdFloorHeightExtension;
            public double ThirdFloorPerimeterExtension;
            public double FourthFloorAreaExtension;
            public double FourthFloorHeightExtension;
            public double FourthFloorPerimeterExtension;
            public double FifthFloorAreaExtension;
            public double FifthFloorHeightExtension;
            public double FifthFloorPerimeterExtension;
            public double SixthFloorAreaExtension;
            public double SixthFloorHeightExtension;
            public double SixthFloorPerimeterExtension;
            public double SeventhFloorAreaExtension;
            public double SeventhFloorHeightExtension;
            public double SeventhFloorPerimeterExtension;
            public double RoofFloorAreaExtension;
            public double GroundFloorAreaExtension2;
            public double GroundFloorHeightExtension2;
            public double GroundFloorPerimeterExtension2;
            public double FirstFloorAreaExtension2;
            public double FirstFloorHeightExtension2;
            public double FirstFloorPerimeterExtension2;
            public double SecondFloorAreaExtension2;
            public double SecondFloorHeightExtension2;
            public double SecondFloorPerimeterExtension2;
            public double ThirdFloorAreaExtension2;
            public double ThirdFloorHeightExtension2;
            public double ThirdFloorPerimeterExtension2;
            public double FourthFloorAreaExtension2;
            public double FourthFloorHeightExtension2;
            public double FourthFloorPerimeterExtension2;
            public double FifthFloorAreaExtension2;
            public double FifthFloorHeightExtension2;
            public double FifthFloorPerimeterExtension2;
            public double SixthFloorAreaExtension2;
            public double SixthFloorHeightExtension2;
            public double SixthFloorPerimeterExtension2;
            public double SeventhFloorAreaExtension2;
            public double SeventhFloorHeightExtension2;
            public double SeventhFloorPerimeterExtension2;
            public double RoofFloorAreaExtension2;
            public double GroundFloorAreaExtension3;
            public double GroundFloorHeightExtension3;
            public double GroundFloorPerimeterExtension3;
            public double FirstFloorAreaExtension3;
            public double FirstFloorHeightExtension3;
            public double FirstFloorPerimeterExtension3;
            public double SecondFloorAreaExtension3;
            public double SecondFloorHeightExtension3;
            public double SecondFloorPerimeterExtension3;
            public double ThirdFloorAreaExtension3;
            public double ThirdFloorHeightExtension3;
            public double ThirdFloorPerimeterExtension3;
            public double FourthFloorAreaExtension3;
            public double FourthFloorHeightExtension3;
            public double FourthFloorPerimeterExtension3;
            public double FifthFloorAreaExtension3;
            public double FifthFloorHeightExtension3;
            public double FifthFloorPerimeterExtension3;
            public double SixthFloorAreaExtension3;
            public double SixthFloorHeightExtension3;
            public double SixthFloorPerimeterExtension3;
            public double SeventhFloorAreaExtension3;
            public double SeventhFloorHeightExtension3;
            public double SeventhFloorPerimeterExtension3;
            public double RoofFloorAreaExtension3;
            public double GroundFloorAreaExtension4;
            public double GroundFloorHeightExtension4;
            public double GroundFloorPerimeterExtension4;
            public double FirstFloorAreaExtension4;
            public double FirstFloorHeightExtension4;
            public double FirstFloorPerimeterExtension4;
            public double SecondFloorAreaExtension4;
            public double SecondFloorHeightExtension4;
            public double SecondFloorPerimeterExtension4;
            public double ThirdFloorAreaExtension4;
            public double ThirdFloorHeightExtension4;
            public double ThirdFloorPerimeterExtension4;
            public double FourthFloorAreaExtension4;
            public double FourthFloorHeightExtension4;
            public double FourthFloorPerimeterExtension4;
            public double FifthFloorAreaExtension4;
            public double FifthFloorHeightExtension4;
            public double FifthFloorPerimeterExtension4;
            public double SixthFloorAreaExtension4;
            public double SixthFloorHeightExtension4;
            public double SixthFloorPerimeterExtension4;
            public double SeventhFloorAreaExtension4;
            public double SeventhFloorHeightExtension4;
            public double SeventhFloorPerimeterExtension4;
            public double RoofFloorAreaExtension4;
            /// <summary>
            /// Entered heating inputs for the first system: type selections, boiler identification
            /// strings, controls, flue and emitter. MeterType, MainsGasAvailable and
            /// NoOfOpenChimneys sit with them and have no second copy.
            /// </summary>
            public string PrimaryHeatingType1;
            public string PrimaryHeatingType2;
            public string BoilerSelect;
            public string BoilerManufacturer;
            public string BoilerModel;
            public string BoilerVersion;
            public string PrimaryHeatingType3;
            public string PrimaryHeatingType4;
            public string PrimaryHeatingControlType;
            public string FlueType;
            public bool FanAssistedPresent;
            public string PrimaryHeatingEmitterType;
            public string MeterType;
            public bool MainsGasAvailable;
            public short NoOfOpenChimneys;
            /// <summary>
            /// Second-system set mirroring the first with a _2 suffix. It adds BoilerDHWOnly_2 and
            /// BoilerFraction_2, which the first system lacks.
            /// </summary>
            public string PrimaryHeatingType1_2;
            public string PrimaryHeatingType2_2;
            public string BoilerSelect_2;
            public string BoilerManufacturer_2;
            public string BoilerModel_2;
            public string BoilerVersion_2;
            public string PrimaryHeatingType3_2;
            public string PrimaryHeatingType4_2;
            public bool BoilerDHWOnly_2;
            public double BoilerFraction_2;
            public string PrimaryHeatingControlType_2;
            public string FlueType_2;
            public bool FanAssistedPresent_2;
            public string PrimaryHeatingEmitterType_2;
            public string CHPFuel;
            public double CHPHeatEfficiency;
            public double CHPElectricalEfficiency;
            public double CHPfraction;
            public string MainsDistributionType;
            public string SecondaryHeatingType1;
            public string SecondaryHeatingType2;
            public string WaterHeatingType;
            public bool ElectricImmersionSeparateCylinder;
            public bool ElectricImmersionOffPeak;
            public string WaterHeatingFuel;
            /// <summary>
            /// Cylinder size and insulation thickness are strings, like the roof thickness fields,
            /// so numeric use needs parsing.
            /// </summary>
            public string CylinderSize;
            public string CylinderInsulationType;
            public string CylinderInsulationThickness;
            public bool CylinderStatPresent;
            public bool SolarHeatingPresent;
            public string DHWOnlySource;
            public string DHWOnlyFuel;
            public double DHWOnlyHeatEfficiency;
            public double DHWOnlyFraction;
            public double DHWOnlyElectricalEfficiency;
            public string DHWOnlyCharging;
            public string DHWOnlyMainsDistributionType;
            /// <summary>
            /// Three lighting fields stored as shorts. LELPercentage is its own field and is not
            /// derived from NoOfLEL and NoOfLights in this class, so changing either count does not
            /// update it.
            /// </summary>
            public short NoOfLights;
            public short NoOfLEL;
            public short LELPercentage;
            public bool PVpresent;
            public bool PVknown;
            /// <summary>
            /// PVpower is a separate field from _PVPower further down. Nothing in this class copies
            /// one into the other.
            /// </summary>
            public double PVpower;
            public string PVangle;
            public string PVorientation;
            public string PVshading;
            public short PVpercentage;
            public bool WTPresent;
            public bool FixedAirConditioningPresent;
            public string ConservatoryType;
            public double ConservatoryArea;
            /// <summary>
            /// ConservatoryHeight is a string while the conservatory area and perimeter are
            /// doubles.
            /// </summary>
            public double ConservatoryPerimeter;
            public string ConservatoryHeight;
            public bool ConservatoryDoubleGlazed;
            public string BlockCorridorType;
            public double BlockWallLength;
            public short BlockFloorLevel;
            public short BlockNoOfStoreys;
            public string Comments;
            /// <summary>
            /// Each rating is kept as separate fields: a short rating, a double value and a band
            /// string for SAP and EI, and two doubles each for DER and TER. This class derives none
            /// of them from another, so a writer must set each one together with its companions.
            /// </summary>
            public short SAPrating;
            public double SAPValue;
            public string SAPBand;
            public short EIRating;
            public double EIValue;
            public string EIBand;
            public double DERrating;
            public double DERValue;
            public double TERRating;
            public double TERValue;
            public double CO2Emissions;
            public double PrimaryEnergy;
            public double PrimaryEnergyM2;
            public double EnergyCost;
            public double RHISpaceHeating;
            public double RHIWaterHeating;
            public int PropertyCode;
            public int EnergyCode;
            public string EDVersion;
            public DateTime? EDDate;
            public string BoilerDatabaseVersion;
            public DateTime? BoilerDatabaseDate;
            //Heating1 variables
            public bool HeatingSeparate;
            /// <summary>
            /// Working values for the first heating system. The underscore-prefixed fields are
            /// public like the rest, so the prefix does not restrict who may read or write them.
            /// </summary>
            public int PrimaryHeatingGroup;
            public double BoilerEfficiency;
            public int BoilerCode;
            public bool AutoFanAssisted;
            public short NoOfWarmAir;
            public bool CondensingBoiler;
            public int HeatingCodePrimary;
            public int FuelCodePrimary;
            public int HeatingCodeControls;
            /// <summary>
            /// The last year of manufacture is a string, so comparing years needs parsing first.
            /// </summary>
            public string _LastYearOfManufacture;
            public string _MainType;
            public string _FlueType;
            public string _StoreType;
            public double _StoreVolume;
            public string _StoreInsulationType;
            public double _StoreInsulationThickness;
            public bool _AutoCombi;
            public bool _StorageCombi;
            public bool _Combi;
            public bool _FanAssisted;
            public double _BoilerECase;
            public double _BoilerEWater;
            public string _ServiceProvision;
            public string _HWVessel;
            //Heating2 variables
            public int PrimaryHeatingGroup_2;
            public double BoilerEfficiency_2;
            public int BoilerCode_2;
            public bool AutoFanAssisted_2;
            public short NoOfWarmAir_2;
            public bool CondensingBoiler_2;
            public int HeatingCodePrimary_2;
            public int FuelCodePrimary_2;
            public int HeatingCodeControls_2;
            public string _LastYearOfManufacture_2;
            public string _MainType_2;
            public string _FlueType_2;
            public string _StoreType_2;
            public double _StoreVolume_2;
            public string _StoreInsulationType_2;
            public double _StoreInsulationThickness_2;
            public bool _AutoCombi_2;
            public bool _StorageCombi_2;
            public bool _Combi_2;
            public bool _FanAssisted_2;
            public double _BoilerECase_2;
            public double _BoilerEWater_2;
            public string _ServiceProvision_2;
            public string _HWVessel_2;
            //Heating Global
            public int HeatingCodeSecondary;
            public int FuelCodeSecondary;
            public int HeatingCodeWater;
            public int FuelCodeWater;
            public int DHWOnlyHeatingCode;
            public int DHWOnlyFuelCode;
            /// <summary>
            /// Stored as a double, unlike the short percentage fields above such as LELPercentage
            /// and PVpercentage.
            /// </summary>
            public double _PercentDraughtStripped;
            public bool ApplySecondaryGlazing;
            public double _PVPower;

            /// <summary>
            /// Gives the label for this record's CloneType, with two differences from the outer
            /// static GetCloneType. Code 2 reads "Unlodged" with a lowercase l, and codes outside 1
            /// to 5 read "Unknown" instead of falling back to code 2's label. Neither text matches
            /// exactly in GetCloneTypeIndex, so both come back as 2 only through its fallback. A
            /// record with CloneType 0 gives "Unknown", which parses to 2. Inside this nested class
            /// the simple name GetCloneType means this property, so calling the outer method needs
            /// SAP2009.GetCloneType.
            /// </summary>
            public string GetCloneType
            {
                get
                {
                    switch (CloneType)
                    {
                        case 1:
                            return "Lodged";
                        case 2:
                            return "Unlodged";
                        case 3:
                            return "Cloned";
                        case 4:
                            return "Converted";
                        case 5:
                            return "Lodged && Updated";
                        default:
                            // Covers 0, the default for a new record, as well as negative codes
                            // and codes above 5.
                            return "Unknown";
                    }
                }
            }
        }
    }
}
