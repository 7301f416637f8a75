/*
 * Holds one assessment record as a flat set of public fields, with no logic beyond copying and
 * comparing them. The names cover dwelling dimensions, fabric, glazing, heating systems, ratings
 * and survey details. The copy constructor reads the field values from another instance, and Clone
 * calls it to satisfy ICloneable. Equals walks the fields and returns false at the first mismatch.
 * GetHashCode combines only PropertyCode and EnergyCode, which Equals also compares, so equal
 * records hash alike. Each field is a value type, a nullable date or an immutable string, so a
 * copy can be edited without touching its source.
 */
using System;
namespace Lifespan
{
    /// <summary>
    /// Implements ICloneable through the copy constructor. A new field has to be added in three
    /// places: the field list, the copy constructor and Equals. A field left out of the constructor
    /// comes back at its default in clones. One left out of Equals lets records that differ only in
    /// it compare equal.
    /// </summary>
    public class RdSap2009Lh : System.ICloneable
    {
        /// <summary>
        /// One of the two fields GetHashCode uses. Records with the same PropertyCode and
        /// EnergyCode land in the same hash bucket however much else differs, so Equals, not the
        /// hash, tells such records apart. Changing this field while the record is a key in a
        /// hashed collection changes its hash, and the collection can no longer find it.
        /// </summary>
        public int PropertyCode;
        /// <summary>
        /// Second input to the hash, which is PropertyCode * 31 + EnergyCode. PropertyCode 12 with
        /// EnergyCode 3 hashes to 375. PropertyCode 0 with EnergyCode 31 and PropertyCode 1 with
        /// EnergyCode 0 both hash to 31, so distinct pairs can collide.
        /// </summary>
        public int EnergyCode;
        /// <summary>
        /// Equals compares string fields like this one with the string inequality operator, which
        /// is ordinal and case-sensitive, so "A" and "a" differ. A null value matches only another
        /// null, so null and the empty string count as different.
        /// </summary>
        public string AgeBandExtension;
        public string AgeBandMain;
        public string AgeBandRoof;
        /// <summary>
        /// Dimension fields are doubles, and Equals compares them exactly with no tolerance. In
        /// binary floating point 0.1 + 0.2 does not equal 0.3, so two records built from the same
        /// figures by different arithmetic can compare unequal. 0.0 and -0.0 do compare equal.
        /// </summary>
        public double BasementFloorArea;
        /// <summary>
        /// Heights use the same exact comparison as areas. A value typed as 2.4 and one typed as
        /// 2.40 parse to the same double and pass.
        /// </summary>
        public double BasementFloorHeight;
        /// <summary>
        /// Perimeter is a separate double, and nothing in this class derives it from the area, so
        /// each must be filled on its own.
        /// </summary>
        public double BasementFloorPerimeter;
        /// <summary>
        /// Booleans start at false in a record made by the parameterless constructor. Equals cannot
        /// tell a fresh record from one where the flag was explicitly set to false.
        /// </summary>
        public bool BasementPresent;
        /// <summary>
        /// Corridor type is text. An unset value stays null, and Equals treats null as a distinct
        /// value that only another null matches.
        /// </summary>
        public string BlockCorridorType;
        /// <summary>
        /// Stored as a short, so it holds whole numbers from -32768 to 32767. Assigning a larger
        /// int needs an explicit cast, which drops the high bits in an unchecked context. Equals
        /// widens both sides to int, which does not change the result.
        /// </summary>
        public short BlockFloorLevel;
        public string BlockFloorType;
        public short BlockNoOfStoreys;
        /// <summary>
        /// A double length. An unset field holds 0, which compares equal to 0 in another unset
        /// record.
        /// </summary>
        public double BlockWallLength;
        /// <summary>
        /// Efficiency is a double compared exactly, so 85 and 0.85 are different values to Equals.
        /// Records that are meant to match must be filled on the same scale.
        /// </summary>
        public double BoilerEfficiency;
        public string BoilerManufacturer;
        public string BoilerModel;
        /// <summary>
        /// Boiler selection, manufacturer, model and version are four independent strings. Changing
        /// the manufacturer does not clear the model, because nothing in this class links them.
        /// </summary>
        public string BoilerSelect;
        public string BoilerVersion;
        /// <summary>
        /// Result fields such as this one take part in Equals just like the inputs. Two records
        /// with identical inputs but different or not-yet-calculated results (left at 0) compare
        /// unequal.
        /// </summary>
        public double CO2emissions;
        public string Competency;
        public double ConservatoryArea;
        /// <summary>
        /// Conservatory flags and measurements keep their values even when ConservatoryPresent is
        /// false. Equals still compares them, so values left behind after clearing that flag make
        /// records unequal.
        /// </summary>
        public bool ConservatoryDoubleGlazed;
        /// <summary>
        /// Conservatory height is a string while its area and perimeter are doubles, so Equals
        /// compares it as text.
        /// </summary>
        public string ConservatoryHeight;
        public double ConservatoryPerimeter;
        public bool ConservatoryPresent;
        public string ConsultantName;
        /// <summary>
        /// Cylinder insulation thickness, type and size are strings, so "50" and " 50" are unequal
        /// text even though they read as the same number.
        /// </summary>
        public string CylinderInsulationThickness;
        public string CylinderInsulationType;
        public string CylinderSize;
        public bool CylinderStatPresent;
        public double DERrating;
        public double DERvalue;
        public string DimensionType;
        public string DoubleGlazingInstalledMain;
        /// <summary>
        /// A short percentage. Nothing in the type limits it to 0 through 100, so any bound is up
        /// to the code that fills it.
        /// </summary>
        public short DoubleGlazingPercentageMain;
        public string DoubleGlazingInstalledExtension;
        public short DoubleGlazingPercentageExtension;
        /// <summary>
        /// Three dwelling type strings, the third declared near the end of the field list. Each is
        /// copied and compared on its own.
        /// </summary>
        public string DwellingType1;
        public string DwellingType2;
        public string EIband;
        /// <summary>
        /// A short rating beside a string band and a double value, none of which are tied together
        /// here. A record can hold a band that does not match its rating, and Equals still compares
        /// each field separately.
        /// </summary>
        public short EIrating;
        public double EIvalue;
        /// <summary>
        /// A double compared exactly. A cost rounded to two places and the same cost left
        /// unrounded, such as 612.3 and 612.2999, are unequal.
        /// </summary>
        public double EnergyCost;
        public double FirstFloorArea;
        public double FirstFloorAreaExtension;
        public double FirstFloorHeight;
        public double FirstFloorHeightExtension;
        /// <summary>
        /// With the Basement and First to Seventh floors, this gives the main dwelling nine levels
        /// of area, height and perimeter. Each is a separate double.
        /// </summary>
        public double GroundFloorArea;
        public double GroundFloorAreaExtension;
        public double GroundFloorHeight;
        public double GroundFloorHeightExtension;
        public double GroundFloorPerimeter;
        public double GroundFloorPerimeterExtension;
        public string ImmersionType;
        public short LELpercentage;
        public bool MainsGasAvailable;
        /// <summary>
        /// Counts of chimneys, rooms and storeys are shorts. A fresh record has 0 in each, and
        /// Equals treats that 0 as a real value.
        /// </summary>
        public short NoOfOpenChimneys;
        public short NoOfRooms;
        public short NoOfStoreys;
        public short NoOfStoreysExtension;
        public double PrimaryEnergy;
        public double PrimaryEnergyM2;
        public string PrimaryHeatingControlType;
        public string PrimaryHeatingEmitterType;
        /// <summary>
        /// Four numbered primary heating strings. Their _2 versions appear later for the second
        /// heating set.
        /// </summary>
        public string PrimaryHeatingType1;
        public string PrimaryHeatingType2;
        public string PrimaryHeatingType3;
        public string PrimaryHeatingType4;
        /// <summary>
        /// A short percentage next to the PVpresent flag. The two are independent, so a nonzero
        /// percentage with the flag false can be stored and is compared as is.
        /// </summary>
        public short PVpercentage;
        public bool PVpresent;
        public string Region;
        public string RoofConstructionExtension;
        public string RoofConstructionMain;
        public double RoofFloorArea;
        public string RoofInsulationThicknessExtension;
        public string RoofInsulationThicknessMain;
        public string RoofInsulationTypeExtension;
        public string RoofInsulationTypeMain;
        public string SAPband;
        /// <summary>
        /// The rating is a short while SAPvalue is a double, and Equals compares each separately.
        /// Records whose values differ only in a fractional digit are unequal even when their
        /// ratings agree.
        /// </summary>
        public short SAPrating;
        public string SAPsystem;
        public double SAPvalue;
        public string SAPversion;
        /// <summary>
        /// Two numbered secondary heating strings. Unlike the primary ones, they have no _2
        /// counterparts.
        /// </summary>
        public string SecondaryHeatingType1;
        public string SecondaryHeatingType2;
        public double SecondFloorArea;
        public double SecondFloorAreaExtension;
        public double SecondFloorHeight;
        public double SecondFloorHeightExtension;
        public bool SolarHeatingPresent;
        /// <summary>
        /// Nullable date compared with the lifted inequality operator. Two nulls match, and a null
        /// against a set date does not. Two set dates are compared by their ticks, so the DateTime
        /// Kind is ignored and a difference of a single tick, such as in a time-of-day part, makes
        /// the records unequal.
        /// </summary>
        public DateTime? SurveyDate;
        public string SurveyorName;
        public string Telephone;
        /// <summary>
        /// This rating is a double, while SAPrating and EIrating are shorts, so the two families
        /// are compared as different numeric types. The rating and value here are separate doubles.
        /// </summary>
        public double TERrating;
        public double TERvalue;
        public double ThirdFloorArea;
        public double ThirdFloorAreaExtension;
        public double ThirdFloorHeight;
        public double ThirdFloorHeightExtension;
        public string VentilationType;
        public double WallAreaAlt;
        public string WallConstructionAlt;
        public string WallConstructionExtension;
        public string WallConstructionMain;
        public string WallInsulationAlt;
        public string WallInsulationExtension;
        public string WallInsulationMain;
        public string WallLocationAlt;
        public string WaterHeatingType;
        /// <summary>
        /// Unlike the numbered window areas further down, which are doubles, this area is a string.
        /// Equals compares its text, so "12" and "12.0" are different values here even though they
        /// read as the same number.
        /// </summary>
        public string WindowAreaMain;
        public string WindowAreaExtension;
        /// <summary>
        /// Open flues and gas fires are further short counts declared after the main block. Where a
        /// field is declared does not change how it is copied or compared.
        /// </summary>
        public short NoOfOpenFlues;
        public short NoOfGasFires;
        /// <summary>
        /// A double size, unlike CylinderSize above, which is a string.
        /// </summary>
        public double SolarHeatingCylinderSize;
        public string BoilerDatabaseVersion;
        /// <summary>
        /// Follows the same null and tick rules as SurveyDate when Equals compares it.
        /// </summary>
        public DateTime? BoilerDatabaseDate;
        public int BoilerCode;
        public bool AutoFanAssisted;
        public short NoOfWarmAir;
        /// <summary>
        /// A flag like any other to Equals: two records identical except for this value compare
        /// unequal. The copy constructor carries it over, so a clone starts with the same flag as
        /// its source.
        /// </summary>
        public bool Updated;
        public string CHPFuel;
        /// <summary>
        /// Community heating fields: a known flag, a fuel string, a distribution type string, and
        /// three doubles for fraction and efficiencies. The doubles are compared exactly, like
        /// every other double.
        /// </summary>
        public bool CommunityHeatingKnown;
        public string MainsDistributionType;
        public double CHPFraction;
        public double CHPElectricalEfficiency;
        public double CHPHeatEfficiency;
        public string FlueType;
        public bool FanAssistedPresent;
        public string MeterType;
        /// <summary>
        /// Declared as int, while NoOfRooms is a short, so it accepts values beyond the short
        /// range. Copying and comparison treat it as a plain int.
        /// </summary>
        public int NoOfHeatedRooms;
        /// <summary>
        /// Upper-floor perimeters for First to Third are declared here, apart from the matching
        /// areas and heights above. Copying and comparison go by field name, so declaration order
        /// has no effect.
        /// </summary>
        public double FirstFloorPerimeter;
        public double SecondFloorPerimeter;
        public double ThirdFloorPerimeter;
        public double FirstFloorPerimeterExtension;
        public double SecondFloorPerimeterExtension;
        public double ThirdFloorPerimeterExtension;
        /// <summary>
        /// An int group number. Its _2 counterpart belongs to the second heating set.
        /// </summary>
        public int PrimaryHeatingGroup;
        public bool CondensingBoiler;
        /// <summary>
        /// Start of the second extension's fields. Each extension has its own age band, storeys,
        /// construction and insulation fields, each copied and compared separately. Setting a value
        /// on one extension never changes another.
        /// </summary>
        public string AgeBandExtension2;
        /// <summary>
        /// Extension storey counts are shorts declared per extension: NoOfStoreysExtension above,
        /// this one, and the third and fourth further down.
        /// </summary>
        public short NoOfStoreysExtension2;
        public string WallConstructionExtension2;
        public string WallInsulationExtension2;
        public string RoofConstructionExtension2;
        public string RoofInsulationTypeExtension2;
        public string RoofInsulationThicknessExtension2;
        public string WindowAreaExtension2;
        public short DoubleGlazingPercentageExtension2;
        public string DoubleGlazingInstalledExtension2;
        /// <summary>
        /// Twelve numbered slots follow for window location, then type, then area, and later
        /// rooflight flags. They are separate fields rather than an array, so code that loops over
        /// windows must name each slot. An unused slot keeps its default of null, 0 or false, and
        /// Equals compares that default like any other value.
        /// </summary>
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
        /// <summary>
        /// Window type slots one to twelve are strings compared as text, slot by slot. Swapping the
        /// contents of two slots makes Equals return false even though the same set of types is
        /// present.
        /// </summary>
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
        /// <summary>
        /// Window areas are doubles compared exactly by Equals, unlike the string area fields for
        /// the main dwelling and extensions above.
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
        /// Fourth to Seventh floors of the main dwelling, in area, height and perimeter groups.
        /// They continue the Ground to Third floor fields declared earlier.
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
        /// <summary>
        /// Upper floors of the first extension, matching the main dwelling's Fourth to Seventh
        /// floor fields.
        /// </summary>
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
        /// Second extension floors, Ground to Seventh, in area, height and perimeter blocks of
        /// eight fields each. The third and fourth extensions repeat the pattern further down, each
        /// followed by a roof floor area field.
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
        /// Glazing areas are doubles, while the glazing percentage fields above are shorts and the
        /// installed fields are strings. Equals compares each with its own type's operator.
        /// </summary>
        public double DoubleGlazingAreaMain;
        public double SingleGlazingAreaMain;
        public double DoubleGlazingAreaExtension;
        public double SingleGlazingAreaExtension;
        /// <summary>
        /// Fields with a leading underscore are public like the rest and are reached as
        /// o._StoreType from another instance. The underscore has no effect on visibility, copying
        /// or comparison.
        /// </summary>
        public string _StoreType;
        public string _MainType;
        public bool _AutoCombi;
        public bool _StorageCombi;
        public bool _Combi;
        public string _FlueType;
        public bool _FanAssisted;
        public double _StoreVolume;
        public string _StoreInsulationType;
        /// <summary>
        /// A short thickness, whereas CylinderInsulationThickness above is a string. The two cannot
        /// be compared directly without a conversion.
        /// </summary>
        public short _StoreInsulationThickness;
        public string _LastYearOfManufacture;
        /// <summary>
        /// Twelve rooflight flags, numbered like the window slots above. Each defaults to false and
        /// is copied and compared on its own.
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
        /// <summary>
        /// Roof age bands and roof floor areas for extensions one and two. Extensions three and
        /// four have their own fields declared later.
        /// </summary>
        public string AgeBandRoofExtension;
        public string AgeBandRoofExtension2;
        public double RoofFloorAreaExtension;
        public double RoofFloorAreaExtension2;
        /// <summary>
        /// Integer codes. The parameterless constructor leaves them at 0, and Equals treats 0 as an
        /// ordinary value, so a record with an unset code equals only records whose code is also 0.
        /// </summary>
        public int HeatingCodePrimary;
        public int FuelCodePrimary;
        public int HeatingCodeControls;
        public int HeatingCodeSecondary;
        public int FuelCodeSecondary;
        public int HeatingCodeWater;
        public int FuelCodeWater;
        public string WaterHeatingFuel;
        public string TransactionType;
        public string ConservatoryType;
        public string TerrainType;
        public bool WTPresent;
        /// <summary>
        /// Floor construction, insulation and evidence strings are kept per part of the dwelling:
        /// basement, ground floor, first floor and each extension's ground floor.
        /// </summary>
        public string BasementFloorInsulation;
        public string GroundFloorConstruction;
        public string GroundFloorInsulation;
        public string GroundFloorConstructionExtension;
        public string GroundFloorInsulationExtension;
        public string GroundFloorConstructionExtension2;
        public string GroundFloorInsulationExtension2;
        /// <summary>
        /// Room-in-roof insulation type and thickness are strings for the main dwelling and each
        /// extension. Because thickness is text, "100" and "100.0" are different to Equals.
        /// </summary>
        public string RoomsInRoofInsulationTypeMain;
        public string RoomsInRoofInsulationThicknessMain;
        public string RoomsInRoofInsulationTypeExtension;
        public string RoomsInRoofInsulationThicknessExtension;
        public string RoomsInRoofInsulationTypeExtension2;
        public string RoomsInRoofInsulationThicknessExtension2;
        /// <summary>
        /// Glazing type is a string and the multiple flag a bool, both kept only for the main
        /// dwelling.
        /// </summary>
        public string DoubleGlazingTypeMain;
        public bool DoubleGlazingMultipleMain;
        /// <summary>
        /// Roof access and extra-insulation flags are bools kept for the main dwelling and four
        /// extensions, each defaulting to false.
        /// </summary>
        public bool RoofAccessMain;
        public bool RoofAccessExtension;
        public bool RoofAccessExtension2;
        public bool RoofInsulationExtraMain;
        public bool RoofInsulationExtraExtension;
        public bool RoofInsulationExtraExtension2;
        public string FirstFloorInsulation;
        /// <summary>
        /// Three independent flags. Nothing here prevents more than one being true, and Equals
        /// compares each.
        /// </summary>
        public bool WelshEPC;
        public bool ScotlandCR;
        public bool ScotlandER;
        public string PrimaryHeatingType2RDSAP;
        public string WaterHeatingTypeRDSAP;
        /// <summary>
        /// Evidence strings sit beside the insulation fields for walls, floors, roofs and rooms in
        /// roof. Each is set on its own, since nothing in this class derives one from another.
        /// </summary>
        public string WallInsulationEvidenceMain;
        public string WallInsulationEvidenceExtension;
        public string WallInsulationEvidenceExtension2;
        public string WallInsulationEvidenceAlt;
        public string BasementFloorInsulationEvidence;
        public string GroundFloorInsulationEvidence;
        public string FirstFloorInsulationEvidence;
        public string GroundFloorInsulationEvidenceExtension;
        public string GroundFloorInsulationEvidenceExtension2;
        public string RoofInsulationEvidenceMain;
        public string RoofInsulationEvidenceExtension;
        public string RoofInsulationEvidenceExtension2;
        public string RoomsInRoofInsulationEvidenceMain;
        public string RoomsInRoofInsulationEvidenceExtension;
        public string RoomsInRoofInsulationEvidenceExtension2;
        /// <summary>
        /// Held alongside SAPvalue as a separate double. Nothing in this class keeps the two in
        /// step, and Equals sees a difference in either one.
        /// </summary>
        public double SAPValueOld;
        public double EIValueOld;
        public string EDVersion;
        public DateTime? EDDate;
        public int RPD;
        /// <summary>
        /// Ten numbered integer slots, each copied and compared separately. Unused slots stay at 0.
        /// </summary>
        public int Addenda1;
        public int Addenda2;
        public int Addenda3;
        public int Addenda4;
        public int Addenda5;
        public int Addenda6;
        public int Addenda7;
        public int Addenda8;
        public int Addenda9;
        public int Addenda10;
        /// <summary>
        /// A pair of underscore doubles, copied and compared exactly like the named doubles.
        /// </summary>
        public double _BoilerECase;
        public double _BoilerEWater;
        public double RHISpaceHeating;
        public double RHIWaterHeating;
        public bool ElectricImmersionOffPeak;
        /// <summary>
        /// A second region string separate from Region. Equals compares both, so records that agree
        /// on one but not the other are unequal.
        /// </summary>
        public string Region2;
        public string AgeBandExtension3;
        public string AgeBandExtension4;
        public string AgeBandRoofExtension3;
        public string AgeBandRoofExtension4;
        public short NoOfStoreysExtension3;
        public short NoOfStoreysExtension4;
        /// <summary>
        /// Fixed air conditioning flag, then light counts as shorts. NoOfLights and NoOfLEL are
        /// separate from LELpercentage, and nothing here derives one from the others. A record with
        /// 10 lights, 5 LEL and a percentage of 0 is stored and compared as is.
        /// </summary>
        public bool FixedAirConditioningPresent;
        public short NoOfLights;
        public short NoOfLEL;
        public bool PVKnown;
        /// <summary>
        /// A double, whereas PVpercentage above is a short. Both are kept and compared
        /// independently, as are the PV orientation, angle and shading strings that follow.
        /// </summary>
        public double PVPower;
        public string PVOrientation;
        public string PVAngle;
        public string PVShading;
        /// <summary>
        /// Wall construction, insulation and evidence strings for extensions three and four,
        /// matching the per-extension wall fields declared earlier.
        /// </summary>
        public string WallConstructionExtension3;
        public string WallInsulationExtension3;
        public string WallInsulationEvidenceExtension3;
        public string WallConstructionExtension4;
        public string WallInsulationExtension4;
        public string WallInsulationEvidenceExtension4;
        /// <summary>
        /// Ground floor fields for extensions three and four, in construction, insulation, evidence
        /// order.
        /// </summary>
        public string GroundFloorConstructionExtension3;
        public string GroundFloorInsulationExtension3;
        public string GroundFloorInsulationEvidenceExtension3;
        public string GroundFloorConstructionExtension4;
        public string GroundFloorInsulationExtension4;
        public string GroundFloorInsulationEvidenceExtension4;
        /// <summary>
        /// Roof fields for extension three: construction, access flag, insulation type and
        /// thickness, extra-insulation flag and evidence. Extension four repeats them.
        /// </summary>
        public string RoofConstructionExtension3;
        public bool RoofAccessExtension3;
        public string RoofInsulationTypeExtension3;
        public string RoofInsulationThicknessExtension3;
        public bool RoofInsulationExtraExtension3;
        public string RoofInsulationEvidenceExtension3;
        public string RoofConstructionExtension4;
        public bool RoofAccessExtension4;
        public string RoofInsulationTypeExtension4;
        public string RoofInsulationThicknessExtension4;
        public bool RoofInsulationExtraExtension4;
        public string RoofInsulationEvidenceExtension4;
        /// <summary>
        /// Room-in-roof type, thickness and evidence strings for extensions three and four.
        /// </summary>
        public string RoomsInRoofInsulationTypeExtension3;
        public string RoomsInRoofInsulationThicknessExtension3;
        public string RoomsInRoofInsulationEvidenceExtension3;
        public string RoomsInRoofInsulationTypeExtension4;
        public string RoomsInRoofInsulationThicknessExtension4;
        public string RoomsInRoofInsulationEvidenceExtension4;
        /// <summary>
        /// Third extension floors, Ground to Seventh, as three blocks of eight doubles followed by
        /// a roof floor area.
        /// </summary>
        public double GroundFloorAreaExtension3;
        public double FirstFloorAreaExtension3;
        public double SecondFloorAreaExtension3;
        public double ThirdFloorAreaExtension3;
        public double FourthFloorAreaExtension3;
        public double FifthFloorAreaExtension3;
        public double SixthFloorAreaExtension3;
        public double SeventhFloorAreaExtension3;
        public double GroundFloorHeightExtension3;
        public double FirstFloorHeightExtension3;
        public double SecondFloorHeightExtension3;
        public double ThirdFloorHeightExtension3;
        public double FourthFloorHeightExtension3;
        public double FifthFloorHeightExtension3;
        public double SixthFloorHeightExtension3;
        public double SeventhFloorHeightExtension3;
        public double GroundFloorPerimeterExtension3;
        public double FirstFloorPerimeterExtension3;
        public double SecondFloorPerimeterExtension3;
        public double ThirdFloorPerimeterExtension3;
        public double FourthFloorPerimeterExtension3;
        public double FifthFloorPerimeterExtension3;
        public double SixthFloorPerimeterExtension3;
        public double SeventhFloorPerimeterExtension3;
        public double RoofFloorAreaExtension3;
        /// <summary>
        /// Fourth extension floors in the same layout as the third.
        /// </summary>
        public double GroundFloorAreaExtension4;
        public double FirstFloorAreaExtension4;
        public double SecondFloorAreaExtension4;
        public double ThirdFloorAreaExtension4;
        public double FourthFloorAreaExtension4;
        public double FifthFloorAreaExtension4;
        public double SixthFloorAreaExtension4;
        public double SeventhFloorAreaExtension4;
        public double GroundFloorHeightExtension4;
        public double FirstFloorHeightExtension4;
        public double SecondFloorHeightExtension4;
        public double ThirdFloorHeightExtension4;
        public double FourthFloorHeightExtension4;
        public double FifthFloorHeightExtension4;
        public double SixthFloorHeightExtension4;
        public double SeventhFloorHeightExtension4;
        public double GroundFloorPerimeterExtension4;
        public double FirstFloorPerimeterExtension4;
        public double SecondFloorPerimeterExtension4;
        public double ThirdFloorPerimeterExtension4;
        public double FourthFloorPerimeterExtension4;
        public double FifthFloorPerimeterExtension4;
        public double SixthFloorPerimeterExtension4;
        public double SeventhFloorPerimeterExtension4;
        public double RoofFloorAreaExtension4;
        /// <summary>
        /// Fields ending in _2 mirror the primary heating, boiler and store fields declared
        /// earlier. Each is a separate field, so copying or comparing the first set says nothing
        /// about the second. Code that handles one set has to name the _2 fields explicitly.
        /// </summary>
        public string PrimaryHeatingType1_2;
        public string PrimaryHeatingType2_2;
        public string BoilerSelect_2;
        public string BoilerManufacturer_2;
        public string BoilerModel_2;
        public string BoilerVersion_2;
        public string PrimaryHeatingType3_2;
        public string PrimaryHeatingType4_2;
        public string PrimaryHeatingControlType_2;
        public string PrimaryHeatingEmitterType_2;
        public bool FanAssistedPresent_2;
        public string FlueType_2;
        public int HeatingCodePrimary_2;
        public int FuelCodePrimary_2;
        public int HeatingCodeControls_2;
        public int BoilerCode_2;
        public double BoilerEfficiency_2;
        /// <summary>
        /// Group, flags and warm-air count for the second set, with the same types as their
        /// unsuffixed counterparts: int, bools and a short.
        /// </summary>
        public int PrimaryHeatingGroup_2;
        public bool AutoFanAssisted_2;
        public short NoOfWarmAir_2;
        public bool CondensingBoiler_2;
        /// <summary>
        /// Store fields for the second set: a type string, a volume double, an insulation type
        /// string, an insulation thickness short and a year string.
        /// </summary>
        public string _StoreType_2;
        public double _StoreVolume_2;
        public string _StoreInsulationType_2;
        public short _StoreInsulationThickness_2;
        public string _LastYearOfManufacture_2;
        public string _MainType_2;
        public bool _AutoCombi_2;
        public bool _StorageCombi_2;
        public bool _Combi_2;
        public string _FlueType_2;
        public bool _FanAssisted_2;
        public double _BoilerECase_2;
        public double _BoilerEWater_2;
        /// <summary>
        /// A double fraction and a bool flag that exist only for the _2 set. The unsuffixed boiler
        /// fields have no counterpart to them.
        /// </summary>
        public double BoilerFraction_2;
        public bool BoilerDHWOnly_2;
        public bool HeatingSeparate;
        /// <summary>
        /// Ground floor type for the main dwelling and each of the four extensions, five strings in
        /// all.
        /// </summary>
        public string GroundFloorType;
        public string GroundFloorTypeExtension;
        public string GroundFloorTypeExtension2;
        public string GroundFloorTypeExtension3;
        public string GroundFloorTypeExtension4;
        /// <summary>
        /// The DHWOnly fields group a source, fuel, efficiencies, fraction, codes, charging and
        /// distribution type. The efficiencies and fraction are doubles compared exactly, the codes
        /// are ints, and the rest are strings.
        /// </summary>
        public string DHWOnlySource;
        public string DHWOnlyFuel;
        public double DHWOnlyHeatEfficiency;
        public double DHWOnlyFraction;
        public double DHWOnlyElectricalEfficiency;
        public int DHWOnlyHeatingCode;
        public int DHWOnlyFuelCode;
        public string DHWOnlyCharging;
        public string DHWOnlyMainsDistributionType;
        /// <summary>
        /// Room-in-roof wall insulation thickness strings for the main dwelling and four
        /// extensions, five fields in all.
        /// </summary>
        public string RoomsInRoofWallInsulationThicknessMain;
        public string RoomsInRoofWallInsulationThicknessExtension;
        public string RoomsInRoofWallInsulationThicknessExtension2;
        public string RoomsInRoofWallInsulationThicknessExtension3;
        public string RoomsInRoofWallInsulationThicknessExtension4;
        /// <summary>
        /// Two underscore strings for the first set, with two _2 counterparts for the second,
        /// following the same mirroring as the other _2 fields.
        /// </summary>
        public string _ServiceProvision;
        public string _HWVessel;
        public string _ServiceProvision_2;
        public string _HWVessel_2;
        /// <summary>
        /// Kept separately from CO2emissions. C# names are case-sensitive, and field pairs such as
        /// CO2emissions and CO2EmissionsM2, or SAPvalue and SAPValueOld, differ in letter case, so
        /// each must be spelled exactly.
        /// </summary>
        public double CO2EmissionsM2;
        /// <summary>
        /// Another independent flag beside ElectricImmersionOffPeak. Equals compares the two
        /// separately.
        /// </summary>
        public bool ElectricImmersionSeparateCylinder;
        /// <summary>
        /// Third dwelling type string, declared late. The copy constructor and Equals both handle
        /// it by name.
        /// </summary>
        public string DwellingType3;
        public string FirstFloorType;
        /// <summary>
        /// An int copied and compared like any data field, so a clone carries its source's value
        /// and records differing only here are unequal. Nothing in this class assigns it other than
        /// the copy.
        /// </summary>
        public int CloneType;
        /// <summary>
        /// Free text included in Equals. Two records that match in every measurement but carry
        /// different comments, or one null and one empty, compare unequal.
        /// </summary>
        public string Comments;

        /// <summary>
        /// Leaves each field at its default: 0 for numbers, false for flags, null for strings and
        /// dates. Two records made this way compare equal under Equals and both hash to 0 * 31 + 0
        /// = 0.
        /// </summary>
        public RdSap2009Lh()
            : base()
        {
        }

        /// <summary>
        /// Builds an independent copy of another record by assigning its fields one at a time.
        /// Every field is a value type, a nullable date or a string, and strings are immutable, so
        /// later changes to either record never show in the other. The argument must not be null:
        /// reading the first field of a null reference throws NullReferenceException.
        /// </summary>
        public RdSap2009Lh(RdSap2009Lh o)
        {
            // Assignment order does not matter here, since no field is derived from another. Each
            // line only reads from o and writes to the new instance.
            PropertyCode = o.PropertyCode;
            EnergyCode = o.EnergyCode;
            // Strings are copied by reference. A string cannot change after creation, so sharing
            // the same text causes no coupling, and an edit replaces the reference on one side
            // only.
            AgeBandExtension = o.AgeBandExtension;
            AgeBandMain = o.AgeBandMain;
            AgeBandRoof = o.AgeBandRoof;
            // Assignment copies a double's value exactly, so a clone of a record holding 12.75
            // here holds exactly 12.75 and compares equal in Equals.
            BasementFloorArea = o.BasementFloorArea;
            BasementFloorHeight = o.BasementFloorHeight;
            BasementFloorPerimeter = o.BasementFloorPerimeter;
            // Bools and shorts are plain values, and each assignment copies the value itself.
            BasementPresent = o.BasementPresent;
            BlockCorridorType = o.BlockCorridorType;
            BlockFloorLevel = o.BlockFloorLevel;
            BlockFloorType = o.BlockFloorType;
            BlockNoOfStoreys = o.BlockNoOfStoreys;
            BlockWallLength = o.BlockWallLength;
            BoilerEfficiency = o.BoilerEfficiency;
            BoilerManufacturer = o.BoilerManufacturer;
            BoilerModel = o.BoilerModel;
            BoilerSelect = o.BoilerSelect;
            BoilerVersion = o.BoilerVersion;
            // Result fields are copied along with the inputs, so a clone starts with the source's
            // calculated figures rather than zeros.
            CO2emissions = o.CO2emissions;
            Competency = o.Competency;
            ConservatoryArea = o.ConservatoryArea;
            ConservatoryDoubleGlazed = o.ConservatoryDoubleGlazed;
            ConservatoryHeight = o.ConservatoryHeight;
            ConservatoryPerimeter = o.ConservatoryPerimeter;
            ConservatoryPresent = o.ConservatoryPresent;
            ConsultantName = o.ConsultantName;
            CylinderInsulationThickness = o.CylinderInsulationThickness;
            CylinderInsulationType = o.CylinderInsulationType;
            CylinderSize = o.CylinderSize;
            CylinderStatPresent = o.CylinderStatPresent;
            DERrating = o.DERrating;
            DERvalue = o.DERvalue;
            DimensionType = o.DimensionType;
            DoubleGlazingInstalledMain = o.DoubleGlazingInstalledMain;
            DoubleGlazingPercentageMain = o.DoubleGlazingPercentageMain;
            DoubleGlazingInstalledExtension = o.DoubleGlazingInstalledExtension;
            DoubleGlazingPercentageExtension = o.DoubleGlazingPercentageExtension;
            DwellingType1 = o.DwellingType1;
            DwellingType2 = o.DwellingType2;
            EIband = o.EIband;
            EIrating = o.EIrating;
            EIvalue = o.EIvalue;
            EnergyCost = o.EnergyCost;
            FirstFloorArea = o.FirstFloorArea;
            FirstFloorAreaExtension = o.FirstFloorAreaExtension;
            FirstFloorHeight = o.FirstFloorHeight;
            FirstFloorHeightExtension = o.FirstFloorHeightExtension;
            GroundFloorArea = o.GroundFloorArea;
            GroundFloorAreaExtension = o.GroundFloorAreaExtension;
            GroundFloorHeight = o.GroundFloorHeight;
            GroundFloorHeightExtension = o.GroundFloorHeightExtension;
            GroundFloorPerimeter = o.GroundFloorPerimeter;
            GroundFloorPerimeterExtension = o.GroundFloorPerimeterExtension;
            ImmersionType = o.ImmersionType;
            // Shorts copy without any conversion, because both sides have the same type.
            LELpercentage = o.LELpercentage;
            MainsGasAvailable = o.MainsGasAvailable;
            NoOfOpenChimneys = o.NoOfOpenChimneys;
            NoOfRooms = o.NoOfRooms;
            NoOfStoreys = o.NoOfStoreys;
            NoOfStoreysExtension = o.NoOfStoreysExtension;
            PrimaryEnergy = o.PrimaryEnergy;
            PrimaryEnergyM2 = o.PrimaryEnergyM2;
            PrimaryHeatingControlType = o.PrimaryHeatingControlType;
            PrimaryHeatingEmitterType = o.PrimaryHeatingEmitterType;
            PrimaryHeatingType1 = o.PrimaryHeatingType1;
            PrimaryHeatingType2 = o.PrimaryHeatingType2;
            PrimaryHeatingType3 = o.PrimaryHeatingType3;
            PrimaryHeatingType4 = o.PrimaryHeatingType4;
            PVpercentage = o.PVpercentage;
            PVpresent = o.PVpresent;
            Region = o.Region;
            RoofConstructionExtension = o.RoofConstructionExtension;
            RoofConstructionMain = o.RoofConstructionMain;
            RoofFloorArea = o.RoofFloorArea;
            RoofInsulationThicknessExtension = o.RoofInsulationThicknessExtension;
            RoofInsulationThicknessMain = o.RoofInsulationThicknessMain;
            RoofInsulationTypeExtension = o.RoofInsulationTypeExtension;
            RoofInsulationTypeMain = o.RoofInsulationTypeMain;
            SAPband = o.SAPband;
            SAPrating = o.SAPrating;
            SAPsystem = o.SAPsystem;
            SAPvalue = o.SAPvalue;
            SAPversion = o.SAPversion;
            SecondaryHeatingType1 = o.SecondaryHeatingType1;
            SecondaryHeatingType2 = o.SecondaryHeatingType2;
            SecondFloorArea = o.SecondFloorArea;
            SecondFloorAreaExtension = o.SecondFloorAreaExtension;
            SecondFloorHeight = o.SecondFloorHeight;
            SecondFloorHeightExtension = o.SecondFloorHeightExtension;
            SolarHeatingPresent = o.SolarHeatingPresent;
            // Nullable dates copy their null or date value. No reference is shared, so editing the
            // clone's date leaves the source untouched.
            SurveyDate = o.SurveyDate;
            SurveyorName = o.SurveyorName;
            Telephone = o.Telephone;
            TERrating = o.TERrating;
            TERvalue = o.TERvalue;
            ThirdFloorArea = o.ThirdFloorArea;
            ThirdFloorAreaExtension = o.ThirdFloorAreaExtension;
            ThirdFloorHeight = o.ThirdFloorHeight;
            ThirdFloorHeightExtension = o.ThirdFloorHeightExtension;
            VentilationType = o.VentilationType;
            WallAreaAlt = o.WallAreaAlt;
            WallConstructionAlt = o.WallConstructionAlt;
            WallConstructionExtension = o.WallConstructionExtension;
            WallConstructionMain = o.WallConstructionMain;
            WallInsulationAlt = o.WallInsulationAlt;
            WallInsulationExtension = o.WallInsulationExtension;
            WallInsulationMain = o.WallInsulationMain;
            WallLocationAlt = o.WallLocationAlt;
            WaterHeatingType = o.WaterHeatingType;
            WindowAreaMain = o.WindowAreaMain;
            WindowAreaExtension = o.WindowAreaExtension;
            NoOfOpenFlues = o.NoOfOpenFlues;
            NoOfGasFires = o.NoOfGasFires;
            SolarHeatingCylinderSize = o.SolarHeatingCylinderSize;
            BoilerDatabaseVersion = o.BoilerDatabaseVersion;
            // The boiler database date also copies its null state: a source with no date gives a
            // clone with no date.
            BoilerDatabaseDate = o.BoilerDatabaseDate;
            BoilerCode = o.BoilerCode;
            AutoFanAssisted = o.AutoFanAssisted;
            NoOfWarmAir = o.NoOfWarmAir;
            Updated = o.Updated;
            CHPFuel = o.CHPFuel;
            CommunityHeatingKnown = o.CommunityHeatingKnown;
            MainsDistributionType = o.MainsDistributionType;
            CHPFraction = o.CHPFraction;
            CHPElectricalEfficiency = o.CHPElectricalEfficiency;
            CHPHeatEfficiency = o.CHPHeatEfficiency;
            FlueType = o.FlueType;
            FanAssistedPresent = o.FanAssistedPresent;
            MeterType = o.MeterType;
            NoOfHeatedRooms = o.NoOfHeatedRooms;
            FirstFloorPerimeter = o.FirstFloorPerimeter;
            SecondFloorPerimeter = o.SecondFloorPerimeter;
            ThirdFloorPerimeter = o.ThirdFloorPerimeter;
            FirstFloorPerimeterExtension = o.FirstFloorPerimeterExtension;
            SecondFloorPerimeterExtension = o.SecondFloorPerimeterExtension;
            ThirdFloorPerimeterExtension = o.ThirdFloorPerimeterExtension;
            PrimaryHeatingGroup = o.PrimaryHeatingGroup;
            CondensingBoiler = o.CondensingBoiler;
            AgeBandExtension2 = o.AgeBandExtension2;
            NoOfStoreysExtension2 = o.NoOfStoreysExtension2;
            WallConstructionExtension2 = o.WallConstructionExtension2;
            WallInsulationExtension2 = o.WallInsulationExtension2;
            RoofConstructionExtension2 = o.RoofConstructionExtension2;
            RoofInsulationTypeExtension2 = o.RoofInsulationTypeExtension2;
            RoofInsulationThicknessExtension2 = o.RoofInsulationThicknessExtension2;
            WindowAreaExtension2 = o.WindowAreaExtension2;
            DoubleGlazingPercentageExtension2 = o.DoubleGlazingPercentageExtension2;
            DoubleGlazingInstalledExtension2 = o.DoubleGlazingInstalledExtension2;
            // Window slots are copied one by one. A slot left unassigned here would come back as
            // null in the clone and then fail Equals against a source that has a value in it.
            WindowLocation1 = o.WindowLocation1;
            WindowLocation2 = o.WindowLocation2;
            WindowLocation3 = o.WindowLocation3;
            WindowLocation4 = o.WindowLocation4;
            WindowLocation5 = o.WindowLocation5;
            WindowLocation6 = o.WindowLocation6;
            WindowLocation7 = o.WindowLocation7;
            WindowLocation8 = o.WindowLocation8;
            WindowLocation9 = o.WindowLocation9;
            WindowLocation10 = o.WindowLocation10;
            WindowLocation11 = o.WindowLocation11;
            WindowLocation12 = o.WindowLocation12;
            WindowType1 = o.WindowType1;
            WindowType2 = o.WindowType2;
            WindowType3 = o.WindowType3;
            WindowType4 = o.WindowType4;
            WindowType5 = o.WindowType5;
            WindowType6 = o.WindowType6;
            WindowType7 = o.WindowType7;
            WindowType8 = o.WindowType8;
            WindowType9 = o.WindowType9;
            WindowType10 = o.WindowType10;
            WindowType11 = o.WindowType11;
            WindowType12 = o.WindowType12;
            WindowArea1 = o.WindowArea1;
            WindowArea2 = o.WindowArea2;
            WindowArea3 = o.WindowArea3;
            WindowArea4 = o.WindowArea4;
            WindowArea5 = o.WindowArea5;
            WindowArea6 = o.WindowArea6;
            WindowArea7 = o.WindowArea7;
            WindowArea8 = o.WindowArea8;
            WindowArea9 = o.WindowArea9;
            WindowArea10 = o.WindowArea10;
            WindowArea11 = o.WindowArea11;
            WindowArea12 = o.WindowArea12;
            // Upper-floor fields for the main dwelling, then for the first extension, then full
            // floor blocks for the second.
            FourthFloorArea = o.FourthFloorArea;
            FifthFloorArea = o.FifthFloorArea;
            SixthFloorArea = o.SixthFloorArea;
            SeventhFloorArea = o.SeventhFloorArea;
            FourthFloorHeight = o.FourthFloorHeight;
            FifthFloorHeight = o.FifthFloorHeight;
            SixthFloorHeight = o.SixthFloorHeight;
            SeventhFloorHeight = o.SeventhFloorHeight;
            FourthFloorPerimeter = o.FourthFloorPerimeter;
            FifthFloorPerimeter = o.FifthFloorPerimeter;
            SixthFloorPerimeter = o.SixthFloorPerimeter;
            SeventhFloorPerimeter = o.SeventhFloorPerimeter;
            FourthFloorAreaExtension = o.FourthFloorAreaExtension;
            FifthFloorAreaExtension = o.FifthFloorAreaExtension;
            SixthFloorAreaExtension = o.SixthFloorAreaExtension;
            SeventhFloorAreaExtension = o.SeventhFloorAreaExtension;
            FourthFloorHeightExtension = o.FourthFloorHeightExtension;
            FifthFloorHeightExtension = o.FifthFloorHeightExtension;
            SixthFloorHeightExtension = o.SixthFloorHeightExtension;
            SeventhFloorHeightExtension = o.SeventhFloorHeightExtension;
            FourthFloorPerimeterExtension = o.FourthFloorPerimeterExtension;
            FifthFloorPerimeterExtension = o.FifthFloorPerimeterExtension;
            SixthFloorPerimeterExtension = o.SixthFloorPerimeterExtension;
            SeventhFloorPerimeterExtension = o.SeventhFloorPerimeterExtension;
            // Second extension floor block: eight areas, eight heights and eight perimeters.
            GroundFloorAreaExtension2 = o.GroundFloorAreaExtension2;
            FirstFloorAreaExtension2 = o.FirstFloorAreaExtension2;
            SecondFloorAreaExtension2 = o.SecondFloorAreaExtension2;
            ThirdFloorAreaExtension2 = o.ThirdFloorAreaExtension2;
            FourthFloorAreaExtension2 = o.FourthFloorAreaExtension2;
            FifthFloorAreaExtension2 = o.FifthFloorAreaExtension2;
            SixthFloorAreaExtension2 = o.SixthFloorAreaExtension2;
            SeventhFloorAreaExtension2 = o.SeventhFloorAreaExtension2;
            GroundFloorHeightExtension2 = o.GroundFloorHeightExtension2;
            FirstFloorHeightExtension2 = o.FirstFloorHeightExtension2;
            SecondFloorHeightExtension2 = o.SecondFloorHeightExtension2;
            ThirdFloorHeightExtension2 = o.ThirdFloorHeightExtension2;
            FourthFloorHeightExtension2 = o.FourthFloorHeightExtension2;
            FifthFloorHeightExtension2 = o.FifthFloorHeightExtension2;
            SixthFloorHeightExtension2 = o.SixthFloorHeightExtension2;
            SeventhFloorHeightExtension2 = o.SeventhFloorHeightExtension2;
            GroundFloorPerimeterExtension2 = o.GroundFloorPerimeterExtension2;
            FirstFloorPerimeterExtension2 = o.FirstFloorPerimeterExtension2;
            SecondFloorPerimeterExtension2 = o.SecondFloorPerimeterExtension2;
            ThirdFloorPerimeterExtension2 = o.ThirdFloorPerimeterExtension2;
            FourthFloorPerimeterExtension2 = o.FourthFloorPerimeterExtension2;
            FifthFloorPerimeterExtension2 = o.FifthFloorPerimeterExtension2;
            SixthFloorPerimeterExtension2 = o.SixthFloorPerimeterExtension2;
            SeventhFloorPerimeterExtension2 = o.SeventhFloorPerimeterExtension2;
            // Glazing areas copy as doubles, separately from the glazing percentage and installed
            // fields copied earlier.
            DoubleGlazingAreaMain = o.DoubleGlazingAreaMain;
            SingleGlazingAreaMain = o.SingleGlazingAreaMain;
            DoubleGlazingAreaExtension = o.DoubleGlazingAreaExtension;
            SingleGlazingAreaExtension = o.SingleGlazingAreaExtension;
            // Underscore fields are read through o the same way as the others, since they are
            // public.
            _StoreType = o._StoreType;
            _MainType = o._MainType;
            _AutoCombi = o._AutoCombi;
            _StorageCombi = o._StorageCombi;
            _Combi = o._Combi;
            _FlueType = o._FlueType;
            _FanAssisted = o._FanAssisted;
            _StoreVolume = o._StoreVolume;
            _StoreInsulationType = o._StoreInsulationType;
            _StoreInsulationThickness = o._StoreInsulationThickness;
            _LastYearOfManufacture = o._LastYearOfManufacture;
            // Rooflight flags one to twelve are copied individually, so a clone has the same
            // pattern of true and false slots.
            Rooflight1 = o.Rooflight1;
            Rooflight2 = o.Rooflight2;
            Rooflight3 = o.Rooflight3;
            Rooflight4 = o.Rooflight4;
            Rooflight5 = o.Rooflight5;
            Rooflight6 = o.Rooflight6;
            Rooflight7 = o.Rooflight7;
            Rooflight8 = o.Rooflight8;
            Rooflight9 = o.Rooflight9;
            Rooflight10 = o.Rooflight10;
            Rooflight11 = o.Rooflight11;
            Rooflight12 = o.Rooflight12;
            AgeBandRoofExtension = o.AgeBandRoofExtension;
            AgeBandRoofExtension2 = o.AgeBandRoofExtension2;
            RoofFloorAreaExtension = o.RoofFloorAreaExtension;
            RoofFloorAreaExtension2 = o.RoofFloorAreaExtension2;
            // Integer heating and fuel codes copy as values, so 0 in the source stays 0 in the
            // clone.
            HeatingCodePrimary = o.HeatingCodePrimary;
            FuelCodePrimary = o.FuelCodePrimary;
            HeatingCodeControls = o.HeatingCodeControls;
            HeatingCodeSecondary = o.HeatingCodeSecondary;
            FuelCodeSecondary = o.FuelCodeSecondary;
            HeatingCodeWater = o.HeatingCodeWater;
            FuelCodeWater = o.FuelCodeWater;
            WaterHeatingFuel = o.WaterHeatingFuel;
            TransactionType = o.TransactionType;
            ConservatoryType = o.ConservatoryType;
            TerrainType = o.TerrainType;
            WTPresent = o.WTPresent;
            BasementFloorInsulation = o.BasementFloorInsulation;
            GroundFloorConstruction = o.GroundFloorConstruction;
            GroundFloorInsulation = o.GroundFloorInsulation;
            GroundFloorConstructionExtension = o.GroundFloorConstructionExtension;
            GroundFloorInsulationExtension = o.GroundFloorInsulationExtension;
            GroundFloorConstructionExtension2 = o.GroundFloorConstructionExtension2;
            GroundFloorInsulationExtension2 = o.GroundFloorInsulationExtension2;
            RoomsInRoofInsulationTypeMain = o.RoomsInRoofInsulationTypeMain;
            RoomsInRoofInsulationThicknessMain = o.RoomsInRoofInsulationThicknessMain;
            RoomsInRoofInsulationTypeExtension = o.RoomsInRoofInsulationTypeExtension;
            RoomsInRoofInsulationThicknessExtension = o.RoomsInRoofInsulationThicknessExtension;
            RoomsInRoofInsulationTypeExtension2 = o.RoomsInRoofInsulationTypeExtension2;
            RoomsInRoofInsulationThicknessExtension2 = o.RoomsInRoofInsulationThicknessExtension2;
            DoubleGlazingTypeMain = o.DoubleGlazingTypeMain;
            DoubleGlazingMultipleMain = o.DoubleGlazingMultipleMain;
            RoofAccessMain = o.RoofAccessMain;
            RoofAccessExtension = o.RoofAccessExtension;
            RoofAccessExtension2 = o.RoofAccessExtension2;
            RoofInsulationExtraMain = o.RoofInsulationExtraMain;
            RoofInsulationExtraExtension = o.RoofInsulationExtraExtension;
            RoofInsulationExtraExtension2 = o.RoofInsulationExtraExtension2;
            FirstFloorInsulation = o.FirstFloorInsulation;
            WelshEPC = o.WelshEPC;
            ScotlandCR = o.ScotlandCR;
            ScotlandER = o.ScotlandER;
            PrimaryHeatingType2RDSAP = o.PrimaryHeatingType2RDSAP;
            WaterHeatingTypeRDSAP = o.WaterHeatingTypeRDSAP;
            WallInsulationEvidenceMain = o.WallInsulationEvidenceMain;
            WallInsulationEvidenceExtension = o.WallInsulationEvidenceExtension;
            WallInsulationEvidenceExtension2 = o.WallInsulationEvidenceExtension2;
            WallInsulationEvidenceAlt = o.WallInsulationEvidenceAlt;
            BasementFloorInsulationEvidence = o.BasementFloorInsulationEvidence;
            GroundFloorInsulationEvidence = o.GroundFloorInsulationEvidence;
            FirstFloorInsulationEvidence = o.FirstFloorInsulationEvidence;
            GroundFloorInsulationEvidenceExtension = o.GroundFloorInsulationEvidenceExtension;
            GroundFloorInsulationEvidenceExtension2 = o.GroundFloorInsulationEvidenceExtension2;
            RoofInsulationEvidenceMain = o.RoofInsulationEvidenceMain;
            RoofInsulationEvidenceExtension = o.RoofInsulationEvidenceExtension;
            RoofInsulationEvidenceExtension2 = o.RoofInsulationEvidenceExtension2;
            RoomsInRoofInsulationEvidenceMain = o.RoomsInRoofInsulationEvidenceMain;
            RoomsInRoofInsulationEvidenceExtension = o.RoomsInRoofInsulationEvidenceExtension;
            RoomsInRoofInsulationEvidenceExtension2 = o.RoomsInRoofInsulationEvidenceExtension2;
            SAPValueOld = o.SAPValueOld;
            EIValueOld = o.EIValueOld;
            EDVersion = o.EDVersion;
            EDDate = o.EDDate;
            RPD = o.RPD;
            // The ten numbered slots are copied in order, each independent of the rest.
            Addenda1 = o.Addenda1;
            Addenda2 = o.Addenda2;
            Addenda3 = o.Addenda3;
            Addenda4 = o.Addenda4;
            Addenda5 = o.Addenda5;
            Addenda6 = o.Addenda6;
            Addenda7 = o.Addenda7;
            Addenda8 = o.Addenda8;
            Addenda9 = o.Addenda9;
            Addenda10 = o.Addenda10;
            _BoilerECase = o._BoilerECase;
            _BoilerEWater = o._BoilerEWater;
            RHISpaceHeating = o.RHISpaceHeating;
            RHIWaterHeating = o.RHIWaterHeating;
            ElectricImmersionOffPeak = o.ElectricImmersionOffPeak;
            Region2 = o.Region2;
            // The fields for extensions three and four start here, followed by lighting, PV and
            // per-extension fabric fields.
            AgeBandExtension3 = o.AgeBandExtension3;
            AgeBandExtension4 = o.AgeBandExtension4;
            AgeBandRoofExtension3 = o.AgeBandRoofExtension3;
            AgeBandRoofExtension4 = o.AgeBandRoofExtension4;
            NoOfStoreysExtension3 = o.NoOfStoreysExtension3;
            NoOfStoreysExtension4 = o.NoOfStoreysExtension4;
            FixedAirConditioningPresent = o.FixedAirConditioningPresent;
            NoOfLights = o.NoOfLights;
            NoOfLEL = o.NoOfLEL;
            PVKnown = o.PVKnown;
            PVPower = o.PVPower;
            PVOrientation = o.PVOrientation;
            PVAngle = o.PVAngle;
            PVShading = o.PVShading;
            WallConstructionExtension3 = o.WallConstructionExtension3;
            WallInsulationExtension3 = o.WallInsulationExtension3;
            WallInsulationEvidenceExtension3 = o.WallInsulationEvidenceExtension3;
            WallConstructionExtension4 = o.WallConstructionExtension4;
            WallInsulationExtension4 = o.WallInsulationExtension4;
            WallInsulationEvidenceExtension4 = o.WallInsulationEvidenceExtension4;
            GroundFloorConstructionExtension3 = o.GroundFloorConstructionExtension3;
            GroundFloorInsulationExtension3 = o.GroundFloorInsulationExtension3;
            GroundFloorInsulationEvidenceExtension3 = o.GroundFloorInsulationEvidenceExtension3;
            GroundFloorConstructionExtension4 = o.GroundFloorConstructionExtension4;
            GroundFloorInsulationExtension4 = o.GroundFloorInsulationExtension4;
            GroundFloorInsulationEvidenceExtension4 = o.GroundFloorInsulationEvidenceExtension4;
            RoofConstructionExtension3 = o.RoofConstructionExtension3;
            RoofAccessExtension3 = o.RoofAccessExtension3;
            RoofInsulationTypeExtension3 = o.RoofInsulationTypeExtension3;
            RoofInsulationThicknessExtension3 = o.RoofInsulationThicknessExtension3;
            RoofInsulationExtraExtension3 = o.RoofInsulationExtraExtension3;
            RoofInsulationEvidenceExtension3 = o.RoofInsulationEvidenceExtension3;
            RoofConstructionExtension4 = o.RoofConstructionExtension4;
            RoofAccessExtension4 = o.RoofAccessExtension4;
            RoofInsulationTypeExtension4 = o.RoofInsulationTypeExtension4;
            RoofInsulationThicknessExtension4 = o.RoofInsulationThicknessExtension4;
            RoofInsulationExtraExtension4 = o.RoofInsulationExtraExtension4;
            RoofInsulationEvidenceExtension4 = o.RoofInsulationEvidenceExtension4;
            RoomsInRoofInsulationTypeExtension3 = o.RoomsInRoofInsulationTypeExtension3;
            RoomsInRoofInsulationThicknessExtension3 = o.RoomsInRoofInsulationThicknessExtension3;
            RoomsInRoofInsulationEvidenceExtension3 = o.RoomsInRoofInsulationEvidenceExtension3;
            RoomsInRoofInsulationTypeExtension4 = o.RoomsInRoofInsulationTypeExtension4;
            RoomsInRoofInsulationThicknessExtension4 = o.RoomsInRoofInsulationThicknessExtension4;
            RoomsInRoofInsulationEvidenceExtension4 = o.RoomsInRoofInsulationEvidenceExtension4;
            // Third extension floor block, then the fourth, each ending with a roof floor area.
            GroundFloorAreaExtension3 = o.GroundFloorAreaExtension3;
            FirstFloorAreaExtension3 = o.FirstFloorAreaExtension3;
            SecondFloorAreaExtension3 = o.SecondFloorAreaExtension3;
            ThirdFloorAreaExtension3 = o.ThirdFloorAreaExtension3;
            FourthFloorAreaExtension3 = o.FourthFloorAreaExtension3;
            FifthFloorAreaExtension3 = o.FifthFloorAreaExtension3;
            SixthFloorAreaExtension3 = o.SixthFloorAreaExtension3;
            SeventhFloorAreaExtension3 = o.SeventhFloorAreaExtension3;
            GroundFloorHeightExtension3 = o.GroundFloorHeightExtension3;
            FirstFloorHeightExtension3 = o.FirstFloorHeightExtension3;
            SecondFloorHeightExtension3 = o.SecondFloorHeightExtension3;
            ThirdFloorHeightExtension3 = o.ThirdFloorHeightExtension3;
            FourthFloorHeightExtension3 = o.FourthFloorHeightExtension3;
            FifthFloorHeightExtension3 = o.FifthFloorHeightExtension3;
            SixthFloorHeightExtension3 = o.SixthFloorHeightExtension3;
            SeventhFloorHeightExtension3 = o.SeventhFloorHeightExtension3;
            GroundFloorPerimeterExtension3 = o.GroundFloorPerimeterExtension3;
            FirstFloorPerimeterExtension3 = o.FirstFloorPerimeterExtension3;
            SecondFloorPerimeterExtension3 = o.SecondFloorPerimeterExtension3;
            ThirdFloorPerimeterExtension3 = o.ThirdFloorPerimeterExtension3;
            FourthFloorPerimeterExtension3 = o.FourthFloorPerimeterExtension3;
            FifthFloorPerimeterExtension3 = o.FifthFloorPerimeterExtension3;
            SixthFloorPerimeterExtension3 = o.SixthFloorPerimeterExtension3;
            SeventhFloorPerimeterExtension3 = o.SeventhFloorPerimeterExtension3;
            RoofFloorAreaExtension3 = o.RoofFloorAreaExtension3;
            GroundFloorAreaExtension4 = o.GroundFloorAreaExtension4;
            FirstFloorAreaExtension4 = o.FirstFloorAreaExtension4;
            SecondFloorAreaExtension4 = o.SecondFloorAreaExtension4;
            ThirdFloorAreaExtension4 = o.ThirdFloorAreaExtension4;
            FourthFloorAreaExtension4 = o.FourthFloorAreaExtension4;
            FifthFloorAreaExtension4 = o.FifthFloorAreaExtension4;
            SixthFloorAreaExtension4 = o.SixthFloorAreaExtension4;
            SeventhFloorAreaExtension4 = o.SeventhFloorAreaExtension4;
            GroundFloorHeightExtension4 = o.GroundFloorHeightExtension4;
            FirstFloorHeightExtension4 = o.FirstFloorHeightExtension4;
            SecondFloorHeightExtension4 = o.SecondFloorHeightExtension4;
            ThirdFloorHeightExtension4 = o.ThirdFloorHeightExtension4;
            FourthFloorHeightExtension4 = o.FourthFloorHeightExtension4;
            FifthFloorHeightExtension4 = o.FifthFloorHeightExtension4;
            SixthFloorHeightExtension4 = o.SixthFloorHeightExtension4;
            SeventhFloorHeightExtension4 = o.SeventhFloorHeightExtension4;
            GroundFloorPerimeterExtension4 = o.GroundFloorPerimeterExtension4;
            FirstFloorPerimeterExtension4 = o.FirstFloorPerimeterExtension4;
            SecondFloorPerimeterExtension4 = o.SecondFloorPerimeterExtension4;
            ThirdFloorPerimeterExtension4 = o.ThirdFloorPerimeterExtension4;
            FourthFloorPerimeterExtension4 = o.FourthFloorPerimeterExtension4;
            FifthFloorPerimeterExtension4 = o.FifthFloorPerimeterExtension4;
            SixthFloorPerimeterExtension4 = o.SixthFloorPerimeterExtension4;
            SeventhFloorPerimeterExtension4 = o.SeventhFloorPerimeterExtension4;
            RoofFloorAreaExtension4 = o.RoofFloorAreaExtension4;
            // The second heating set is copied separately from the first, so a clone keeps both
            // sets exactly as the source has them.
            PrimaryHeatingType1_2 = o.PrimaryHeatingType1_2;
            PrimaryHeatingType2_2 = o.PrimaryHeatingType2_2;
            BoilerSelect_2 = o.BoilerSelect_2;
            BoilerManufacturer_2 = o.BoilerManufacturer_2;
            BoilerModel_2 = o.BoilerModel_2;
            BoilerVersion_2 = o.BoilerVersion_2;
            PrimaryHeatingType3_2 = o.PrimaryHeatingType3_2;
            PrimaryHeatingType4_2 = o.PrimaryHeatingType4_2;
            PrimaryHeatingControlType_2 = o.PrimaryHeatingControlType_2;
            PrimaryHeatingEmitterType_2 = o.PrimaryHeatingEmitterType_2;
            FanAssistedPresent_2 = o.FanAssistedPresent_2;
            FlueType_2 = o.FlueType_2;
            HeatingCodePrimary_2 = o.HeatingCodePrimary_2;
            FuelCodePrimary_2 = o.FuelCodePrimary_2;
            HeatingCodeControls_2 = o.HeatingCodeControls_2;
            BoilerCode_2 = o.BoilerCode_2;
            BoilerEfficiency_2 = o.BoilerEfficiency_2;
            PrimaryHeatingGroup_2 = o.PrimaryHeatingGroup_2;
            AutoFanAssisted_2 = o.AutoFanAssisted_2;
            NoOfWarmAir_2 = o.NoOfWarmAir_2;
            CondensingBoiler_2 = o.CondensingBoiler_2;
            _StoreType_2 = o._StoreType_2;
            _StoreVolume_2 = o._StoreVolume_2;
            _StoreInsulationType_2 = o._StoreInsulationType_2;
            _StoreInsulationThickness_2 = o._StoreInsulationThickness_2;
            _LastYearOfManufacture_2 = o._LastYearOfManufacture_2;
            _MainType_2 = o._MainType_2;
            _AutoCombi_2 = o._AutoCombi_2;
            _StorageCombi_2 = o._StorageCombi_2;
            _Combi_2 = o._Combi_2;
            _FlueType_2 = o._FlueType_2;
            _FanAssisted_2 = o._FanAssisted_2;
            _BoilerECase_2 = o._BoilerECase_2;
            _BoilerEWater_2 = o._BoilerEWater_2;
            BoilerFraction_2 = o.BoilerFraction_2;
            BoilerDHWOnly_2 = o.BoilerDHWOnly_2;
            // A flag, the ground floor types, then the DHWOnly group, all copied directly.
            HeatingSeparate = o.HeatingSeparate;
            GroundFloorType = o.GroundFloorType;
            GroundFloorTypeExtension = o.GroundFloorTypeExtension;
            GroundFloorTypeExtension2 = o.GroundFloorTypeExtension2;
            GroundFloorTypeExtension3 = o.GroundFloorTypeExtension3;
            GroundFloorTypeExtension4 = o.GroundFloorTypeExtension4;
            DHWOnlySource = o.DHWOnlySource;
            DHWOnlyFuel = o.DHWOnlyFuel;
            DHWOnlyHeatEfficiency = o.DHWOnlyHeatEfficiency;
            DHWOnlyFraction = o.DHWOnlyFraction;
            DHWOnlyElectricalEfficiency = o.DHWOnlyElectricalEfficiency;
            DHWOnlyHeatingCode = o.DHWOnlyHeatingCode;
            DHWOnlyFuelCode = o.DHWOnlyFuelCode;
            DHWOnlyCharging = o.DHWOnlyCharging;
            DHWOnlyMainsDistributionType = o.DHWOnlyMainsDistributionType;
            // Room-in-roof wall thickness strings for the main dwelling and four extensions.
            RoomsInRoofWallInsulationThicknessMain = o.RoomsInRoofWallInsulationThicknessMain;
            RoomsInRoofWallInsulationThicknessExtension = o.RoomsInRoofWallInsulationThicknessExtension;
            RoomsInRoofWallInsulationThicknessExtension2 = o.RoomsInRoofWallInsulationThicknessExtension2;
            RoomsInRoofWallInsulationThicknessExtension3 = o.RoomsInRoofWallInsulationThicknessExtension3;
            RoomsInRoofWallInsulationThicknessExtension4 = o.RoomsInRoofWallInsulationThicknessExtension4;
            // The underscore service and vessel strings for both heating sets.
            _ServiceProvision = o._ServiceProvision;
            _HWVessel = o._HWVessel;
            _ServiceProvision_2 = o._ServiceProvision_2;
            _HWVessel_2 = o._HWVessel_2;
            CO2EmissionsM2 = o.CO2EmissionsM2;
            ElectricImmersionSeparateCylinder = o.ElectricImmersionSeparateCylinder;
            DwellingType3 = o.DwellingType3;
            FirstFloorType = o.FirstFloorType;
            // Copied like any other field, so it is carried into the clone unchanged rather than
            // reset.
            CloneType = o.CloneType;
            // Last assignment. A new field added to the class belongs here and in Equals.
            Comments = o.Comments;
        }
        
        /// <summary>
        /// Satisfies ICloneable by delegating to the copy constructor, so it copies exactly what
        /// that constructor copies. The result is typed object, and callers cast it back, for
        /// example (RdSap2009Lh)record.Clone().
        /// </summary>
        public object Clone()
        {
            // Always constructs this class itself, so an instance of a derived type clones to a
            // plain RdSap2009Lh holding only these fields.
            return new RdSap2009Lh(this);
        }

        /// <summary>
        /// Value equality over the record's fields: returns true only when every comparison below
        /// matches, and stops at the first mismatch. Strings compare ordinally by content, doubles
        /// exactly, nullable dates by null state and ticks, and numbers and flags by value.
        /// </summary>
        public override bool Equals(object obj)
        {
            // A null argument returns false.
            if (obj == null)
                return false;
            // The try block is there for the cast below. None of the comparisons can throw,
            // because the string and nullable operators accept nulls and the rest are plain
            // values.
            try
            {
                // Throws InvalidCastException when obj is some other type, for example a string,
                // and the catch turns that into false. An instance of a derived class casts
                // without error and is compared on these fields only.
                RdSap2009Lh o = (RdSap2009Lh)obj;
                // The two hash fields are checked first, so records with a different PropertyCode
                // or EnergyCode are rejected after at most two comparisons.
                if (PropertyCode != o.PropertyCode)
                    return false;
                if (EnergyCode != o.EnergyCode)
                    return false;
                // String comparisons here are ordinal and case-sensitive. A null on one side and
                // an empty string on the other return false.
                if (AgeBandExtension != o.AgeBandExtension)
                    return false;
                if (AgeBandMain != o.AgeBandMain)
                    return false;
                if (AgeBandRoof != o.AgeBandRoof)
                    return false;
                // Exact double comparison, so 2.5 against 2.50000001 returns false. There is no
                // rounding or tolerance anywhere in this method.
                if (BasementFloorArea != o.BasementFloorArea)
                    return false;
                if (BasementFloorHeight != o.BasementFloorHeight)
                    return false;
                if (BasementFloorPerimeter != o.BasementFloorPerimeter)
                    return false;
                // Flags compare by value, so false from a fresh record matches false set
                // explicitly.
                if (BasementPresent != o.BasementPresent)
                    return false;
                if (BlockCorridorType != o.BlockCorridorType)
                    return false;
                // Shorts compare numerically. Both sides are widened to int first, which gives the
                // same result as a direct short comparison.
                if (BlockFloorLevel != o.BlockFloorLevel)
                    return false;
                if (BlockFloorType != o.BlockFloorType)
                    return false;
                if (BlockNoOfStoreys != o.BlockNoOfStoreys)
                    return false;
                if (BlockWallLength != o.BlockWallLength)
                    return false;
                // Efficiency doubles compare exactly. 85.0 and 85 are the same double and pass.
                if (BoilerEfficiency != o.BoilerEfficiency)
                    return false;
                if (BoilerManufacturer != o.BoilerManufacturer)
                    return false;
                if (BoilerModel != o.BoilerModel)
                    return false;
                if (BoilerSelect != o.BoilerSelect)
                    return false;
                if (BoilerVersion != o.BoilerVersion)
                    return false;
                // Calculated results are part of equality, so a record recalculated with a
                // different outcome no longer equals its earlier copy.
                if (CO2emissions != o.CO2emissions)
                    return false;
                if (Competency != o.Competency)
                    return false;
                if (ConservatoryArea != o.ConservatoryArea)
                    return false;
                if (ConservatoryDoubleGlazed != o.ConservatoryDoubleGlazed)
                    return false;
                if (ConservatoryHeight != o.ConservatoryHeight)
                    return false;
                if (ConservatoryPerimeter != o.ConservatoryPerimeter)
                    return false;
                if (ConservatoryPresent != o.ConservatoryPresent)
                    return false;
                if (ConsultantName != o.ConsultantName)
                    return false;
                if (CylinderInsulationThickness != o.CylinderInsulationThickness)
                    return false;
                if (CylinderInsulationType != o.CylinderInsulationType)
                    return false;
                if (CylinderSize != o.CylinderSize)
                    return false;
                if (CylinderStatPresent != o.CylinderStatPresent)
                    return false;
                if (DERrating != o.DERrating)
                    return false;
                if (DERvalue != o.DERvalue)
                    return false;
                if (DimensionType != o.DimensionType)
                    return false;
                if (DoubleGlazingInstalledMain != o.DoubleGlazingInstalledMain)
                    return false;
                // The percentage compares as a short. 100 against 100 passes whatever the
                // installed text says, since that text is checked on its own.
                if (DoubleGlazingPercentageMain != o.DoubleGlazingPercentageMain)
                    return false;
                if (DoubleGlazingInstalledExtension != o.DoubleGlazingInstalledExtension)
                    return false;
                if (DoubleGlazingPercentageExtension != o.DoubleGlazingPercentageExtension)
                    return false;
                if (DwellingType1 != o.DwellingType1)
                    return false;
                if (DwellingType2 != o.DwellingType2)
                    return false;
                if (EIband != o.EIband)
                    return false;
                if (EIrating != o.EIrating)
                    return false;
                if (EIvalue != o.EIvalue)
                    return false;
                if (EnergyCost != o.EnergyCost)
                    return false;
                if (FirstFloorArea != o.FirstFloorArea)
                    return false;
                if (FirstFloorAreaExtension != o.FirstFloorAreaExtension)
                    return false;
                if (FirstFloorHeight != o.FirstFloorHeight)
                    return false;
                if (FirstFloorHeightExtension != o.FirstFloorHeightExtension)
                    return false;
                if (GroundFloorArea != o.GroundFloorArea)
                    return false;
                if (GroundFloorAreaExtension != o.GroundFloorAreaExtension)
                    return false;
                if (GroundFloorHeight != o.GroundFloorHeight)
                    return false;
                if (GroundFloorHeightExtension != o.GroundFloorHeightExtension)
                    return false;
                if (GroundFloorPerimeter != o.GroundFloorPerimeter)
                    return false;
                if (GroundFloorPerimeterExtension != o.GroundFloorPerimeterExtension)
                    return false;
                if (ImmersionType != o.ImmersionType)
                    return false;
                if (LELpercentage != o.LELpercentage)
                    return false;
                if (MainsGasAvailable != o.MainsGasAvailable)
                    return false;
                if (NoOfOpenChimneys != o.NoOfOpenChimneys)
                    return false;
                if (NoOfRooms != o.NoOfRooms)
                    return false;
                if (NoOfStoreys != o.NoOfStoreys)
                    return false;
                if (NoOfStoreysExtension != o.NoOfStoreysExtension)
                    return false;
                if (PrimaryEnergy != o.PrimaryEnergy)
                    return false;
                if (PrimaryEnergyM2 != o.PrimaryEnergyM2)
                    return false;
                if (PrimaryHeatingControlType != o.PrimaryHeatingControlType)
                    return false;
                if (PrimaryHeatingEmitterType != o.PrimaryHeatingEmitterType)
                    return false;
                if (PrimaryHeatingType1 != o.PrimaryHeatingType1)
                    return false;
                if (PrimaryHeatingType2 != o.PrimaryHeatingType2)
                    return false;
                if (PrimaryHeatingType3 != o.PrimaryHeatingType3)
                    return false;
                if (PrimaryHeatingType4 != o.PrimaryHeatingType4)
                    return false;
                if (PVpercentage != o.PVpercentage)
                    return false;
                if (PVpresent != o.PVpresent)
                    return false;
                if (Region != o.Region)
                    return false;
                if (RoofConstructionExtension != o.RoofConstructionExtension)
                    return false;
                if (RoofConstructionMain != o.RoofConstructionMain)
                    return false;
                if (RoofFloorArea != o.RoofFloorArea)
                    return false;
                if (RoofInsulationThicknessExtension != o.RoofInsulationThicknessExtension)
                    return false;
                if (RoofInsulationThicknessMain != o.RoofInsulationThicknessMain)
                    return false;
                if (RoofInsulationTypeExtension != o.RoofInsulationTypeExtension)
                    return false;
                if (RoofInsulationTypeMain != o.RoofInsulationTypeMain)
                    return false;
                if (SAPband != o.SAPband)
                    return false;
                // The rating compares as a short. SAPvalue is checked separately as a double.
                if (SAPrating != o.SAPrating)
                    return false;
                if (SAPsystem != o.SAPsystem)
                    return false;
                if (SAPvalue != o.SAPvalue)
                    return false;
                if (SAPversion != o.SAPversion)
                    return false;
                if (SecondaryHeatingType1 != o.SecondaryHeatingType1)
                    return false;
                if (SecondaryHeatingType2 != o.SecondaryHeatingType2)
                    return false;
                if (SecondFloorArea != o.SecondFloorArea)
                    return false;
                if (SecondFloorAreaExtension != o.SecondFloorAreaExtension)
                    return false;
                if (SecondFloorHeight != o.SecondFloorHeight)
                    return false;
                if (SecondFloorHeightExtension != o.SecondFloorHeightExtension)
                    return false;
                if (SolarHeatingPresent != o.SolarHeatingPresent)
                    return false;
                // Nullable date: both null passes, one null fails, and two dates pass only when
                // their ticks are equal.
                if (SurveyDate != o.SurveyDate)
                    return false;
                if (SurveyorName != o.SurveyorName)
                    return false;
                if (Telephone != o.Telephone)
                    return false;
                if (TERrating != o.TERrating)
                    return false;
                if (TERvalue != o.TERvalue)
                    return false;
                if (ThirdFloorArea != o.ThirdFloorArea)
                    return false;
                if (ThirdFloorAreaExtension != o.ThirdFloorAreaExtension)
                    return false;
                if (ThirdFloorHeight != o.ThirdFloorHeight)
                    return false;
                if (ThirdFloorHeightExtension != o.ThirdFloorHeightExtension)
                    return false;
                if (VentilationType != o.VentilationType)
                    return false;
                if (WallAreaAlt != o.WallAreaAlt)
                    return false;
                if (WallConstructionAlt != o.WallConstructionAlt)
                    return false;
                if (WallConstructionExtension != o.WallConstructionExtension)
                    return false;
                if (WallConstructionMain != o.WallConstructionMain)
                    return false;
                if (WallInsulationAlt != o.WallInsulationAlt)
                    return false;
                if (WallInsulationExtension != o.WallInsulationExtension)
                    return false;
                if (WallInsulationMain != o.WallInsulationMain)
                    return false;
                if (WallLocationAlt != o.WallLocationAlt)
                    return false;
                if (WaterHeatingType != o.WaterHeatingType)
                    return false;
                // Text comparison of the string area, so "12" and "12.0" fail here.
                if (WindowAreaMain != o.WindowAreaMain)
                    return false;
                if (WindowAreaExtension != o.WindowAreaExtension)
                    return false;
                if (NoOfOpenFlues != o.NoOfOpenFlues)
                    return false;
                if (NoOfGasFires != o.NoOfGasFires)
                    return false;
                if (SolarHeatingCylinderSize != o.SolarHeatingCylinderSize)
                    return false;
                if (BoilerDatabaseVersion != o.BoilerDatabaseVersion)
                    return false;
                // Null on both sides passes, and a date on only one side fails.
                if (BoilerDatabaseDate != o.BoilerDatabaseDate)
                    return false;
                // Integer codes compare by value, so 0 from an unset record matches 0 in another.
                if (BoilerCode != o.BoilerCode)
                    return false;
                if (AutoFanAssisted != o.AutoFanAssisted)
                    return false;
                if (NoOfWarmAir != o.NoOfWarmAir)
                    return false;
                // Updated is part of equality, so marking a record updated makes it unequal to an
                // otherwise identical copy taken before.
                if (Updated != o.Updated)
                    return false;
                if (CHPFuel != o.CHPFuel)
                    return false;
                if (CommunityHeatingKnown != o.CommunityHeatingKnown)
                    return false;
                if (MainsDistributionType != o.MainsDistributionType)
                    return false;
                if (CHPFraction != o.CHPFraction)
                    return false;
                if (CHPElectricalEfficiency != o.CHPElectricalEfficiency)
                    return false;
                if (CHPHeatEfficiency != o.CHPHeatEfficiency)
                    return false;
                if (FlueType != o.FlueType)
                    return false;
                if (FanAssistedPresent != o.FanAssistedPresent)
                    return false;
                if (MeterType != o.MeterType)
                    return false;
                if (NoOfHeatedRooms != o.NoOfHeatedRooms)
                    return false;
                if (FirstFloorPerimeter != o.FirstFloorPerimeter)
                    return false;
                if (SecondFloorPerimeter != o.SecondFloorPerimeter)
                    return false;
                if (ThirdFloorPerimeter != o.ThirdFloorPerimeter)
                    return false;
                if (FirstFloorPerimeterExtension != o.FirstFloorPerimeterExtension)
                    return false;
                if (SecondFloorPerimeterExtension != o.SecondFloorPerimeterExtension)
                    return false;
                if (ThirdFloorPerimeterExtension != o.ThirdFloorPerimeterExtension)
                    return false;
                // Group int for the first heating set. The _2 group is checked much later.
                if (PrimaryHeatingGroup != o.PrimaryHeatingGroup)
                    return false;
                if (CondensingBoiler != o.CondensingBoiler)
                    return false;
                if (AgeBandExtension2 != o.AgeBandExtension2)
                    return false;
                if (NoOfStoreysExtension2 != o.NoOfStoreysExtension2)
                    return false;
                if (WallConstructionExtension2 != o.WallConstructionExtension2)
                    return false;
                if (WallInsulationExtension2 != o.WallInsulationExtension2)
                    return false;
                if (RoofConstructionExtension2 != o.RoofConstructionExtension2)
                    return false;
                if (RoofInsulationTypeExtension2 != o.RoofInsulationTypeExtension2)
                    return false;
                if (RoofInsulationThicknessExtension2 != o.RoofInsulationThicknessExtension2)
                    return false;
                if (WindowAreaExtension2 != o.WindowAreaExtension2)
                    return false;
                if (DoubleGlazingPercentageExtension2 != o.DoubleGlazingPercentageExtension2)
                    return false;
                if (DoubleGlazingInstalledExtension2 != o.DoubleGlazingInstalledExtension2)
                    return false;
                // Window slots are compared position by position, so the same windows listed in a
                // different order fail.
                if (WindowLocation1 != o.WindowLocation1)
                    return false;
                if (WindowLocation2 != o.WindowLocation2)
                    return false;
                if (WindowLocation3 != o.WindowLocation3)
                    return false;
                if (WindowLocation4 != o.WindowLocation4)
                    return false;
                if (WindowLocation5 != o.WindowLocation5)
                    return false;
                if (WindowLocation6 != o.WindowLocation6)
                    return false;
                if (WindowLocation7 != o.WindowLocation7)
                    return false;
                if (WindowLocation8 != o.WindowLocation8)
                    return false;
                if (WindowLocation9 != o.WindowLocation9)
                    return false;
                if (WindowLocation10 != o.WindowLocation10)
                    return false;
                if (WindowLocation11 != o.WindowLocation11)
                    return false;
                if (WindowLocation12 != o.WindowLocation12)
                    return false;
                if (WindowType1 != o.WindowType1)
                    return false;
                if (WindowType2 != o.WindowType2)
                    return false;
                if (WindowType3 != o.WindowType3)
                    return false;
                if (WindowType4 != o.WindowType4)
                    return false;
                if (WindowType5 != o.WindowType5)
                    return false;
                if (WindowType6 != o.WindowType6)
                    return false;
                if (WindowType7 != o.WindowType7)
                    return false;
                if (WindowType8 != o.WindowType8)
                    return false;
                if (WindowType9 != o.WindowType9)
                    return false;
                if (WindowType10 != o.WindowType10)
                    return false;
                if (WindowType11 != o.WindowType11)
                    return false;
                if (WindowType12 != o.WindowType12)
                    return false;
                // Window areas are doubles, so an unused slot at 0 on both sides passes.
                if (WindowArea1 != o.WindowArea1)
                    return false;
                if (WindowArea2 != o.WindowArea2)
                    return false;
                if (WindowArea3 != o.WindowArea3)
                    return false;
                if (WindowArea4 != o.WindowArea4)
                    return false;
                if (WindowArea5 != o.WindowArea5)
                    return false;
                if (WindowArea6 != o.WindowArea6)
                    return false;
                if (WindowArea7 != o.WindowArea7)
                    return false;
                if (WindowArea8 != o.WindowArea8)
                    return false;
                if (WindowArea9 != o.WindowArea9)
                    return false;
                if (WindowArea10 != o.WindowArea10)
                    return false;
                if (WindowArea11 != o.WindowArea11)
                    return false;
                if (WindowArea12 != o.WindowArea12)
                    return false;
                if (FourthFloorArea != o.FourthFloorArea)
                    return false;
                if (FifthFloorArea != o.FifthFloorArea)
                    return false;
                if (SixthFloorArea != o.SixthFloorArea)
                    return false;
                if (SeventhFloorArea != o.SeventhFloorArea)
                    return false;
                if (FourthFloorHeight != o.FourthFloorHeight)
                    return false;
                if (FifthFloorHeight != o.FifthFloorHeight)
                    return false;
                if (SixthFloorHeight != o.SixthFloorHeight)
                    return false;
                if (SeventhFloorHeight != o.SeventhFloorHeight)
                    return false;
                if (FourthFloorPerimeter != o.FourthFloorPerimeter)
                    return false;
                if (FifthFloorPerimeter != o.FifthFloorPerimeter)
                    return false;
                if (SixthFloorPerimeter != o.SixthFloorPerimeter)
                    return false;
                if (SeventhFloorPerimeter != o.SeventhFloorPerimeter)
                    return false;
                if (FourthFloorAreaExtension != o.FourthFloorAreaExtension)
                    return false;
                if (FifthFloorAreaExtension != o.FifthFloorAreaExtension)
                    return false;
                if (SixthFloorAreaExtension != o.SixthFloorAreaExtension)
                    return false;
                if (SeventhFloorAreaExtension != o.SeventhFloorAreaExtension)
                    return false;
                if (FourthFloorHeightExtension != o.FourthFloorHeightExtension)
                    return false;
                if (FifthFloorHeightExtension != o.FifthFloorHeightExtension)
                    return false;
                if (SixthFloorHeightExtension != o.SixthFloorHeightExtension)
                    return false;
                if (SeventhFloorHeightExtension != o.SeventhFloorHeightExtension)
                    return false;
                if (FourthFloorPerimeterExtension != o.FourthFloorPerimeterExtension)
                    return false;
                if (FifthFloorPerimeterExtension != o.FifthFloorPerimeterExtension)
                    return false;
                if (SixthFloorPerimeterExtension != o.SixthFloorPerimeterExtension)
                    return false;
                if (SeventhFloorPerimeterExtension != o.SeventhFloorPerimeterExtension)
                    return false;
                if (GroundFloorAreaExtension2 != o.GroundFloorAreaExtension2)
                    return false;
                if (FirstFloorAreaExtension2 != o.FirstFloorAreaExtension2)
                    return false;
                if (SecondFloorAreaExtension2 != o.SecondFloorAreaExtension2)
                    return false;
                if (ThirdFloorAreaExtension2 != o.ThirdFloorAreaExtension2)
                    return false;
                if (FourthFloorAreaExtension2 != o.FourthFloorAreaExtension2)
                    return false;
                if (FifthFloorAreaExtension2 != o.FifthFloorAreaExtension2)
                    return false;
                if (SixthFloorAreaExtension2 != o.SixthFloorAreaExtension2)
                    return false;
                if (SeventhFloorAreaExtension2 != o.SeventhFloorAreaExtension2)
                    return false;
                if (GroundFloorHeightExtension2 != o.GroundFloorHeightExtension2)
                    return false;
                if (FirstFloorHeightExtension2 != o.FirstFloorHeightExtension2)
                    return false;
                if (SecondFloorHeightExtension2 != o.SecondFloorHeightExtension2)
                    return false;
                if (ThirdFloorHeightExtension2 != o.ThirdFloorHeightExtension2)
                    return false;
                if (FourthFloorHeightExtension2 != o.FourthFloorHeightExtension2)
                    return false;
                if (FifthFloorHeightExtension2 != o.FifthFloorHeightExtension2)
                    return false;
                if (SixthFloorHeightExtension2 != o.SixthFloorHeightExtension2)
                    return false;
                if (SeventhFloorHeightExtension2 != o.SeventhFloorHeightExtension2)
                    return false;
                if (GroundFloorPerimeterExtension2 != o.GroundFloorPerimeterExtension2)
                    return false;
                if (FirstFloorPerimeterExtension2 != o.FirstFloorPerimeterExtension2)
                    return false;
                if (SecondFloorPerimeterExtension2 != o.SecondFloorPerimeterExtension2)
                    return false;
                if (ThirdFloorPerimeterExtension2 != o.ThirdFloorPerimeterExtension2)
                    return false;
                if (FourthFloorPerimeterExtension2 != o.FourthFloorPerimeterExtension2)
                    return false;
                if (FifthFloorPerimeterExtension2 != o.FifthFloorPerimeterExtension2)
                    return false;
                if (SixthFloorPerimeterExtension2 != o.SixthFloorPerimeterExtension2)
                    return false;
                if (SeventhFloorPerimeterExtension2 != o.SeventhFloorPerimeterExtension2)
                    return false;
                if (DoubleGlazingAreaMain != o.DoubleGlazingAreaMain)
                    return false;
                if (SingleGlazingAreaMain != o.SingleGlazingAreaMain)
                    return false;
                if (DoubleGlazingAreaExtension != o.DoubleGlazingAreaExtension)
                    return false;
                if (SingleGlazingAreaExtension != o.SingleGlazingAreaExtension)
                    return false;
                if (_StoreType != o._StoreType)
                    return false;
                if (_MainType != o._MainType)
                    return false;
                if (_AutoCombi != o._AutoCombi)
                    return false;
                if (_StorageCombi != o._StorageCombi)
                    return false;
                if (_Combi != o._Combi)
                    return false;
                if (_FlueType != o._FlueType)
                    return false;
                if (_FanAssisted != o._FanAssisted)
                    return false;
                if (_StoreVolume != o._StoreVolume)
                    return false;
                if (_StoreInsulationType != o._StoreInsulationType)
                    return false;
                if (_StoreInsulationThickness != o._StoreInsulationThickness)
                    return false;
                if (_LastYearOfManufacture != o._LastYearOfManufacture)
                    return false;
                // Rooflight flags compare slot by slot, like the window fields.
                if (Rooflight1 != o.Rooflight1)
                    return false;
                if (Rooflight2 != o.Rooflight2)
                    return false;
                if (Rooflight3 != o.Rooflight3)
                    return false;
                if (Rooflight4 != o.Rooflight4)
                    return false;
                if (Rooflight5 != o.Rooflight5)
                    return false;
                if (Rooflight6 != o.Rooflight6)
                    return false;
                if (Rooflight7 != o.Rooflight7)
                    return false;
                if (Rooflight8 != o.Rooflight8)
                    return false;
                if (Rooflight9 != o.Rooflight9)
                    return false;
                if (Rooflight10 != o.Rooflight10)
                    return false;
                if (Rooflight11 != o.Rooflight11)
                    return false;
                if (Rooflight12 != o.Rooflight12)
                    return false;
                if (AgeBandRoofExtension != o.AgeBandRoofExtension)
                    return false;
                if (AgeBandRoofExtension2 != o.AgeBandRoofExtension2)
                    return false;
                if (RoofFloorAreaExtension != o.RoofFloorAreaExtension)
                    return false;
                if (RoofFloorAreaExtension2 != o.RoofFloorAreaExtension2)
                    return false;
                // Heating and fuel codes compare as ints. A code changed on only one record makes
                // the method return false here, without looking at later fields.
                if (HeatingCodePrimary != o.HeatingCodePrimary)
                    return false;
                if (FuelCodePrimary != o.FuelCodePrimary)
                    return false;
                if (HeatingCodeControls != o.HeatingCodeControls)
                    return false;
                if (HeatingCodeSecondary != o.HeatingCodeSecondary)
                    return false;
                if (FuelCodeSecondary != o.FuelCodeSecondary)
                    return false;
                if (HeatingCodeWater != o.HeatingCodeWater)
                    return false;
                if (FuelCodeWater != o.FuelCodeWater)
                    return false;
                if (WaterHeatingFuel != o.WaterHeatingFuel)
                    return false;
                if (TransactionType != o.TransactionType)
                    return false;
                if (ConservatoryType != o.ConservatoryType)
                    return false;
                if (TerrainType != o.TerrainType)
                    return false;
                if (WTPresent != o.WTPresent)
                    return false;
                if (BasementFloorInsulation != o.BasementFloorInsulation)
                    return false;
                if (GroundFloorConstruction != o.GroundFloorConstruction)
                    return false;
                if (GroundFloorInsulation != o.GroundFloorInsulation)
                    return false;
                if (GroundFloorConstructionExtension != o.GroundFloorConstructionExtension)
                    return false;
                if (GroundFloorInsulationExtension != o.GroundFloorInsulationExtension)
                    return false;
                if (GroundFloorConstructionExtension2 != o.GroundFloorConstructionExtension2)
                    return false;
                if (GroundFloorInsulationExtension2 != o.GroundFloorInsulationExtension2)
                    return false;
                if (RoomsInRoofInsulationTypeMain != o.RoomsInRoofInsulationTypeMain)
                    return false;
                if (RoomsInRoofInsulationThicknessMain != o.RoomsInRoofInsulationThicknessMain)
                    return false;
                if (RoomsInRoofInsulationTypeExtension != o.RoomsInRoofInsulationTypeExtension)
                    return false;
                if (RoomsInRoofInsulationThicknessExtension != o.RoomsInRoofInsulationThicknessExtension)
                    return false;
                if (RoomsInRoofInsulationTypeExtension2 != o.RoomsInRoofInsulationTypeExtension2)
                    return false;
                if (RoomsInRoofInsulationThicknessExtension2 != o.RoomsInRoofInsulationThicknessExtension2)
                    return false;
                if (DoubleGlazingTypeMain != o.DoubleGlazingTypeMain)
                    return false;
                if (DoubleGlazingMultipleMain != o.DoubleGlazingMultipleMain)
                    return false;
                if (RoofAccessMain != o.RoofAccessMain)
                    return false;
                if (RoofAccessExtension != o.RoofAccessExtension)
                    return false;
                if (RoofAccessExtension2 != o.RoofAccessExtension2)
                    return false;
                if (RoofInsulationExtraMain != o.RoofInsulationExtraMain)
                    return false;
                if (RoofInsulationExtraExtension != o.RoofInsulationExtraExtension)
                    return false;
                if (RoofInsulationExtraExtension2 != o.RoofInsulationExtraExtension2)
                    return false;
                if (FirstFloorInsulation != o.FirstFloorInsulation)
                    return false;
                if (WelshEPC != o.WelshEPC)
                    return false;
                if (ScotlandCR != o.ScotlandCR)
                    return false;
                if (ScotlandER != o.ScotlandER)
                    return false;
                if (PrimaryHeatingType2RDSAP != o.PrimaryHeatingType2RDSAP)
                    return false;
                if (WaterHeatingTypeRDSAP != o.WaterHeatingTypeRDSAP)
                    return false;
                if (WallInsulationEvidenceMain != o.WallInsulationEvidenceMain)
                    return false;
                if (WallInsulationEvidenceExtension != o.WallInsulationEvidenceExtension)
                    return false;
                if (WallInsulationEvidenceExtension2 != o.WallInsulationEvidenceExtension2)
                    return false;
                if (WallInsulationEvidenceAlt != o.WallInsulationEvidenceAlt)
                    return false;
                if (BasementFloorInsulationEvidence != o.BasementFloorInsulationEvidence)
                    return false;
                if (GroundFloorInsulationEvidence != o.GroundFloorInsulationEvidence)
                    return false;
                if (FirstFloorInsulationEvidence != o.FirstFloorInsulationEvidence)
                    return false;
                if (GroundFloorInsulationEvidenceExtension != o.GroundFloorInsulationEvidenceExtension)
                    return false;
                if (GroundFloorInsulationEvidenceExtension2 != o.GroundFloorInsulationEvidenceExtension2)
                    return false;
                if (RoofInsulationEvidenceMain != o.RoofInsulationEvidenceMain)
                    return false;
                if (RoofInsulationEvidenceExtension != o.RoofInsulationEvidenceExtension)
                    return false;
                if (RoofInsulationEvidenceExtension2 != o.RoofInsulationEvidenceExtension2)
                    return false;
                if (RoomsInRoofInsulationEvidenceMain != o.RoomsInRoofInsulationEvidenceMain)
                    return false;
                if (RoomsInRoofInsulationEvidenceExtension != o.RoomsInRoofInsulationEvidenceExtension)
                    return false;
                if (RoomsInRoofInsulationEvidenceExtension2 != o.RoomsInRoofInsulationEvidenceExtension2)
                    return false;
                if (SAPValueOld != o.SAPValueOld)
                    return false;
                if (EIValueOld != o.EIValueOld)
                    return false;
                if (EDVersion != o.EDVersion)
                    return false;
                // Follows the same nullable date rules as SurveyDate.
                if (EDDate != o.EDDate)
                    return false;
                if (RPD != o.RPD)
                    return false;
                // Ten numbered int slots, compared in number order.
                if (Addenda1 != o.Addenda1)
                    return false;
                if (Addenda2 != o.Addenda2)
                    return false;
                if (Addenda3 != o.Addenda3)
                    return false;
                if (Addenda4 != o.Addenda4)
                    return false;
                if (Addenda5 != o.Addenda5)
                    return false;
                if (Addenda6 != o.Addenda6)
                    return false;
                if (Addenda7 != o.Addenda7)
                    return false;
                if (Addenda8 != o.Addenda8)
                    return false;
                if (Addenda9 != o.Addenda9)
                    return false;
                if (Addenda10 != o.Addenda10)
                    return false;
                if (_BoilerECase != o._BoilerECase)
                    return false;
                if (_BoilerEWater != o._BoilerEWater)
                    return false;
                if (RHISpaceHeating != o.RHISpaceHeating)
                    return false;
                if (RHIWaterHeating != o.RHIWaterHeating)
                    return false;
                if (ElectricImmersionOffPeak != o.ElectricImmersionOffPeak)
                    return false;
                if (Region2 != o.Region2)
                    return false;
                if (AgeBandExtension3 != o.AgeBandExtension3)
                    return false;
                if (AgeBandExtension4 != o.AgeBandExtension4)
                    return false;
                if (AgeBandRoofExtension3 != o.AgeBandRoofExtension3)
                    return false;
                if (AgeBandRoofExtension4 != o.AgeBandRoofExtension4)
                    return false;
                if (NoOfStoreysExtension3 != o.NoOfStoreysExtension3)
                    return false;
                if (NoOfStoreysExtension4 != o.NoOfStoreysExtension4)
                    return false;
                if (FixedAirConditioningPresent != o.FixedAirConditioningPresent)
                    return false;
                if (NoOfLights != o.NoOfLights)
                    return false;
                if (NoOfLEL != o.NoOfLEL)
                    return false;
                if (PVKnown != o.PVKnown)
                    return false;
                // PV power compares as an exact double. The orientation, angle and shading that
                // follow are strings.
                if (PVPower != o.PVPower)
                    return false;
                if (PVOrientation != o.PVOrientation)
                    return false;
                if (PVAngle != o.PVAngle)
                    return false;
                if (PVShading != o.PVShading)
                    return false;
                if (WallConstructionExtension3 != o.WallConstructionExtension3)
                    return false;
                if (WallInsulationExtension3 != o.WallInsulationExtension3)
                    return false;
                if (WallInsulationEvidenceExtension3 != o.WallInsulationEvidenceExtension3)
                    return false;
                if (WallConstructionExtension4 != o.WallConstructionExtension4)
                    return false;
                if (WallInsulationExtension4 != o.WallInsulationExtension4)
                    return false;
                if (WallInsulationEvidenceExtension4 != o.WallInsulationEvidenceExtension4)
                    return false;
                if (GroundFloorConstructionExtension3 != o.GroundFloorConstructionExtension3)
                    return false;
                if (GroundFloorInsulationExtension3 != o.GroundFloorInsulationExtension3)
                    return false;
                if (GroundFloorInsulationEvidenceExtension3 != o.GroundFloorInsulationEvidenceExtension3)
                    return false;
                if (GroundFloorConstructionExtension4 != o.GroundFloorConstructionExtension4)
                    return false;
                if (GroundFloorInsulationExtension4 != o.GroundFloorInsulationExtension4)
                    return false;
                if (GroundFloorInsulationEvidenceExtension4 != o.GroundFloorInsulationEvidenceExtension4)
                    return false;
                if (RoofConstructionExtension3 != o.RoofConstructionExtension3)
                    return false;
                if (RoofAccessExtension3 != o.RoofAccessExtension3)
                    return false;
                if (RoofInsulationTypeExtension3 != o.RoofInsulationTypeExtension3)
                    return false;
                if (RoofInsulationThicknessExtension3 != o.RoofInsulationThicknessExtension3)
                    return false;
                if (RoofInsulationExtraExtension3 != o.RoofInsulationExtraExtension3)
                    return false;
                if (RoofInsulationEvidenceExtension3 != o.RoofInsulationEvidenceExtension3)
                    return false;
                if (RoofConstructionExtension4 != o.RoofConstructionExtension4)
                    return false;
                if (RoofAccessExtension4 != o.RoofAccessExtension4)
                    return false;
                if (RoofInsulationTypeExtension4 != o.RoofInsulationTypeExtension4)
                    return false;
                if (RoofInsulationThicknessExtension4 != o.RoofInsulationThicknessExtension4)
                    return false;
                if (RoofInsulationExtraExtension4 != o.RoofInsulationExtraExtension4)
                    return false;
                if (RoofInsulationEvidenceExtension4 != o.RoofInsulationEvidenceExtension4)
                    return false;
                if (RoomsInRoofInsulationTypeExtension3 != o.RoomsInRoofInsulationTypeExtension3)
                    return false;
                if (RoomsInRoofInsulationThicknessExtension3 != o.RoomsInRoofInsulationThicknessExtension3)
                    return false;
                if (RoomsInRoofInsulationEvidenceExtension3 != o.RoomsInRoofInsulationEvidenceExtension3)
                    return false;
                if (RoomsInRoofInsulationTypeExtension4 != o.RoomsInRoofInsulationTypeExtension4)
                    return false;
                if (RoomsInRoofInsulationThicknessExtension4 != o.RoomsInRoofInsulationThicknessExtension4)
                    return false;
                if (RoomsInRoofInsulationEvidenceExtension4 != o.RoomsInRoofInsulationEvidenceExtension4)
                    return false;
                // Third extension floor block: area, height and perimeter doubles for eight
                // levels, then the roof floor area.
                if (GroundFloorAreaExtension3 != o.GroundFloorAreaExtension3)
                    return false;
                if (FirstFloorAreaExtension3 != o.FirstFloorAreaExtension3)
                    return false;
                if (SecondFloorAreaExtension3 != o.SecondFloorAreaExtension3)
                    return false;
                if (ThirdFloorAreaExtension3 != o.ThirdFloorAreaExtension3)
                    return false;
                if (FourthFloorAreaExtension3 != o.FourthFloorAreaExtension3)
                    return false;
                if (FifthFloorAreaExtension3 != o.FifthFloorAreaExtension3)
                    return false;
                if (SixthFloorAreaExtension3 != o.SixthFloorAreaExtension3)
                    return false;
                if (SeventhFloorAreaExtension3 != o.SeventhFloorAreaExtension3)
                    return false;
                if (GroundFloorHeightExtension3 != o.GroundFloorHeightExtension3)
                    return false;
                if (FirstFloorHeightExtension3 != o.FirstFloorHeightExtension3)
                    return false;
                if (SecondFloorHeightExtension3 != o.SecondFloorHeightExtension3)
                    return false;
                if (ThirdFloorHeightExtension3 != o.ThirdFloorHeightExtension3)
                    return false;
                if (FourthFloorHeightExtension3 != o.FourthFloorHeightExtension3)
                    return false;
                if (FifthFloorHeightExtension3 != o.FifthFloorHeightExtension3)
                    return false;
                if (SixthFloorHeightExtension3 != o.SixthFloorHeightExtension3)
                    return false;
                if (SeventhFloorHeightExtension3 != o.SeventhFloorHeightExtension3)
                    return false;
                if (GroundFloorPerimeterExtension3 != o.GroundFloorPerimeterExtension3)
                    return false;
                if (FirstFloorPerimeterExtension3 != o.FirstFloorPerimeterExtension3)
                    return false;
                if (SecondFloorPerimeterExtension3 != o.SecondFloorPerimeterExtension3)
                    return false;
                if (ThirdFloorPerimeterExtension3 != o.ThirdFloorPerimeterExtension3)
                    return false;
                if (FourthFloorPerimeterExtension3 != o.FourthFloorPerimeterExtension3)
                    return false;
                if (FifthFloorPerimeterExtension3 != o.FifthFloorPerimeterExtension3)
                    return false;
                if (SixthFloorPerimeterExtension3 != o.SixthFloorPerimeterExtension3)
                    return false;
                if (SeventhFloorPerimeterExtension3 != o.SeventhFloorPerimeterExtension3)
                    return false;
                if (RoofFloorAreaExtension3 != o.RoofFloorAreaExtension3)
                    return false;
                if (GroundFloorAreaExtension4 != o.GroundFloorAreaExtension4)
                    return false;
                if (FirstFloorAreaExtension4 != o.FirstFloorAreaExtension4)
                    return false;
                if (SecondFloorAreaExtension4 != o.SecondFloorAreaExtension4)
                    return false;
                if (ThirdFloorAreaExtension4 != o.ThirdFloorAreaExtension4)
                    return false;
                if (FourthFloorAreaExtension4 != o.FourthFloorAreaExtension4)
                    return false;
                if (FifthFloorAreaExtension4 != o.FifthFloorAreaExtension4)
                    return false;
                if (SixthFloorAreaExtension4 != o.SixthFloorAreaExtension4)
                    return false;
                if (SeventhFloorAreaExtension4 != o.SeventhFloorAreaExtension4)
                    return false;
                if (GroundFloorHeightExtension4 != o.GroundFloorHeightExtension4)
                    return false;
                if (FirstFloorHeightExtension4 != o.FirstFloorHeightExtension4)
                    return false;
                if (SecondFloorHeightExtension4 != o.SecondFloorHeightExtension4)
                    return false;
                if (ThirdFloorHeightExtension4 != o.ThirdFloorHeightExtension4)
                    return false;
                if (FourthFloorHeightExtension4 != o.FourthFloorHeightExtension4)
                    return false;
                if (FifthFloorHeightExtension4 != o.FifthFloorHeightExtension4)
                    return false;
                if (SixthFloorHeightExtension4 != o.SixthFloorHeightExtension4)
                    return false;
                if (SeventhFloorHeightExtension4 != o.SeventhFloorHeightExtension4)
                    return false;
                if (GroundFloorPerimeterExtension4 != o.GroundFloorPerimeterExtension4)
                    return false;
                if (FirstFloorPerimeterExtension4 != o.FirstFloorPerimeterExtension4)
                    return false;
                if (SecondFloorPerimeterExtension4 != o.SecondFloorPerimeterExtension4)
                    return false;
                if (ThirdFloorPerimeterExtension4 != o.ThirdFloorPerimeterExtension4)
                    return false;
                if (FourthFloorPerimeterExtension4 != o.FourthFloorPerimeterExtension4)
                    return false;
                if (FifthFloorPerimeterExtension4 != o.FifthFloorPerimeterExtension4)
                    return false;
                if (SixthFloorPerimeterExtension4 != o.SixthFloorPerimeterExtension4)
                    return false;
                if (SeventhFloorPerimeterExtension4 != o.SeventhFloorPerimeterExtension4)
                    return false;
                if (RoofFloorAreaExtension4 != o.RoofFloorAreaExtension4)
                    return false;
                // The second heating set is compared field by field, independently of the first.
                if (PrimaryHeatingType1_2 != o.PrimaryHeatingType1_2)
                    return false;
                if (PrimaryHeatingType2_2 != o.PrimaryHeatingType2_2)
                    return false;
                if (BoilerSelect_2 != o.BoilerSelect_2)
                    return false;
                if (BoilerManufacturer_2 != o.BoilerManufacturer_2)
                    return false;
                if (BoilerModel_2 != o.BoilerModel_2)
                    return false;
                if (BoilerVersion_2 != o.BoilerVersion_2)
                    return false;
                if (PrimaryHeatingType3_2 != o.PrimaryHeatingType3_2)
                    return false;
                if (PrimaryHeatingType4_2 != o.PrimaryHeatingType4_2)
                    return false;
                if (PrimaryHeatingControlType_2 != o.PrimaryHeatingControlType_2)
                    return false;
                if (PrimaryHeatingEmitterType_2 != o.PrimaryHeatingEmitterType_2)
                    return false;
                if (FanAssistedPresent_2 != o.FanAssistedPresent_2)
                    return false;
                if (FlueType_2 != o.FlueType_2)
                    return false;
                if (HeatingCodePrimary_2 != o.HeatingCodePrimary_2)
                    return false;
                if (FuelCodePrimary_2 != o.FuelCodePrimary_2)
                    return false;
                if (HeatingCodeControls_2 != o.HeatingCodeControls_2)
                    return false;
                if (BoilerCode_2 != o.BoilerCode_2)
                    return false;
                if (BoilerEfficiency_2 != o.BoilerEfficiency_2)
                    return false;
                if (PrimaryHeatingGroup_2 != o.PrimaryHeatingGroup_2)
                    return false;
                if (AutoFanAssisted_2 != o.AutoFanAssisted_2)
                    return false;
                if (NoOfWarmAir_2 != o.NoOfWarmAir_2)
                    return false;
                if (CondensingBoiler_2 != o.CondensingBoiler_2)
                    return false;
                if (_StoreType_2 != o._StoreType_2)
                    return false;
                if (_StoreVolume_2 != o._StoreVolume_2)
                    return false;
                if (_StoreInsulationType_2 != o._StoreInsulationType_2)
                    return false;
                if (_StoreInsulationThickness_2 != o._StoreInsulationThickness_2)
                    return false;
                if (_LastYearOfManufacture_2 != o._LastYearOfManufacture_2)
                    return false;
                if (_MainType_2 != o._MainType_2)
                    return false;
                if (_AutoCombi_2 != o._AutoCombi_2)
                    return false;
                if (_StorageCombi_2 != o._StorageCombi_2)
                    return false;
                if (_Combi_2 != o._Combi_2)
                    return false;
                if (_FlueType_2 != o._FlueType_2)
                    return false;
                if (_FanAssisted_2 != o._FanAssisted_2)
                    return false;
                if (_BoilerECase_2 != o._BoilerECase_2)
                    return false;
                if (_BoilerEWater_2 != o._BoilerEWater_2)
                    return false;
                // The fraction double and DHW-only flag exist only in the second set, so these
                // checks have no first-set counterpart.
                if (BoilerFraction_2 != o.BoilerFraction_2)
                    return false;
                if (BoilerDHWOnly_2 != o.BoilerDHWOnly_2)
                    return false;
                if (HeatingSeparate != o.HeatingSeparate)
                    return false;
                if (GroundFloorType != o.GroundFloorType)
                    return false;
                if (GroundFloorTypeExtension != o.GroundFloorTypeExtension)
                    return false;
                if (GroundFloorTypeExtension2 != o.GroundFloorTypeExtension2)
                    return false;
                if (GroundFloorTypeExtension3 != o.GroundFloorTypeExtension3)
                    return false;
                if (GroundFloorTypeExtension4 != o.GroundFloorTypeExtension4)
                    return false;
                // DHWOnly group: strings compare by text, doubles exactly and ints by value.
                if (DHWOnlySource != o.DHWOnlySource)
                    return false;
                if (DHWOnlyFuel != o.DHWOnlyFuel)
                    return false;
                if (DHWOnlyHeatEfficiency != o.DHWOnlyHeatEfficiency)
                    return false;
                if (DHWOnlyFraction != o.DHWOnlyFraction)
                    return false;
                if (DHWOnlyElectricalEfficiency != o.DHWOnlyElectricalEfficiency)
                    return false;
                if (DHWOnlyHeatingCode != o.DHWOnlyHeatingCode)
                    return false;
                if (DHWOnlyFuelCode != o.DHWOnlyFuelCode)
                    return false;
                if (DHWOnlyCharging != o.DHWOnlyCharging)
                    return false;
                if (DHWOnlyMainsDistributionType != o.DHWOnlyMainsDistributionType)
                    return false;
                if (RoomsInRoofWallInsulationThicknessMain != o.RoomsInRoofWallInsulationThicknessMain)
                    return false;
                if (RoomsInRoofWallInsulationThicknessExtension != o.RoomsInRoofWallInsulationThicknessExtension)
                    return false;
                if (RoomsInRoofWallInsulationThicknessExtension2 != o.RoomsInRoofWallInsulationThicknessExtension2)
                    return false;
                if (RoomsInRoofWallInsulationThicknessExtension3 != o.RoomsInRoofWallInsulationThicknessExtension3)
                    return false;
                if (RoomsInRoofWallInsulationThicknessExtension4 != o.RoomsInRoofWallInsulationThicknessExtension4)
                    return false;
                // Underscore strings of both sets, compared as text.
                if (_ServiceProvision != o._ServiceProvision)
                    return false;
                if (_HWVessel != o._HWVessel)
                    return false;
                if (_ServiceProvision_2 != o._ServiceProvision_2)
                    return false;
                if (_HWVessel_2 != o._HWVessel_2)
                    return false;
                // Emissions per area, compared as an exact double.
                if (CO2EmissionsM2 != o.CO2EmissionsM2)
                    return false;
                if (ElectricImmersionSeparateCylinder != o.ElectricImmersionSeparateCylinder)
                    return false;
                if (DwellingType3 != o.DwellingType3)
                    return false;
                if (FirstFloorType != o.FirstFloorType)
                    return false;
                // Takes part in equality, so records differing only in this int are unequal.
                if (CloneType != o.CloneType)
                    return false;
                // Comments are compared as text too, so a change in the case of a single letter
                // makes Equals return false.
                if (Comments != o.Comments)
                    return false;

                // Reached only when no comparison found a difference.
                return true;
            }
            catch
            {
                // Returns false when the cast fails, so comparing with an object of an unrelated
                // type never throws.
                return false;
            }
        }

        /// <summary>
        /// Returns a hash built from PropertyCode and EnergyCode. Equals compares both fields, so
        /// records that compare equal get the same hash.
        /// </summary>
        public override int GetHashCode()
        {
            // Multiplication and addition wrap on overflow instead of throwing. PropertyCode
            // 100000000 gives 3,100,000,000, which exceeds int.MaxValue and wraps to
            // -1,194,967,296 before EnergyCode is added, so the result can be negative.
            return unchecked(PropertyCode * 31 + EnergyCode);
        }
    }
}
