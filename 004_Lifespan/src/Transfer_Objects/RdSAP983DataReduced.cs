/*
 * Holds one property record as a flat set of public fields, grouped into regions for the 981, 982
 * and 983 field sets, and gives it copy and value-comparison behaviour. The copy constructor
 * copies a source record field by field, and Clone wraps that constructor for callers that only
 * know ICloneable. Equals walks the same fields in the same order and returns false at the first
 * difference, with a separate HasValue pattern for the three nullable dates. GetHashCode mixes two
 * integer fields that Equals also compares. Nothing is computed or validated, so any new field has
 * to be added to the declarations, the copy constructor and Equals together, or clones drop it and
 * comparisons ignore it.
 */
using System;
using System.Collections.Generic;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// All state is public mutable fields with no properties, so callers read and write values
    /// directly and no rule between fields is enforced. A new instance has null strings and dates,
    /// zero numbers and false flags until something assigns them.
    /// </summary>
    public class RdSAP983DataReduced : ICloneable
    {

        #region version 981 Fields

        /// <summary>
        /// Age-band values are strings, so Equals compares them as text. The comparison is ordinal
        /// and case-sensitive, and null and the empty string count as different values.
        /// </summary>
        public string AgeBandExtension;
        public string AgeBandMain;
        public string AgeBandRoof;
        /// <summary>
        /// None of the double fields has an initializer, so each starts at 0.0. Nothing in this
        /// class rejects negative or zero measurements; whatever is assigned is copied and compared
        /// as given.
        /// </summary>
        public double BasementFloorArea;
        public double BasementFloorHeight;
        public double BasementFloorPerimeter;
        /// <summary>
        /// Boolean flags start false and are compared with a plain != in Equals. A record whose
        /// flag was never set therefore matches another record whose flag was explicitly set to
        /// false.
        /// </summary>
        public bool BasementPresent;
        public string BlockCorridorType;
        /// <summary>
        /// Int16 fields hold -32768 to 32767. An int value needs an explicit cast to be stored
        /// here, and in an unchecked context that cast wraps: 40000 becomes 40000 - 65536 = -25536.
        /// </summary>
        public Int16 BlockFloorLevel;
        public string BlockFloorType;
        public Int16 BlockNoOfStoreys;
        public double BlockWallLength;
        public double BoilerEfficiency;
        public string BoilerManufacturer;
        public string BoilerModel;
        public string BoilerSelect;
        public string BoilerVersion;
        public double CO2emissions;
        /// <summary>
        /// Free-text fields such as this are compared as text in Equals, so a trailing space or a
        /// change of case is enough to make two records unequal.
        /// </summary>
        public string Competency;
        public double ConservatoryArea;
        public bool ConservatoryDoubleGlazed;
        public string ConservatoryHeight;
        public double ConservatoryPerimeter;
        public bool ConservatoryPresent;
        /// <summary>
        /// Contact and name fields take part in Equals like the measurements do. Two records with
        /// identical building data but different ConsultantName, SurveyorName or Telephone values
        /// are unequal.
        /// </summary>
        public string ConsultantName;
        public string CylinderInsulationThickness;
        public string CylinderInsulationType;
        public string CylinderSize;
        public bool CylinderStatPresent;
        public double DERrating;
        public double DERvalue;
        public string DimensionType;
        public string DoubleGlazingInstalledMain;
        /// <summary>
        /// This percentage is stored as a plain Int16. Nothing here holds it to 0–100, so any Int16
        /// value is kept, copied by the copy constructor and compared exactly as assigned.
        /// </summary>
        public Int16 DoubleGlazingPercentageMain;
        public string DoubleGlazingInstalledExtension;
        public Int16 DoubleGlazingPercentageExtension;
        public string DwellingType1;
        public string DwellingType2;
        public string EIband;
        public Int16 EIrating;
        public double EIvalue;
        /// <summary>
        /// One of the two inputs to GetHashCode. If it changes while the instance is a key in a
        /// dictionary or a member of a hash set, the hash changes with it, and that collection may
        /// no longer find the instance.
        /// </summary>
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
        public string ImmersionType;
        public Int16 LELpercentage;
        public bool MainsGasAvailable;
        public Int16 NoOfOpenChimneys;
        /// <summary>
        /// NoOfRooms is an Int16, while NoOfHeatedRooms further down is an int. Copying the larger
        /// one into this field needs a cast, which wraps in an unchecked context if the value
        /// exceeds 32767.
        /// </summary>
        public Int16 NoOfRooms;
        public Int16 NoOfStoreys;
        public Int16 NoOfStoreysExtension;
        public double PrimaryEnergy;
        public double PrimaryEnergyM2;
        public string PrimaryHeatingControlType;
        public string PrimaryHeatingEmitterType;
        public string PrimaryHeatingType1;
        public string PrimaryHeatingType2;
        public string PrimaryHeatingType3;
        public string PrimaryHeatingType4;
        /// <summary>
        /// The other input to GetHashCode, where it is multiplied before mixing. The same rule as
        /// for EnergyCode applies: do not change it while the instance sits in a hash-based
        /// collection.
        /// </summary>
        public int PropertyCode;
        public Int16 PVpercentage;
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
        public Int16 SAPrating;
        public string SAPsystem;
        public double SAPvalue;
        public string SAPversion;
        public string SecondaryHeatingType1;
        public string SecondaryHeatingType2;
        public double SecondFloorArea;
        public double SecondFloorAreaExtension;
        public double SecondFloorHeight;
        public double SecondFloorHeightExtension;
        public bool SolarHeatingPresent;
        /// <summary>
        /// Null means no date was recorded. This field, BoilerDatabaseDate and EDDate are the only
        /// nullable dates, and they are the only fields Equals compares with a HasValue check
        /// instead of a single !=.
        /// </summary>
        public DateTime? SurveyDate;
        public string SurveyorName;
        public string Telephone;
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
        /// Unlike the numbered WindowArea fields, which are doubles, this one is a string. It is
        /// compared as text, so "10" and "10.0" are different values to Equals even if they read as
        /// the same number.
        /// </summary>
        public string WindowAreaMain;
        public string WindowAreaExtension;
        public Int16 NoOfOpenFlues;
        public Int16 NoOfGasFires;
        public double SolarHeatingCylinderSize;
        public string BoilerDatabaseVersion;
        /// <summary>
        /// A nullable date like SurveyDate. A record with no boiler database date equals another
        /// record only if that record also has none.
        /// </summary>
        public DateTime? BoilerDatabaseDate;
        public int BoilerCode;
        public bool AutoFanAssisted;
        public Int16 NoOfWarmAir;
        /// <summary>
        /// Despite its name, this flag is compared in Equals like any data field. Setting Updated
        /// on one copy makes it unequal to an otherwise identical record.
        /// </summary>
        public bool Updated;
        public string CHPFuel;
        public bool CommunityHeatingKnown;
        public string MainsDistributionType;
        public double CHPFraction;
        public double CHPElectricalEfficiency;
        public double CHPHeatEfficiency;
        public string FlueType;
        public bool FanAssistedPresent;
        public string MeterType;
        /// <summary>
        /// This count is an int, while NoOfRooms is an Int16. The copy constructor and Equals
        /// handle each in its own type, so no conversion happens here.
        /// </summary>
        public int NoOfHeatedRooms;
        public double FirstFloorPerimeter;
        public double SecondFloorPerimeter;
        public double ThirdFloorPerimeter;
        public double FirstFloorPerimeterExtension;
        public double SecondFloorPerimeterExtension;
        public double ThirdFloorPerimeterExtension;
        public int PrimaryHeatingGroup;
        /// <summary>
        /// Last field of the 981 region; the copy constructor and Equals both move on to the 982
        /// fields straight after this one.
        /// </summary>
        public bool CondensingBoiler;

        #endregion

        #region version 982 Fields

        /// <summary>
        /// The 982 region repeats a set of extension fields with an Extension2 suffix. Each has its
        /// own copy line and compare line, independent of the matching Extension field, so the two
        /// sets can hold different values.
        /// </summary>
        public string AgeBandExtension2;
        public Int16 NoOfStoreysExtension2;
        public string WallConstructionExtension2;
        public string WallInsulationExtension2;
        public string RoofConstructionExtension2;
        public string RoofInsulationTypeExtension2;
        public string RoofInsulationThicknessExtension2;
        public string WindowAreaExtension2;
        public Int16 DoubleGlazingPercentageExtension2;
        public string DoubleGlazingInstalledExtension2;

        /// <summary>
        /// Window data is held as twelve numbered fields per attribute (location, type, area and
        /// Rooflight) instead of as arrays. Code that works over windows has to name each field,
        /// and a thirteenth window would need new fields plus matching lines in the copy
        /// constructor and Equals.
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
        /// Numbered window areas are doubles, unlike the string WindowAreaMain and
        /// WindowAreaExtension, so these compare numerically and exactly: 4.5 and 4.50 are equal,
        /// while 4.5 and 4.5000001 are not.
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
        /// Floors four to seven continue the ground-to-third floor set from the 981 region. The
        /// copy constructor and Equals list them in their own block after the window fields.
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
        /// The Extension2 floor set runs from ground to seventh floor in one block. The Extension
        /// floor set, by contrast, is split between the 981 region (ground to third) and the 982
        /// region (fourth to seventh).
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
        public double DoubleGlazingAreaMain;
        public double SingleGlazingAreaMain;
        public double DoubleGlazingAreaExtension;
        public double SingleGlazingAreaExtension;
        /// <summary>
        /// The underscore prefix makes no difference to how these fields are handled. They are
        /// public like the others, and they are copied and compared in the same way.
        /// </summary>
        public string _StoreType;
        public string _MainType;
        public bool _AutoCombi;
        public bool _StorageCombi;
        public bool _Combi;
        /// <summary>
        /// Separate from FlueType in the 981 region, just as _FanAssisted is separate from
        /// FanAssistedPresent. Each pair is copied and compared independently, so the two fields in
        /// a pair can disagree.
        /// </summary>
        public string _FlueType;
        public bool _FanAssisted;
        public double _StoreVolume;
        public string _StoreInsulationType;
        /// <summary>
        /// Stored as an Int16, while CylinderInsulationThickness is a string. Moving a value
        /// between the two needs parsing or formatting done outside this class.
        /// </summary>
        public Int16 _StoreInsulationThickness;
        /// <summary>
        /// A year kept as a string, so Equals compares it as text, not as a number: "2005" and "
        /// 2005" differ.
        /// </summary>
        public string _LastYearOfManufacture;

        /// <summary>
        /// Rooflight flags are numbered 1 to 12 in the same way as the window fields above.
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
        public string AgeBandRoofExtension;
        public string AgeBandRoofExtension2;
        public double RoofFloorAreaExtension;
        public double RoofFloorAreaExtension2;
        /// <summary>
        /// These codes are plain ints that start at 0 in a new instance. This class does nothing to
        /// tell an assigned 0 apart from an unset code.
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
        public string BasementFloorInsulation;
        public string GroundFloorConstruction;
        public string GroundFloorInsulation;
        public string GroundFloorConstructionExtension;
        public string GroundFloorInsulationExtension;
        public string GroundFloorConstructionExtension2;
        public string GroundFloorInsulationExtension2;
        /// <summary>
        /// The rooms-in-roof fields come in Main, Extension and Extension2 triples, like the roof
        /// fields. Each is a string that is copied and compared on its own.
        /// </summary>
        public string RoomsInRoofInsulationTypeMain;
        public string RoomsInRoofInsulationThicknessMain;
        public string RoomsInRoofInsulationTypeExtension;
        public string RoomsInRoofInsulationThicknessExtension;
        public string RoomsInRoofInsulationTypeExtension2;
        public string RoomsInRoofInsulationThicknessExtension2;
        public string DoubleGlazingTypeMain;
        public bool DoubleGlazingMultipleMain;
        public bool RoofAccessMain;
        public bool RoofAccessExtension;
        public bool RoofAccessExtension2;
        public bool RoofInsulationExtraMain;
        public bool RoofInsulationExtraExtension;
        public bool RoofInsulationExtraExtension2;
        public string FirstFloorInsulation;

        #endregion

        #region v983 Fields

        /// <summary>
        /// The three region flags are independent bools. Nothing here stops more than one of them
        /// from being true at the same time.
        /// </summary>
        public bool WelshEPC;
        public bool ScotlandCR;
        public bool ScotlandER;

        /// <summary>
        /// Kept alongside PrimaryHeatingType2 and WaterHeatingType, not in place of them. Each
        /// value is copied and compared separately, so a change to one does not update the other.
        /// </summary>
        public string PrimaryHeatingType2RDSAP;
        public string WaterHeatingTypeRDSAP;

        /// <summary>
        /// The evidence fields add one string to each wall, floor, roof and rooms-in-roof
        /// insulation entry, with the same Main, Extension, Extension2 and Alt suffixes as the
        /// fields they sit beside.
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
        /// These two doubles live next to SAPvalue and EIvalue as separate fields. Equals compares
        /// all four, so a record where only the old value differs is unequal.
        /// </summary>
        public double SAPValueOld;       
        public double EIValueOld;        
        
        public string EDVersion;
        /// <summary>
        /// The third nullable date. It is compared with the same HasValue pattern as SurveyDate and
        /// BoilerDatabaseDate.
        /// </summary>
        public DateTime? EDDate;
        
        /// <summary>
        /// This int and the ten numbered Addenda ints start at 0 in a new instance and are copied
        /// and compared one by one.
        /// </summary>
        public int RPD;             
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

        public double _BoilerECase;
        public double _BoilerEWater;
        /// <summary>
        /// Free text that Equals compares ordinally, so any change in whitespace or case makes two
        /// records unequal.
        /// </summary>
        public string Comments;

        #endregion 

        /// <summary>
        /// Sits outside the version regions but is still copied by the copy constructor and
        /// compared by Equals. Clone carries the source's value over unchanged, and nothing in this
        /// class assigns it.
        /// </summary>
        public int CloneType;
       
        /// <summary>
        /// Has no field initializers, so every field keeps its type default. Two instances built
        /// this way compare equal: their strings are all null on both sides, their numbers are 0,
        /// their flags are false and all three dates lack a value.
        /// </summary>
        public RdSAP983DataReduced()
        {

        }

        /// <summary>
        /// Builds an independent copy of the source. The argument must not be null, because the
        /// first read of o.AgeBandExtension would throw NullReferenceException. All fields are
        /// strings, value types or nullable DateTime, so once constructed the copy shares no
        /// mutable state with the source, and later assignments to either leave the other
        /// unchanged.
        /// </summary>
        public  RdSAP983DataReduced(RdSAP983DataReduced o)
        {
            // Assignments follow declaration order: the 981 region first, then the 982 fields from
            // AgeBandExtension2, then the 983 fields from WelshEPC, and finally CloneType. Keeping
            // this order in step with the declarations makes a missing field easier to spot.
            this.AgeBandExtension = o.AgeBandExtension;
            this.AgeBandMain = o.AgeBandMain;
            this.AgeBandRoof = o.AgeBandRoof;
            this.BasementFloorArea = o.BasementFloorArea;
            this.BasementFloorHeight = o.BasementFloorHeight;
            this.BasementFloorPerimeter = o.BasementFloorPerimeter;
            this.BasementPresent = o.BasementPresent;
            this.BlockCorridorType = o.BlockCorridorType;
            this.BlockFloorLevel = o.BlockFloorLevel;
            this.BlockFloorType = o.BlockFloorType;
            this.BlockNoOfStoreys = o.BlockNoOfStoreys;
            this.BlockWallLength = o.BlockWallLength;
            this.BoilerEfficiency = o.BoilerEfficiency;
            this.BoilerManufacturer = o.BoilerManufacturer;
            this.BoilerModel = o.BoilerModel;
            this.BoilerSelect = o.BoilerSelect;
            this.BoilerVersion = o.BoilerVersion;
            this.CO2emissions = o.CO2emissions;
            this.Competency = o.Competency;
            this.ConservatoryArea = o.ConservatoryArea;
            this.ConservatoryDoubleGlazed = o.ConservatoryDoubleGlazed;
            this.ConservatoryHeight = o.ConservatoryHeight;
            this.ConservatoryPerimeter = o.ConservatoryPerimeter;
            this.ConservatoryPresent = o.ConservatoryPresent;
            this.ConsultantName = o.ConsultantName;
            this.CylinderInsulationThickness = o.CylinderInsulationThickness;
            this.CylinderInsulationType = o.CylinderInsulationType;
            this.CylinderSize = o.CylinderSize;
            this.CylinderStatPresent = o.CylinderStatPresent;
            this.DERrating = o.DERrating;
            this.DERvalue = o.DERvalue;
            this.DimensionType = o.DimensionType;
            this.DoubleGlazingInstalledMain = o.DoubleGlazingInstalledMain;
            this.DoubleGlazingPercentageMain = o.DoubleGlazingPercentageMain;
            this.DoubleGlazingInstalledExtension = o.DoubleGlazingInstalledExtension;
            this.DoubleGlazingPercentageExtension = o.DoubleGlazingPercentageExtension;
            this.DwellingType1 = o.DwellingType1;
            this.DwellingType2 = o.DwellingType2;
            this.EIband = o.EIband;
            this.EIrating = o.EIrating;
            this.EIvalue = o.EIvalue;
            this.EnergyCode = o.EnergyCode;
            this.EnergyCost = o.EnergyCost;
            this.FirstFloorArea = o.FirstFloorArea;
            this.FirstFloorAreaExtension = o.FirstFloorAreaExtension;
            this.FirstFloorHeight = o.FirstFloorHeight;
            this.FirstFloorHeightExtension = o.FirstFloorHeightExtension;
            this.GroundFloorArea = o.GroundFloorArea;
            this.GroundFloorAreaExtension = o.GroundFloorAreaExtension;
            this.GroundFloorHeight = o.GroundFloorHeight;
            this.GroundFloorHeightExtension = o.GroundFloorHeightExtension;
            this.GroundFloorPerimeter = o.GroundFloorPerimeter;
            this.GroundFloorPerimeterExtension = o.GroundFloorPerimeterExtension;
            this.ImmersionType = o.ImmersionType;
            this.LELpercentage = o.LELpercentage;
            this.MainsGasAvailable = o.MainsGasAvailable;
            this.NoOfOpenChimneys = o.NoOfOpenChimneys;
            this.NoOfRooms = o.NoOfRooms;
            this.NoOfStoreys = o.NoOfStoreys;
            this.NoOfStoreysExtension = o.NoOfStoreysExtension;
            this.PrimaryEnergy = o.PrimaryEnergy;
            this.PrimaryEnergyM2 = o.PrimaryEnergyM2;
            this.PrimaryHeatingControlType = o.PrimaryHeatingControlType;
            this.PrimaryHeatingEmitterType = o.PrimaryHeatingEmitterType;
            this.PrimaryHeatingType1 = o.PrimaryHeatingType1;
            this.PrimaryHeatingType2 = o.PrimaryHeatingType2;
            this.PrimaryHeatingType3 = o.PrimaryHeatingType3;
            this.PrimaryHeatingType4 = o.PrimaryHeatingType4;
            this.PropertyCode = o.PropertyCode;
            this.PVpercentage = o.PVpercentage;
            this.PVpresent = o.PVpresent;
            this.Region = o.Region;
            this.RoofConstructionExtension = o.RoofConstructionExtension;
            this.RoofConstructionMain = o.RoofConstructionMain;
            this.RoofFloorArea = o.RoofFloorArea;
            this.RoofInsulationThicknessExtension = o.RoofInsulationThicknessExtension;
            this.RoofInsulationThicknessMain = o.RoofInsulationThicknessMain;
            this.RoofInsulationTypeExtension = o.RoofInsulationTypeExtension;
            this.RoofInsulationTypeMain = o.RoofInsulationTypeMain;
            this.SAPband = o.SAPband;
            this.SAPrating = o.SAPrating;
            this.SAPsystem = o.SAPsystem;
            this.SAPvalue = o.SAPvalue;
            this.SAPversion = o.SAPversion;
            this.SecondaryHeatingType1 = o.SecondaryHeatingType1;
            this.SecondaryHeatingType2 = o.SecondaryHeatingType2;
            this.SecondFloorArea = o.SecondFloorArea;
            this.SecondFloorAreaExtension = o.SecondFloorAreaExtension;
            this.SecondFloorHeight = o.SecondFloorHeight;
            this.SecondFloorHeightExtension = o.SecondFloorHeightExtension;
            this.SolarHeatingPresent = o.SolarHeatingPresent;
            this.SurveyDate = o.SurveyDate;
            this.SurveyorName = o.SurveyorName;
            this.Telephone = o.Telephone;
            this.TERrating = o.TERrating;
            this.TERvalue = o.TERvalue;
            this.ThirdFloorArea = o.ThirdFloorArea;
            this.ThirdFloorAreaExtension = o.ThirdFloorAreaExtension;
            this.ThirdFloorHeight = o.ThirdFloorHeight;
            this.ThirdFloorHeightExtension = o.ThirdFloorHeightExtension;
            this.VentilationType = o.VentilationType;
            this.WallAreaAlt = o.WallAreaAlt;
            this.WallConstructionAlt = o.WallConstructionAlt;
            this.WallConstructionExtension = o.WallConstructionExtension;
            this.WallConstructionMain = o.WallConstructionMain;
            this.WallInsulationAlt = o.WallInsulationAlt;
            this.WallInsulationExtension = o.WallInsulationExtension;
            this.WallInsulationMain = o.WallInsulationMain;
            this.WallLocationAlt = o.WallLocationAlt;
            this.WaterHeatingType = o.WaterHeatingType;
            this.WindowAreaMain = o.WindowAreaMain;
            this.WindowAreaExtension = o.WindowAreaExtension;
            this.NoOfOpenFlues = o.NoOfOpenFlues;
            this.NoOfGasFires = o.NoOfGasFires;
            this.SolarHeatingCylinderSize = o.SolarHeatingCylinderSize;
            this.BoilerDatabaseVersion = o.BoilerDatabaseVersion;
            this.BoilerDatabaseDate = o.BoilerDatabaseDate;
            this.BoilerCode = o.BoilerCode;
            this.AutoFanAssisted = o.AutoFanAssisted;
            this.NoOfWarmAir = o.NoOfWarmAir;
            this.Updated = o.Updated;
            this.CHPFuel = o.CHPFuel;
            this.CommunityHeatingKnown = o.CommunityHeatingKnown;
            this.MainsDistributionType = o.MainsDistributionType;
            this.CHPFraction = o.CHPFraction;
            this.CHPElectricalEfficiency = o.CHPElectricalEfficiency;
            this.CHPHeatEfficiency = o.CHPHeatEfficiency;
            this.FlueType = o.FlueType;
            this.FanAssistedPresent = o.FanAssistedPresent;
            this.MeterType = o.MeterType;
            this.NoOfHeatedRooms = o.NoOfHeatedRooms;
            this.FirstFloorPerimeter = o.FirstFloorPerimeter;
            this.SecondFloorPerimeter = o.SecondFloorPerimeter;
            this.ThirdFloorPerimeter = o.ThirdFloorPerimeter;
            this.FirstFloorPerimeterExtension = o.FirstFloorPerimeterExtension;
            this.SecondFloorPerimeterExtension = o.SecondFloorPerimeterExtension;
            this.ThirdFloorPerimeterExtension = o.ThirdFloorPerimeterExtension;
            this.PrimaryHeatingGroup = o.PrimaryHeatingGroup;
            this.CondensingBoiler = o.CondensingBoiler;
            // The 982 fields start here; the Extension2 group is copied before the window series.
            this.AgeBandExtension2 = o.AgeBandExtension2;
            this.NoOfStoreysExtension2 = o.NoOfStoreysExtension2;
            this.WallConstructionExtension2 = o.WallConstructionExtension2;
            this.WallInsulationExtension2 = o.WallInsulationExtension2;
            this.RoofConstructionExtension2 = o.RoofConstructionExtension2;
            this.RoofInsulationTypeExtension2 = o.RoofInsulationTypeExtension2;
            this.RoofInsulationThicknessExtension2 = o.RoofInsulationThicknessExtension2;
            this.WindowAreaExtension2 = o.WindowAreaExtension2;
            this.DoubleGlazingPercentageExtension2 = o.DoubleGlazingPercentageExtension2;
            this.DoubleGlazingInstalledExtension2 = o.DoubleGlazingInstalledExtension2;
            this.WindowLocation1 = o.WindowLocation1;
            this.WindowLocation2 = o.WindowLocation2;
            this.WindowLocation3 = o.WindowLocation3;
            this.WindowLocation4 = o.WindowLocation4;
            this.WindowLocation5 = o.WindowLocation5;
            this.WindowLocation6 = o.WindowLocation6;
            this.WindowLocation7 = o.WindowLocation7;
            this.WindowLocation8 = o.WindowLocation8;
            this.WindowLocation9 = o.WindowLocation9;
            this.WindowLocation10 = o.WindowLocation10;
            this.WindowLocation11 = o.WindowLocation11;
            this.WindowLocation12 = o.WindowLocation12;
            this.WindowType1 = o.WindowType1;
            this.WindowType2 = o.WindowType2;
            this.WindowType3 = o.WindowType3;
            this.WindowType4 = o.WindowType4;
            this.WindowType5 = o.WindowType5;
            this.WindowType6 = o.WindowType6;
            this.WindowType7 = o.WindowType7;
            this.WindowType8 = o.WindowType8;
            this.WindowType9 = o.WindowType9;
            this.WindowType10 = o.WindowType10;
            this.WindowType11 = o.WindowType11;
            this.WindowType12 = o.WindowType12;
            this.WindowArea1 = o.WindowArea1;
            this.WindowArea2 = o.WindowArea2;
            this.WindowArea3 = o.WindowArea3;
            this.WindowArea4 = o.WindowArea4;
            this.WindowArea5 = o.WindowArea5;
            this.WindowArea6 = o.WindowArea6;
            this.WindowArea7 = o.WindowArea7;
            this.WindowArea8 = o.WindowArea8;
            this.WindowArea9 = o.WindowArea9;
            this.WindowArea10 = o.WindowArea10;
            this.WindowArea11 = o.WindowArea11;
            this.WindowArea12 = o.WindowArea12;
            this.FourthFloorArea = o.FourthFloorArea;
            this.FifthFloorArea = o.FifthFloorArea;
            this.SixthFloorArea = o.SixthFloorArea;
            this.SeventhFloorArea = o.SeventhFloorArea;
            this.FourthFloorHeight = o.FourthFloorHeight;
            this.FifthFloorHeight = o.FifthFloorHeight;
            this.SixthFloorHeight = o.SixthFloorHeight;
            this.SeventhFloorHeight = o.SeventhFloorHeight;
            this.FourthFloorPerimeter = o.FourthFloorPerimeter;
            this.FifthFloorPerimeter = o.FifthFloorPerimeter;
            this.SixthFloorPerimeter = o.SixthFloorPerimeter;
            this.SeventhFloorPerimeter = o.SeventhFloorPerimeter;
            this.FourthFloorAreaExtension = o.FourthFloorAreaExtension;
            this.FifthFloorAreaExtension = o.FifthFloorAreaExtension;
            this.SixthFloorAreaExtension = o.SixthFloorAreaExtension;
            this.SeventhFloorAreaExtension = o.SeventhFloorAreaExtension;
            this.FourthFloorHeightExtension = o.FourthFloorHeightExtension;
            this.FifthFloorHeightExtension = o.FifthFloorHeightExtension;
            this.SixthFloorHeightExtension = o.SixthFloorHeightExtension;
            this.SeventhFloorHeightExtension = o.SeventhFloorHeightExtension;
            this.FourthFloorPerimeterExtension = o.FourthFloorPerimeterExtension;
            this.FifthFloorPerimeterExtension = o.FifthFloorPerimeterExtension;
            this.SixthFloorPerimeterExtension = o.SixthFloorPerimeterExtension;
            this.SeventhFloorPerimeterExtension = o.SeventhFloorPerimeterExtension;
            this.GroundFloorAreaExtension2 = o.GroundFloorAreaExtension2;
            this.FirstFloorAreaExtension2 = o.FirstFloorAreaExtension2;
            this.SecondFloorAreaExtension2 = o.SecondFloorAreaExtension2;
            this.ThirdFloorAreaExtension2 = o.ThirdFloorAreaExtension2;
            this.FourthFloorAreaExtension2 = o.FourthFloorAreaExtension2;
            this.FifthFloorAreaExtension2 = o.FifthFloorAreaExtension2;
            this.SixthFloorAreaExtension2 = o.SixthFloorAreaExtension2;
            this.SeventhFloorAreaExtension2 = o.SeventhFloorAreaExtension2;
            this.GroundFloorHeightExtension2 = o.GroundFloorHeightExtension2;
            this.FirstFloorHeightExtension2 = o.FirstFloorHeightExtension2;
            this.SecondFloorHeightExtension2 = o.SecondFloorHeightExtension2;
            this.ThirdFloorHeightExtension2 = o.ThirdFloorHeightExtension2;
            this.FourthFloorHeightExtension2 = o.FourthFloorHeightExtension2;
            this.FifthFloorHeightExtension2 = o.FifthFloorHeightExtension2;
            this.SixthFloorHeightExtension2 = o.SixthFloorHeightExtension2;
            this.SeventhFloorHeightExtension2 = o.SeventhFloorHeightExtension2;
            this.GroundFloorPerimeterExtension2 = o.GroundFloorPerimeterExtension2;
            this.FirstFloorPerimeterExtension2 = o.FirstFloorPerimeterExtension2;
            this.SecondFloorPerimeterExtension2 = o.SecondFloorPerimeterExtension2;
            this.ThirdFloorPerimeterExtension2 = o.ThirdFloorPerimeterExtension2;
            this.FourthFloorPerimeterExtension2 = o.FourthFloorPerimeterExtension2;
            this.FifthFloorPerimeterExtension2 = o.FifthFloorPerimeterExtension2;
            this.SixthFloorPerimeterExtension2 = o.SixthFloorPerimeterExtension2;
            this.SeventhFloorPerimeterExtension2 = o.SeventhFloorPerimeterExtension2;
            this.DoubleGlazingAreaMain = o.DoubleGlazingAreaMain;
            this.SingleGlazingAreaMain = o.SingleGlazingAreaMain;
            this.DoubleGlazingAreaExtension = o.DoubleGlazingAreaExtension;
            this.SingleGlazingAreaExtension = o.SingleGlazingAreaExtension;
            // The underscore-prefixed fields are copied exactly like the rest.
            this._StoreType = o._StoreType;
            this._MainType = o._MainType;
            this._AutoCombi = o._AutoCombi;
            this._StorageCombi = o._StorageCombi;
            this._Combi = o._Combi;
            this._FlueType = o._FlueType;
            this._FanAssisted = o._FanAssisted;
            this._StoreVolume = o._StoreVolume;
            this._StoreInsulationType = o._StoreInsulationType;
            this._StoreInsulationThickness = o._StoreInsulationThickness;
            this._LastYearOfManufacture = o._LastYearOfManufacture; ;
            this.Rooflight1 = o.Rooflight1;
            this.Rooflight2 = o.Rooflight2;
            this.Rooflight3 = o.Rooflight3;
            this.Rooflight4 = o.Rooflight4;
            this.Rooflight5 = o.Rooflight5;
            this.Rooflight6 = o.Rooflight6;
            this.Rooflight7 = o.Rooflight7;
            this.Rooflight8 = o.Rooflight8;
            this.Rooflight9 = o.Rooflight9;
            this.Rooflight10 = o.Rooflight10;
            this.Rooflight11 = o.Rooflight11;
            this.Rooflight12 = o.Rooflight12;
            this.AgeBandRoofExtension = o.AgeBandRoofExtension;
            this.AgeBandRoofExtension2 = o.AgeBandRoofExtension2;
            this.RoofFloorAreaExtension = o.RoofFloorAreaExtension;
            this.RoofFloorAreaExtension2 = o.RoofFloorAreaExtension2;
            this.HeatingCodePrimary = o.HeatingCodePrimary;
            this.FuelCodePrimary = o.FuelCodePrimary;
            this.HeatingCodeControls = o.HeatingCodeControls;
            this.HeatingCodeSecondary = o.HeatingCodeSecondary;
            this.FuelCodeSecondary = o.FuelCodeSecondary;
            this.HeatingCodeWater = o.HeatingCodeWater;
            this.FuelCodeWater = o.FuelCodeWater;
            this.WaterHeatingFuel = o.WaterHeatingFuel;
            this.TransactionType = o.TransactionType;
            this.ConservatoryType = o.ConservatoryType;
            this.TerrainType = o.TerrainType;
            this.WTPresent = o.WTPresent;
            this.BasementFloorInsulation = o.BasementFloorInsulation;
            this.GroundFloorConstruction = o.GroundFloorConstruction;
            this.GroundFloorInsulation = o.GroundFloorInsulation;
            this.GroundFloorConstructionExtension = o.GroundFloorConstructionExtension;
            this.GroundFloorInsulationExtension = o.GroundFloorInsulationExtension;
            this.GroundFloorConstructionExtension2 = o.GroundFloorConstructionExtension2;
            this.GroundFloorInsulationExtension2 = o.GroundFloorInsulationExtension2;
            this.RoomsInRoofInsulationTypeMain = o.RoomsInRoofInsulationTypeMain;
            this.RoomsInRoofInsulationThicknessMain = o.RoomsInRoofInsulationThicknessMain;
            this.RoomsInRoofInsulationTypeExtension = o.RoomsInRoofInsulationTypeExtension;
            this.RoomsInRoofInsulationThicknessExtension = o.RoomsInRoofInsulationThicknessExtension;
            this.RoomsInRoofInsulationTypeExtension2 = o.RoomsInRoofInsulationTypeExtension2;
            this.RoomsInRoofInsulationThicknessExtension2 = o.RoomsInRoofInsulationThicknessExtension2;
            this.DoubleGlazingTypeMain = o.DoubleGlazingTypeMain; ;
            this.DoubleGlazingMultipleMain = o.DoubleGlazingMultipleMain;
            this.RoofAccessMain = o.RoofAccessMain;
            this.RoofAccessExtension = o.RoofAccessExtension;
            this.RoofAccessExtension2 = o.RoofAccessExtension2;
            this.RoofInsulationExtraMain = o.RoofInsulationExtraMain;
            this.RoofInsulationExtraExtension = o.RoofInsulationExtraExtension;
            this.RoofInsulationExtraExtension2 = o.RoofInsulationExtraExtension2;
            this.FirstFloorInsulation = o.FirstFloorInsulation;
            // The 983 fields start here, beginning with the three region flags.
            this.WelshEPC = o.WelshEPC;
            this.ScotlandCR = o.ScotlandCR;
            this.ScotlandER = o.ScotlandER;
            this.PrimaryHeatingType2RDSAP = o.PrimaryHeatingType2RDSAP;
            this.WaterHeatingTypeRDSAP = o.WaterHeatingTypeRDSAP;
            this.WallInsulationEvidenceMain = o.WallInsulationEvidenceMain;
            this.WallInsulationEvidenceExtension = o.WallInsulationEvidenceExtension;
            this.WallInsulationEvidenceExtension2 = o.WallInsulationEvidenceExtension2;
            this.WallInsulationEvidenceAlt = o.WallInsulationEvidenceAlt;
            this.BasementFloorInsulationEvidence = o.BasementFloorInsulationEvidence;
            this.GroundFloorInsulationEvidence = o.GroundFloorInsulationEvidence;
            this.FirstFloorInsulationEvidence = o.FirstFloorInsulationEvidence;
            this.GroundFloorInsulationEvidenceExtension = o.GroundFloorInsulationEvidenceExtension;
            this.GroundFloorInsulationEvidenceExtension2 = o.GroundFloorInsulationEvidenceExtension2;
            this.RoofInsulationEvidenceMain = o.RoofInsulationEvidenceMain;
            this.RoofInsulationEvidenceExtension = o.RoofInsulationEvidenceExtension;
            this.RoofInsulationEvidenceExtension2 = o.RoofInsulationEvidenceExtension2;
            this.RoomsInRoofInsulationEvidenceMain = o.RoomsInRoofInsulationEvidenceMain;
            this.RoomsInRoofInsulationEvidenceExtension = o.RoomsInRoofInsulationEvidenceExtension;
            this.RoomsInRoofInsulationEvidenceExtension2 = o.RoomsInRoofInsulationEvidenceExtension2;
            this.SAPValueOld = o.SAPValueOld;
            this.EIValueOld = o.EIValueOld;
            this.EDVersion = o.EDVersion;
            this.EDDate = o.EDDate;
            this.RPD = o.RPD;
            this.Addenda1 = o.Addenda1;
            this.Addenda2 = o.Addenda2;
            this.Addenda3 = o.Addenda3;
            this.Addenda4 = o.Addenda4;
            this.Addenda5 = o.Addenda5;
            this.Addenda6 = o.Addenda6;
            this.Addenda7 = o.Addenda7;
            this.Addenda8 = o.Addenda8;
            this.Addenda9 = o.Addenda9;
            this.Addenda10 = o.Addenda10;
            this._BoilerECase = o._BoilerECase;
            this._BoilerEWater = o._BoilerEWater;
            this.Comments = o.Comments;
            // CloneType is copied as well, so Clone never resets it.
            this.CloneType = o.CloneType;
        }

        /// <summary>
        /// Returns object because ICloneable requires that signature, so callers need a cast back
        /// to this type. The result is always a new instance made by the copy constructor, never
        /// the same reference.
        /// </summary>
        public object Clone()
        {
            return new RdSAP983DataReduced(this);
        }

        /// <summary>
        /// Compares this record with obj one field at a time and returns false at the first
        /// mismatch; true comes back only after the last check. Strings compare by value, numbers
        /// and bools with plain !=, and nullable dates with a HasValue check first. There is no
        /// reference-equality shortcut, so x.Equals(x) also runs the field checks.
        /// </summary>
        public override bool Equals(object obj)
        {
           
            // A null argument is never equal to a record, so it returns false.
            if (obj == null)
            {
                return false;
            }

            // Declared outside the try block so that it is still in scope for the comparisons
            // after the catch.
            RdSAP983DataReduced o;

            try
            {
                // An explicit cast succeeds for this type and for any subclass. A derived instance
                // is therefore compared only on the fields declared here, and anything it adds is
                // not looked at.
                o = (RdSAP983DataReduced)obj;
            }
            catch
            {
                // Any exception from the cast is swallowed and turned into false, so Equals does
                // not throw.
                return false;
            }

            // Checks run in declaration order. The order changes only how soon a mismatch returns,
            // not the final result.
            if (this.AgeBandExtension != o.AgeBandExtension) return false;
            if (this.AgeBandMain != o.AgeBandMain) return false;
            if (this.AgeBandRoof != o.AgeBandRoof) return false;
            // Doubles compare exactly, with no tolerance. 12.5 against 12.5000001 returns false,
            // while 0.0 against -0.0 passes because the two compare equal.
            if (this.BasementFloorArea != o.BasementFloorArea) return false;
            if (this.BasementFloorHeight != o.BasementFloorHeight) return false;
            if (this.BasementFloorPerimeter != o.BasementFloorPerimeter) return false;
            if (this.BasementPresent != o.BasementPresent) return false;
            // The string != operator compares contents ordinally. Two null strings are equal,
            // while null against "" and "Flat" against "flat" are not.
            if (this.BlockCorridorType != o.BlockCorridorType) return false;
            // Both Int16 operands are widened to int before the comparison, so the result is exact
            // across the whole range.
            if (this.BlockFloorLevel != o.BlockFloorLevel) return false;
            if (this.BlockFloorType != o.BlockFloorType) return false;
            if (this.BlockNoOfStoreys != o.BlockNoOfStoreys) return false;
            if (this.BlockWallLength != o.BlockWallLength) return false;
            if (this.BoilerEfficiency != o.BoilerEfficiency) return false;
            if (this.BoilerManufacturer != o.BoilerManufacturer) return false;
            if (this.BoilerModel != o.BoilerModel) return false;
            if (this.BoilerSelect != o.BoilerSelect) return false;
            if (this.BoilerVersion != o.BoilerVersion) return false;
            if (this.CO2emissions != o.CO2emissions) return false;
            if (this.Competency != o.Competency) return false;
            if (this.ConservatoryArea != o.ConservatoryArea) return false;
            if (this.ConservatoryDoubleGlazed != o.ConservatoryDoubleGlazed) return false;
            if (this.ConservatoryHeight != o.ConservatoryHeight) return false;
            if (this.ConservatoryPerimeter != o.ConservatoryPerimeter) return false;
            if (this.ConservatoryPresent != o.ConservatoryPresent) return false;
            if (this.ConsultantName != o.ConsultantName) return false;
            if (this.CylinderInsulationThickness != o.CylinderInsulationThickness) return false;
            if (this.CylinderInsulationType != o.CylinderInsulationType) return false;
            if (this.CylinderSize != o.CylinderSize) return false;
            if (this.CylinderStatPresent != o.CylinderStatPresent) return false;
            if (this.DERrating != o.DERrating) return false;
            if (this.DERvalue != o.DERvalue) return false;
            if (this.DimensionType != o.DimensionType) return false;
            if (this.DoubleGlazingInstalledMain != o.DoubleGlazingInstalledMain) return false;
            if (this.DoubleGlazingPercentageMain != o.DoubleGlazingPercentageMain) return false;
            if (this.DoubleGlazingInstalledExtension != o.DoubleGlazingInstalledExtension) return false;
            if (this.DoubleGlazingPercentageExtension != o.DoubleGlazingPercentageExtension) return false;
            if (this.DwellingType1 != o.DwellingType1) return false;
            if (this.DwellingType2 != o.DwellingType2) return false;
            if (this.EIband != o.EIband) return false;
            if (this.EIrating != o.EIrating) return false;
            if (this.EIvalue != o.EIvalue) return false;
            if (this.EnergyCode != o.EnergyCode) return false;
            if (this.EnergyCost != o.EnergyCost) return false;
            if (this.FirstFloorArea != o.FirstFloorArea) return false;
            if (this.FirstFloorAreaExtension != o.FirstFloorAreaExtension) return false;
            if (this.FirstFloorHeight != o.FirstFloorHeight) return false;
            if (this.FirstFloorHeightExtension != o.FirstFloorHeightExtension) return false;
            if (this.GroundFloorArea != o.GroundFloorArea) return false;
            if (this.GroundFloorAreaExtension != o.GroundFloorAreaExtension) return false;
            if (this.GroundFloorHeight != o.GroundFloorHeight) return false;
            if (this.GroundFloorHeightExtension != o.GroundFloorHeightExtension) return false;
            if (this.GroundFloorPerimeter != o.GroundFloorPerimeter) return false;
            if (this.GroundFloorPerimeterExtension != o.GroundFloorPerimeterExtension) return false;
            if (this.ImmersionType != o.ImmersionType) return false;
            if (this.LELpercentage != o.LELpercentage) return false;
            if (this.MainsGasAvailable != o.MainsGasAvailable) return false;
            if (this.NoOfOpenChimneys != o.NoOfOpenChimneys) return false;
            if (this.NoOfRooms != o.NoOfRooms) return false;
            if (this.NoOfStoreys != o.NoOfStoreys) return false;
            if (this.NoOfStoreysExtension != o.NoOfStoreysExtension) return false;
            if (this.PrimaryEnergy != o.PrimaryEnergy) return false;
            if (this.PrimaryEnergyM2 != o.PrimaryEnergyM2) return false;
            if (this.PrimaryHeatingControlType != o.PrimaryHeatingControlType) return false;
            if (this.PrimaryHeatingEmitterType != o.PrimaryHeatingEmitterType) return false;
            if (this.PrimaryHeatingType1 != o.PrimaryHeatingType1) return false;
            if (this.PrimaryHeatingType2 != o.PrimaryHeatingType2) return false;
            if (this.PrimaryHeatingType3 != o.PrimaryHeatingType3) return false;
            if (this.PrimaryHeatingType4 != o.PrimaryHeatingType4) return false;
            if (this.PropertyCode != o.PropertyCode) return false;
            if (this.PVpercentage != o.PVpercentage) return false;
            if (this.PVpresent != o.PVpresent) return false;
            if (this.Region != o.Region) return false;
            if (this.RoofConstructionExtension != o.RoofConstructionExtension) return false;
            if (this.RoofConstructionMain != o.RoofConstructionMain) return false;
            if (this.RoofFloorArea != o.RoofFloorArea) return false;
            if (this.RoofInsulationThicknessExtension != o.RoofInsulationThicknessExtension) return false;
            if (this.RoofInsulationThicknessMain != o.RoofInsulationThicknessMain) return false;
            if (this.RoofInsulationTypeExtension != o.RoofInsulationTypeExtension) return false;
            if (this.RoofInsulationTypeMain != o.RoofInsulationTypeMain) return false;
            if (this.SAPband != o.SAPband) return false;
            if (this.SAPrating != o.SAPrating) return false;
            if (this.SAPsystem != o.SAPsystem) return false;
            if (this.SAPvalue != o.SAPvalue) return false;
            if (this.SAPversion != o.SAPversion) return false;
            if (this.SecondaryHeatingType1 != o.SecondaryHeatingType1) return false;
            if (this.SecondaryHeatingType2 != o.SecondaryHeatingType2) return false;
            if (this.SecondFloorArea != o.SecondFloorArea) return false;
            if (this.SecondFloorAreaExtension != o.SecondFloorAreaExtension) return false;
            if (this.SecondFloorHeight != o.SecondFloorHeight) return false;
            if (this.SecondFloorHeightExtension != o.SecondFloorHeightExtension) return false;
            if (this.SolarHeatingPresent != o.SolarHeatingPresent) return false;

            // Each nullable date is copied into a local and checked for HasValue before its value
            // is compared. When both hold a value, DateTime inequality compares ticks only and
            // ignores Kind: a UTC and a Local value with the same ticks count as equal, while the
            // same instant stored in different Kinds usually has different ticks and counts as
            // unequal.
            DateTime? TempdateFirst = this.SurveyDate;
            DateTime? TempDateSecond = o.SurveyDate;
            //Ensure that if one is an NULL and not the other we get a false
            if (TempdateFirst.HasValue != TempDateSecond.HasValue)
                return false;
            //If both have a value we can do the direct check
            else if ((TempdateFirst.HasValue == true) && (TempdateFirst.GetValueOrDefault() != TempDateSecond.GetValueOrDefault()))
                return false;


            if (this.SurveyorName != o.SurveyorName) return false;
            if (this.Telephone != o.Telephone) return false;
            if (this.TERrating != o.TERrating) return false;
            if (this.TERvalue != o.TERvalue) return false;
            if (this.ThirdFloorArea != o.ThirdFloorArea) return false;
            if (this.ThirdFloorAreaExtension != o.ThirdFloorAreaExtension) return false;
            if (this.ThirdFloorHeight != o.ThirdFloorHeight) return false;
            if (this.ThirdFloorHeightExtension != o.ThirdFloorHeightExtension) return false;
            if (this.VentilationType != o.VentilationType) return false;
            if (this.WallAreaAlt != o.WallAreaAlt) return false;
            if (this.WallConstructionAlt != o.WallConstructionAlt) return false;
            if (this.WallConstructionExtension != o.WallConstructionExtension) return false;
            if (this.WallConstructionMain != o.WallConstructionMain) return false;
            if (this.WallInsulationAlt != o.WallInsulationAlt) return false;
            if (this.WallInsulationExtension != o.WallInsulationExtension) return false;
            if (this.WallInsulationMain != o.WallInsulationMain) return false;
            if (this.WallLocationAlt != o.WallLocationAlt) return false;
            if (this.WaterHeatingType != o.WaterHeatingType) return false;
            if (this.WindowAreaMain != o.WindowAreaMain) return false;
            if (this.WindowAreaExtension != o.WindowAreaExtension) return false;
            if (this.NoOfOpenFlues != o.NoOfOpenFlues) return false;
            if (this.NoOfGasFires != o.NoOfGasFires) return false;
            if (this.SolarHeatingCylinderSize != o.SolarHeatingCylinderSize) return false;
            if (this.BoilerDatabaseVersion != o.BoilerDatabaseVersion) return false;

            // Same pattern as SurveyDate. When both dates are null, neither branch returns, and
            // checking carries on with BoilerCode.
            DateTime? TempBoilerDatabaseDateFirst = this.BoilerDatabaseDate;
            DateTime? TempBoilerDatabaseDateSecond = o.BoilerDatabaseDate;
            //Ensure that if one is an NULL and not the other we get a false
            if (TempBoilerDatabaseDateFirst.HasValue != TempBoilerDatabaseDateSecond.HasValue)
                return false;
            //If both have a value we can do the direct check
            else if ((TempBoilerDatabaseDateFirst.HasValue == true) && (TempBoilerDatabaseDateFirst.GetValueOrDefault() != TempBoilerDatabaseDateSecond.GetValueOrDefault()))
                return false;



            // Int checks compare exactly, so a BoilerCode of 0 matches only another 0.
            if (this.BoilerCode != o.BoilerCode) return false;

            if (this.AutoFanAssisted != o.AutoFanAssisted) return false;
            if (this.NoOfWarmAir != o.NoOfWarmAir) return false;
            if (this.Updated != o.Updated) return false;
            if (this.CHPFuel != o.CHPFuel) return false;
            if (this.CommunityHeatingKnown != o.CommunityHeatingKnown) return false;
            if (this.MainsDistributionType != o.MainsDistributionType) return false;
            if (this.CHPFraction != o.CHPFraction) return false;
            if (this.CHPElectricalEfficiency != o.CHPElectricalEfficiency) return false;
            if (this.CHPHeatEfficiency != o.CHPHeatEfficiency) return false;
            if (this.FlueType != o.FlueType) return false;
            if (this.FanAssistedPresent != o.FanAssistedPresent) return false;
            if (this.MeterType != o.MeterType) return false;
            if (this.NoOfHeatedRooms != o.NoOfHeatedRooms) return false;
            if (this.FirstFloorPerimeter != o.FirstFloorPerimeter) return false;
            if (this.SecondFloorPerimeter != o.SecondFloorPerimeter) return false;
            if (this.ThirdFloorPerimeter != o.ThirdFloorPerimeter) return false;
            if (this.FirstFloorPerimeterExtension != o.FirstFloorPerimeterExtension) return false;
            if (this.SecondFloorPerimeterExtension != o.SecondFloorPerimeterExtension) return false;
            if (this.ThirdFloorPerimeterExtension != o.ThirdFloorPerimeterExtension) return false;
            if (this.PrimaryHeatingGroup != o.PrimaryHeatingGroup) return false;
            if (this.CondensingBoiler != o.CondensingBoiler) return false;
            // From here the checks cover the 982 fields, in the same order as the copy
            // constructor.
            if (this.AgeBandExtension2 != o.AgeBandExtension2) return false;
            if (this.NoOfStoreysExtension2 != o.NoOfStoreysExtension2) return false;
            if (this.WallConstructionExtension2 != o.WallConstructionExtension2) return false;
            if (this.WallInsulationExtension2 != o.WallInsulationExtension2) return false;
            if (this.RoofConstructionExtension2 != o.RoofConstructionExtension2) return false;
            if (this.RoofInsulationTypeExtension2 != o.RoofInsulationTypeExtension2) return false;
            if (this.RoofInsulationThicknessExtension2 != o.RoofInsulationThicknessExtension2) return false;
            if (this.WindowAreaExtension2 != o.WindowAreaExtension2) return false;
            if (this.DoubleGlazingPercentageExtension2 != o.DoubleGlazingPercentageExtension2) return false;
            if (this.DoubleGlazingInstalledExtension2 != o.DoubleGlazingInstalledExtension2) return false;
            // Each of the twelve window slots is checked on its own, so two records holding the
            // same windows in a different slot order are unequal.
            if (this.WindowLocation1 != o.WindowLocation1) return false;
            if (this.WindowLocation2 != o.WindowLocation2) return false;
            if (this.WindowLocation3 != o.WindowLocation3) return false;
            if (this.WindowLocation4 != o.WindowLocation4) return false;
            if (this.WindowLocation5 != o.WindowLocation5) return false;
            if (this.WindowLocation6 != o.WindowLocation6) return false;
            if (this.WindowLocation7 != o.WindowLocation7) return false;
            if (this.WindowLocation8 != o.WindowLocation8) return false;
            if (this.WindowLocation9 != o.WindowLocation9) return false;
            if (this.WindowLocation10 != o.WindowLocation10) return false;
            if (this.WindowLocation11 != o.WindowLocation11) return false;
            if (this.WindowLocation12 != o.WindowLocation12) return false;
            if (this.WindowType1 != o.WindowType1) return false;
            if (this.WindowType2 != o.WindowType2) return false;
            if (this.WindowType3 != o.WindowType3) return false;
            if (this.WindowType4 != o.WindowType4) return false;
            if (this.WindowType5 != o.WindowType5) return false;
            if (this.WindowType6 != o.WindowType6) return false;
            if (this.WindowType7 != o.WindowType7) return false;
            if (this.WindowType8 != o.WindowType8) return false;
            if (this.WindowType9 != o.WindowType9) return false;
            if (this.WindowType10 != o.WindowType10) return false;
            if (this.WindowType11 != o.WindowType11) return false;
            if (this.WindowType12 != o.WindowType12) return false;
            if (this.WindowArea1 != o.WindowArea1) return false;
            if (this.WindowArea2 != o.WindowArea2) return false;
            if (this.WindowArea3 != o.WindowArea3) return false;
            if (this.WindowArea4 != o.WindowArea4) return false;
            if (this.WindowArea5 != o.WindowArea5) return false;
            if (this.WindowArea6 != o.WindowArea6) return false;
            if (this.WindowArea7 != o.WindowArea7) return false;
            if (this.WindowArea8 != o.WindowArea8) return false;
            if (this.WindowArea9 != o.WindowArea9) return false;
            if (this.WindowArea10 != o.WindowArea10) return false;
            if (this.WindowArea11 != o.WindowArea11) return false;
            if (this.WindowArea12 != o.WindowArea12) return false;
            if (this.FourthFloorArea != o.FourthFloorArea) return false;
            if (this.FifthFloorArea != o.FifthFloorArea) return false;
            if (this.SixthFloorArea != o.SixthFloorArea) return false;
            if (this.SeventhFloorArea != o.SeventhFloorArea) return false;
            if (this.FourthFloorHeight != o.FourthFloorHeight) return false;
            if (this.FifthFloorHeight != o.FifthFloorHeight) return false;
            if (this.SixthFloorHeight != o.SixthFloorHeight) return false;
            if (this.SeventhFloorHeight != o.SeventhFloorHeight) return false;
            if (this.FourthFloorPerimeter != o.FourthFloorPerimeter) return false;
            if (this.FifthFloorPerimeter != o.FifthFloorPerimeter) return false;
            if (this.SixthFloorPerimeter != o.SixthFloorPerimeter) return false;
            if (this.SeventhFloorPerimeter != o.SeventhFloorPerimeter) return false;
            if (this.FourthFloorAreaExtension != o.FourthFloorAreaExtension) return false;
            if (this.FifthFloorAreaExtension != o.FifthFloorAreaExtension) return false;
            if (this.SixthFloorAreaExtension != o.SixthFloorAreaExtension) return false;
            if (this.SeventhFloorAreaExtension != o.SeventhFloorAreaExtension) return false;
            if (this.FourthFloorHeightExtension != o.FourthFloorHeightExtension) return false;
            if (this.FifthFloorHeightExtension != o.FifthFloorHeightExtension) return false;
            if (this.SixthFloorHeightExtension != o.SixthFloorHeightExtension) return false;
            if (this.SeventhFloorHeightExtension != o.SeventhFloorHeightExtension) return false;
            if (this.FourthFloorPerimeterExtension != o.FourthFloorPerimeterExtension) return false;
            if (this.FifthFloorPerimeterExtension != o.FifthFloorPerimeterExtension) return false;
            if (this.SixthFloorPerimeterExtension != o.SixthFloorPerimeterExtension) return false;
            if (this.SeventhFloorPerimeterExtension != o.SeventhFloorPerimeterExtension) return false;
            if (this.GroundFloorAreaExtension2 != o.GroundFloorAreaExtension2) return false;
            if (this.FirstFloorAreaExtension2 != o.FirstFloorAreaExtension2) return false;
            if (this.SecondFloorAreaExtension2 != o.SecondFloorAreaExtension2) return false;
            if (this.ThirdFloorAreaExtension2 != o.ThirdFloorAreaExtension2) return false;
            if (this.FourthFloorAreaExtension2 != o.FourthFloorAreaExtension2) return false;
            if (this.FifthFloorAreaExtension2 != o.FifthFloorAreaExtension2) return false;
            if (this.SixthFloorAreaExtension2 != o.SixthFloorAreaExtension2) return false;
            if (this.SeventhFloorAreaExtension2 != o.SeventhFloorAreaExtension2) return false;
            if (this.GroundFloorHeightExtension2 != o.GroundFloorHeightExtension2) return false;
            if (this.FirstFloorHeightExtension2 != o.FirstFloorHeightExtension2) return false;
            if (this.SecondFloorHeightExtension2 != o.SecondFloorHeightExtension2) return false;
            if (this.ThirdFloorHeightExtension2 != o.ThirdFloorHeightExtension2) return false;
            if (this.FourthFloorHeightExtension2 != o.FourthFloorHeightExtension2) return false;
            if (this.FifthFloorHeightExtension2 != o.FifthFloorHeightExtension2) return false;
            if (this.SixthFloorHeightExtension2 != o.SixthFloorHeightExtension2) return false;
            if (this.SeventhFloorHeightExtension2 != o.SeventhFloorHeightExtension2) return false;
            if (this.GroundFloorPerimeterExtension2 != o.GroundFloorPerimeterExtension2) return false;
            if (this.FirstFloorPerimeterExtension2 != o.FirstFloorPerimeterExtension2) return false;
            if (this.SecondFloorPerimeterExtension2 != o.SecondFloorPerimeterExtension2) return false;
            if (this.ThirdFloorPerimeterExtension2 != o.ThirdFloorPerimeterExtension2) return false;
            if (this.FourthFloorPerimeterExtension2 != o.FourthFloorPerimeterExtension2) return false;
            if (this.FifthFloorPerimeterExtension2 != o.FifthFloorPerimeterExtension2) return false;
            if (this.SixthFloorPerimeterExtension2 != o.SixthFloorPerimeterExtension2) return false;
            if (this.SeventhFloorPerimeterExtension2 != o.SeventhFloorPerimeterExtension2) return false;
            if (this.DoubleGlazingAreaMain != o.DoubleGlazingAreaMain) return false;
            if (this.SingleGlazingAreaMain != o.SingleGlazingAreaMain) return false;
            if (this.DoubleGlazingAreaExtension != o.DoubleGlazingAreaExtension) return false;
            if (this.SingleGlazingAreaExtension != o.SingleGlazingAreaExtension) return false;
            // The underscore-prefixed fields are compared exactly like the rest.
            if (this._StoreType != o._StoreType) return false;
            if (this._MainType != o._MainType) return false;
            if (this._AutoCombi != o._AutoCombi) return false;
            if (this._StorageCombi != o._StorageCombi) return false;
            if (this._Combi != o._Combi) return false;
            if (this._FlueType != o._FlueType) return false;
            if (this._FanAssisted != o._FanAssisted) return false;
            if (this._StoreVolume != o._StoreVolume) return false;
            if (this._StoreInsulationType != o._StoreInsulationType) return false;
            if (this._StoreInsulationThickness != o._StoreInsulationThickness) return false;
            if (this._LastYearOfManufacture != o._LastYearOfManufacture) return false;
            if (this.Rooflight1 != o.Rooflight1) return false;
            if (this.Rooflight2 != o.Rooflight2) return false;
            if (this.Rooflight3 != o.Rooflight3) return false;
            if (this.Rooflight4 != o.Rooflight4) return false;
            if (this.Rooflight5 != o.Rooflight5) return false;
            if (this.Rooflight6 != o.Rooflight6) return false;
            if (this.Rooflight7 != o.Rooflight7) return false;
            if (this.Rooflight8 != o.Rooflight8) return false;
            if (this.Rooflight9 != o.Rooflight9) return false;
            if (this.Rooflight10 != o.Rooflight10) return false;
            if (this.Rooflight11 != o.Rooflight11) return false;
            if (this.Rooflight12 != o.Rooflight12) return false;
            if (this.AgeBandRoofExtension != o.AgeBandRoofExtension) return false;
            if (this.AgeBandRoofExtension2 != o.AgeBandRoofExtension2) return false;
            if (this.RoofFloorAreaExtension != o.RoofFloorAreaExtension) return false;
            if (this.RoofFloorAreaExtension2 != o.RoofFloorAreaExtension2) return false;
            if (this.HeatingCodePrimary != o.HeatingCodePrimary) return false;
            if (this.FuelCodePrimary != o.FuelCodePrimary) return false;
            if (this.HeatingCodeControls != o.HeatingCodeControls) return false;
            if (this.HeatingCodeSecondary != o.HeatingCodeSecondary) return false;
            if (this.FuelCodeSecondary != o.FuelCodeSecondary) return false;
            if (this.HeatingCodeWater != o.HeatingCodeWater) return false;
            if (this.FuelCodeWater != o.FuelCodeWater) return false;
            if (this.WaterHeatingFuel != o.WaterHeatingFuel) return false;
            if (this.TransactionType != o.TransactionType) return false;
            if (this.ConservatoryType != o.ConservatoryType) return false;
            if (this.TerrainType != o.TerrainType) return false;
            if (this.WTPresent != o.WTPresent) return false;
            if (this.BasementFloorInsulation != o.BasementFloorInsulation) return false;
            if (this.GroundFloorConstruction != o.GroundFloorConstruction) return false;
            if (this.GroundFloorInsulation != o.GroundFloorInsulation) return false;
            if (this.GroundFloorConstructionExtension != o.GroundFloorConstructionExtension) return false;
            if (this.GroundFloorInsulationExtension != o.GroundFloorInsulationExtension) return false;
            if (this.GroundFloorConstructionExtension2 != o.GroundFloorConstructionExtension2) return false;
            if (this.GroundFloorInsulationExtension2 != o.GroundFloorInsulationExtension2) return false;
            if (this.RoomsInRoofInsulationTypeMain != o.RoomsInRoofInsulationTypeMain) return false;
            if (this.RoomsInRoofInsulationThicknessMain != o.RoomsInRoofInsulationThicknessMain) return false;
            if (this.RoomsInRoofInsulationTypeExtension != o.RoomsInRoofInsulationTypeExtension) return false;
            if (this.RoomsInRoofInsulationThicknessExtension != o.RoomsInRoofInsulationThicknessExtension) return false;
            if (this.RoomsInRoofInsulationTypeExtension2 != o.RoomsInRoofInsulationTypeExtension2) return false;
            if (this.RoomsInRoofInsulationThicknessExtension2 != o.RoomsInRoofInsulationThicknessExtension2) return false;
            if (this.DoubleGlazingTypeMain != o.DoubleGlazingTypeMain) return false;
            if (this.DoubleGlazingMultipleMain != o.DoubleGlazingMultipleMain) return false;
            if (this.RoofAccessMain != o.RoofAccessMain) return false;
            if (this.RoofAccessExtension != o.RoofAccessExtension) return false;
            if (this.RoofAccessExtension2 != o.RoofAccessExtension2) return false;
            if (this.RoofInsulationExtraMain != o.RoofInsulationExtraMain) return false;
            if (this.RoofInsulationExtraExtension != o.RoofInsulationExtraExtension) return false;
            if (this.RoofInsulationExtraExtension2 != o.RoofInsulationExtraExtension2) return false;
            if (this.FirstFloorInsulation != o.FirstFloorInsulation) return false;
            // From here the checks cover the 983 fields.
            if (this.WelshEPC != o.WelshEPC) return false;
            if (this.ScotlandCR != o.ScotlandCR) return false;
            if (this.ScotlandER != o.ScotlandER) return false;
            if (this.PrimaryHeatingType2RDSAP != o.PrimaryHeatingType2RDSAP) return false;
            if (this.WaterHeatingTypeRDSAP != o.WaterHeatingTypeRDSAP) return false;
            if (this.WallInsulationEvidenceMain != o.WallInsulationEvidenceMain) return false;
            if (this.WallInsulationEvidenceExtension != o.WallInsulationEvidenceExtension) return false;
            if (this.WallInsulationEvidenceExtension2 != o.WallInsulationEvidenceExtension2) return false;
            if (this.WallInsulationEvidenceAlt != o.WallInsulationEvidenceAlt) return false;
            if (this.BasementFloorInsulationEvidence != o.BasementFloorInsulationEvidence) return false;
            if (this.GroundFloorInsulationEvidence != o.GroundFloorInsulationEvidence) return false;
            if (this.FirstFloorInsulationEvidence != o.FirstFloorInsulationEvidence) return false;
            if (this.GroundFloorInsulationEvidenceExtension != o.GroundFloorInsulationEvidenceExtension) return false;
            if (this.GroundFloorInsulationEvidenceExtension2 != o.GroundFloorInsulationEvidenceExtension2) return false;
            if (this.RoofInsulationEvidenceMain != o.RoofInsulationEvidenceMain) return false;
            if (this.RoofInsulationEvidenceExtension != o.RoofInsulationEvidenceExtension) return false;
            if (this.RoofInsulationEvidenceExtension2 != o.RoofInsulationEvidenceExtension2) return false;
            if (this.RoomsInRoofInsulationEvidenceMain != o.RoomsInRoofInsulationEvidenceMain) return false;
            if (this.RoomsInRoofInsulationEvidenceExtension != o.RoomsInRoofInsulationEvidenceExtension) return false;
            if (this.RoomsInRoofInsulationEvidenceExtension2 != o.RoomsInRoofInsulationEvidenceExtension2) return false;
            // Old and current values are checked independently; matching SAPvalue and EIvalue
            // alone do not make two records equal.
            if (this.SAPValueOld != o.SAPValueOld) return false;
            if (this.EIValueOld != o.EIValueOld) return false;
            if (this.EDVersion != o.EDVersion) return false;


            // Same pattern again. For example, EDDate null on this record and set on o gives
            // HasValue false against true, so Equals returns false before any of the RPD or
            // Addenda checks run.
            DateTime? TempEDDateFirst = this.EDDate;
            DateTime? TempEDDate = o.EDDate;
            //Ensure that if one is an NULL and not the other we get a false
            if (TempEDDateFirst.HasValue != TempEDDate.HasValue)
                return false;
            //If both have a value we can do the direct check
            else if ((TempEDDateFirst.HasValue == true) && (TempEDDateFirst.GetValueOrDefault() != TempEDDate.GetValueOrDefault()))
                return false;


            if (this.RPD != o.RPD) return false;
            if (this.Addenda1 != o.Addenda1) return false;
            if (this.Addenda2 != o.Addenda2) return false;
            if (this.Addenda3 != o.Addenda3) return false;
            if (this.Addenda4 != o.Addenda4) return false;
            if (this.Addenda5 != o.Addenda5) return false;
            if (this.Addenda6 != o.Addenda6) return false;
            if (this.Addenda7 != o.Addenda7) return false;
            if (this.Addenda8 != o.Addenda8) return false;
            if (this.Addenda9 != o.Addenda9) return false;
            if (this.Addenda10 != o.Addenda10) return false;
            if (this._BoilerECase != o._BoilerECase) return false;
            if (this._BoilerEWater != o._BoilerEWater) return false;
            if (this.Comments != o.Comments) return false;
            // CloneType counts toward equality, so two records that differ only in this field are
            // unequal.
            if (this.CloneType != o.CloneType) return false;

            // Reached only when no check above has returned. Two default-constructed records get
            // here, as does a clone compared with its source when every value compares equal to
            // itself.
            return true;
        }

        /// <summary>
        /// Built from PropertyCode and EnergyCode, which Equals compares, so equal records hash alike.
        /// </summary>
        public override int GetHashCode()
        {
            // The unchecked block lets the product wrap instead of throwing. For PropertyCode 10
            // and EnergyCode 3: 10 * 397 = 3970, and 3970 ^ 3 = 3969. For PropertyCode 10,000,000
            // the product 3,970,000,000 exceeds int.MaxValue and wraps to -324,967,296 before the
            // XOR. Records that share these two codes but differ elsewhere get the same hash, and
            // Equals then tells them apart.
            return unchecked((PropertyCode * 397) ^ EnergyCode);
        }
   }
}
