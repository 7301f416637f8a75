/*
 * Holds one survey record of building fabric, heating, hot water and rating values as public
 * mutable fields, and gives it copying and value comparison. Callers fill the record by writing
 * the fields directly; nothing checks ranges, nulls or consistency between related fields on the
 * way in. Clone passes the current instance to the copy constructor, which assigns each field from
 * the source in declaration order. Equals walks the same fields in the same order and returns
 * false at the first mismatch. A field added to the declarations must also be added to the copy
 * constructor and to Equals, or copies will drop it and comparisons will ignore it.
 */
namespace Lifespan.Transfer_Objects {
  /// <summary>
  /// Implements ICloneable, so Clone is typed as System.Object and callers must cast its result
  /// back. With plain public fields there are no setters to hook, so a negative area, an
  /// out-of-range count or a null string is stored exactly as written. Two instances are only
  /// linked by the strings they share after a copy, and strings are immutable.
  /// </summary>
  public class SAP2001Data: System.ICloneable {
    /// <summary>
    /// After the parameterless constructor, numeric fields such as this Int32 hold 0, Boolean
    /// fields hold false, String fields hold null and the two Nullable&lt;DateTime&gt; fields hold
    /// no value. Equals treats those defaults like any other value, so two freshly built instances
    /// compare equal.
    /// </summary>
    public System.Int32 BoilerCode;
    /// <summary>
    /// A nullable date, so "no date" is a state distinct from every real DateTime, including
    /// DateTime.MinValue. Equals compares HasValue first and only then the dates themselves, so a
    /// missing date never matches a present one.
    /// </summary>
    public System.Nullable<System.DateTime> BoilerDatabaseDate;
    /// <summary>
    /// String fields like this are compared in Equals with the == operator, which compares
    /// characters ordinally and case-sensitively. "Combi" and "combi" differ, and null differs from
    /// the empty string, so whatever normalisation callers want must happen before the value is
    /// stored.
    /// </summary>
    public System.String BoilerDatabaseVersion;
    public System.Double BoilerEfficiency;
    public System.String BoilerManufacturer;
    public System.String BoilerModel;
    public System.String BoilerOptions;
    public System.String BoilerSelect;
    public System.String BoilerType;
    public System.String BoilerVersion;
    /// <summary>
    /// Double fields are compared with exact equality, with no tolerance. For example 0.1 + 0.2
    /// evaluates to 0.30000000000000004, so a value computed that way does not equal a stored 0.3.
    /// A NaN in any double field makes Equals return false even against that instance's own clone.
    /// </summary>
    public System.Double CarbonIndex;
    public System.Double CarbonValue;
    public System.Double CHPElectricalEfficiency;
    public System.Double CHPfraction;
    public System.Double CHPHeatEfficiency;
    public System.Double CO2Emissions;
    public System.String Comments;
    /// <summary>
    /// Boolean flags default to false, so after construction a record cannot tell "not present"
    /// apart from "never filled in".
    /// </summary>
    public System.Boolean CompensatorPresent;
    public System.String ConsultantName;
    /// <summary>
    /// Int16 field, holding values from -32768 to 32767. Equals widens both sides to int before
    /// comparing, so the stored value itself is what matters.
    /// </summary>
    public System.Int16 ControlEfficiencyAdjustment;
    public System.Boolean CylinderPresent;
    public System.Boolean CylinderStatPresent;
    /// <summary>
    /// Three numbered door slots follow, each with the same eight fields: air gap, area, coating,
    /// construction, description, frame, half-glazed flag and U-value. The slots are independent;
    /// nothing here records how many are in use or requires a lower slot to be filled before a
    /// higher one.
    /// </summary>
    public System.String DoorType1AirGap;
    public System.Double DoorType1Area;
    public System.String DoorType1Coating;
    public System.String DoorType1Construction;
    public System.String DoorType1Description;
    public System.String DoorType1Frame;
    /// <summary>
    /// HalfGlazed is the only Boolean in each door slot. It is stored alongside the slot's U-value
    /// without being derived from it or driving it.
    /// </summary>
    public System.Boolean DoorType1HalfGlazed;
    public System.Double DoorType1UValue;
    public System.String DoorType2AirGap;
    public System.Double DoorType2Area;
    public System.String DoorType2Coating;
    public System.String DoorType2Construction;
    public System.String DoorType2Description;
    public System.String DoorType2Frame;
    public System.Boolean DoorType2HalfGlazed;
    public System.Double DoorType2UValue;
    public System.String DoorType3AirGap;
    public System.Double DoorType3Area;
    public System.String DoorType3Coating;
    public System.String DoorType3Construction;
    public System.String DoorType3Description;
    public System.String DoorType3Frame;
    public System.Boolean DoorType3HalfGlazed;
    public System.Double DoorType3UValue;
    public System.Boolean DraughtLobbyPresent;
    public System.Boolean ElementalCompliance;
    /// <summary>
    /// EnergyCode, like BoilerCode and PropertyCode, is an Int32 compared by plain value. None of
    /// the three is used here as an identity, so two records with the same PropertyCode but any
    /// other differing field are not equal.
    /// </summary>
    public System.Int32 EnergyCode;
    public System.Double EnergyCost;
    public System.Boolean FanAssistedPresent;
    /// <summary>
    /// Area and height pairs are held per floor for ground, first, second and third floors. No
    /// total area, volume or storey count is derived from them in this type, and NoOfStoreys is
    /// stored separately without being checked against how many floors have non-zero values.
    /// </summary>
    public System.Double FirstFloorArea;
    public System.Double FirstFloorHeight;
    public System.Double GasFireEfficiency;
    public System.String GasFireManufacturer;
    public System.String GasFireModel;
    public System.String GasFireSelect;
    public System.String GasFireTestMethod;
    public System.Double GroundFloorArea;
    public System.Double GroundFloorHeight;
    /// <summary>
    /// Ground floor insulation thickness is held as text, while OtherHotWaterInsulationThickness is
    /// a Double. Because Equals compares strings by characters, "50" and "50.0" here count as
    /// different values even though they read as the same number.
    /// </summary>
    public System.String GroundFloorInsulationThickness;
    public System.String GroundFloorInsulationType;
    public System.Double GroundFloorPerimeter;
    public System.Double GroundFloorUValue;
    public System.String HeatingSystemControlType;
    public System.String HotWaterHeatingType;
    public System.String HotWaterInsulationThickness;
    public System.String HotWaterInsulationType;
    public System.String HotWaterSystemType;
    public System.Boolean HotWaterThermalStorePresent;
    /// <summary>
    /// HotWaterVolume is a String, while OtherHotWaterVolume further down is a Double. The two are
    /// stored and compared independently, so changing one does not affect the other.
    /// </summary>
    public System.String HotWaterVolume;
    public System.Boolean IntegratedThermalStorePresent;
    public System.Int32 KeepHotElectric;
    public System.String KeepHotFacility;
    public System.Double LivingRoomArea;
    public System.String MainsDistributionType;
    /// <summary>
    /// The NoOf counts are Int16, so each holds at most 32767, and negative counts are accepted as
    /// stored.
    /// </summary>
    public System.Int16 NoOfChimneys;
    public System.Int16 NoOfFanAssisted;
    public System.Int16 NoOfFansVents;
    public System.Int16 NoOfFlues;
    public System.Int16 NoOfPumpsHeated;
    public System.Int16 NoOfPumpsUnheated;
    /// <summary>
    /// Unlike the neighbouring NoOf counts, NoOfShelteredSides is a Double. It can hold fractional
    /// values such as 2.5, and it is compared with exact double equality, so 2.5 and 2.5000001
    /// differ.
    /// </summary>
    public System.Double NoOfShelteredSides;
    public System.Int16 NoOfStoreys;
    public System.Int16 NoOfWarmAir;
    public System.Boolean OilPumpPresent;
    public System.Double OtherArea;
    public System.String OtherDescription;
    public System.Double OtherHotWaterInsulationThickness;
    public System.Double OtherHotWaterVolume;
    public System.Double OtherUValue;
    /// <summary>
    /// Stored as an Int16 with no clamping. A value of 150 or -5 is kept and compared as it stands,
    /// so any percentage range has to be enforced by whoever writes the field.
    /// </summary>
    public System.Int16 PercentDraughtStripped;
    public System.Double PressureTestLeakageRate;
    public System.Boolean PressureTestPresent;
    public System.String PrimaryHeatingFuel;
    /// <summary>
    /// A second primary fuel string sits beside PrimaryHeatingFuel. Both are compared
    /// independently, so swapping the two values between fields makes the records unequal.
    /// </summary>
    public System.String PrimaryHeatingFuel2;
    public System.String PrimaryHeatingType;
    public System.Int32 PropertyCode;
    /// <summary>
    /// The declarations run in alphabetical order ignoring case, which places the RoofLight2 fields
    /// before the RoofLight fields because the digit sorts before the letter A. The copy
    /// constructor and Equals keep this same order, so a new field is easiest to keep in step by
    /// inserting it at its alphabetical position in all three places.
    /// </summary>
    public System.String RoofLight2AirGap;
    public System.String RoofLight2Angle;
    public System.Double RoofLight2Area;
    public System.String RoofLight2Coating;
    public System.String RoofLight2Construction;
    public System.String RoofLight2Frame;
    public System.String RoofLight2Orientation;
    public System.Double RoofLight2UValue;
    /// <summary>
    /// Each roof light and window slot pairs a Double U-value with a Boolean override flag. This
    /// type stores and compares the two independently and never uses the flag to choose or change
    /// the U-value.
    /// </summary>
    public System.Boolean RoofLight2UValueOverride;
    public System.String RoofLightAirGap;
    public System.String RoofLightAngle;
    public System.Double RoofLightArea;
    public System.String RoofLightCoating;
    public System.String RoofLightConstruction;
    public System.String RoofLightFrame;
    public System.String RoofLightOrientation;
    public System.Double RoofLightUValue;
    public System.Boolean RoofLightUValueOverride;
    /// <summary>
    /// Three numbered roof slots follow, each holding area, construction, finish and U-value. As
    /// with doors and walls, unused slots simply keep their defaults: 0 for the doubles and null
    /// for the strings.
    /// </summary>
    public System.Double RoofType1Area;
    public System.String RoofType1Construction;
    public System.String RoofType1Finish;
    public System.Double RoofType1UValue;
    public System.Double RoofType2Area;
    public System.String RoofType2Construction;
    public System.String RoofType2Finish;
    public System.Double RoofType2UValue;
    public System.Double RoofType3Area;
    public System.String RoofType3Construction;
    public System.String RoofType3Finish;
    public System.Double RoofType3UValue;
    /// <summary>
    /// The Int16 rating and the Double value are separate fields, and neither is computed from the
    /// other or from the fabric fields here. If one is updated, the other has to be updated by the
    /// caller.
    /// </summary>
    public System.Int16 SAPrating;
    public System.String SAPsystem;
    public System.Double SAPvalue;
    public System.String SAPversion;
    public System.String SecondaryHeatingSubType;
    public System.String SecondaryHeatingType;
    public System.Double SecondFloorArea;
    public System.Double SecondFloorHeight;
    public System.String Shading;
    public System.Double SolarHeatingArea;
    public System.Boolean SolarHeatingPresent;
    public System.String StorageCombinationBoiler;
    public System.String StorageCombinationBoilerAge;
    public System.String Structure;
    /// <summary>
    /// The second nullable date in the record. Equals handles it with the same HasValue-then-value
    /// comparison as BoilerDatabaseDate.
    /// </summary>
    public System.Nullable<System.DateTime> SurveyDate;
    public System.String SurveyorName;
    public System.Boolean ThermalStoreCPSUAiringCupboard;
    public System.Double ThirdFloorArea;
    public System.Double ThirdFloorHeight;
    public System.String UnderFloorHeatingType;
    public System.String VentilationType;
    /// <summary>
    /// Three numbered wall slots follow, each with area, construction and U-value, three fields per
    /// slot.
    /// </summary>
    public System.Double WallType1Area;
    public System.String WallType1Construction;
    public System.Double WallType1UValue;
    public System.Double WallType2Area;
    public System.String WallType2Construction;
    public System.Double WallType2UValue;
    public System.Double WallType3Area;
    public System.String WallType3Construction;
    public System.Double WallType3UValue;
    /// <summary>
    /// Eight numbered window slots follow, each with the same eight fields: air gap, area, coating,
    /// construction, frame, orientation, U-value and U-value override flag. That makes 64 of the
    /// record's fields, each copied and compared individually.
    /// </summary>
    public System.String WindowType1AirGap;
    public System.Double WindowType1Area;
    public System.String WindowType1Coating;
    public System.String WindowType1Construction;
    public System.String WindowType1Frame;
    public System.String WindowType1Orientation;
    public System.Double WindowType1UValue;
    public System.Boolean WindowType1UValueOverride;
    public System.String WindowType2AirGap;
    public System.Double WindowType2Area;
    public System.String WindowType2Coating;
    public System.String WindowType2Construction;
    public System.String WindowType2Frame;
    public System.String WindowType2Orientation;
    public System.Double WindowType2UValue;
    public System.Boolean WindowType2UValueOverride;
    public System.String WindowType3AirGap;
    public System.Double WindowType3Area;
    public System.String WindowType3Coating;
    public System.String WindowType3Construction;
    public System.String WindowType3Frame;
    public System.String WindowType3Orientation;
    public System.Double WindowType3UValue;
    public System.Boolean WindowType3UValueOverride;
    public System.String WindowType4AirGap;
    public System.Double WindowType4Area;
    public System.String WindowType4Coating;
    public System.String WindowType4Construction;
    public System.String WindowType4Frame;
    public System.String WindowType4Orientation;
    public System.Double WindowType4UValue;
    public System.Boolean WindowType4UValueOverride;
    public System.String WindowType5AirGap;
    public System.Double WindowType5Area;
    public System.String WindowType5Coating;
    public System.String WindowType5Construction;
    public System.String WindowType5Frame;
    public System.String WindowType5Orientation;
    public System.Double WindowType5UValue;
    public System.Boolean WindowType5UValueOverride;
    public System.String WindowType6AirGap;
    public System.Double WindowType6Area;
    public System.String WindowType6Coating;
    public System.String WindowType6Construction;
    public System.String WindowType6Frame;
    public System.String WindowType6Orientation;
    public System.Double WindowType6UValue;
    public System.Boolean WindowType6UValueOverride;
    public System.String WindowType7AirGap;
    public System.Double WindowType7Area;
    public System.String WindowType7Coating;
    public System.String WindowType7Construction;
    public System.String WindowType7Frame;
    public System.String WindowType7Orientation;
    public System.Double WindowType7UValue;
    public System.Boolean WindowType7UValueOverride;
    public System.String WindowType8AirGap;
    public System.Double WindowType8Area;
    public System.String WindowType8Coating;
    public System.String WindowType8Construction;
    public System.String WindowType8Frame;
    public System.String WindowType8Orientation;
    public System.Double WindowType8UValue;
    public System.Boolean WindowType8UValueOverride;
    /// <summary>
    /// Held as text rather than a number, so Equals compares its characters and not any numeric
    /// temperature.
    /// </summary>
    public System.String WinterOperatingTemperature;
    /// <summary>
    /// The two wooden floor flags are independent Booleans. A record may hold WoodenFloorSealed
    /// true while WoodenFloorPresent is false, and nothing here rejects that combination.
    /// </summary>
    public System.Boolean WoodenFloorPresent;
    public System.Boolean WoodenFloorSealed;

    /// <summary>
    /// Leaves every field at its language default. Equals therefore treats two instances built this
    /// way as equal until a field is written.
    /// </summary>
    public SAP2001Data() {
    }

    /// <summary>
    /// Builds an independent copy by assigning each field from o in declaration order. Value-type
    /// fields, including the nullable dates, are copied by value, and string fields share the same
    /// immutable string objects, so a later write to either instance does not show in the other.
    /// Passing null throws NullReferenceException at the first field read.
    /// </summary>
    public SAP2001Data(SAP2001Data o) {
      this.BoilerCode = o.BoilerCode;
      // Assigning a Nullable<DateTime> copies both its HasValue state and its date, so a missing
      // date stays missing in the copy.
      this.BoilerDatabaseDate = o.BoilerDatabaseDate;
      this.BoilerDatabaseVersion = o.BoilerDatabaseVersion;
      this.BoilerEfficiency = o.BoilerEfficiency;
      this.BoilerManufacturer = o.BoilerManufacturer;
      this.BoilerModel = o.BoilerModel;
      this.BoilerOptions = o.BoilerOptions;
      this.BoilerSelect = o.BoilerSelect;
      this.BoilerType = o.BoilerType;
      this.BoilerVersion = o.BoilerVersion;
      this.CarbonIndex = o.CarbonIndex;
      this.CarbonValue = o.CarbonValue;
      this.CHPElectricalEfficiency = o.CHPElectricalEfficiency;
      this.CHPfraction = o.CHPfraction;
      this.CHPHeatEfficiency = o.CHPHeatEfficiency;
      this.CO2Emissions = o.CO2Emissions;
      this.Comments = o.Comments;
      this.CompensatorPresent = o.CompensatorPresent;
      this.ConsultantName = o.ConsultantName;
      this.ControlEfficiencyAdjustment = o.ControlEfficiencyAdjustment;
      this.CylinderPresent = o.CylinderPresent;
      this.CylinderStatPresent = o.CylinderStatPresent;
      // The door slot assignments mirror the declaration groups one to one. A field added to a
      // slot must be added here too, or copies will silently reset it to its default.
      this.DoorType1AirGap = o.DoorType1AirGap;
      this.DoorType1Area = o.DoorType1Area;
      this.DoorType1Coating = o.DoorType1Coating;
      this.DoorType1Construction = o.DoorType1Construction;
      this.DoorType1Description = o.DoorType1Description;
      this.DoorType1Frame = o.DoorType1Frame;
      this.DoorType1HalfGlazed = o.DoorType1HalfGlazed;
      this.DoorType1UValue = o.DoorType1UValue;
      this.DoorType2AirGap = o.DoorType2AirGap;
      this.DoorType2Area = o.DoorType2Area;
      this.DoorType2Coating = o.DoorType2Coating;
      this.DoorType2Construction = o.DoorType2Construction;
      this.DoorType2Description = o.DoorType2Description;
      this.DoorType2Frame = o.DoorType2Frame;
      this.DoorType2HalfGlazed = o.DoorType2HalfGlazed;
      this.DoorType2UValue = o.DoorType2UValue;
      this.DoorType3AirGap = o.DoorType3AirGap;
      this.DoorType3Area = o.DoorType3Area;
      this.DoorType3Coating = o.DoorType3Coating;
      this.DoorType3Construction = o.DoorType3Construction;
      this.DoorType3Description = o.DoorType3Description;
      this.DoorType3Frame = o.DoorType3Frame;
      this.DoorType3HalfGlazed = o.DoorType3HalfGlazed;
      this.DoorType3UValue = o.DoorType3UValue;
      this.DraughtLobbyPresent = o.DraughtLobbyPresent;
      this.ElementalCompliance = o.ElementalCompliance;
      this.EnergyCode = o.EnergyCode;
      this.EnergyCost = o.EnergyCost;
      this.FanAssistedPresent = o.FanAssistedPresent;
      this.FirstFloorArea = o.FirstFloorArea;
      this.FirstFloorHeight = o.FirstFloorHeight;
      this.GasFireEfficiency = o.GasFireEfficiency;
      this.GasFireManufacturer = o.GasFireManufacturer;
      this.GasFireModel = o.GasFireModel;
      this.GasFireSelect = o.GasFireSelect;
      this.GasFireTestMethod = o.GasFireTestMethod;
      this.GroundFloorArea = o.GroundFloorArea;
      this.GroundFloorHeight = o.GroundFloorHeight;
      this.GroundFloorInsulationThickness = o.GroundFloorInsulationThickness;
      this.GroundFloorInsulationType = o.GroundFloorInsulationType;
      this.GroundFloorPerimeter = o.GroundFloorPerimeter;
      this.GroundFloorUValue = o.GroundFloorUValue;
      this.HeatingSystemControlType = o.HeatingSystemControlType;
      this.HotWaterHeatingType = o.HotWaterHeatingType;
      this.HotWaterInsulationThickness = o.HotWaterInsulationThickness;
      this.HotWaterInsulationType = o.HotWaterInsulationType;
      this.HotWaterSystemType = o.HotWaterSystemType;
      this.HotWaterThermalStorePresent = o.HotWaterThermalStorePresent;
      this.HotWaterVolume = o.HotWaterVolume;
      this.IntegratedThermalStorePresent = o.IntegratedThermalStorePresent;
      this.KeepHotElectric = o.KeepHotElectric;
      this.KeepHotFacility = o.KeepHotFacility;
      this.LivingRoomArea = o.LivingRoomArea;
      this.MainsDistributionType = o.MainsDistributionType;
      this.NoOfChimneys = o.NoOfChimneys;
      this.NoOfFanAssisted = o.NoOfFanAssisted;
      this.NoOfFansVents = o.NoOfFansVents;
      this.NoOfFlues = o.NoOfFlues;
      this.NoOfPumpsHeated = o.NoOfPumpsHeated;
      this.NoOfPumpsUnheated = o.NoOfPumpsUnheated;
      this.NoOfShelteredSides = o.NoOfShelteredSides;
      this.NoOfStoreys = o.NoOfStoreys;
      this.NoOfWarmAir = o.NoOfWarmAir;
      this.OilPumpPresent = o.OilPumpPresent;
      this.OtherArea = o.OtherArea;
      this.OtherDescription = o.OtherDescription;
      this.OtherHotWaterInsulationThickness = o.OtherHotWaterInsulationThickness;
      this.OtherHotWaterVolume = o.OtherHotWaterVolume;
      this.OtherUValue = o.OtherUValue;
      this.PercentDraughtStripped = o.PercentDraughtStripped;
      this.PressureTestLeakageRate = o.PressureTestLeakageRate;
      this.PressureTestPresent = o.PressureTestPresent;
      this.PrimaryHeatingFuel = o.PrimaryHeatingFuel;
      this.PrimaryHeatingFuel2 = o.PrimaryHeatingFuel2;
      this.PrimaryHeatingType = o.PrimaryHeatingType;
      this.PropertyCode = o.PropertyCode;
      // RoofLight2 is copied before RoofLight, following the same alphabetical order as the
      // declarations.
      this.RoofLight2AirGap = o.RoofLight2AirGap;
      this.RoofLight2Angle = o.RoofLight2Angle;
      this.RoofLight2Area = o.RoofLight2Area;
      this.RoofLight2Coating = o.RoofLight2Coating;
      this.RoofLight2Construction = o.RoofLight2Construction;
      this.RoofLight2Frame = o.RoofLight2Frame;
      this.RoofLight2Orientation = o.RoofLight2Orientation;
      this.RoofLight2UValue = o.RoofLight2UValue;
      this.RoofLight2UValueOverride = o.RoofLight2UValueOverride;
      this.RoofLightAirGap = o.RoofLightAirGap;
      this.RoofLightAngle = o.RoofLightAngle;
      this.RoofLightArea = o.RoofLightArea;
      this.RoofLightCoating = o.RoofLightCoating;
      this.RoofLightConstruction = o.RoofLightConstruction;
      this.RoofLightFrame = o.RoofLightFrame;
      this.RoofLightOrientation = o.RoofLightOrientation;
      this.RoofLightUValue = o.RoofLightUValue;
      this.RoofLightUValueOverride = o.RoofLightUValueOverride;
      this.RoofType1Area = o.RoofType1Area;
      this.RoofType1Construction = o.RoofType1Construction;
      this.RoofType1Finish = o.RoofType1Finish;
      this.RoofType1UValue = o.RoofType1UValue;
      this.RoofType2Area = o.RoofType2Area;
      this.RoofType2Construction = o.RoofType2Construction;
      this.RoofType2Finish = o.RoofType2Finish;
      this.RoofType2UValue = o.RoofType2UValue;
      this.RoofType3Area = o.RoofType3Area;
      this.RoofType3Construction = o.RoofType3Construction;
      this.RoofType3Finish = o.RoofType3Finish;
      this.RoofType3UValue = o.RoofType3UValue;
      this.SAPrating = o.SAPrating;
      this.SAPsystem = o.SAPsystem;
      this.SAPvalue = o.SAPvalue;
      this.SAPversion = o.SAPversion;
      this.SecondaryHeatingSubType = o.SecondaryHeatingSubType;
      this.SecondaryHeatingType = o.SecondaryHeatingType;
      this.SecondFloorArea = o.SecondFloorArea;
      this.SecondFloorHeight = o.SecondFloorHeight;
      this.Shading = o.Shading;
      this.SolarHeatingArea = o.SolarHeatingArea;
      this.SolarHeatingPresent = o.SolarHeatingPresent;
      this.StorageCombinationBoiler = o.StorageCombinationBoiler;
      this.StorageCombinationBoilerAge = o.StorageCombinationBoilerAge;
      this.Structure = o.Structure;
      // SurveyDate is copied with its null state, like BoilerDatabaseDate above.
      this.SurveyDate = o.SurveyDate;
      this.SurveyorName = o.SurveyorName;
      this.ThermalStoreCPSUAiringCupboard = o.ThermalStoreCPSUAiringCupboard;
      this.ThirdFloorArea = o.ThirdFloorArea;
      this.ThirdFloorHeight = o.ThirdFloorHeight;
      this.UnderFloorHeatingType = o.UnderFloorHeatingType;
      this.VentilationType = o.VentilationType;
      this.WallType1Area = o.WallType1Area;
      this.WallType1Construction = o.WallType1Construction;
      this.WallType1UValue = o.WallType1UValue;
      this.WallType2Area = o.WallType2Area;
      this.WallType2Construction = o.WallType2Construction;
      this.WallType2UValue = o.WallType2UValue;
      this.WallType3Area = o.WallType3Area;
      this.WallType3Construction = o.WallType3Construction;
      this.WallType3UValue = o.WallType3UValue;
      // The window slot assignments run through all eight slots in order. Each slot's
      // UValueOverride is copied along with its UValue, so a copy keeps the pair exactly as
      // stored.
      this.WindowType1AirGap = o.WindowType1AirGap;
      this.WindowType1Area = o.WindowType1Area;
      this.WindowType1Coating = o.WindowType1Coating;
      this.WindowType1Construction = o.WindowType1Construction;
      this.WindowType1Frame = o.WindowType1Frame;
      this.WindowType1Orientation = o.WindowType1Orientation;
      this.WindowType1UValue = o.WindowType1UValue;
      this.WindowType1UValueOverride = o.WindowType1UValueOverride;
      this.WindowType2AirGap = o.WindowType2AirGap;
      this.WindowType2Area = o.WindowType2Area;
      this.WindowType2Coating = o.WindowType2Coating;
      this.WindowType2Construction = o.WindowType2Construction;
      this.WindowType2Frame = o.WindowType2Frame;
      this.WindowType2Orientation = o.WindowType2Orientation;
      this.WindowType2UValue = o.WindowType2UValue;
      this.WindowType2UValueOverride = o.WindowType2UValueOverride;
      this.WindowType3AirGap = o.WindowType3AirGap;
      this.WindowType3Area = o.WindowType3Area;
      this.WindowType3Coating = o.WindowType3Coating;
      this.WindowType3Construction = o.WindowType3Construction;
      this.WindowType3Frame = o.WindowType3Frame;
      this.WindowType3Orientation = o.WindowType3Orientation;
      this.WindowType3UValue = o.WindowType3UValue;
      this.WindowType3UValueOverride = o.WindowType3UValueOverride;
      this.WindowType4AirGap = o.WindowType4AirGap;
      this.WindowType4Area = o.WindowType4Area;
      this.WindowType4Coating = o.WindowType4Coating;
      this.WindowType4Construction = o.WindowType4Construction;
      this.WindowType4Frame = o.WindowType4Frame;
      this.WindowType4Orientation = o.WindowType4Orientation;
      this.WindowType4UValue = o.WindowType4UValue;
      this.WindowType4UValueOverride = o.WindowType4UValueOverride;
      this.WindowType5AirGap = o.WindowType5AirGap;
      this.WindowType5Area = o.WindowType5Area;
      this.WindowType5Coating = o.WindowType5Coating;
      this.WindowType5Construction = o.WindowType5Construction;
      this.WindowType5Frame = o.WindowType5Frame;
      this.WindowType5Orientation = o.WindowType5Orientation;
      this.WindowType5UValue = o.WindowType5UValue;
      this.WindowType5UValueOverride = o.WindowType5UValueOverride;
      this.WindowType6AirGap = o.WindowType6AirGap;
      this.WindowType6Area = o.WindowType6Area;
      this.WindowType6Coating = o.WindowType6Coating;
      this.WindowType6Construction = o.WindowType6Construction;
      this.WindowType6Frame = o.WindowType6Frame;
      this.WindowType6Orientation = o.WindowType6Orientation;
      this.WindowType6UValue = o.WindowType6UValue;
      this.WindowType6UValueOverride = o.WindowType6UValueOverride;
      this.WindowType7AirGap = o.WindowType7AirGap;
      this.WindowType7Area = o.WindowType7Area;
      this.WindowType7Coating = o.WindowType7Coating;
      this.WindowType7Construction = o.WindowType7Construction;
      this.WindowType7Frame = o.WindowType7Frame;
      this.WindowType7Orientation = o.WindowType7Orientation;
      this.WindowType7UValue = o.WindowType7UValue;
      this.WindowType7UValueOverride = o.WindowType7UValueOverride;
      this.WindowType8AirGap = o.WindowType8AirGap;
      this.WindowType8Area = o.WindowType8Area;
      this.WindowType8Coating = o.WindowType8Coating;
      this.WindowType8Construction = o.WindowType8Construction;
      this.WindowType8Frame = o.WindowType8Frame;
      this.WindowType8Orientation = o.WindowType8Orientation;
      this.WindowType8UValue = o.WindowType8UValue;
      this.WindowType8UValueOverride = o.WindowType8UValueOverride;
      this.WinterOperatingTemperature = o.WinterOperatingTemperature;
      this.WoodenFloorPresent = o.WoodenFloorPresent;
      // The last assignment matches the last declared field. Comparing these two lists is a quick
      // check that no field has been missed.
      this.WoodenFloorSealed = o.WoodenFloorSealed;
    }

    /// <summary>
    /// Returns a fresh instance made by the copy constructor, typed as System.Object as ICloneable
    /// requires. Equals on the original and the clone returns true unless a double field holds NaN,
    /// because NaN never compares equal to itself.
    /// </summary>
    public System.Object Clone() {
      return new SAP2001Data(this);
    }

    /// <summary>
    /// Compares field by field in declaration order, returning false at the first difference, so
    /// the cost depends on how far into the list the first mismatch lies. True is returned only
    /// once each field has matched. The comparison follows the field list in the same order, so it
    /// has to be kept in step with the declarations and the copy constructor.
    /// </summary>
    public override System.Boolean Equals(System.Object obj) {
      if (obj == null) {
        throw new System.NullReferenceException("Object to be compared cannot be null");
      };

      // The cast sits inside a try so that any argument that is not a SAP2001Data, for example a
      // string, lands in the catch and returns false. An instance of a type derived from
      // SAP2001Data casts successfully and is compared on the fields declared here only.
      SAP2001Data o;
      try {
        o = (SAP2001Data)obj;
      } catch {
        return false;
      };

      // Each check below uses != and exits immediately on a difference. Later fields are then
      // never read, which is why only the first differing field decides the result.
      if (this.BoilerCode != o.BoilerCode) {
        return false;
      };

      // Nullable dates need two steps. If one side has a value and the other does not, the first
      // clause returns false. If both have values, the dates are compared with DateTime ==, which
      // compares ticks and ignores Kind. If both are null, both clauses are false and checking
      // continues.
      System.Nullable<System.DateTime> v = this.BoilerDatabaseDate;
      System.Nullable<System.DateTime> v2 = o.BoilerDatabaseDate;
      if (v.HasValue != v2.HasValue || (v.HasValue && (!(v.GetValueOrDefault() == v2.GetValueOrDefault())))) {
        return false;
      };

      // String != compares contents ordinally, so two distinct string objects with the same
      // characters pass. A null on one side and "" on the other fail.
      if (this.BoilerDatabaseVersion != o.BoilerDatabaseVersion) {
        return false;
      };

      // Exact double comparison: 0.0 and -0.0 count as equal, while any NaN fails even against
      // itself.
      if (this.BoilerEfficiency != o.BoilerEfficiency) {
        return false;
      };

      if (this.BoilerManufacturer != o.BoilerManufacturer) {
        return false;
      };

      if (this.BoilerModel != o.BoilerModel) {
        return false;
      };

      if (this.BoilerOptions != o.BoilerOptions) {
        return false;
      };

      if (this.BoilerSelect != o.BoilerSelect) {
        return false;
      };

      if (this.BoilerType != o.BoilerType) {
        return false;
      };

      if (this.BoilerVersion != o.BoilerVersion) {
        return false;
      };

      if (this.CarbonIndex != o.CarbonIndex) {
        return false;
      };

      if (this.CarbonValue != o.CarbonValue) {
        return false;
      };

      if (this.CHPElectricalEfficiency != o.CHPElectricalEfficiency) {
        return false;
      };

      if (this.CHPfraction != o.CHPfraction) {
        return false;
      };

      if (this.CHPHeatEfficiency != o.CHPHeatEfficiency) {
        return false;
      };

      if (this.CO2Emissions != o.CO2Emissions) {
        return false;
      };

      if (this.Comments != o.Comments) {
        return false;
      };

      // Boolean checks have no edge cases: true and false are the only values, and the default
      // false must match false.
      if (this.CompensatorPresent != o.CompensatorPresent) {
        return false;
      };

      if (this.ConsultantName != o.ConsultantName) {
        return false;
      };

      // Int16 fields are widened to int for the comparison, so the check is plain integer equality
      // of the stored values.
      if (this.ControlEfficiencyAdjustment != o.ControlEfficiencyAdjustment) {
        return false;
      };

      if (this.CylinderPresent != o.CylinderPresent) {
        return false;
      };

      if (this.CylinderStatPresent != o.CylinderStatPresent) {
        return false;
      };

      // The door slots are compared as stored, slot by slot. The same door held in slot 1 of one
      // record and slot 2 of the other makes the records unequal, because position counts.
      if (this.DoorType1AirGap != o.DoorType1AirGap) {
        return false;
      };

      if (this.DoorType1Area != o.DoorType1Area) {
        return false;
      };

      if (this.DoorType1Coating != o.DoorType1Coating) {
        return false;
      };

      if (this.DoorType1Construction != o.DoorType1Construction) {
        return false;
      };

      if (this.DoorType1Description != o.DoorType1Description) {
        return false;
      };

      if (this.DoorType1Frame != o.DoorType1Frame) {
        return false;
      };

      if (this.DoorType1HalfGlazed != o.DoorType1HalfGlazed) {
        return false;
      };

      if (this.DoorType1UValue != o.DoorType1UValue) {
        return false;
      };

      if (this.DoorType2AirGap != o.DoorType2AirGap) {
        return false;
      };

      if (this.DoorType2Area != o.DoorType2Area) {
        return false;
      };

      if (this.DoorType2Coating != o.DoorType2Coating) {
        return false;
      };

      if (this.DoorType2Construction != o.DoorType2Construction) {
        return false;
      };

      if (this.DoorType2Description != o.DoorType2Description) {
        return false;
      };

      if (this.DoorType2Frame != o.DoorType2Frame) {
        return false;
      };

      if (this.DoorType2HalfGlazed != o.DoorType2HalfGlazed) {
        return false;
      };

      if (this.DoorType2UValue != o.DoorType2UValue) {
        return false;
      };

      if (this.DoorType3AirGap != o.DoorType3AirGap) {
        return false;
      };

      if (this.DoorType3Area != o.DoorType3Area) {
        return false;
      };

      if (this.DoorType3Coating != o.DoorType3Coating) {
        return false;
      };

      if (this.DoorType3Construction != o.DoorType3Construction) {
        return false;
      };

      if (this.DoorType3Description != o.DoorType3Description) {
        return false;
      };

      if (this.DoorType3Frame != o.DoorType3Frame) {
        return false;
      };

      if (this.DoorType3HalfGlazed != o.DoorType3HalfGlazed) {
        return false;
      };

      if (this.DoorType3UValue != o.DoorType3UValue) {
        return false;
      };

      if (this.DraughtLobbyPresent != o.DraughtLobbyPresent) {
        return false;
      };

      if (this.ElementalCompliance != o.ElementalCompliance) {
        return false;
      };

      if (this.EnergyCode != o.EnergyCode) {
        return false;
      };

      if (this.EnergyCost != o.EnergyCost) {
        return false;
      };

      if (this.FanAssistedPresent != o.FanAssistedPresent) {
        return false;
      };

      if (this.FirstFloorArea != o.FirstFloorArea) {
        return false;
      };

      if (this.FirstFloorHeight != o.FirstFloorHeight) {
        return false;
      };

      if (this.GasFireEfficiency != o.GasFireEfficiency) {
        return false;
      };

      if (this.GasFireManufacturer != o.GasFireManufacturer) {
        return false;
      };

      if (this.GasFireModel != o.GasFireModel) {
        return false;
      };

      if (this.GasFireSelect != o.GasFireSelect) {
        return false;
      };

      if (this.GasFireTestMethod != o.GasFireTestMethod) {
        return false;
      };

      if (this.GroundFloorArea != o.GroundFloorArea) {
        return false;
      };

      if (this.GroundFloorHeight != o.GroundFloorHeight) {
        return false;
      };

      // Thickness is compared as text here, so "50" and "50.0" make the records differ even though
      // both read as fifty.
      if (this.GroundFloorInsulationThickness != o.GroundFloorInsulationThickness) {
        return false;
      };

      if (this.GroundFloorInsulationType != o.GroundFloorInsulationType) {
        return false;
      };

      if (this.GroundFloorPerimeter != o.GroundFloorPerimeter) {
        return false;
      };

      if (this.GroundFloorUValue != o.GroundFloorUValue) {
        return false;
      };

      if (this.HeatingSystemControlType != o.HeatingSystemControlType) {
        return false;
      };

      if (this.HotWaterHeatingType != o.HotWaterHeatingType) {
        return false;
      };

      if (this.HotWaterInsulationThickness != o.HotWaterInsulationThickness) {
        return false;
      };

      if (this.HotWaterInsulationType != o.HotWaterInsulationType) {
        return false;
      };

      if (this.HotWaterSystemType != o.HotWaterSystemType) {
        return false;
      };

      if (this.HotWaterThermalStorePresent != o.HotWaterThermalStorePresent) {
        return false;
      };

      if (this.HotWaterVolume != o.HotWaterVolume) {
        return false;
      };

      if (this.IntegratedThermalStorePresent != o.IntegratedThermalStorePresent) {
        return false;
      };

      if (this.KeepHotElectric != o.KeepHotElectric) {
        return false;
      };

      if (this.KeepHotFacility != o.KeepHotFacility) {
        return false;
      };

      if (this.LivingRoomArea != o.LivingRoomArea) {
        return false;
      };

      if (this.MainsDistributionType != o.MainsDistributionType) {
        return false;
      };

      if (this.NoOfChimneys != o.NoOfChimneys) {
        return false;
      };

      if (this.NoOfFanAssisted != o.NoOfFanAssisted) {
        return false;
      };

      if (this.NoOfFansVents != o.NoOfFansVents) {
        return false;
      };

      if (this.NoOfFlues != o.NoOfFlues) {
        return false;
      };

      if (this.NoOfPumpsHeated != o.NoOfPumpsHeated) {
        return false;
      };

      if (this.NoOfPumpsUnheated != o.NoOfPumpsUnheated) {
        return false;
      };

      // NoOfShelteredSides is the one NoOf count compared as a Double, under the exact-equality
      // and NaN rules above.
      if (this.NoOfShelteredSides != o.NoOfShelteredSides) {
        return false;
      };

      if (this.NoOfStoreys != o.NoOfStoreys) {
        return false;
      };

      if (this.NoOfWarmAir != o.NoOfWarmAir) {
        return false;
      };

      if (this.OilPumpPresent != o.OilPumpPresent) {
        return false;
      };

      if (this.OtherArea != o.OtherArea) {
        return false;
      };

      if (this.OtherDescription != o.OtherDescription) {
        return false;
      };

      if (this.OtherHotWaterInsulationThickness != o.OtherHotWaterInsulationThickness) {
        return false;
      };

      if (this.OtherHotWaterVolume != o.OtherHotWaterVolume) {
        return false;
      };

      if (this.OtherUValue != o.OtherUValue) {
        return false;
      };

      // PercentDraughtStripped is compared as the raw stored Int16, so out-of-range values such as
      // 150 still match only an identical 150.
      if (this.PercentDraughtStripped != o.PercentDraughtStripped) {
        return false;
      };

      if (this.PressureTestLeakageRate != o.PressureTestLeakageRate) {
        return false;
      };

      if (this.PressureTestPresent != o.PressureTestPresent) {
        return false;
      };

      if (this.PrimaryHeatingFuel != o.PrimaryHeatingFuel) {
        return false;
      };

      if (this.PrimaryHeatingFuel2 != o.PrimaryHeatingFuel2) {
        return false;
      };

      if (this.PrimaryHeatingType != o.PrimaryHeatingType) {
        return false;
      };

      if (this.PropertyCode != o.PropertyCode) {
        return false;
      };

      // The RoofLight2 checks run before the RoofLight checks, following the declaration order,
      // although the order affects only which mismatch stops the loop first.
      if (this.RoofLight2AirGap != o.RoofLight2AirGap) {
        return false;
      };

      if (this.RoofLight2Angle != o.RoofLight2Angle) {
        return false;
      };

      if (this.RoofLight2Area != o.RoofLight2Area) {
        return false;
      };

      if (this.RoofLight2Coating != o.RoofLight2Coating) {
        return false;
      };

      if (this.RoofLight2Construction != o.RoofLight2Construction) {
        return false;
      };

      if (this.RoofLight2Frame != o.RoofLight2Frame) {
        return false;
      };

      if (this.RoofLight2Orientation != o.RoofLight2Orientation) {
        return false;
      };

      if (this.RoofLight2UValue != o.RoofLight2UValue) {
        return false;
      };

      if (this.RoofLight2UValueOverride != o.RoofLight2UValueOverride) {
        return false;
      };

      if (this.RoofLightAirGap != o.RoofLightAirGap) {
        return false;
      };

      if (this.RoofLightAngle != o.RoofLightAngle) {
        return false;
      };

      if (this.RoofLightArea != o.RoofLightArea) {
        return false;
      };

      if (this.RoofLightCoating != o.RoofLightCoating) {
        return false;
      };

      if (this.RoofLightConstruction != o.RoofLightConstruction) {
        return false;
      };

      if (this.RoofLightFrame != o.RoofLightFrame) {
        return false;
      };

      if (this.RoofLightOrientation != o.RoofLightOrientation) {
        return false;
      };

      if (this.RoofLightUValue != o.RoofLightUValue) {
        return false;
      };

      if (this.RoofLightUValueOverride != o.RoofLightUValueOverride) {
        return false;
      };

      // Roof slots are compared by position, like doors and walls, with four fields per slot.
      if (this.RoofType1Area != o.RoofType1Area) {
        return false;
      };

      if (this.RoofType1Construction != o.RoofType1Construction) {
        return false;
      };

      if (this.RoofType1Finish != o.RoofType1Finish) {
        return false;
      };

      if (this.RoofType1UValue != o.RoofType1UValue) {
        return false;
      };

      if (this.RoofType2Area != o.RoofType2Area) {
        return false;
      };

      if (this.RoofType2Construction != o.RoofType2Construction) {
        return false;
      };

      if (this.RoofType2Finish != o.RoofType2Finish) {
        return false;
      };

      if (this.RoofType2UValue != o.RoofType2UValue) {
        return false;
      };

      if (this.RoofType3Area != o.RoofType3Area) {
        return false;
      };

      if (this.RoofType3Construction != o.RoofType3Construction) {
        return false;
      };

      if (this.RoofType3Finish != o.RoofType3Finish) {
        return false;
      };

      if (this.RoofType3UValue != o.RoofType3UValue) {
        return false;
      };

      // The rating and the value are checked separately. Two records with the same rating but
      // different SAPvalue, for example 65 against 65.4, are not equal.
      if (this.SAPrating != o.SAPrating) {
        return false;
      };

      if (this.SAPsystem != o.SAPsystem) {
        return false;
      };

      if (this.SAPvalue != o.SAPvalue) {
        return false;
      };

      if (this.SAPversion != o.SAPversion) {
        return false;
      };

      if (this.SecondaryHeatingSubType != o.SecondaryHeatingSubType) {
        return false;
      };

      if (this.SecondaryHeatingType != o.SecondaryHeatingType) {
        return false;
      };

      if (this.SecondFloorArea != o.SecondFloorArea) {
        return false;
      };

      if (this.SecondFloorHeight != o.SecondFloorHeight) {
        return false;
      };

      if (this.Shading != o.Shading) {
        return false;
      };

      if (this.SolarHeatingArea != o.SolarHeatingArea) {
        return false;
      };

      if (this.SolarHeatingPresent != o.SolarHeatingPresent) {
        return false;
      };

      if (this.StorageCombinationBoiler != o.StorageCombinationBoiler) {
        return false;
      };

      if (this.StorageCombinationBoilerAge != o.StorageCombinationBoilerAge) {
        return false;
      };

      if (this.Structure != o.Structure) {
        return false;
      };

      // SurveyDate uses the same null-aware pattern as BoilerDatabaseDate: both missing passes,
      // exactly one missing fails, and both present compares ticks.
      System.Nullable<System.DateTime> v47 = this.SurveyDate;
      System.Nullable<System.DateTime> v48 = o.SurveyDate;
      if (v47.HasValue != v48.HasValue || (v47.HasValue && (!(v47.GetValueOrDefault() == v48.GetValueOrDefault())))) {
        return false;
      };

      if (this.SurveyorName != o.SurveyorName) {
        return false;
      };

      if (this.ThermalStoreCPSUAiringCupboard != o.ThermalStoreCPSUAiringCupboard) {
        return false;
      };

      if (this.ThirdFloorArea != o.ThirdFloorArea) {
        return false;
      };

      if (this.ThirdFloorHeight != o.ThirdFloorHeight) {
        return false;
      };

      if (this.UnderFloorHeatingType != o.UnderFloorHeatingType) {
        return false;
      };

      if (this.VentilationType != o.VentilationType) {
        return false;
      };

      // Wall slots are compared by position, three fields per slot.
      if (this.WallType1Area != o.WallType1Area) {
        return false;
      };

      if (this.WallType1Construction != o.WallType1Construction) {
        return false;
      };

      if (this.WallType1UValue != o.WallType1UValue) {
        return false;
      };

      if (this.WallType2Area != o.WallType2Area) {
        return false;
      };

      if (this.WallType2Construction != o.WallType2Construction) {
        return false;
      };

      if (this.WallType2UValue != o.WallType2UValue) {
        return false;
      };

      if (this.WallType3Area != o.WallType3Area) {
        return false;
      };

      if (this.WallType3Construction != o.WallType3Construction) {
        return false;
      };

      if (this.WallType3UValue != o.WallType3UValue) {
        return false;
      };

      // The eight window slots are compared in order, eight fields each, including the
      // UValueOverride flags. Two records that differ only in an override flag are therefore
      // unequal.
      if (this.WindowType1AirGap != o.WindowType1AirGap) {
        return false;
      };

      if (this.WindowType1Area != o.WindowType1Area) {
        return false;
      };

      if (this.WindowType1Coating != o.WindowType1Coating) {
        return false;
      };

      if (this.WindowType1Construction != o.WindowType1Construction) {
        return false;
      };

      if (this.WindowType1Frame != o.WindowType1Frame) {
        return false;
      };

      if (this.WindowType1Orientation != o.WindowType1Orientation) {
        return false;
      };

      if (this.WindowType1UValue != o.WindowType1UValue) {
        return false;
      };

      if (this.WindowType1UValueOverride != o.WindowType1UValueOverride) {
        return false;
      };

      if (this.WindowType2AirGap != o.WindowType2AirGap) {
        return false;
      };

      if (this.WindowType2Area != o.WindowType2Area) {
        return false;
      };

      if (this.WindowType2Coating != o.WindowType2Coating) {
        return false;
      };

      if (this.WindowType2Construction != o.WindowType2Construction) {
        return false;
      };

      if (this.WindowType2Frame != o.WindowType2Frame) {
        return false;
      };

      if (this.WindowType2Orientation != o.WindowType2Orientation) {
        return false;
      };

      if (this.WindowType2UValue != o.WindowType2UValue) {
        return false;
      };

      if (this.WindowType2UValueOverride != o.WindowType2UValueOverride) {
        return false;
      };

      if (this.WindowType3AirGap != o.WindowType3AirGap) {
        return false;
      };

      if (this.WindowType3Area != o.WindowType3Area) {
        return false;
      };

      if (this.WindowType3Coating != o.WindowType3Coating) {
        return false;
      };

      if (this.WindowType3Construction != o.WindowType3Construction) {
        return false;
      };

      if (this.WindowType3Frame != o.WindowType3Frame) {
        return false;
      };

      if (this.WindowType3Orientation != o.WindowType3Orientation) {
        return false;
      };

      if (this.WindowType3UValue != o.WindowType3UValue) {
        return false;
      };

      if (this.WindowType3UValueOverride != o.WindowType3UValueOverride) {
        return false;
      };

      if (this.WindowType4AirGap != o.WindowType4AirGap) {
        return false;
      };

      if (this.WindowType4Area != o.WindowType4Area) {
        return false;
      };

      if (this.WindowType4Coating != o.WindowType4Coating) {
        return false;
      };

      if (this.WindowType4Construction != o.WindowType4Construction) {
        return false;
      };

      if (this.WindowType4Frame != o.WindowType4Frame) {
        return false;
      };

      if (this.WindowType4Orientation != o.WindowType4Orientation) {
        return false;
      };

      if (this.WindowType4UValue != o.WindowType4UValue) {
        return false;
      };

      if (this.WindowType4UValueOverride != o.WindowType4UValueOverride) {
        return false;
      };

      if (this.WindowType5AirGap != o.WindowType5AirGap) {
        return false;
      };

      if (this.WindowType5Area != o.WindowType5Area) {
        return false;
      };

      if (this.WindowType5Coating != o.WindowType5Coating) {
        return false;
      };

      if (this.WindowType5Construction != o.WindowType5Construction) {
        return false;
      };

      if (this.WindowType5Frame != o.WindowType5Frame) {
        return false;
      };

      if (this.WindowType5Orientation != o.WindowType5Orientation) {
        return false;
      };

      if (this.WindowType5UValue != o.WindowType5UValue) {
        return false;
      };

      if (this.WindowType5UValueOverride != o.WindowType5UValueOverride) {
        return false;
      };

      if (this.WindowType6AirGap != o.WindowType6AirGap) {
        return false;
      };

      if (this.WindowType6Area != o.WindowType6Area) {
        return false;
      };

      if (this.WindowType6Coating != o.WindowType6Coating) {
        return false;
      };

      if (this.WindowType6Construction != o.WindowType6Construction) {
        return false;
      };

      if (this.WindowType6Frame != o.WindowType6Frame) {
        return false;
      };

      if (this.WindowType6Orientation != o.WindowType6Orientation) {
        return false;
      };

      if (this.WindowType6UValue != o.WindowType6UValue) {
        return false;
      };

      if (this.WindowType6UValueOverride != o.WindowType6UValueOverride) {
        return false;
      };

      if (this.WindowType7AirGap != o.WindowType7AirGap) {
        return false;
      };

      if (this.WindowType7Area != o.WindowType7Area) {
        return false;
      };

      if (this.WindowType7Coating != o.WindowType7Coating) {
        return false;
      };

      if (this.WindowType7Construction != o.WindowType7Construction) {
        return false;
      };

      if (this.WindowType7Frame != o.WindowType7Frame) {
        return false;
      };

      if (this.WindowType7Orientation != o.WindowType7Orientation) {
        return false;
      };

      if (this.WindowType7UValue != o.WindowType7UValue) {
        return false;
      };

      if (this.WindowType7UValueOverride != o.WindowType7UValueOverride) {
        return false;
      };

      if (this.WindowType8AirGap != o.WindowType8AirGap) {
        return false;
      };

      if (this.WindowType8Area != o.WindowType8Area) {
        return false;
      };

      if (this.WindowType8Coating != o.WindowType8Coating) {
        return false;
      };

      if (this.WindowType8Construction != o.WindowType8Construction) {
        return false;
      };

      if (this.WindowType8Frame != o.WindowType8Frame) {
        return false;
      };

      if (this.WindowType8Orientation != o.WindowType8Orientation) {
        return false;
      };

      if (this.WindowType8UValue != o.WindowType8UValue) {
        return false;
      };

      if (this.WindowType8UValueOverride != o.WindowType8UValueOverride) {
        return false;
      };

      // Compared as text, like the other string fields, so differences in spacing or units make
      // the records unequal.
      if (this.WinterOperatingTemperature != o.WinterOperatingTemperature) {
        return false;
      };

      if (this.WoodenFloorPresent != o.WoodenFloorPresent) {
        return false;
      };

      if (this.WoodenFloorSealed != o.WoodenFloorSealed) {
        return false;
      };

      // Reached only after every check above has passed. For example, a clone whose double fields
      // hold no NaN gets here and returns true.
      return true;  
    }

    public override System.Int32 GetHashCode() {
      return base.GetHashCode();
    }
  }
}
