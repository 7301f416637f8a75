/*
 * Carries one property's energy-assessment record as a flat set of public fields, and lets it be
 * copied and compared by value. The copy constructor assigns every field from a source instance,
 * Clone wraps that constructor, and Equals walks the same fields in the same alphabetical order,
 * returning false at the first mismatch. Every field is a number, a boolean, a nullable date or a
 * string, so a copy shares nothing that either side can change in place. A new field must be added
 * to the declarations, the copy constructor and Equals together, or copies drop it and comparisons
 * ignore it.
 */
#pragma warning disable 1591
using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// Information specific to an Energy Improvement associated with a Property.
    /// </summary>
    public class SAP2001EnergyImprovement : ICloneable
    {
        #region Properties

        /// <summary>
        /// Like every numeric field here, it starts at 0 on a new instance and accepts any value of
        /// its type. Nothing in the class tells a stored 0 apart from a value that was never set.
        /// No field is checked when assigned, because these are plain public fields rather than
        /// properties with setters.
        /// </summary>
        public int BoilerCode;
        /// <summary>
        /// Nullable, so a record can hold no date at all; null is distinct from DateTime.MinValue
        /// and survives copying as null.
        /// </summary>
        public DateTime? BoilerDatabaseDate;
        /// <summary>
        /// Version and database details are held as text, so they are compared by their characters,
        /// not by any version ordering: '2.10' and '2.1' count as different.
        /// </summary>
        public string BoilerDatabaseVersion;
        /// <summary>
        /// Stored as given with no range check. The class does not say whether it is a fraction or
        /// a percentage, and Equals compares it exactly, so 0.85 and 0.8500000001 are different.
        /// </summary>
        public double BoilerEfficiency;
        /// <summary>
        /// The boiler text fields from here down to BoilerVersion are free text. The class does not
        /// check them against BoilerCode or against each other, so a mismatched manufacturer and
        /// model are stored and compared as given.
        /// </summary>
        public string BoilerManufacturer;
        public string BoilerModel;
        public string BoilerOptions;
        public string BoilerSelect;
        public string BoilerType;
        public string BoilerVersion;
        /// <summary>
        /// The two carbon figures are independent doubles; setting one never updates the other, and
        /// nothing here computes either from the heating or fabric fields.
        /// </summary>
        public double CarbonIndex;
        public double CarbonValue;
        /// <summary>
        /// These three doubles are stored independently, with no check that a fraction or
        /// efficiency lies between 0 and 1, so values such as 1.5 or -0.2 are kept, copied and
        /// compared as given.
        /// </summary>
        public double CHPElectricalEfficiency;
        public double CHPfraction;
        public double CHPHeatEfficiency;
        /// <summary>
        /// A stored figure, not a derived one: changing fuels, areas or U-values elsewhere in the
        /// record leaves it untouched until something assigns it again.
        /// </summary>
        public double CO2Emissions;
        /// <summary>
        /// Free text that may be null. Equals compares it character by character, so a trailing
        /// space or a change of case makes two otherwise identical records unequal.
        /// </summary>
        public string Comments;
        public bool CompensatorPresent;
        /// <summary>
        /// Held as text only; nothing links it to SurveyorName, and both are null on a new
        /// instance.
        /// </summary>
        public string ConsultantName;
        /// <summary>
        /// A signed 16-bit value, so it can hold -32768 to 32767 and may be negative; no bound is
        /// applied here.
        /// </summary>
        public short ControlEfficiencyAdjustment;
        /// <summary>
        /// Boolean flags such as this one default to false, so a new record reads as not present
        /// for each of them until set.
        /// </summary>
        public bool CylinderPresent;
        public bool CylinderStatPresent;
        /// <summary>
        /// Door slots 1 to 3 each carry the same eight members: air gap, area, coating,
        /// construction, description, frame, half-glazed flag and U-value. Nothing marks a slot as
        /// in use. An untouched slot simply holds nulls, zeros and false, and Equals compares it
        /// like any filled slot.
        /// </summary>
        public string DoorType1AirGap;
        public double DoorType1Area;
        public string DoorType1Coating;
        public string DoorType1Construction;
        public string DoorType1Description;
        public string DoorType1Frame;
        public bool DoorType1HalfGlazed;
        /// <summary>
        /// The U-value is a separate number from the descriptive text beside it. This class does
        /// not derive it from construction, frame or glazing, so each must be set on its own.
        /// </summary>
        public double DoorType1UValue;
        /// <summary>
        /// Same layout as DoorType1. A change to one slot's members has to be mirrored in the other
        /// two slots, in the copy constructor and in Equals.
        /// </summary>
        public string DoorType2AirGap;
        public double DoorType2Area;
        public string DoorType2Coating;
        public string DoorType2Construction;
        public string DoorType2Description;
        public string DoorType2Frame;
        public bool DoorType2HalfGlazed;
        public double DoorType2UValue;
        public string DoorType3AirGap;
        public double DoorType3Area;
        public string DoorType3Coating;
        public string DoorType3Construction;
        public string DoorType3Description;
        public string DoorType3Frame;
        public bool DoorType3HalfGlazed;
        public double DoorType3UValue;
        public bool DraughtLobbyPresent;
        /// <summary>
        /// A stored flag; the class does not evaluate any U-value or area to set it.
        /// </summary>
        public bool ElementalCompliance;
        /// <summary>
        /// An integer code stored and compared like PropertyCode and BoilerCode; the class gives it
        /// no meaning beyond its value.
        /// </summary>
        public int EnergyCode;
        /// <summary>
        /// Energy Cost value to hold for SAP 2005
        /// </summary>
        public double EnergyCost;

        /// <summary>
        /// Kept separately from NoOfFanAssisted below. The class does not keep the flag and the
        /// count consistent, so true with a count of 0, or false with a count of 3, is accepted.
        /// </summary>
        public bool FanAssistedPresent;
        /// <summary>
        /// Ground, first, second and third floors each have an area and a height; only the ground
        /// floor adds insulation, perimeter and U-value. No total is stored, so a total floor area
        /// has to be summed from the four areas, e.g. 48.0 + 44.5 + 0 + 0 = 92.5 for a record with
        /// two floors filled.
        /// </summary>
        public double FirstFloorArea;
        public double FirstFloorHeight;
        /// <summary>
        /// Gas fire efficiency is a number, while manufacturer, model, selection and test method
        /// are text; none are checked against each other.
        /// </summary>
        public double GasFireEfficiency;
        public string GasFireManufacturer;
        public string GasFireModel;
        public string GasFireSelect;
        public string GasFireTestMethod;
        /// <summary>
        /// Area and height are plain doubles with no unit conversion or positivity check; a
        /// negative area is stored as given.
        /// </summary>
        public double GroundFloorArea;
        public double GroundFloorHeight;
        /// <summary>
        /// Thickness is text here, unlike OtherHotWaterInsulationThickness which is a double, so
        /// '100' and '100 ' compare as different values in Equals.
        /// </summary>
        public string GroundFloorInsulationThickness;
        public string GroundFloorInsulationType;
        /// <summary>
        /// The perimeter is stored beside the area, but nothing here checks one against the other.
        /// </summary>
        public double GroundFloorPerimeter;
        public double GroundFloorUValue;
        /// <summary>
        /// Heating System Control Type value to hold for SAP 2005
        /// </summary>
        public string HeatingSystemControlType;

        /// <summary>
        /// The hot water fields mix text and flags. Volume and insulation thickness are text here,
        /// while their Other counterparts further down are doubles, so a numeric value stored there
        /// is not mirrored into these strings.
        /// </summary>
        public string HotWaterHeatingType;
        public string HotWaterInsulationThickness;
        public string HotWaterInsulationType;
        public string HotWaterSystemType;
        public bool HotWaterThermalStorePresent;
        /// <summary>
        /// Held as text, so '110' and '110.0' are different values for Equals even though they read
        /// the same as numbers.
        /// </summary>
        public string HotWaterVolume;
        public bool IntegratedThermalStorePresent;
        /// <summary>
        /// An integer beside the text field KeepHotFacility; the two are stored independently.
        /// </summary>
        public int KeepHotElectric;
        public string KeepHotFacility;
        /// <summary>
        /// Not checked against GroundFloorArea or any other floor area, so a living room larger
        /// than the floors is accepted.
        /// </summary>
        public double LivingRoomArea;
        /// <summary>
        /// Mains Distribution Type value to hold for SAP 2005
        /// </summary>
        public string MainsDistributionType;

        /// <summary>
        /// The counts from here to NoOfWarmAir are signed shorts: they default to 0, accept
        /// negatives and cannot hold a value above 32767. NoOfShelteredSides is the exception,
        /// being a double.
        /// </summary>
        public short NoOfChimneys;
        public short NoOfFanAssisted;
        public short NoOfFansVents;
        public short NoOfFlues;
        public short NoOfPumpsHeated;
        public short NoOfPumpsUnheated;
        /// <summary>
        /// A double rather than a short, so fractional values such as 2.5 can be stored; Equals
        /// compares it exactly like the other doubles.
        /// </summary>
        public double NoOfShelteredSides;
        /// <summary>
        /// Not tied to the per-floor fields: a record with NoOfStoreys 1 and a non-zero
        /// SecondFloorArea is stored and compared as given.
        /// </summary>
        public short NoOfStoreys;
        public short NoOfWarmAir;
        public bool OilPumpPresent;
        /// <summary>
        /// OtherArea, OtherDescription and OtherUValue form a group outside the numbered door,
        /// window, roof and wall slots; the remaining Other fields below belong to hot water.
        /// </summary>
        public double OtherArea;
        public string OtherDescription;
        /// <summary>
        /// Numeric counterparts to the text fields HotWaterInsulationThickness and HotWaterVolume;
        /// nothing copies a value between the two forms.
        /// </summary>
        public double OtherHotWaterInsulationThickness;
        public double OtherHotWaterVolume;
        public double OtherUValue;
        /// <summary>
        /// Not clamped to 0..100: values such as 150 or -5 fit in a short and are kept.
        /// </summary>
        public short PercentDraughtStripped;
        /// <summary>
        /// The leakage rate and the PressureTestPresent flag are independent, so a rate can be held
        /// while the flag is false.
        /// </summary>
        public double PressureTestLeakageRate;
        public bool PressureTestPresent;
        /// <summary>
        /// Two fuel fields are held side by side as text. Nothing requires the second to differ
        /// from the first, or to be empty when the first is set.
        /// </summary>
        public string PrimaryHeatingFuel;
        public string PrimaryHeatingFuel2;
        public string PrimaryHeatingType;
        /// <summary>
        /// Compared like every other field in Equals; two records with the same PropertyCode that
        /// differ anywhere else are not equal.
        /// </summary>
        public int PropertyCode;
        /// <summary>
        /// The roof light slots RoofLight (unnumbered) and RoofLight2 each carry nine members: air
        /// gap, angle, area, coating, construction, frame, orientation, U-value and override flag.
        /// Angle and orientation are text, not numbers.
        /// </summary>
        public string RoofLight2AirGap;
        public string RoofLight2Angle;
        public double RoofLight2Area;
        public string RoofLight2Coating;
        public string RoofLight2Construction;
        public string RoofLight2Frame;
        public string RoofLight2Orientation;
        public double RoofLight2UValue;
        /// <summary>
        /// A flag kept beside the U-value. This class stores both and applies no rule between them,
        /// and the same holds for each window slot's override flag.
        /// </summary>
        public bool RoofLight2UValueOverride;
        public string RoofLightAirGap;
        public string RoofLightAngle;
        public double RoofLightArea;
        public string RoofLightCoating;
        public string RoofLightConstruction;
        public string RoofLightFrame;
        public string RoofLightOrientation;
        public double RoofLightUValue;
        public bool RoofLightUValueOverride;
        /// <summary>
        /// Roof slots 1 to 3 each have area, construction, finish and U-value; none is derived from
        /// another.
        /// </summary>
        public double RoofType1Area;
        public string RoofType1Construction;
        public string RoofType1Finish;
        public double RoofType1UValue;
        public double RoofType2Area;
        public string RoofType2Construction;
        public string RoofType2Finish;
        public double RoofType2UValue;
        public double RoofType3Area;
        public string RoofType3Construction;
        public string RoofType3Finish;
        public double RoofType3UValue;
        /// <summary>
        /// The rating is a short and SAPvalue is a double, stored independently. The class does not
        /// derive or round one from the other, so SAPvalue 67.6 beside SAPrating 60 is accepted.
        /// </summary>
        public short SAPrating;
        /// <summary>
        /// System and version are text, and no code in this class switches its behaviour on them.
        /// </summary>
        public string SAPsystem;
        public double SAPvalue;
        public string SAPversion;
        /// <summary>
        /// Sub-type and type are separate strings, with no check that a sub-type fits its type.
        /// </summary>
        public string SecondaryHeatingSubType;
        public string SecondaryHeatingType;
        public double SecondFloorArea;
        public double SecondFloorHeight;
        public string Shading;
        /// <summary>
        /// The area is kept even when SolarHeatingPresent is false; neither field resets the other.
        /// </summary>
        public double SolarHeatingArea;
        public bool SolarHeatingPresent;
        /// <summary>
        /// Both boiler storage fields are text, and the age is not a number, so '10' and '10 years'
        /// differ in Equals.
        /// </summary>
        public string StorageCombinationBoiler;
        public string StorageCombinationBoilerAge;
        public string Structure;
        /// <summary>
        /// Nullable like BoilerDatabaseDate; null means no survey date is held, and a new record
        /// starts that way.
        /// </summary>
        public DateTime? SurveyDate;
        public string SurveyorName;
        /// <summary>
        /// A flag with no link to HotWaterThermalStorePresent or IntegratedThermalStorePresent; all
        /// three are set independently.
        /// </summary>
        public bool ThermalStoreCPSUAiringCupboard;
        public double ThirdFloorArea;
        public double ThirdFloorHeight;
        /// <summary>
        /// A free-text type field, compared exactly like the other type strings.
        /// </summary>
        public string UnderFloorHeatingType;
        public string VentilationType;
        /// <summary>
        /// Wall slots 1 to 3 have only area, construction and U-value; unlike doors and windows,
        /// they have no frame, coating or air gap.
        /// </summary>
        public double WallType1Area;
        public string WallType1Construction;
        public double WallType1UValue;
        public double WallType2Area;
        public string WallType2Construction;
        public double WallType2UValue;
        public double WallType3Area;
        public string WallType3Construction;
        public double WallType3UValue;
        /// <summary>
        /// Window slots 1 to 8 each carry eight members: air gap, area, coating, construction,
        /// frame, orientation, U-value and override flag, 64 fields in all. Adding a member means
        /// adding it to eight slots here, and to the same eight places in the copy constructor and
        /// in Equals.
        /// </summary>
        public string WindowType1AirGap;
        public double WindowType1Area;
        public string WindowType1Coating;
        public string WindowType1Construction;
        public string WindowType1Frame;
        public string WindowType1Orientation;
        /// <summary>
        /// No total glazed area is stored, so a total has to be summed over the slots, e.g. areas
        /// 2.5, 1.2 and 0 in slots 1 to 3 give 3.7.
        /// </summary>
        public double WindowType1UValue;
        public bool WindowType1UValueOverride;
        public string WindowType2AirGap;
        public double WindowType2Area;
        public string WindowType2Coating;
        public string WindowType2Construction;
        public string WindowType2Frame;
        public string WindowType2Orientation;
        public double WindowType2UValue;
        public bool WindowType2UValueOverride;
        public string WindowType3AirGap;
        public double WindowType3Area;
        public string WindowType3Coating;
        public string WindowType3Construction;
        public string WindowType3Frame;
        public string WindowType3Orientation;
        public double WindowType3UValue;
        public bool WindowType3UValueOverride;
        public string WindowType4AirGap;
        public double WindowType4Area;
        public string WindowType4Coating;
        public string WindowType4Construction;
        public string WindowType4Frame;
        public string WindowType4Orientation;
        public double WindowType4UValue;
        public bool WindowType4UValueOverride;
        public string WindowType5AirGap;
        public double WindowType5Area;
        public string WindowType5Coating;
        public string WindowType5Construction;
        public string WindowType5Frame;
        public string WindowType5Orientation;
        public double WindowType5UValue;
        public bool WindowType5UValueOverride;
        public string WindowType6AirGap;
        public double WindowType6Area;
        public string WindowType6Coating;
        public string WindowType6Construction;
        public string WindowType6Frame;
        public string WindowType6Orientation;
        public double WindowType6UValue;
        public bool WindowType6UValueOverride;
        public string WindowType7AirGap;
        public double WindowType7Area;
        public string WindowType7Coating;
        public string WindowType7Construction;
        public string WindowType7Frame;
        public string WindowType7Orientation;
        public double WindowType7UValue;
        public bool WindowType7UValueOverride;
        public string WindowType8AirGap;
        public double WindowType8Area;
        public string WindowType8Coating;
        public string WindowType8Construction;
        public string WindowType8Frame;
        public string WindowType8Orientation;
        public double WindowType8UValue;
        public bool WindowType8UValueOverride;
        /// <summary>
        /// Held as text, not as a number, so '21' and '21.0' differ when compared.
        /// </summary>
        public string WinterOperatingTemperature;
        /// <summary>
        /// Present and Sealed are independent flags; Sealed true with Present false is stored as
        /// given.
        /// </summary>
        public bool WoodenFloorPresent;
        public bool WoodenFloorSealed;

        #endregion

        #region Public Methods

        #region [ Object Management ]

        /// <summary>
        ///     Default Constructor
        /// </summary>
        public SAP2001EnergyImprovement()
        {
        }

        /// <summary>
        ///     Copy constructor
        /// </summary>
        /// <param name="o"></param>
        public SAP2001EnergyImprovement(SAP2001EnergyImprovement o)
        {
            // Copies every field from o in declaration order. Each field is a value type, a
            // nullable date or an immutable string, so the new instance and o share nothing
            // changeable in place, and editing one never alters the other. A null o throws
            // NullReferenceException on this first read, before any field is set. A field left out
            // of this list would stay at 0, false or null in every copy, and a clone would then
            // fail Equals against its source.
            BoilerCode = o.BoilerCode;
            BoilerDatabaseDate = o.BoilerDatabaseDate;
            BoilerDatabaseVersion = o.BoilerDatabaseVersion;
            BoilerEfficiency = o.BoilerEfficiency;
            BoilerManufacturer = o.BoilerManufacturer;
            BoilerModel = o.BoilerModel;
            BoilerOptions = o.BoilerOptions;
            BoilerSelect = o.BoilerSelect;
            BoilerType = o.BoilerType;
            BoilerVersion = o.BoilerVersion;
            CarbonIndex = o.CarbonIndex;
            CarbonValue = o.CarbonValue;
            CHPElectricalEfficiency = o.CHPElectricalEfficiency;
            CHPfraction = o.CHPfraction;
            CHPHeatEfficiency = o.CHPHeatEfficiency;
            CO2Emissions = o.CO2Emissions;
            Comments = o.Comments;
            CompensatorPresent = o.CompensatorPresent;
            ConsultantName = o.ConsultantName;
            ControlEfficiencyAdjustment = o.ControlEfficiencyAdjustment;
            CylinderPresent = o.CylinderPresent;
            CylinderStatPresent = o.CylinderStatPresent;
            DoorType1AirGap = o.DoorType1AirGap;
            DoorType1Area = o.DoorType1Area;
            DoorType1Coating = o.DoorType1Coating;
            DoorType1Construction = o.DoorType1Construction;
            DoorType1Description = o.DoorType1Description;
            DoorType1Frame = o.DoorType1Frame;
            DoorType1HalfGlazed = o.DoorType1HalfGlazed;
            DoorType1UValue = o.DoorType1UValue;
            DoorType2AirGap = o.DoorType2AirGap;
            DoorType2Area = o.DoorType2Area;
            DoorType2Coating = o.DoorType2Coating;
            DoorType2Construction = o.DoorType2Construction;
            DoorType2Description = o.DoorType2Description;
            DoorType2Frame = o.DoorType2Frame;
            DoorType2HalfGlazed = o.DoorType2HalfGlazed;
            DoorType2UValue = o.DoorType2UValue;
            DoorType3AirGap = o.DoorType3AirGap;
            DoorType3Area = o.DoorType3Area;
            DoorType3Coating = o.DoorType3Coating;
            DoorType3Construction = o.DoorType3Construction;
            DoorType3Description = o.DoorType3Description;
            DoorType3Frame = o.DoorType3Frame;
            DoorType3HalfGlazed = o.DoorType3HalfGlazed;
            DoorType3UValue = o.DoorType3UValue;
            DraughtLobbyPresent = o.DraughtLobbyPresent;
            ElementalCompliance = o.ElementalCompliance;
            EnergyCode = o.EnergyCode;
            // EnergyCost, HeatingSystemControlType and MainsDistributionType, the fields with
            // their own summaries, are copied the same way as every other field.
            EnergyCost = o.EnergyCost;
            FanAssistedPresent = o.FanAssistedPresent;
            FirstFloorArea = o.FirstFloorArea;
            FirstFloorHeight = o.FirstFloorHeight;
            GasFireEfficiency = o.GasFireEfficiency;
            GasFireManufacturer = o.GasFireManufacturer;
            GasFireModel = o.GasFireModel;
            GasFireSelect = o.GasFireSelect;
            GasFireTestMethod = o.GasFireTestMethod;
            GroundFloorArea = o.GroundFloorArea;
            GroundFloorHeight = o.GroundFloorHeight;
            GroundFloorInsulationThickness = o.GroundFloorInsulationThickness;
            GroundFloorInsulationType = o.GroundFloorInsulationType;
            GroundFloorPerimeter = o.GroundFloorPerimeter;
            GroundFloorUValue = o.GroundFloorUValue;
            HeatingSystemControlType = o.HeatingSystemControlType;
            HotWaterHeatingType = o.HotWaterHeatingType;
            HotWaterInsulationThickness = o.HotWaterInsulationThickness;
            HotWaterInsulationType = o.HotWaterInsulationType;
            HotWaterSystemType = o.HotWaterSystemType;
            HotWaterThermalStorePresent = o.HotWaterThermalStorePresent;
            HotWaterVolume = o.HotWaterVolume;
            IntegratedThermalStorePresent = o.IntegratedThermalStorePresent;
            KeepHotElectric = o.KeepHotElectric;
            KeepHotFacility = o.KeepHotFacility;
            LivingRoomArea = o.LivingRoomArea;
            MainsDistributionType = o.MainsDistributionType;
            NoOfChimneys = o.NoOfChimneys;
            NoOfFanAssisted = o.NoOfFanAssisted;
            NoOfFansVents = o.NoOfFansVents;
            NoOfFlues = o.NoOfFlues;
            NoOfPumpsHeated = o.NoOfPumpsHeated;
            NoOfPumpsUnheated = o.NoOfPumpsUnheated;
            NoOfShelteredSides = o.NoOfShelteredSides;
            NoOfStoreys = o.NoOfStoreys;
            NoOfWarmAir = o.NoOfWarmAir;
            OilPumpPresent = o.OilPumpPresent;
            OtherArea = o.OtherArea;
            OtherDescription = o.OtherDescription;
            OtherHotWaterInsulationThickness = o.OtherHotWaterInsulationThickness;
            OtherHotWaterVolume = o.OtherHotWaterVolume;
            OtherUValue = o.OtherUValue;
            PercentDraughtStripped = o.PercentDraughtStripped;
            PressureTestLeakageRate = o.PressureTestLeakageRate;
            PressureTestPresent = o.PressureTestPresent;
            PrimaryHeatingFuel = o.PrimaryHeatingFuel;
            PrimaryHeatingFuel2 = o.PrimaryHeatingFuel2;
            PrimaryHeatingType = o.PrimaryHeatingType;
            PropertyCode = o.PropertyCode;
            RoofLight2AirGap = o.RoofLight2AirGap;
            RoofLight2Angle = o.RoofLight2Angle;
            RoofLight2Area = o.RoofLight2Area;
            RoofLight2Coating = o.RoofLight2Coating;
            RoofLight2Construction = o.RoofLight2Construction;
            RoofLight2Frame = o.RoofLight2Frame;
            RoofLight2Orientation = o.RoofLight2Orientation;
            RoofLight2UValue = o.RoofLight2UValue;
            RoofLight2UValueOverride = o.RoofLight2UValueOverride;
            RoofLightAirGap = o.RoofLightAirGap;
            RoofLightAngle = o.RoofLightAngle;
            RoofLightArea = o.RoofLightArea;
            RoofLightCoating = o.RoofLightCoating;
            RoofLightConstruction = o.RoofLightConstruction;
            RoofLightFrame = o.RoofLightFrame;
            RoofLightOrientation = o.RoofLightOrientation;
            RoofLightUValue = o.RoofLightUValue;
            RoofLightUValueOverride = o.RoofLightUValueOverride;
            RoofType1Area = o.RoofType1Area;
            RoofType1Construction = o.RoofType1Construction;
            RoofType1Finish = o.RoofType1Finish;
            RoofType1UValue = o.RoofType1UValue;
            RoofType2Area = o.RoofType2Area;
            RoofType2Construction = o.RoofType2Construction;
            RoofType2Finish = o.RoofType2Finish;
            RoofType2UValue = o.RoofType2UValue;
            RoofType3Area = o.RoofType3Area;
            RoofType3Construction = o.RoofType3Construction;
            RoofType3Finish = o.RoofType3Finish;
            RoofType3UValue = o.RoofType3UValue;
            SAPrating = o.SAPrating;
            SAPsystem = o.SAPsystem;
            SAPvalue = o.SAPvalue;
            SAPversion = o.SAPversion;
            SecondaryHeatingSubType = o.SecondaryHeatingSubType;
            SecondaryHeatingType = o.SecondaryHeatingType;
            SecondFloorArea = o.SecondFloorArea;
            SecondFloorHeight = o.SecondFloorHeight;
            Shading = o.Shading;
            SolarHeatingArea = o.SolarHeatingArea;
            SolarHeatingPresent = o.SolarHeatingPresent;
            StorageCombinationBoiler = o.StorageCombinationBoiler;
            StorageCombinationBoilerAge = o.StorageCombinationBoilerAge;
            Structure = o.Structure;
            // Nullable dates copy as values, so a null survey date stays null in the copy.
            SurveyDate = o.SurveyDate;
            SurveyorName = o.SurveyorName;
            ThermalStoreCPSUAiringCupboard = o.ThermalStoreCPSUAiringCupboard;
            ThirdFloorArea = o.ThirdFloorArea;
            ThirdFloorHeight = o.ThirdFloorHeight;
            UnderFloorHeatingType = o.UnderFloorHeatingType;
            VentilationType = o.VentilationType;
            WallType1Area = o.WallType1Area;
            WallType1Construction = o.WallType1Construction;
            WallType1UValue = o.WallType1UValue;
            WallType2Area = o.WallType2Area;
            WallType2Construction = o.WallType2Construction;
            WallType2UValue = o.WallType2UValue;
            WallType3Area = o.WallType3Area;
            WallType3Construction = o.WallType3Construction;
            WallType3UValue = o.WallType3UValue;
            WindowType1AirGap = o.WindowType1AirGap;
            WindowType1Area = o.WindowType1Area;
            WindowType1Coating = o.WindowType1Coating;
            WindowType1Construction = o.WindowType1Construction;
            WindowType1Frame = o.WindowType1Frame;
            WindowType1Orientation = o.WindowType1Orientation;
            WindowType1UValue = o.WindowType1UValue;
            WindowType1UValueOverride = o.WindowType1UValueOverride;
            WindowType2AirGap = o.WindowType2AirGap;
            WindowType2Area = o.WindowType2Area;
            WindowType2Coating = o.WindowType2Coating;
            WindowType2Construction = o.WindowType2Construction;
            WindowType2Frame = o.WindowType2Frame;
            WindowType2Orientation = o.WindowType2Orientation;
            WindowType2UValue = o.WindowType2UValue;
            WindowType2UValueOverride = o.WindowType2UValueOverride;
            WindowType3AirGap = o.WindowType3AirGap;
            WindowType3Area = o.WindowType3Area;
            WindowType3Coating = o.WindowType3Coating;
            WindowType3Construction = o.WindowType3Construction;
            WindowType3Frame = o.WindowType3Frame;
            WindowType3Orientation = o.WindowType3Orientation;
            WindowType3UValue = o.WindowType3UValue;
            WindowType3UValueOverride = o.WindowType3UValueOverride;
            WindowType4AirGap = o.WindowType4AirGap;
            WindowType4Area = o.WindowType4Area;
            WindowType4Coating = o.WindowType4Coating;
            WindowType4Construction = o.WindowType4Construction;
            WindowType4Frame = o.WindowType4Frame;
            WindowType4Orientation = o.WindowType4Orientation;
            WindowType4UValue = o.WindowType4UValue;
            WindowType4UValueOverride = o.WindowType4UValueOverride;
            WindowType5AirGap = o.WindowType5AirGap;
            WindowType5Area = o.WindowType5Area;
            WindowType5Coating = o.WindowType5Coating;
            WindowType5Construction = o.WindowType5Construction;
            WindowType5Frame = o.WindowType5Frame;
            WindowType5Orientation = o.WindowType5Orientation;
            WindowType5UValue = o.WindowType5UValue;
            WindowType5UValueOverride = o.WindowType5UValueOverride;
            WindowType6AirGap = o.WindowType6AirGap;
            WindowType6Area = o.WindowType6Area;
            WindowType6Coating = o.WindowType6Coating;
            WindowType6Construction = o.WindowType6Construction;
            WindowType6Frame = o.WindowType6Frame;
            WindowType6Orientation = o.WindowType6Orientation;
            WindowType6UValue = o.WindowType6UValue;
            WindowType6UValueOverride = o.WindowType6UValueOverride;
            WindowType7AirGap = o.WindowType7AirGap;
            WindowType7Area = o.WindowType7Area;
            WindowType7Coating = o.WindowType7Coating;
            WindowType7Construction = o.WindowType7Construction;
            WindowType7Frame = o.WindowType7Frame;
            WindowType7Orientation = o.WindowType7Orientation;
            WindowType7UValue = o.WindowType7UValue;
            WindowType7UValueOverride = o.WindowType7UValueOverride;
            WindowType8AirGap = o.WindowType8AirGap;
            WindowType8Area = o.WindowType8Area;
            WindowType8Coating = o.WindowType8Coating;
            WindowType8Construction = o.WindowType8Construction;
            WindowType8Frame = o.WindowType8Frame;
            WindowType8Orientation = o.WindowType8Orientation;
            WindowType8UValue = o.WindowType8UValue;
            WindowType8UValueOverride = o.WindowType8UValueOverride;
            WinterOperatingTemperature = o.WinterOperatingTemperature;
            WoodenFloorPresent = o.WoodenFloorPresent;
            WoodenFloorSealed = o.WoodenFloorSealed;
        }

        #endregion

        /// <summary>
        /// Meets ICloneable by delegating to the copy constructor, so Clone and new
        /// SAP2001EnergyImprovement(x) give the same result. The return type is object, so callers
        /// cast back, e.g. (SAP2001EnergyImprovement)x.Clone().
        /// </summary>
        public object Clone()
        {
            // this is never null in an instance method, so the copy constructor's null case cannot
            // arise here.
            return new SAP2001EnergyImprovement(this);
        }

        /// <summary>
        /// Value equality over every field, in the same order as the declarations and the copy
        /// constructor. It returns false at the first field that differs and true only when all
        /// match. The class does not overload == or !=, so a == b still compares references and is
        /// false for a record and its clone, while a.Equals(b) compares contents.
        /// </summary>
        public override bool Equals(Object obj)
        {
            // A null argument throws NullReferenceException instead of returning false, so a
            // caller holding a possibly null reference must test it before calling.
            if (obj == null)
                throw new NullReferenceException("Object to be compared cannot be null");

            // Declared outside the try so that the field comparisons below can use it after the
            // cast succeeds.
            SAP2001EnergyImprovement sap2001EnergyImprovement;
            try
            {
                // The cast succeeds for this type and for any type derived from it. A derived
                // instance is then compared only on the fields declared here, so any extra fields
                // it adds are ignored.
                sap2001EnergyImprovement = (SAP2001EnergyImprovement)obj;
            }
            catch
            {
                // Any other type makes the cast throw InvalidCastException, which the bare catch
                // turns into false, e.g. Equals("text") returns false.
                return false;
            }

            // Ints and shorts compare exactly, with no tolerance.
            if (BoilerCode != sap2001EnergyImprovement.BoilerCode)
                return false;
            // The lifted != on DateTime? treats two nulls as equal and null against any date as
            // different. Two dates compare by Ticks only, so values that differ only in
            // DateTimeKind count as equal.
            if (BoilerDatabaseDate != sap2001EnergyImprovement.BoilerDatabaseDate)
                return false;
            // String != compares contents ordinally and case-sensitively, not references: null
            // equals null, but null differs from an empty string, and 'ABC' differs from 'abc'.
            if (BoilerDatabaseVersion != sap2001EnergyImprovement.BoilerDatabaseVersion)
                return false;
            // Doubles are compared exactly, so a value computed as 0.1 + 0.2 differs from a stored
            // 0.3, while 0.0 and -0.0 count as equal. A NaN in any double field makes Equals
            // return false even against its own clone, since NaN != NaN is true.
            if (BoilerEfficiency != sap2001EnergyImprovement.BoilerEfficiency)
                return false;
            if (BoilerManufacturer != sap2001EnergyImprovement.BoilerManufacturer)
                return false;
            if (BoilerModel != sap2001EnergyImprovement.BoilerModel)
                return false;
            if (BoilerOptions != sap2001EnergyImprovement.BoilerOptions)
                return false;
            if (BoilerSelect != sap2001EnergyImprovement.BoilerSelect)
                return false;
            if (BoilerType != sap2001EnergyImprovement.BoilerType)
                return false;
            if (BoilerVersion != sap2001EnergyImprovement.BoilerVersion)
                return false;
            if (CarbonIndex != sap2001EnergyImprovement.CarbonIndex)
                return false;
            if (CarbonValue != sap2001EnergyImprovement.CarbonValue)
                return false;
            if (CHPElectricalEfficiency != sap2001EnergyImprovement.CHPElectricalEfficiency)
                return false;
            if (CHPfraction != sap2001EnergyImprovement.CHPfraction)
                return false;
            if (CHPHeatEfficiency != sap2001EnergyImprovement.CHPHeatEfficiency)
                return false;
            if (CO2Emissions != sap2001EnergyImprovement.CO2Emissions)
                return false;
            if (Comments != sap2001EnergyImprovement.Comments)
                return false;
            // Booleans compare directly; a flag left at its default false matches another record's
            // default.
            if (CompensatorPresent != sap2001EnergyImprovement.CompensatorPresent)
                return false;
            if (ConsultantName != sap2001EnergyImprovement.ConsultantName)
                return false;
            if (ControlEfficiencyAdjustment != sap2001EnergyImprovement.ControlEfficiencyAdjustment)
                return false;
            if (CylinderPresent != sap2001EnergyImprovement.CylinderPresent)
                return false;
            if (CylinderStatPresent != sap2001EnergyImprovement.CylinderStatPresent)
                return false;
            if (DoorType1AirGap != sap2001EnergyImprovement.DoorType1AirGap)
                return false;
            if (DoorType1Area != sap2001EnergyImprovement.DoorType1Area)
                return false;
            if (DoorType1Coating != sap2001EnergyImprovement.DoorType1Coating)
                return false;
            if (DoorType1Construction != sap2001EnergyImprovement.DoorType1Construction)
                return false;
            if (DoorType1Description != sap2001EnergyImprovement.DoorType1Description)
                return false;
            if (DoorType1Frame != sap2001EnergyImprovement.DoorType1Frame)
                return false;
            if (DoorType1HalfGlazed != sap2001EnergyImprovement.DoorType1HalfGlazed)
                return false;
            if (DoorType1UValue != sap2001EnergyImprovement.DoorType1UValue)
                return false;
            if (DoorType2AirGap != sap2001EnergyImprovement.DoorType2AirGap)
                return false;
            if (DoorType2Area != sap2001EnergyImprovement.DoorType2Area)
                return false;
            if (DoorType2Coating != sap2001EnergyImprovement.DoorType2Coating)
                return false;
            if (DoorType2Construction != sap2001EnergyImprovement.DoorType2Construction)
                return false;
            if (DoorType2Description != sap2001EnergyImprovement.DoorType2Description)
                return false;
            if (DoorType2Frame != sap2001EnergyImprovement.DoorType2Frame)
                return false;
            if (DoorType2HalfGlazed != sap2001EnergyImprovement.DoorType2HalfGlazed)
                return false;
            if (DoorType2UValue != sap2001EnergyImprovement.DoorType2UValue)
                return false;
            if (DoorType3AirGap != sap2001EnergyImprovement.DoorType3AirGap)
                return false;
            if (DoorType3Area != sap2001EnergyImprovement.DoorType3Area)
                return false;
            if (DoorType3Coating != sap2001EnergyImprovement.DoorType3Coating)
                return false;
            if (DoorType3Construction != sap2001EnergyImprovement.DoorType3Construction)
                return false;
            if (DoorType3Description != sap2001EnergyImprovement.DoorType3Description)
                return false;
            if (DoorType3Frame != sap2001EnergyImprovement.DoorType3Frame)
                return false;
            if (DoorType3HalfGlazed != sap2001EnergyImprovement.DoorType3HalfGlazed)
                return false;
            if (DoorType3UValue != sap2001EnergyImprovement.DoorType3UValue)
                return false;
            if (DraughtLobbyPresent != sap2001EnergyImprovement.DraughtLobbyPresent)
                return false;
            if (ElementalCompliance != sap2001EnergyImprovement.ElementalCompliance)
                return false;
            if (EnergyCode != sap2001EnergyImprovement.EnergyCode)
                return false;
            // EnergyCost takes part in equality like every other field.
            if (EnergyCost != sap2001EnergyImprovement.EnergyCost)
                return false;
            if (FanAssistedPresent != sap2001EnergyImprovement.FanAssistedPresent)
                return false;
            if (FirstFloorArea != sap2001EnergyImprovement.FirstFloorArea)
                return false;
            if (FirstFloorHeight != sap2001EnergyImprovement.FirstFloorHeight)
                return false;
            if (GasFireEfficiency != sap2001EnergyImprovement.GasFireEfficiency)
                return false;
            if (GasFireManufacturer != sap2001EnergyImprovement.GasFireManufacturer)
                return false;
            if (GasFireModel != sap2001EnergyImprovement.GasFireModel)
                return false;
            if (GasFireSelect != sap2001EnergyImprovement.GasFireSelect)
                return false;
            if (GasFireTestMethod != sap2001EnergyImprovement.GasFireTestMethod)
                return false;
            if (GroundFloorArea != sap2001EnergyImprovement.GroundFloorArea)
                return false;
            if (GroundFloorHeight != sap2001EnergyImprovement.GroundFloorHeight)
                return false;
            if (GroundFloorInsulationThickness != sap2001EnergyImprovement.GroundFloorInsulationThickness)
                return false;
            if (GroundFloorInsulationType != sap2001EnergyImprovement.GroundFloorInsulationType)
                return false;
            if (GroundFloorPerimeter != sap2001EnergyImprovement.GroundFloorPerimeter)
                return false;
            if (GroundFloorUValue != sap2001EnergyImprovement.GroundFloorUValue)
                return false;
            if (HeatingSystemControlType != sap2001EnergyImprovement.HeatingSystemControlType)
                return false;
            if (HotWaterHeatingType != sap2001EnergyImprovement.HotWaterHeatingType)
                return false;
            if (HotWaterInsulationThickness != sap2001EnergyImprovement.HotWaterInsulationThickness)
                return false;
            if (HotWaterInsulationType != sap2001EnergyImprovement.HotWaterInsulationType)
                return false;
            if (HotWaterSystemType != sap2001EnergyImprovement.HotWaterSystemType)
                return false;
            if (HotWaterThermalStorePresent != sap2001EnergyImprovement.HotWaterThermalStorePresent)
                return false;
            if (HotWaterVolume != sap2001EnergyImprovement.HotWaterVolume)
                return false;
            if (IntegratedThermalStorePresent != sap2001EnergyImprovement.IntegratedThermalStorePresent)
                return false;
            if (KeepHotElectric != sap2001EnergyImprovement.KeepHotElectric)
                return false;
            if (KeepHotFacility != sap2001EnergyImprovement.KeepHotFacility)
                return false;
            if (LivingRoomArea != sap2001EnergyImprovement.LivingRoomArea)
                return false;
            if (MainsDistributionType != sap2001EnergyImprovement.MainsDistributionType)
                return false;
            if (NoOfChimneys != sap2001EnergyImprovement.NoOfChimneys)
                return false;
            if (NoOfFanAssisted != sap2001EnergyImprovement.NoOfFanAssisted)
                return false;
            if (NoOfFansVents != sap2001EnergyImprovement.NoOfFansVents)
                return false;
            if (NoOfFlues != sap2001EnergyImprovement.NoOfFlues)
                return false;
            if (NoOfPumpsHeated != sap2001EnergyImprovement.NoOfPumpsHeated)
                return false;
            if (NoOfPumpsUnheated != sap2001EnergyImprovement.NoOfPumpsUnheated)
                return false;
            // NoOfShelteredSides is a double, so this check is an exact floating-point comparison,
            // not an integer one.
            if (NoOfShelteredSides != sap2001EnergyImprovement.NoOfShelteredSides)
                return false;
            if (NoOfStoreys != sap2001EnergyImprovement.NoOfStoreys)
                return false;
            if (NoOfWarmAir != sap2001EnergyImprovement.NoOfWarmAir)
                return false;
            if (OilPumpPresent != sap2001EnergyImprovement.OilPumpPresent)
                return false;
            if (OtherArea != sap2001EnergyImprovement.OtherArea)
                return false;
            if (OtherDescription != sap2001EnergyImprovement.OtherDescription)
                return false;
            if (OtherHotWaterInsulationThickness != sap2001EnergyImprovement.OtherHotWaterInsulationThickness)
                return false;
            if (OtherHotWaterVolume != sap2001EnergyImprovement.OtherHotWaterVolume)
                return false;
            if (OtherUValue != sap2001EnergyImprovement.OtherUValue)
                return false;
            if (PercentDraughtStripped != sap2001EnergyImprovement.PercentDraughtStripped)
                return false;
            if (PressureTestLeakageRate != sap2001EnergyImprovement.PressureTestLeakageRate)
                return false;
            if (PressureTestPresent != sap2001EnergyImprovement.PressureTestPresent)
                return false;
            if (PrimaryHeatingFuel != sap2001EnergyImprovement.PrimaryHeatingFuel)
                return false;
            if (PrimaryHeatingFuel2 != sap2001EnergyImprovement.PrimaryHeatingFuel2)
                return false;
            if (PrimaryHeatingType != sap2001EnergyImprovement.PrimaryHeatingType)
                return false;
            // PropertyCode gets no special treatment; matching codes do not skip the remaining
            // checks.
            if (PropertyCode != sap2001EnergyImprovement.PropertyCode)
                return false;
            if (RoofLight2AirGap != sap2001EnergyImprovement.RoofLight2AirGap)
                return false;
            if (RoofLight2Angle != sap2001EnergyImprovement.RoofLight2Angle)
                return false;
            if (RoofLight2Area != sap2001EnergyImprovement.RoofLight2Area)
                return false;
            if (RoofLight2Coating != sap2001EnergyImprovement.RoofLight2Coating)
                return false;
            if (RoofLight2Construction != sap2001EnergyImprovement.RoofLight2Construction)
                return false;
            if (RoofLight2Frame != sap2001EnergyImprovement.RoofLight2Frame)
                return false;
            if (RoofLight2Orientation != sap2001EnergyImprovement.RoofLight2Orientation)
                return false;
            if (RoofLight2UValue != sap2001EnergyImprovement.RoofLight2UValue)
                return false;
            if (RoofLight2UValueOverride != sap2001EnergyImprovement.RoofLight2UValueOverride)
                return false;
            if (RoofLightAirGap != sap2001EnergyImprovement.RoofLightAirGap)
                return false;
            if (RoofLightAngle != sap2001EnergyImprovement.RoofLightAngle)
                return false;
            if (RoofLightArea != sap2001EnergyImprovement.RoofLightArea)
                return false;
            if (RoofLightCoating != sap2001EnergyImprovement.RoofLightCoating)
                return false;
            if (RoofLightConstruction != sap2001EnergyImprovement.RoofLightConstruction)
                return false;
            if (RoofLightFrame != sap2001EnergyImprovement.RoofLightFrame)
                return false;
            if (RoofLightOrientation != sap2001EnergyImprovement.RoofLightOrientation)
                return false;
            if (RoofLightUValue != sap2001EnergyImprovement.RoofLightUValue)
                return false;
            if (RoofLightUValueOverride != sap2001EnergyImprovement.RoofLightUValueOverride)
                return false;
            if (RoofType1Area != sap2001EnergyImprovement.RoofType1Area)
                return false;
            if (RoofType1Construction != sap2001EnergyImprovement.RoofType1Construction)
                return false;
            if (RoofType1Finish != sap2001EnergyImprovement.RoofType1Finish)
                return false;
            if (RoofType1UValue != sap2001EnergyImprovement.RoofType1UValue)
                return false;
            if (RoofType2Area != sap2001EnergyImprovement.RoofType2Area)
                return false;
            if (RoofType2Construction != sap2001EnergyImprovement.RoofType2Construction)
                return false;
            if (RoofType2Finish != sap2001EnergyImprovement.RoofType2Finish)
                return false;
            if (RoofType2UValue != sap2001EnergyImprovement.RoofType2UValue)
                return false;
            if (RoofType3Area != sap2001EnergyImprovement.RoofType3Area)
                return false;
            if (RoofType3Construction != sap2001EnergyImprovement.RoofType3Construction)
                return false;
            if (RoofType3Finish != sap2001EnergyImprovement.RoofType3Finish)
                return false;
            if (RoofType3UValue != sap2001EnergyImprovement.RoofType3UValue)
                return false;
            if (SAPrating != sap2001EnergyImprovement.SAPrating)
                return false;
            if (SAPsystem != sap2001EnergyImprovement.SAPsystem)
                return false;
            if (SAPvalue != sap2001EnergyImprovement.SAPvalue)
                return false;
            if (SAPversion != sap2001EnergyImprovement.SAPversion)
                return false;
            if (SecondaryHeatingSubType != sap2001EnergyImprovement.SecondaryHeatingSubType)
                return false;
            if (SecondaryHeatingType != sap2001EnergyImprovement.SecondaryHeatingType)
                return false;
            if (SecondFloorArea != sap2001EnergyImprovement.SecondFloorArea)
                return false;
            if (SecondFloorHeight != sap2001EnergyImprovement.SecondFloorHeight)
                return false;
            if (Shading != sap2001EnergyImprovement.Shading)
                return false;
            if (SolarHeatingArea != sap2001EnergyImprovement.SolarHeatingArea)
                return false;
            if (SolarHeatingPresent != sap2001EnergyImprovement.SolarHeatingPresent)
                return false;
            if (StorageCombinationBoiler != sap2001EnergyImprovement.StorageCombinationBoiler)
                return false;
            if (StorageCombinationBoilerAge != sap2001EnergyImprovement.StorageCombinationBoilerAge)
                return false;
            if (Structure != sap2001EnergyImprovement.Structure)
                return false;
            // Same nullable rules as BoilerDatabaseDate: a record with no survey date matches only
            // another record with no survey date.
            if (SurveyDate != sap2001EnergyImprovement.SurveyDate)
                return false;
            if (SurveyorName != sap2001EnergyImprovement.SurveyorName)
                return false;
            if (ThermalStoreCPSUAiringCupboard != sap2001EnergyImprovement.ThermalStoreCPSUAiringCupboard)
                return false;
            if (ThirdFloorArea != sap2001EnergyImprovement.ThirdFloorArea)
                return false;
            if (ThirdFloorHeight != sap2001EnergyImprovement.ThirdFloorHeight)
                return false;
            if (UnderFloorHeatingType != sap2001EnergyImprovement.UnderFloorHeatingType)
                return false;
            if (VentilationType != sap2001EnergyImprovement.VentilationType)
                return false;
            if (WallType1Area != sap2001EnergyImprovement.WallType1Area)
                return false;
            if (WallType1Construction != sap2001EnergyImprovement.WallType1Construction)
                return false;
            if (WallType1UValue != sap2001EnergyImprovement.WallType1UValue)
                return false;
            if (WallType2Area != sap2001EnergyImprovement.WallType2Area)
                return false;
            if (WallType2Construction != sap2001EnergyImprovement.WallType2Construction)
                return false;
            if (WallType2UValue != sap2001EnergyImprovement.WallType2UValue)
                return false;
            if (WallType3Area != sap2001EnergyImprovement.WallType3Area)
                return false;
            if (WallType3Construction != sap2001EnergyImprovement.WallType3Construction)
                return false;
            if (WallType3UValue != sap2001EnergyImprovement.WallType3UValue)
                return false;
            // Window slots are checked slot by slot in the same order as the copy constructor. The
            // field order changes only how soon a mismatch returns, not the result.
            if (WindowType1AirGap != sap2001EnergyImprovement.WindowType1AirGap)
                return false;
            if (WindowType1Area != sap2001EnergyImprovement.WindowType1Area)
                return false;
            if (WindowType1Coating != sap2001EnergyImprovement.WindowType1Coating)
                return false;
            if (WindowType1Construction != sap2001EnergyImprovement.WindowType1Construction)
                return false;
            if (WindowType1Frame != sap2001EnergyImprovement.WindowType1Frame)
                return false;
            if (WindowType1Orientation != sap2001EnergyImprovement.WindowType1Orientation)
                return false;
            if (WindowType1UValue != sap2001EnergyImprovement.WindowType1UValue)
                return false;
            if (WindowType1UValueOverride != sap2001EnergyImprovement.WindowType1UValueOverride)
                return false;
            if (WindowType2AirGap != sap2001EnergyImprovement.WindowType2AirGap)
                return false;
            if (WindowType2Area != sap2001EnergyImprovement.WindowType2Area)
                return false;
            if (WindowType2Coating != sap2001EnergyImprovement.WindowType2Coating)
                return false;
            if (WindowType2Construction != sap2001EnergyImprovement.WindowType2Construction)
                return false;
            if (WindowType2Frame != sap2001EnergyImprovement.WindowType2Frame)
                return false;
            if (WindowType2Orientation != sap2001EnergyImprovement.WindowType2Orientation)
                return false;
            if (WindowType2UValue != sap2001EnergyImprovement.WindowType2UValue)
                return false;
            if (WindowType2UValueOverride != sap2001EnergyImprovement.WindowType2UValueOverride)
                return false;
            if (WindowType3AirGap != sap2001EnergyImprovement.WindowType3AirGap)
                return false;
            if (WindowType3Area != sap2001EnergyImprovement.WindowType3Area)
                return false;
            if (WindowType3Coating != sap2001EnergyImprovement.WindowType3Coating)
                return false;
            if (WindowType3Construction != sap2001EnergyImprovement.WindowType3Construction)
                return false;
            if (WindowType3Frame != sap2001EnergyImprovement.WindowType3Frame)
                return false;
            if (WindowType3Orientation != sap2001EnergyImprovement.WindowType3Orientation)
                return false;
            if (WindowType3UValue != sap2001EnergyImprovement.WindowType3UValue)
                return false;
            if (WindowType3UValueOverride != sap2001EnergyImprovement.WindowType3UValueOverride)
                return false;
            if (WindowType4AirGap != sap2001EnergyImprovement.WindowType4AirGap)
                return false;
            if (WindowType4Area != sap2001EnergyImprovement.WindowType4Area)
                return false;
            if (WindowType4Coating != sap2001EnergyImprovement.WindowType4Coating)
                return false;
            if (WindowType4Construction != sap2001EnergyImprovement.WindowType4Construction)
                return false;
            if (WindowType4Frame != sap2001EnergyImprovement.WindowType4Frame)
                return false;
            if (WindowType4Orientation != sap2001EnergyImprovement.WindowType4Orientation)
                return false;
            if (WindowType4UValue != sap2001EnergyImprovement.WindowType4UValue)
                return false;
            if (WindowType4UValueOverride != sap2001EnergyImprovement.WindowType4UValueOverride)
                return false;
            if (WindowType5AirGap != sap2001EnergyImprovement.WindowType5AirGap)
                return false;
            if (WindowType5Area != sap2001EnergyImprovement.WindowType5Area)
                return false;
            if (WindowType5Coating != sap2001EnergyImprovement.WindowType5Coating)
                return false;
            if (WindowType5Construction != sap2001EnergyImprovement.WindowType5Construction)
                return false;
            if (WindowType5Frame != sap2001EnergyImprovement.WindowType5Frame)
                return false;
            if (WindowType5Orientation != sap2001EnergyImprovement.WindowType5Orientation)
                return false;
            if (WindowType5UValue != sap2001EnergyImprovement.WindowType5UValue)
                return false;
            if (WindowType5UValueOverride != sap2001EnergyImprovement.WindowType5UValueOverride)
                return false;
            if (WindowType6AirGap != sap2001EnergyImprovement.WindowType6AirGap)
                return false;
            if (WindowType6Area != sap2001EnergyImprovement.WindowType6Area)
                return false;
            if (WindowType6Coating != sap2001EnergyImprovement.WindowType6Coating)
                return false;
            if (WindowType6Construction != sap2001EnergyImprovement.WindowType6Construction)
                return false;
            if (WindowType6Frame != sap2001EnergyImprovement.WindowType6Frame)
                return false;
            if (WindowType6Orientation != sap2001EnergyImprovement.WindowType6Orientation)
                return false;
            if (WindowType6UValue != sap2001EnergyImprovement.WindowType6UValue)
                return false;
            if (WindowType6UValueOverride != sap2001EnergyImprovement.WindowType6UValueOverride)
                return false;
            if (WindowType7AirGap != sap2001EnergyImprovement.WindowType7AirGap)
                return false;
            if (WindowType7Area != sap2001EnergyImprovement.WindowType7Area)
                return false;
            if (WindowType7Coating != sap2001EnergyImprovement.WindowType7Coating)
                return false;
            if (WindowType7Construction != sap2001EnergyImprovement.WindowType7Construction)
                return false;
            if (WindowType7Frame != sap2001EnergyImprovement.WindowType7Frame)
                return false;
            if (WindowType7Orientation != sap2001EnergyImprovement.WindowType7Orientation)
                return false;
            if (WindowType7UValue != sap2001EnergyImprovement.WindowType7UValue)
                return false;
            if (WindowType7UValueOverride != sap2001EnergyImprovement.WindowType7UValueOverride)
                return false;
            if (WindowType8AirGap != sap2001EnergyImprovement.WindowType8AirGap)
                return false;
            if (WindowType8Area != sap2001EnergyImprovement.WindowType8Area)
                return false;
            if (WindowType8Coating != sap2001EnergyImprovement.WindowType8Coating)
                return false;
            if (WindowType8Construction != sap2001EnergyImprovement.WindowType8Construction)
                return false;
            if (WindowType8Frame != sap2001EnergyImprovement.WindowType8Frame)
                return false;
            if (WindowType8Orientation != sap2001EnergyImprovement.WindowType8Orientation)
                return false;
            if (WindowType8UValue != sap2001EnergyImprovement.WindowType8UValue)
                return false;
            if (WindowType8UValueOverride != sap2001EnergyImprovement.WindowType8UValueOverride)
                return false;
            if (WinterOperatingTemperature != sap2001EnergyImprovement.WinterOperatingTemperature)
                return false;
            if (WoodenFloorPresent != sap2001EnergyImprovement.WoodenFloorPresent)
                return false;
            if (WoodenFloorSealed != sap2001EnergyImprovement.WoodenFloorSealed)
                return false;
            // Reached only when every field compared above matched.
            return true;
        }

        /// <summary>
        /// Keeps the default object hash, which depends on the instance's identity rather than its
        /// fields, so changing any field never changes the hash.
        /// </summary>
        public override int GetHashCode()
        {
            // Base here is object, since the class derives directly from it.
            return base.GetHashCode();
        }

        #endregion
    }
}
#pragma warning restore 1591
