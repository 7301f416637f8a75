/*
 * Declares, as one part of the partial RdSAP2009Data class, a long run of public read/write
 * properties for hot-water-only systems, waste water heat recovery, solar water heating,
 * photovoltaics, wind turbines, cavity wall conditions, heating and fuel codes, two boiler and
 * store entries, glazing, roof and floor values, and a set of p-prefixed selection values. Each
 * getter returns its own backing field and each setter overwrites that field with no check,
 * conversion or side effect, so a value read back is always the value last written or the type
 * default. No accessor here reads any other property or field, so members can be set in any order,
 * and these accessors derive, synchronise and clear nothing. The instance fields are the only
 * shared state, and any rule linking one member to another has to be kept by the code that fills
 * in or reads the object.
 */
namespace Lifespan.RdSAP2009_991WS {
    using System.Xml.Serialization;
    using System.Web.Services.Protocols;
    
    public partial class RdSAP2009Data {
        
        /// <summary>
        /// Numeric and bool fields get the language defaults until they are assigned: 0 for long,
        /// int and double, and false for bool. String and object fields start as null. So a code of
        /// 0 cannot be told apart from a code that was never set.
        /// </summary>
        
        
        
        
        /// <summary>
        /// WWHRSRooms, WWHRSRooms2 and WWHRSRooms3 are three independent counters. Nothing here
        /// ties them to each other or to the numbered WWHRS groups below.
        /// </summary>
        
        
        
        /// <summary>
        /// The numbered WWHRS members form two parallel groups, suffix 1 and suffix 2.
        /// WWHRSPresent1 or WWHRSPresent2 does not clear or guard the other members of its group,
        /// so stale values survive when the flag is set to false.
        /// </summary>
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// SolarHeatingPresent and SolarHeatingKnown are separate flags. Every combination,
        /// including "present but not known", can be stored.
        /// </summary>
        
        
        
        
        
        
        /// <summary>
        /// Collector angle and orientation are held as strings, not numbers. No parsing or range
        /// check happens on assignment.
        /// </summary>
        
        
        
        
        
        
        
        
        

        /// <summary>
        /// The PV members repeat the power, orientation, angle and shading set three times:
        /// unsuffixed, then 2, then 3. Adding a fourth set means adding four fields and four
        /// properties by the same pattern.
        /// </summary>
        

        
        /// <summary>
        /// PVPercentage is an int, so a fractional percentage assigned by a caller must already be
        /// rounded or truncated before it reaches here. No 0 to 100 bound is enforced.
        /// </summary>



        
        

        
        


        

        
        
        /// <summary>
        /// The wind turbine values are not checked against WTPresent. A turbine count, diameter or
        /// height can be stored while WTPresent is false.
        /// </summary>
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// The heating and fuel codes are stored as long. The meaning of each value is defined
        /// outside this class. A value of 0 is also the default.
        /// </summary>
        
        
        
        
        
        
        
        /// <summary>
        /// WaterHeatingFuel is a string, while FuelCodeWater is a long. The two are stored
        /// independently and are not kept in step by this class.
        /// </summary>
        
        /// <summary>
        /// Members ending in _2 mirror the unsuffixed primary members for a second entry. Setting
        /// one never changes its counterpart.
        /// </summary>
        
        

        
        /// <summary>
        /// BoilerDatabaseDate is typed object, not a date type. Any value can be stored, and
        /// readers must check the runtime type before using it. When written with XmlSerializer, an
        /// object member is emitted according to its runtime type.
        /// </summary>
        
        /// <summary>
        /// BoilerCode, BoilerEfficiency and the related boiler members are stored separately.
        /// Changing the boiler code does not refresh the efficiency or any other boiler figure.
        /// </summary>
        
        
        
        
        

        
        
        
        
        

        /// <summary>
        /// Members that begin with an underscore are ordinary public properties like the rest. The
        /// underscore carries no access or visibility meaning in C#.
        /// </summary>
        
        
        
        
        /// <summary>
        /// _LastYearOfManufacture is a string, so a year can be stored without being parsed.
        /// Non-numeric text is also accepted.
        /// </summary>
        
        
        /// <summary>
        /// _AutoCombi, _StorageCombi and _Combi are independent flags. The class does not stop more
        /// than one of them from being true at the same time.
        /// </summary>
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        

        
        /// <summary>
        /// EDDate has the same object typing as BoilerDatabaseDate, and the same runtime-type
        /// caveat applies.
        /// </summary>
        
        
        
        
        
        
        /// <summary>
        /// The glazing percentages are doubles with no bound. Whether they are fractions or
        /// whole-number percentages is decided by the code that fills them in.
        /// </summary>
        
        
        /// <summary>
        /// The DG and SG areas are stored both as totals and per part: main plus four extensions.
        /// Nothing recomputes the totals from the parts. For example, setting _DGAreaMain to 10 and
        /// _DGAreaExtension to 5 leaves _DGArea unchanged rather than making it 15.
        /// </summary>
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// _PVPower is a separate field from PVPower. Writing one never updates the other.
        /// </summary>
        
        /// <summary>
        /// _TripleGlazed, _DoubleGlazed and _SecondaryGlazed are independent flags, so any
        /// combination can be stored.
        /// </summary>
        
        
        
        /// <summary>
        /// The roof area and roof wall area members cover the main part plus four extensions. They
        /// are not declared in extension order: extensions 3 and 4 come after _TimerPresent.
        /// </summary>
        
        
        
        
        
        
        /// <summary>
        /// _TimerPresent sits between the roof members only by declaration order. It is not related
        /// to them in the code.
        /// </summary>
        
        
        
        

        
        
        
        
        /// <summary>
        /// The floor type strings cover extensions 1 to 4 only. There is no main-part member in
        /// this group.
        /// </summary>
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// _GroundFloorInsulationThicknessAssumed and its extension variants are strings, not
        /// numbers. No unit or format is enforced.
        /// </summary>
        
        
        
        
        
        /// <summary>
        /// pSelectedIndex is an int with no bound check. A negative value or a value past the end
        /// of whatever list it indexes is stored as given. The p-prefixed members that follow are
        /// stored independently of it, so changing the index does not reload them.
        /// </summary>

        
        
        /// <summary>
        /// pDoubleGlazingValuesKnown does not guard pDoubleGlazingUValue or pDoubleGlazingGValue.
        /// Both keep their last value, or 0 by default, whatever the flag says.
        /// </summary>
        
        
        
        
        
        /// <summary>
        /// pWindowArea accepts any double, including 0 or a negative value.
        /// </summary>
        

        
        
        /// <summary>
        /// pBoilerSelect, pBoilerManufacturer, pBoilerModel and pBoilerVersion are free strings.
        /// They are not checked against pBoilerCode.
        /// </summary>
        

        
        
        
        
        /// <summary>
        /// The p-prefixed boiler and heating codes shadow the unsuffixed and _2 members of the same
        /// names. Copying between them is left to callers.
        /// </summary>
        
        
        
        
        

        
        
        
        /// <summary>
        /// p_MainType, p_StoreType and the members after them mirror _MainType, _StoreType and the
        /// related store members. Assigning one set does not change the other.
        /// </summary>
        
        
        
        
        
        
        
        
        /// <summary>
        /// p_BoilerECase mirrors _BoilerECase. There is no p-prefixed counterpart to _BoilerEWater.
        /// </summary>

        public long DHWOnlyHeatingCode {
            // Any long is kept, including negatives. A caller that reads this code into an int
            // variable needs an explicit cast, and in an unchecked context (int)3000000000L wraps
            // to -1294967296, so narrowing can silently change a large code.
            get {
                return this.dHWOnlyHeatingCodeField;
            }
            set {
                this.dHWOnlyHeatingCodeField = value;
            }
        }
        
        /// <summary>
        /// The fuel code is written by its own setter, apart from DHWOnlyHeatingCode. Setting one
        /// leaves the other at whatever it held, so a caller that changes the hot-water-only
        /// heating code must also set this one if the pair has to agree.
        /// </summary>
        public long DHWOnlyFuelCode {
            get {
                return this.dHWOnlyFuelCodeField;
            }
            set {
                this.dHWOnlyFuelCodeField = value;
            }
        }
        
        /// <summary>
        /// Charging is free text. Null, an empty string and a string of spaces are three distinct
        /// stored states, and nothing trims the value, so " A" and "A" compare unequal when read
        /// back.
        /// </summary>
        public string DHWOnlyCharging {
            get {
                return this.dHWOnlyChargingField;
            }
            set {
                this.dHWOnlyChargingField = value;
            }
        }
        
        /// <summary>
        /// The distribution type is a plain string whose case is kept as written. A reader
        /// comparing with == sees "A" and "a" as different values, so any case-insensitive match
        /// has to be done by the reader.
        /// </summary>
        public string DHWOnlyMainsDistributionType {
            get {
                return this.dHWOnlyMainsDistributionTypeField;
            }
            set {
                this.dHWOnlyMainsDistributionTypeField = value;
            }
        }
        
        /// <summary>
        /// Negative counts such as -1 go straight into the field. A reader that uses this value as
        /// a loop bound then gets zero iterations rather than an error, so a bad count can pass
        /// unnoticed.
        /// </summary>
        public int WWHRSRooms {
            get {
                return this.wWHRSRoomsField;
            }
            set {
                this.wWHRSRoomsField = value;
            }
        }
        
        public int WWHRSRooms2 {
            get {
                return this.wWHRSRooms2Field;
            }
            set {
                this.wWHRSRooms2Field = value;
            }
        }
        
        public int WWHRSRooms3 {
            get {
                return this.wWHRSRooms3Field;
            }
            set {
                this.wWHRSRooms3Field = value;
            }
        }
        
        /// <summary>
        /// Toggling this flag from true to false and back to true returns group 1 to exactly its
        /// earlier content, because the toggle never touches WWHRSCode1, the three name strings or
        /// the two shower counts.
        /// </summary>
        public bool WWHRSPresent1 {
            get {
                return this.wWHRSPresent1Field;
            }
            set {
                this.wWHRSPresent1Field = value;
            }
        }
        
        /// <summary>
        /// The manufacturer, model and version strings beside this code are not looked up from it.
        /// Setting WWHRSCode1 to 123 on a fresh instance leaves WWHRSManufacturer1 null until a
        /// caller writes it.
        /// </summary>
        public long WWHRSCode1 {
            get {
                return this.wWHRSCode1Field;
            }
            set {
                this.wWHRSCode1Field = value;
            }
        }
        
        public string WWHRSManufacturer1 {
            get {
                return this.wWHRSManufacturer1Field;
            }
            set {
                this.wWHRSManufacturer1Field = value;
            }
        }
        
        public string WWHRSModel1 {
            get {
                return this.wWHRSModel1Field;
            }
            set {
                this.wWHRSModel1Field = value;
            }
        }
        
        public string WWHRSVersion1 {
            get {
                return this.wWHRSVersion1Field;
            }
            set {
                this.wWHRSVersion1Field = value;
            }
        }
        
        /// <summary>
        /// Showers with a bath and showers without one are two separate ints, and their sum is
        /// never stored. A reader that wants the group 1 total must add WWHRSShowersBath1 and
        /// WWHRSShowersNoBath1 itself: for example, 2 plus 1 gives 3.
        /// </summary>
        public int WWHRSShowersBath1 {
            get {
                return this.wWHRSShowersBath1Field;
            }
            set {
                this.wWHRSShowersBath1Field = value;
            }
        }
        
        public int WWHRSShowersNoBath1 {
            get {
                return this.wWHRSShowersNoBath1Field;
            }
            set {
                this.wWHRSShowersNoBath1Field = value;
            }
        }
        
        /// <summary>
        /// Group 2 has its own flag and six further members, from WWHRSCode2 to
        /// WWHRSShowersNoBath2. Writing group 1 never copies anything into group 2, so a caller
        /// that fills both groups must assign all seven group 2 members separately.
        /// </summary>
        public bool WWHRSPresent2 {
            get {
                return this.wWHRSPresent2Field;
            }
            set {
                this.wWHRSPresent2Field = value;
            }
        }
        
        public long WWHRSCode2 {
            get {
                return this.wWHRSCode2Field;
            }
            set {
                this.wWHRSCode2Field = value;
            }
        }
        
        public string WWHRSManufacturer2 {
            get {
                return this.wWHRSManufacturer2Field;
            }
            set {
                this.wWHRSManufacturer2Field = value;
            }
        }
        
        public string WWHRSModel2 {
            get {
                return this.wWHRSModel2Field;
            }
            set {
                this.wWHRSModel2Field = value;
            }
        }
        
        public string WWHRSVersion2 {
            get {
                return this.wWHRSVersion2Field;
            }
            set {
                this.wWHRSVersion2Field = value;
            }
        }
        
        public int WWHRSShowersBath2 {
            get {
                return this.wWHRSShowersBath2Field;
            }
            set {
                this.wWHRSShowersBath2Field = value;
            }
        }
        
        public int WWHRSShowersNoBath2 {
            get {
                return this.wWHRSShowersNoBath2Field;
            }
            set {
                this.wWHRSShowersNoBath2Field = value;
            }
        }
        
        /// <summary>
        /// No getter for the collector or storage values reads SolarHeatingPresent before returning
        /// its field. Those values therefore come back the same whether this flag is true or false.
        /// </summary>
        public bool SolarHeatingPresent {
            get {
                return this.solarHeatingPresentField;
            }
            set {
                this.solarHeatingPresentField = value;
            }
        }
        
        public bool SolarHeatingKnown {
            get {
                return this.solarHeatingKnownField;
            }
            set {
                this.solarHeatingKnownField = value;
            }
        }
        
        /// <summary>
        /// Two evidence strings are held side by side with no ordering rule. SolarHeatingEvidence2
        /// can be set while SolarHeatingEvidence1 stays null, and a reader has to check both.
        /// </summary>
        public string SolarHeatingEvidence1 {
            get {
                return this.solarHeatingEvidence1Field;
            }
            set {
                this.solarHeatingEvidence1Field = value;
            }
        }
        
        public string SolarHeatingEvidence2 {
            get {
                return this.solarHeatingEvidence2Field;
            }
            set {
                this.solarHeatingEvidence2Field = value;
            }
        }
        
        /// <summary>
        /// Source and type are independent strings. Changing the source does not reset the type,
        /// angle or orientation, nor the numeric area, efficiency and heat loss values further
        /// down.
        /// </summary>
        public string SolarHeatingCollectorSource {
            get {
                return this.solarHeatingCollectorSourceField;
            }
            set {
                this.solarHeatingCollectorSourceField = value;
            }
        }
        
        public string SolarHeatingCollectorType {
            get {
                return this.solarHeatingCollectorTypeField;
            }
            set {
                this.solarHeatingCollectorTypeField = value;
            }
        }
        
        /// <summary>
        /// Because the angle is text, "45" and "45.0" are different stored values even though
        /// double.Parse turns both into 45. Callers should parse before comparing angles.
        /// </summary>
        public string SolarHeatingCollectorAngle {
            get {
                return this.solarHeatingCollectorAngleField;
            }
            set {
                this.solarHeatingCollectorAngleField = value;
            }
        }
        
        public string SolarHeatingCollectorOrientation {
            get {
                return this.solarHeatingCollectorOrientationField;
            }
            set {
                this.solarHeatingCollectorOrientationField = value;
            }
        }
        
        /// <summary>
        /// The solar collector shading string is held apart from the three PV shading strings.
        /// Writing PVShading, PVShading2 or PVShading3 never changes it.
        /// </summary>
        public string SolarHeatingShading {
            get {
                return this.solarHeatingShadingField;
            }
            set {
                this.solarHeatingShadingField = value;
            }
        }
        
        /// <summary>
        /// The area is a double with no lower bound. 0, negative values and double.NaN are all
        /// kept, and NaN compares unequal even to itself, so a reader's equality check against a
        /// cached NaN always fails.
        /// </summary>
        public double SolarHeatingArea {
            get {
                return this.solarHeatingAreaField;
            }
            set {
                this.solarHeatingAreaField = value;
            }
        }
        
        /// <summary>
        /// The efficiency is held as a raw double. Whether 0.8 or 80 is meant is not fixed here,
        /// and the setter neither scales nor clamps either value.
        /// </summary>
        public double SolarHeatingZLCEfficiency {
            get {
                return this.solarHeatingZLCEfficiencyField;
            }
            set {
                this.solarHeatingZLCEfficiencyField = value;
            }
        }
        
        /// <summary>
        /// The heat loss figure is stored apart from SolarHeatingArea. Doubling the area from 3 to
        /// 6 leaves this value unchanged, so any figure that depends on the area has to be
        /// rewritten by the caller.
        /// </summary>
        public double SolarHeatingAreaCollectorHeatLoss {
            get {
                return this.solarHeatingAreaCollectorHeatLossField;
            }
            set {
                this.solarHeatingAreaCollectorHeatLossField = value;
            }
        }
        
        /// <summary>
        /// SolarHeatingStorageKnown does not gate SolarHeatingStorageCombined or
        /// SolarHeatingStorageVolume. A volume of 150 stays readable after this flag is set to
        /// false.
        /// </summary>
        public bool SolarHeatingStorageKnown {
            get {
                return this.solarHeatingStorageKnownField;
            }
            set {
                this.solarHeatingStorageKnownField = value;
            }
        }
        
        /// <summary>
        /// The combined flag and the volume below are stored separately. Marking the storage as
        /// combined keeps any earlier volume rather than zeroing it.
        /// </summary>
        public bool SolarHeatingStorageCombined {
            get {
                return this.solarHeatingStorageCombinedField;
            }
            set {
                this.solarHeatingStorageCombinedField = value;
            }
        }
        
        public double SolarHeatingStorageVolume {
            get {
                return this.solarHeatingStorageVolumeField;
            }
            set {
                this.solarHeatingStorageVolumeField = value;
            }
        }
        
        /// <summary>
        /// Null is a legal value here and is what a fresh instance returns. Readers must handle
        /// null before calling string methods such as Trim, which would otherwise throw
        /// NullReferenceException.
        /// </summary>
        public string SolarHeatingPumpType {
            get {
                return this.solarHeatingPumpTypeField;
            }
            set {
                this.solarHeatingPumpTypeField = value;
            }
        }

        /// <summary>
        /// PVPresent and PVKnown are separate flags, as they are for solar heating. Neither one
        /// gates the evidence, the percentage or the three power, orientation, angle and shading
        /// sets that follow.
        /// </summary>
        public bool PVPresent {
            get {
                return this.pVPresentField;
            }
            set {
                this.pVPresentField = value;
            }
        }
        
        public bool PVKnown {
            get {
                return this.pVKnownField;
            }
            set {
                this.pVKnownField = value;
            }
        }
        
        /// <summary>
        /// PV has only one evidence string, unlike the two held for solar heating, so a second
        /// piece of PV evidence has no member of its own.
        /// </summary>
        public string PVEvidence {
            get {
                return this.pVEvidenceField;
            }
            set {
                this.pVEvidenceField = value;
            }
        }
        
        /// <summary>
        /// The value a caller converts before assigning decides what is stored. In C#, (int)37.6
        /// gives 37, while (int)Math.Round(37.6) gives 38. Values such as 150 or -5 are kept
        /// unchanged.
        /// </summary>
        public int PVPercentage {
            get {
                return this.pVPercentageField;
            }
            set {
                this.pVPercentageField = value;
            }
        }
        
        /// <summary>
        /// The first PV set carries no suffix, while the later sets use 2 and 3. Code that loops
        /// over the sets therefore has to handle the first set's names as a special case.
        /// </summary>
        public double PVPower {
            get {
                return this.pVPowerField;
            }
            set {
                this.pVPowerField = value;
            }
        }
        
        /// <summary>
        /// PV orientation is text held apart from SolarHeatingCollectorOrientation. An orientation
        /// shared by both systems has to be written to both members.
        /// </summary>
        public string PVOrientation {
            get {
                return this.pVOrientationField;
            }
            set {
                this.pVOrientationField = value;
            }
        }
        
        public string PVAngle {
            get {
                return this.pVAngleField;
            }
            set {
                this.pVAngleField = value;
            }
        }
        
        public string PVShading {
            get {
                return this.pVShadingField;
            }
            set {
                this.pVShadingField = value;
            }
        }
        
        /// <summary>
        /// Set 2 is filled independently of the first set and of PVPercentage. Nothing adds up
        /// PVPower, PVPower2 and PVPower3, so a total such as 1.5 + 2 + 0.5 = 4 must be worked out
        /// by the reader.
        /// </summary>
        public double PVPower2 {
            get {
                return this.pVPower2Field;
            }
            set {
                this.pVPower2Field = value;
            }
        }
        
        public string PVOrientation2 {
            get {
                return this.pVOrientation2Field;
            }
            set {
                this.pVOrientation2Field = value;
            }
        }
        
        public string PVAngle2 {
            get {
                return this.pVAngle2Field;
            }
            set {
                this.pVAngle2Field = value;
            }
        }
        
        public string PVShading2 {
            get {
                return this.pVShading2Field;
            }
            set {
                this.pVShading2Field = value;
            }
        }
        
        public double PVPower3 {
            get {
                return this.pVPower3Field;
            }
            set {
                this.pVPower3Field = value;
            }
        }
        
        public string PVOrientation3 {
            get {
                return this.pVOrientation3Field;
            }
            set {
                this.pVOrientation3Field = value;
            }
        }
        
        public string PVAngle3 {
            get {
                return this.pVAngle3Field;
            }
            set {
                this.pVAngle3Field = value;
            }
        }
        
        /// <summary>
        /// Shading is stored per set. Writing PVShading for set 1 leaves PVShading2 and PVShading3
        /// untouched, and the reverse is also true.
        /// </summary>
        public string PVShading3 {
            get {
                return this.pVShading3Field;
            }
            set {
                this.pVShading3Field = value;
            }
        }
        
        public bool WTPresent {
            get {
                return this.wTPresentField;
            }
            set {
                this.wTPresentField = value;
            }
        }
        
        public bool WTKnown {
            get {
                return this.wTKnownField;
            }
            set {
                this.wTKnownField = value;
            }
        }
        
        public string WTEvidence {
            get {
                return this.wTEvidenceField;
            }
            set {
                this.wTEvidenceField = value;
            }
        }
        
        /// <summary>
        /// The turbine count does not scale WTRotorDiameter or WTTurbineHeight. Two turbines with a
        /// diameter of 2 are stored as 2 and 2.0, and any per-turbine or total figure is left to
        /// callers.
        /// </summary>
        public int WTNoOfTurbines {
            get {
                return this.wTNoOfTurbinesField;
            }
            set {
                this.wTNoOfTurbinesField = value;
            }
        }
        
        /// <summary>
        /// Diameter and height accept negatives, NaN and infinities. double.PositiveInfinity
        /// assigned here reads back as PositiveInfinity, so range checks belong to the reader.
        /// </summary>
        public double WTRotorDiameter {
            get {
                return this.wTRotorDiameterField;
            }
            set {
                this.wTRotorDiameterField = value;
            }
        }
        
        public double WTTurbineHeight {
            get {
                return this.wTTurbineHeightField;
            }
            set {
                this.wTTurbineHeightField = value;
            }
        }
        
        /// <summary>
        /// The three CW flags are independent bools with no combined result. A reader that treats
        /// any one of them being true as significant has to OR all three together itself.
        /// </summary>
        public bool CWAccessIssues {
            get {
                return this.cWAccessIssuesField;
            }
            set {
                this.cWAccessIssuesField = value;
            }
        }
        
        public bool CWNarrowCavity {
            get {
                return this.cWNarrowCavityField;
            }
            set {
                this.cWNarrowCavityField = value;
            }
        }
        
        public bool CWHighExposure {
            get {
                return this.cWHighExposureField;
            }
            set {
                this.cWHighExposureField = value;
            }
        }
        
        /// <summary>
        /// The primary heating and fuel codes are written by separate setters. An update that
        /// changes only HeatingCodePrimary leaves FuelCodePrimary still holding the fuel code that
        /// went with the previous system.
        /// </summary>
        public long HeatingCodePrimary {
            get {
                return this.heatingCodePrimaryField;
            }
            set {
                this.heatingCodePrimaryField = value;
            }
        }
        
        public long FuelCodePrimary {
            get {
                return this.fuelCodePrimaryField;
            }
            set {
                this.fuelCodePrimaryField = value;
            }
        }
        
        /// <summary>
        /// The controls code is stored apart from the heating code, and nothing checks that a given
        /// control code fits the chosen heating code.
        /// </summary>
        public long HeatingCodeControls {
            get {
                return this.heatingCodeControlsField;
            }
            set {
                this.heatingCodeControlsField = value;
            }
        }
        
        /// <summary>
        /// Secondary heating has a heating code and a fuel code here but no controls code, unlike
        /// the primary set. A secondary code of 0 reads the same as no secondary system being
        /// entered.
        /// </summary>
        public long HeatingCodeSecondary {
            get {
                return this.heatingCodeSecondaryField;
            }
            set {
                this.heatingCodeSecondaryField = value;
            }
        }
        
        public long FuelCodeSecondary {
            get {
                return this.fuelCodeSecondaryField;
            }
            set {
                this.fuelCodeSecondaryField = value;
            }
        }
        
        public long HeatingCodeWater {
            get {
                return this.heatingCodeWaterField;
            }
            set {
                this.heatingCodeWaterField = value;
            }
        }
        
        public long FuelCodeWater {
            get {
                return this.fuelCodeWaterField;
            }
            set {
                this.fuelCodeWaterField = value;
            }
        }
        
        public string WaterHeatingFuel {
            get {
                return this.waterHeatingFuelField;
            }
            set {
                this.waterHeatingFuelField = value;
            }
        }
        
        /// <summary>
        /// The _2 set covers primary heating, fuel and controls only. None of these members is a _2
        /// version of the secondary or water codes.
        /// </summary>
        public long HeatingCodePrimary_2 {
            get {
                return this.heatingCodePrimary_2Field;
            }
            set {
                this.heatingCodePrimary_2Field = value;
            }
        }
        
        public long FuelCodePrimary_2 {
            get {
                return this.fuelCodePrimary_2Field;
            }
            set {
                this.fuelCodePrimary_2Field = value;
            }
        }
        
        public long HeatingCodeControls_2 {
            get {
                return this.heatingCodeControls_2Field;
            }
            set {
                this.heatingCodeControls_2Field = value;
            }
        }
        
        /// <summary>
        /// The version is a string while its companion date is an object, so the two can hold
        /// values of different kinds. A version of "1" with a null date is stored without
        /// complaint.
        /// </summary>
        public string BoilerDatabaseVersion {
            get {
                return this.boilerDatabaseVersionField;
            }
            set {
                this.boilerDatabaseVersionField = value;
            }
        }
        
        /// <summary>
        /// The getter returns the stored reference as is. Callers that mutate the returned object
        /// change the instance held here.
        /// </summary>
        public object BoilerDatabaseDate {
            // Storing a DateTime here boxes it. Reading it back with (DateTime)BoilerDatabaseDate
            // works, but the same cast throws InvalidCastException if a string was stored and
            // NullReferenceException if the field is null.
            get {
                return this.boilerDatabaseDateField;
            }
            set {
                this.boilerDatabaseDateField = value;
            }
        }
        
        public long BoilerCode {
            get {
                return this.boilerCodeField;
            }
            set {
                this.boilerCodeField = value;
            }
        }
        
        /// <summary>
        /// The efficiency is a raw double with no scale fixed here, so 0.85 and 85 are both
        /// accepted. CondensingBoiler, further down, is not inferred from this value.
        /// </summary>
        public double BoilerEfficiency {
            get {
                return this.boilerEfficiencyField;
            }
            set {
                this.boilerEfficiencyField = value;
            }
        }
        
        /// <summary>
        /// PrimaryHeatingGroup is an int and is not derived from HeatingCodePrimary or BoilerCode.
        /// After a change of heating code, the old group stays in place until a caller replaces it.
        /// </summary>
        public int PrimaryHeatingGroup {
            get {
                return this.primaryHeatingGroupField;
            }
            set {
                this.primaryHeatingGroupField = value;
            }
        }
        
        /// <summary>
        /// AutoFanAssisted is a separate bool from _FanAssisted and pFanAssistedPresent further
        /// down. Setting any one of the three leaves the other two as they were.
        /// </summary>
        public bool AutoFanAssisted {
            get {
                return this.autoFanAssistedField;
            }
            set {
                this.autoFanAssistedField = value;
            }
        }
        
        public int NoOfWarmAir {
            get {
                return this.noOfWarmAirField;
            }
            set {
                this.noOfWarmAirField = value;
            }
        }
        
        public bool CondensingBoiler {
            get {
                return this.condensingBoilerField;
            }
            set {
                this.condensingBoilerField = value;
            }
        }
        
        /// <summary>
        /// The _2 boiler members repeat the six primary members from BoilerCode to
        /// CondensingBoiler. Copying a whole entry across takes six assignments, and the database
        /// version and date have no _2 form.
        /// </summary>
        public long BoilerCode_2 {
            get {
                return this.boilerCode_2Field;
            }
            set {
                this.boilerCode_2Field = value;
            }
        }
        
        public double BoilerEfficiency_2 {
            get {
                return this.boilerEfficiency_2Field;
            }
            set {
                this.boilerEfficiency_2Field = value;
            }
        }
        
        public int PrimaryHeatingGroup_2 {
            get {
                return this.primaryHeatingGroup_2Field;
            }
            set {
                this.primaryHeatingGroup_2Field = value;
            }
        }
        
        public bool AutoFanAssisted_2 {
            get {
                return this.autoFanAssisted_2Field;
            }
            set {
                this.autoFanAssisted_2Field = value;
            }
        }
        
        public int NoOfWarmAir_2 {
            get {
                return this.noOfWarmAir_2Field;
            }
            set {
                this.noOfWarmAir_2Field = value;
            }
        }
        
        public bool CondensingBoiler_2 {
            get {
                return this.condensingBoiler_2Field;
            }
            set {
                this.condensingBoiler_2Field = value;
            }
        }
        
        /// <summary>
        /// The store type string does not clear _StoreVolume or the insulation members when it
        /// changes. Switching from one store type to another therefore keeps the earlier volume and
        /// insulation values.
        /// </summary>
        public string _StoreType {
            get {
                return this._StoreTypeField;
            }
            set {
                this._StoreTypeField = value;
            }
        }
        
        /// <summary>
        /// _StoreVolume is never derived from _StoreType, _MainType or the combi flags. Setting
        /// _Combi to true leaves a volume such as 110 in place.
        /// </summary>
        public double _StoreVolume {
            get {
                return this._StoreVolumeField;
            }
            set {
                this._StoreVolumeField = value;
            }
        }
        
        public string _StoreInsulationType {
            get {
                return this._StoreInsulationTypeField;
            }
            set {
                this._StoreInsulationTypeField = value;
            }
        }
        
        /// <summary>
        /// The thickness is a double paired with the _StoreInsulationType string. A thickness of 25
        /// can sit beside a null type, so readers should check both before using either one.
        /// </summary>
        public double _StoreInsulationThickness {
            get {
                return this._StoreInsulationThicknessField;
            }
            set {
                this._StoreInsulationThicknessField = value;
            }
        }
        
        public string _LastYearOfManufacture {
            get {
                return this._LastYearOfManufactureField;
            }
            set {
                this._LastYearOfManufactureField = value;
            }
        }
        
        /// <summary>
        /// _MainType is free text held beside the three combi flags. Setting it neither sets nor
        /// clears _AutoCombi, _StorageCombi or _Combi.
        /// </summary>
        public string _MainType {
            get {
                return this._MainTypeField;
            }
            set {
                this._MainTypeField = value;
            }
        }
        
        public bool _AutoCombi {
            get {
                return this._AutoCombiField;
            }
            set {
                this._AutoCombiField = value;
            }
        }
        
        public bool _StorageCombi {
            get {
                return this._StorageCombiField;
            }
            set {
                this._StorageCombiField = value;
            }
        }
        
        public bool _Combi {
            get {
                return this._CombiField;
            }
            set {
                this._CombiField = value;
            }
        }
        
        /// <summary>
        /// The flue type string is independent of _FanAssisted just below it, so a reader cannot
        /// infer one from the other.
        /// </summary>
        public string _FlueType {
            get {
                return this._FlueTypeField;
            }
            set {
                this._FlueTypeField = value;
            }
        }
        
        public bool _FanAssisted {
            get {
                return this._FanAssistedField;
            }
            set {
                this._FanAssistedField = value;
            }
        }
        
        /// <summary>
        /// _ServiceProvision and _HWVessel are strings with no fixed set of values here. Their
        /// spelling and case must match whatever the reading code compares them against.
        /// </summary>
        public string _ServiceProvision {
            get {
                return this._ServiceProvisionField;
            }
            set {
                this._ServiceProvisionField = value;
            }
        }
        
        public string _HWVessel {
            get {
                return this._HWVesselField;
            }
            set {
                this._HWVesselField = value;
            }
        }
        
        /// <summary>
        /// The thirteen members from _StoreType_2 to _HWVessel_2 repeat the thirteen unsuffixed
        /// members from _StoreType to _HWVessel, in the same order. Copying entry 1 into entry 2
        /// means assigning each of the thirteen.
        /// </summary>
        public string _StoreType_2 {
            get {
                return this._StoreType_2Field;
            }
            set {
                this._StoreType_2Field = value;
            }
        }
        
        public double _StoreVolume_2 {
            get {
                return this._StoreVolume_2Field;
            }
            set {
                this._StoreVolume_2Field = value;
            }
        }
        
        public string _StoreInsulationType_2 {
            get {
                return this._StoreInsulationType_2Field;
            }
            set {
                this._StoreInsulationType_2Field = value;
            }
        }
        
        public double _StoreInsulationThickness_2 {
            get {
                return this._StoreInsulationThickness_2Field;
            }
            set {
                this._StoreInsulationThickness_2Field = value;
            }
        }
        
        public string _LastYearOfManufacture_2 {
            get {
                return this._LastYearOfManufacture_2Field;
            }
            set {
                this._LastYearOfManufacture_2Field = value;
            }
        }
        
        public string _MainType_2 {
            get {
                return this._MainType_2Field;
            }
            set {
                this._MainType_2Field = value;
            }
        }
        
        public bool _AutoCombi_2 {
            get {
                return this._AutoCombi_2Field;
            }
            set {
                this._AutoCombi_2Field = value;
            }
        }
        
        public bool _StorageCombi_2 {
            get {
                return this._StorageCombi_2Field;
            }
            set {
                this._StorageCombi_2Field = value;
            }
        }
        
        public bool _Combi_2 {
            get {
                return this._Combi_2Field;
            }
            set {
                this._Combi_2Field = value;
            }
        }
        
        public string _FlueType_2 {
            get {
                return this._FlueType_2Field;
            }
            set {
                this._FlueType_2Field = value;
            }
        }
        
        public bool _FanAssisted_2 {
            get {
                return this._FanAssisted_2Field;
            }
            set {
                this._FanAssisted_2Field = value;
            }
        }
        
        public string _ServiceProvision_2 {
            get {
                return this._ServiceProvision_2Field;
            }
            set {
                this._ServiceProvision_2Field = value;
            }
        }
        
        public string _HWVessel_2 {
            get {
                return this._HWVessel_2Field;
            }
            set {
                this._HWVessel_2Field = value;
            }
        }
        
        /// <summary>
        /// EDVersion and EDDate pair a string with an object, in the same way as
        /// BoilerDatabaseVersion and BoilerDatabaseDate. Neither pair is checked against the other
        /// pair or within itself.
        /// </summary>
        public string EDVersion {
            get {
                return this.eDVersionField;
            }
            set {
                this.eDVersionField = value;
            }
        }
        
        /// <summary>
        /// The getter returns the stored reference as is, as with BoilerDatabaseDate.
        /// </summary>
        public object EDDate {
            // Two DateTime values boxed separately compare unequal under == on object, because
            // that compares references. EDDate.Equals(otherBoxedDate) compares by value and
            // returns true for the same instant.
            get {
                return this.eDDateField;
            }
            set {
                this.eDDateField = value;
            }
        }
        
        /// <summary>
        /// The case and water values for entry 1 are doubles, with _2 forms after them. None of
        /// them is computed from BoilerEfficiency, so a change there does not move any of these
        /// four values.
        /// </summary>
        public double _BoilerECase {
            get {
                return this._BoilerECaseField;
            }
            set {
                this._BoilerECaseField = value;
            }
        }
        
        public double _BoilerEWater {
            get {
                return this._BoilerEWaterField;
            }
            set {
                this._BoilerEWaterField = value;
            }
        }
        
        public double _BoilerECase_2 {
            get {
                return this._BoilerECase_2Field;
            }
            set {
                this._BoilerECase_2Field = value;
            }
        }
        
        public double _BoilerEWater_2 {
            get {
                return this._BoilerEWater_2Field;
            }
            set {
                this._BoilerEWater_2Field = value;
            }
        }
        
        /// <summary>
        /// ApplySecondaryGlazing is a bool separate from _SecondaryGlazed and from the SG area and
        /// percentage members. Turning it on fills none of them.
        /// </summary>
        public bool ApplySecondaryGlazing {
            get {
                return this.applySecondaryGlazingField;
            }
            set {
                this.applySecondaryGlazingField = value;
            }
        }
        
        /// <summary>
        /// The DG and SG percentages are not required to add up to any total. 70 and 50 can be
        /// stored together, giving 120 if a reader adds them.
        /// </summary>
        public double _DGPercentage {
            get {
                return this._DGPercentageField;
            }
            set {
                this._DGPercentageField = value;
            }
        }
        
        public double _SGPercentage {
            get {
                return this._SGPercentageField;
            }
            set {
                this._SGPercentageField = value;
            }
        }
        
        public double _DGArea {
            get {
                return this._DGAreaField;
            }
            set {
                this._DGAreaField = value;
            }
        }
        
        public double _SGArea {
            get {
                return this._SGAreaField;
            }
            set {
                this._SGAreaField = value;
            }
        }
        
        public double _DGAreaMain {
            get {
                return this._DGAreaMainField;
            }
            set {
                this._DGAreaMainField = value;
            }
        }
        
        public double _SGAreaMain {
            get {
                return this._SGAreaMainField;
            }
            set {
                this._SGAreaMainField = value;
            }
        }
        
        public double _DGAreaExtension {
            get {
                return this._DGAreaExtensionField;
            }
            set {
                this._DGAreaExtensionField = value;
            }
        }
        
        public double _SGAreaExtension {
            get {
                return this._SGAreaExtensionField;
            }
            set {
                this._SGAreaExtensionField = value;
            }
        }
        
        /// <summary>
        /// Each extension slot is a fixed named member, not an item in a collection. A fifth
        /// extension has no slot unless a new DG and SG pair of properties is added.
        /// </summary>
        public double _DGAreaExtension2 {
            get {
                return this._DGAreaExtension2Field;
            }
            set {
                this._DGAreaExtension2Field = value;
            }
        }
        
        public double _SGAreaExtension2 {
            get {
                return this._SGAreaExtension2Field;
            }
            set {
                this._SGAreaExtension2Field = value;
            }
        }
        
        public double _DGAreaExtension3 {
            get {
                return this._DGAreaExtension3Field;
            }
            set {
                this._DGAreaExtension3Field = value;
            }
        }
        
        public double _SGAreaExtension3 {
            get {
                return this._SGAreaExtension3Field;
            }
            set {
                this._SGAreaExtension3Field = value;
            }
        }
        
        public double _DGAreaExtension4 {
            get {
                return this._DGAreaExtension4Field;
            }
            set {
                this._DGAreaExtension4Field = value;
            }
        }
        
        public double _SGAreaExtension4 {
            get {
                return this._SGAreaExtension4Field;
            }
            set {
                this._SGAreaExtension4Field = value;
            }
        }
        
        /// <summary>
        /// The average U-value is stored as given. It is not averaged from the DG or SG areas or
        /// taken from pDoubleGlazingUValue, and a change to any of those leaves it as it was.
        /// </summary>
        public double _AverageWindowUValue {
            get {
                return this._AverageWindowUValueField;
            }
            set {
                this._AverageWindowUValueField = value;
            }
        }
        
        /// <summary>
        /// The two RDSAP-suffixed strings, for the second primary heating type and for water
        /// heating, are stored apart from pPrimaryHeatingType2 and from the long heating codes. A
        /// caller must keep them consistent by hand.
        /// </summary>
        public string PrimaryHeatingType2RDSAP {
            get {
                return this.primaryHeatingType2RDSAPField;
            }
            set {
                this.primaryHeatingType2RDSAPField = value;
            }
        }
        
        public string WaterHeatingTypeRDSAP {
            get {
                return this.waterHeatingTypeRDSAPField;
            }
            set {
                this.waterHeatingTypeRDSAPField = value;
            }
        }
        
        public double _PVPower {
            get {
                return this._PVPowerField;
            }
            set {
                this._PVPowerField = value;
            }
        }
        
        public bool _TripleGlazed {
            get {
                return this._TripleGlazedField;
            }
            set {
                this._TripleGlazedField = value;
            }
        }
        
        public bool _DoubleGlazed {
            get {
                return this._DoubleGlazedField;
            }
            set {
                this._DoubleGlazedField = value;
            }
        }
        
        public bool _SecondaryGlazed {
            get {
                return this._SecondaryGlazedField;
            }
            set {
                this._SecondaryGlazedField = value;
            }
        }
        
        public double _RoofArea {
            get {
                return this._RoofAreaField;
            }
            set {
                this._RoofAreaField = value;
            }
        }
        
        public double _RoofAreaExtension {
            get {
                return this._RoofAreaExtensionField;
            }
            set {
                this._RoofAreaExtensionField = value;
            }
        }
        
        public double _RoofAreaExtension2 {
            get {
                return this._RoofAreaExtension2Field;
            }
            set {
                this._RoofAreaExtension2Field = value;
            }
        }
        
        /// <summary>
        /// The roof area and the roof wall area are separate doubles for each part. Nothing adds
        /// _RoofWallArea into _RoofArea, or the reverse, for the main part or any extension.
        /// </summary>
        public double _RoofWallArea {
            get {
                return this._RoofWallAreaField;
            }
            set {
                this._RoofWallAreaField = value;
            }
        }
        
        public double _RoofWallAreaExtension {
            get {
                return this._RoofWallAreaExtensionField;
            }
            set {
                this._RoofWallAreaExtensionField = value;
            }
        }
        
        public double _RoofWallAreaExtension2 {
            get {
                return this._RoofWallAreaExtension2Field;
            }
            set {
                this._RoofWallAreaExtension2Field = value;
            }
        }
        
        public bool _TimerPresent {
            get {
                return this._TimerPresentField;
            }
            set {
                this._TimerPresentField = value;
            }
        }
        
        public double _RoofAreaExtension3 {
            get {
                return this._RoofAreaExtension3Field;
            }
            set {
                this._RoofAreaExtension3Field = value;
            }
        }
        
        public double _RoofAreaExtension4 {
            get {
                return this._RoofAreaExtension4Field;
            }
            set {
                this._RoofAreaExtension4Field = value;
            }
        }
        
        public double _RoofWallAreaExtension3 {
            get {
                return this._RoofWallAreaExtension3Field;
            }
            set {
                this._RoofWallAreaExtension3Field = value;
            }
        }
        
        public double _RoofWallAreaExtension4 {
            get {
                return this._RoofWallAreaExtension4Field;
            }
            set {
                this._RoofWallAreaExtension4Field = value;
            }
        }
        
        /// <summary>
        /// The conservatory and door percentages are unbounded doubles with no link to each other
        /// or to the glazing percentages. 60 and 50 are both kept even though they add up to 110.
        /// </summary>
        public double _ConservatoryPercentage {
            get {
                return this._ConservatoryPercentageField;
            }
            set {
                this._ConservatoryPercentageField = value;
            }
        }
        
        public double _DoorPercentage {
            get {
                return this._DoorPercentageField;
            }
            set {
                this._DoorPercentageField = value;
            }
        }
        
        /// <summary>
        /// _DGPercentage_D and _DGPercentage_O are two more doubles beside _DGPercentage, and none
        /// of the three is computed from the others. Setting _DGPercentage to 40 leaves both
        /// suffixed values where they were.
        /// </summary>
        public double _DGPercentage_D {
            get {
                return this._DGPercentage_DField;
            }
            set {
                this._DGPercentage_DField = value;
            }
        }
        
        public double _DGPercentage_O {
            get {
                return this._DGPercentage_OField;
            }
            set {
                this._DGPercentage_OField = value;
            }
        }
        
        public string _FloorTypeExtension {
            get {
                return this._FloorTypeExtensionField;
            }
            set {
                this._FloorTypeExtensionField = value;
            }
        }
        
        public string _FloorTypeExtension2 {
            get {
                return this._FloorTypeExtension2Field;
            }
            set {
                this._FloorTypeExtension2Field = value;
            }
        }
        
        public string _FloorTypeExtension3 {
            get {
                return this._FloorTypeExtension3Field;
            }
            set {
                this._FloorTypeExtension3Field = value;
            }
        }
        
        public string _FloorTypeExtension4 {
            get {
                return this._FloorTypeExtension4Field;
            }
            set {
                this._FloorTypeExtension4Field = value;
            }
        }
        
        /// <summary>
        /// _HeatSource is a single string with no _2 form and no link to the heating codes. It
        /// holds whatever text the caller last wrote.
        /// </summary>
        public string _HeatSource {
            get {
                return this._HeatSourceField;
            }
            set {
                this._HeatSourceField = value;
            }
        }
        
        /// <summary>
        /// The FGHRS illustrative flags come as a pair, 1 and 2. No other FGHRS member appears
        /// among these properties, so the two bools stand alone.
        /// </summary>
        public bool _FGHRSIllustrative1 {
            get {
                return this._FGHRSIllustrative1Field;
            }
            set {
                this._FGHRSIllustrative1Field = value;
            }
        }
        
        public bool _FGHRSIllustrative2 {
            get {
                return this._FGHRSIllustrative2Field;
            }
            set {
                this._FGHRSIllustrative2Field = value;
            }
        }
        
        /// <summary>
        /// _WWHRSIllustrative1 and _WWHRSIllustrative2 are not linked to WWHRSPresent1 and
        /// WWHRSPresent2. An illustrative flag set to true while the matching present flag is false
        /// is stored as is.
        /// </summary>
        public bool _WWHRSIllustrative1 {
            get {
                return this._WWHRSIllustrative1Field;
            }
            set {
                this._WWHRSIllustrative1Field = value;
            }
        }
        
        public bool _WWHRSIllustrative2 {
            get {
                return this._WWHRSIllustrative2Field;
            }
            set {
                this._WWHRSIllustrative2Field = value;
            }
        }
        
        public string _GroundFloorInsulationThicknessAssumed {
            get {
                return this._GroundFloorInsulationThicknessAssumedField;
            }
            set {
                this._GroundFloorInsulationThicknessAssumedField = value;
            }
        }
        
        public string _GroundFloorInsulationThicknessAssumedExtension {
            get {
                return this._GroundFloorInsulationThicknessAssumedExtensionField;
            }
            set {
                this._GroundFloorInsulationThicknessAssumedExtensionField = value;
            }
        }
        
        public string _GroundFloorInsulationThicknessAssumedExtension2 {
            get {
                return this._GroundFloorInsulationThicknessAssumedExtension2Field;
            }
            set {
                this._GroundFloorInsulationThicknessAssumedExtension2Field = value;
            }
        }
        
        public string _GroundFloorInsulationThicknessAssumedExtension3 {
            get {
                return this._GroundFloorInsulationThicknessAssumedExtension3Field;
            }
            set {
                this._GroundFloorInsulationThicknessAssumedExtension3Field = value;
            }
        }
        
        public string _GroundFloorInsulationThicknessAssumedExtension4 {
            get {
                return this._GroundFloorInsulationThicknessAssumedExtension4Field;
            }
            set {
                this._GroundFloorInsulationThicknessAssumedExtension4Field = value;
            }
        }
        
        /// <summary>
        /// Lowercase p names are kept as declared, since external code binds to them by name.
        /// </summary>
        public int pSelectedIndex {
            get {
                return this.pSelectedIndexField;
            }
            set {
                this.pSelectedIndexField = value;
            }
        }
        
        /// <summary>
        /// Only one location and one orientation are held, not one per index. Values for several
        /// windows cannot be kept in these two members at the same time.
        /// </summary>
        public string pWindowLocation {
            get {
                return this.pWindowLocationField;
            }
            set {
                this.pWindowLocationField = value;
            }
        }
        
        public string pWindowOrientation {
            get {
                return this.pWindowOrientationField;
            }
            set {
                this.pWindowOrientationField = value;
            }
        }
        
        public bool pDoubleGlazingValuesKnown {
            get {
                return this.pDoubleGlazingValuesKnownField;
            }
            set {
                this.pDoubleGlazingValuesKnownField = value;
            }
        }
        
        public double pDoubleGlazingUValue {
            get {
                return this.pDoubleGlazingUValueField;
            }
            set {
                this.pDoubleGlazingUValueField = value;
            }
        }
        
        public double pDoubleGlazingGValue {
            get {
                return this.pDoubleGlazingGValueField;
            }
            set {
                this.pDoubleGlazingGValueField = value;
            }
        }
        
        /// <summary>
        /// The source string is not tied to pDoubleGlazingValuesKnown. It can hold text while the
        /// flag is false, or stay null while the flag is true.
        /// </summary>
        public string pDoubleGlazingSource {
            get {
                return this.pDoubleGlazingSourceField;
            }
            set {
                this.pDoubleGlazingSourceField = value;
            }
        }
        
        /// <summary>
        /// pWindowType is free text and does not set pRooflight, so the window type and the
        /// rooflight flag can disagree.
        /// </summary>
        public string pWindowType {
            get {
                return this.pWindowTypeField;
            }
            set {
                this.pWindowTypeField = value;
            }
        }
        
        public double pWindowArea {
            get {
                return this.pWindowAreaField;
            }
            set {
                this.pWindowAreaField = value;
            }
        }
        
        public bool pRooflight {
            get {
                return this.pRooflightField;
            }
            set {
                this.pRooflightField = value;
            }
        }
        
        /// <summary>
        /// The four p heating type strings are not declared in number order: types 3 and 4 come
        /// after the boiler strings. Each is set on its own, and none is derived from another.
        /// </summary>
        public string pPrimaryHeatingType1 {
            get {
                return this.pPrimaryHeatingType1Field;
            }
            set {
                this.pPrimaryHeatingType1Field = value;
            }
        }
        
        public string pPrimaryHeatingType2 {
            get {
                return this.pPrimaryHeatingType2Field;
            }
            set {
                this.pPrimaryHeatingType2Field = value;
            }
        }
        
        public string pBoilerSelect {
            get {
                return this.pBoilerSelectField;
            }
            set {
                this.pBoilerSelectField = value;
            }
        }
        
        public string pBoilerManufacturer {
            get {
                return this.pBoilerManufacturerField;
            }
            set {
                this.pBoilerManufacturerField = value;
            }
        }
        
        public string pBoilerModel {
            get {
                return this.pBoilerModelField;
            }
            set {
                this.pBoilerModelField = value;
            }
        }
        
        public string pBoilerVersion {
            get {
                return this.pBoilerVersionField;
            }
            set {
                this.pBoilerVersionField = value;
            }
        }
        
        public string pPrimaryHeatingType3 {
            get {
                return this.pPrimaryHeatingType3Field;
            }
            set {
                this.pPrimaryHeatingType3Field = value;
            }
        }
        
        public string pPrimaryHeatingType4 {
            get {
                return this.pPrimaryHeatingType4Field;
            }
            set {
                this.pPrimaryHeatingType4Field = value;
            }
        }
        
        public long pBoilerCode {
            get {
                return this.pBoilerCodeField;
            }
            set {
                this.pBoilerCodeField = value;
            }
        }
        
        /// <summary>
        /// pBoilerEfficiency is separate from BoilerEfficiency and BoilerEfficiency_2. A value of
        /// 88.5 written here cannot be read through either of them.
        /// </summary>
        public double pBoilerEfficiency {
            get {
                return this.pBoilerEfficiencyField;
            }
            set {
                this.pBoilerEfficiencyField = value;
            }
        }
        
        public long pHeatingCodePrimary {
            get {
                return this.pHeatingCodePrimaryField;
            }
            set {
                this.pHeatingCodePrimaryField = value;
            }
        }
        
        public long pFuelCodePrimary {
            get {
                return this.pFuelCodePrimaryField;
            }
            set {
                this.pFuelCodePrimaryField = value;
            }
        }
        
        public long pHeatingCodeControls {
            get {
                return this.pHeatingCodeControlsField;
            }
            set {
                this.pHeatingCodeControlsField = value;
            }
        }
        
        /// <summary>
        /// The control type here is a string while pHeatingCodeControls is a long. The two are
        /// stored separately and can disagree.
        /// </summary>
        public string pPrimaryHeatingControlType {
            get {
                return this.pPrimaryHeatingControlTypeField;
            }
            set {
                this.pPrimaryHeatingControlTypeField = value;
            }
        }
        
        /// <summary>
        /// pFlueType matches _FlueType by name only. Assigning it changes neither _FlueType nor
        /// _FlueType_2.
        /// </summary>
        public string pFlueType {
            get {
                return this.pFlueTypeField;
            }
            set {
                this.pFlueTypeField = value;
            }
        }
        
        public bool pFanAssistedPresent {
            get {
                return this.pFanAssistedPresentField;
            }
            set {
                this.pFanAssistedPresentField = value;
            }
        }
        
        /// <summary>
        /// The emitter type is a free string held once for the selected entry. It is not checked
        /// against any of pPrimaryHeatingType1 to pPrimaryHeatingType4.
        /// </summary>
        public string pPrimaryHeatingEmitterType {
            get {
                return this.pPrimaryHeatingEmitterTypeField;
            }
            set {
                this.pPrimaryHeatingEmitterTypeField = value;
            }
        }
        
        public string p_MainType {
            get {
                return this.p_MainTypeField;
            }
            set {
                this.p_MainTypeField = value;
            }
        }
        
        public string p_StoreType {
            get {
                return this.p_StoreTypeField;
            }
            set {
                this.p_StoreTypeField = value;
            }
        }
        
        public double p_StoreVolume {
            get {
                return this.p_StoreVolumeField;
            }
            set {
                this.p_StoreVolumeField = value;
            }
        }
        
        public string p_StoreInsulationType {
            get {
                return this.p_StoreInsulationTypeField;
            }
            set {
                this.p_StoreInsulationTypeField = value;
            }
        }
        
        public double p_StoreInsulationThickness {
            get {
                return this.p_StoreInsulationThicknessField;
            }
            set {
                this.p_StoreInsulationThicknessField = value;
            }
        }
        
        public string p_LastYearOfManufacture {
            get {
                return this.p_LastYearOfManufactureField;
            }
            set {
                this.p_LastYearOfManufactureField = value;
            }
        }
        
        /// <summary>
        /// pCondensingBoiler and pAutoFanAssisted correspond by name to CondensingBoiler and
        /// AutoFanAssisted, but each is written on its own. A reader comparing the p values with
        /// the entry values sees them differ until a caller copies them across.
        /// </summary>
        public bool pCondensingBoiler {
            get {
                return this.pCondensingBoilerField;
            }
            set {
                this.pCondensingBoilerField = value;
            }
        }
        
        public bool pAutoFanAssisted {
            get {
                return this.pAutoFanAssistedField;
            }
            set {
                this.pAutoFanAssistedField = value;
            }
        }
        
        /// <summary>
        /// -0.0 stored here compares equal to 0.0 under ==, so a reader cannot use == to tell an
        /// assigned negative zero from the default value.
        /// </summary>
        public double p_BoilerECase {
            get {
                return this.p_BoilerECaseField;
            }
            set {
                this.p_BoilerECaseField = value;
            }
        }
    }
}
