/*
 * Holds one property's survey and energy-rating data as a flat record of public fields and gives
 * it value semantics. Every field is a bool, a number, a string or a nullable date. The copy
 * constructor assigns every field from another instance, Clone wraps that constructor, and Equals
 * compares the same fields one by one in the same order. A field added to the class therefore has
 * to be added in all three places, or copies and comparisons will silently leave it out.
 * GetHashCode uses only two of the fields, which stays consistent with Equals because any two
 * equal records agree on those two. Nothing here validates or converts values; callers fill and
 * read the fields directly.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// Implements ICloneable so a copy can be taken through the interface. Every field is a value
    /// type or an immutable string, so a copy made by Clone shares no mutable state with its
    /// source, and changing a field on one never shows up on the other.
    /// </summary>
    public class SAP2001EnergyDataIntermediate : ICloneable
    {
        /// <summary>
        /// Fields are copied in the copy constructor and compared in Equals in the same order they
        /// are declared here. Keeping all three lists aligned is what makes a missed field easy to
        /// spot when one is added.
        /// </summary>
        public bool PoundSignAutoFanAssisted;
        /// <summary>
        /// Double fields are compared with != in Equals, so values must match exactly. A result of
        /// 0.1 + 0.2 stored here does not equal 0.3, and a NaN never equals anything, not even the
        /// same field on its own clone.
        /// </summary>
        public double PoundSignBoilerEfficiency;
        public double PoundSignCHPelectricalEfficiency;
        public double PoundSignCHPfraction;
        public double PoundSignCHPheatefficiency;
        public bool PoundSignCompensatorPresent;

        /// <summary>
        /// Held as text rather than a number, so Equals treats "120" and "120.0" as different
        /// values even though they read as the same quantity.
        /// </summary>
        public string PoundSignCylinderVolume;

        public double PoundSignDoorArea;

        public string PoundSignDoorConstruction;

        public string PoundSignDoorFrame;
        public bool PoundSignDraughtLobbyPresent;
        public bool PoundSignFanAssistedPresent;
        public string PoundSignGroundFloorInsulationThickness;

        public string PoundSignHotWaterSystemType;
        public bool PoundSignHotWaterThermalStorePresent;
        public bool PoundSignIntegratedThermalStorePresent;
        public int PoundSignKeepHotElectric;
        public string PoundSignKeepHotFacility;
        public double PoundSignLivingRoomArea;

        public string PoundSignMainsDistributionType;
        /// <summary>
        /// Counts in this block are short, so each holds -32768 to 32767; the class itself does no
        /// range checking, so negative counts are accepted and stored as given.
        /// </summary>
        public short PoundSignNoOfFanAssisted;
        public short PoundSignNoOfFansVents;
        public short PoundSignNoOfOpenFlues;
        public short PoundSignNoOfPumpsHeated;
        public short PoundSignNoOfPumpsUnheated;
        public short PoundSignNoOfWarmAir;
        public bool PoundSignOilPumpPresent;
        public bool PoundSignPressureTestLeakageRate;
        public bool PoundSignPressureTestPresent;
        public double PoundSignRoofArea;

        public double PoundSignSolarHeatingArea;
        public bool PoundSignSolarHeatingPresent;
        /// <summary>
        /// Boiler details are kept as text, like most descriptive fields here, so any parsing into
        /// numbers or categories has to happen in the code that reads them.
        /// </summary>
        public string PoundSignStorageCombinationBoiler;

        public string PoundSignStorageCombinationBoilerAge;

        public string PoundSignStructure;

        public bool PoundSignThermalStoreCPSUairingCupboard;

        public string PoundSignUnderFloorHeatingType;
        public string PoundSignVentilationType;
        public double PoundSignWallArea;

        /// <summary>
        /// Two parallel sets of window fields, type 1 and type 2, each with air gap, area,
        /// construction, frame and orientation. Only the area is numeric; the rest are text.
        /// </summary>
        public string PoundSignWindowType1AirGap;
        public double PoundSignWindowType1Area;
        public string PoundSignWindowType1Construction;
        public string PoundSignWindowType1Frame;
        public string PoundSignWindowType1Orientation;
        public string PoundSignWindowType2AirGap;
        public double PoundSignWindowType2Area;
        public string PoundSignWindowType2Construction;
        public string PoundSignWindowType2Frame;
        public string PoundSignWindowType2Orientation;
        public string PoundSignWinterOperatingTemperature;
        /// <summary>
        /// Fields from here on carry no PoundSign prefix, but the copy constructor and Equals
        /// handle them exactly like those above.
        /// </summary>
        public string AgeBand;

        public double CarbonIndex;
        public double CarbonValue;
        public double CO2Emissions;
        public string ConsultantName;
        public string CylinderInsulationThickness;

        public string CylinderInsulationType;
        public bool CylinderPresent;
        public bool CylinderStatPresent;
        /// <summary>
        /// Percentages are stored as short whole numbers; nothing here limits them to 0..100 or
        /// relates them to other fields.
        /// </summary>
        public short DoubleGlazingPercentage;

        public bool ElementalCompliance;
        /// <summary>
        /// Together with PropertyCode, one of only two inputs to GetHashCode, so its value decides
        /// which hash bucket a record falls into.
        /// </summary>
        public int EnergyCode;
        public double EnergyCost;
        /// <summary>
        /// Area and height are kept per floor for the ground, first, second and third floors, while
        /// only the ground floor also has a perimeter and a type. NoOfStoreys is stored separately,
        /// and nothing here ties it to which floor fields are filled.
        /// </summary>
        public double FirstFloorArea;
        public double FirstFloorHeight;
        public double GroundFloorArea;
        public double GroundFloorHeight;
        public double GroundFloorPerimeter;

        public string GroundFloorType;
        public short NoOfExternalDoors;
        public short NoOfOpenChimneys;
        public short NoOfShelteredSides;
        public short NoOfStoreys;
        public short PercentDraughtStripped;
        public string PrimaryHeatingControlType;
        /// <summary>
        /// Up to four primary and two secondary heating types are kept as separate text fields
        /// rather than a collection, so each one is copied and compared on its own.
        /// </summary>
        public string PrimaryHeatingType1;
        public string PrimaryHeatingType2;
        public string PrimaryHeatingType3;
        public string PrimaryHeatingType4;
        public int PropertyCode;

        public string PropertyType;

        public string RoofInsulationThickness;
        /// <summary>
        /// SAPrating is a short and SAPvalue a double; they are stored separately, and this class
        /// never derives one from the other.
        /// </summary>
        public short SAPrating;
        public string SAPsystem;

        public double SAPvalue;
        public string SAPversion;

        public string SecondaryHeatingType1;
        public string SecondaryHeatingType2;
        public double SecondFloorArea;
        public double SecondFloorHeight;
        public string Shading;
        /// <summary>
        /// Nullable, so a record can exist without a survey date; a new record starts with null
        /// here.
        /// </summary>
        public DateTime? SurveyDate;
        public string SurveyorName;
        public double ThirdFloorArea;




        public double ThirdFloorHeight;
        /// <summary>
        /// Included in Equals like the data fields, so two records with identical data but
        /// different Updated flags compare unequal.
        /// </summary>
        public bool Updated;
        /// <summary>
        /// Only the first wall type has a percentage field beside it; WallType2 is text alone.
        /// </summary>
        public string WallType1;
        public short WallType1Percentage;
        public string WallType2;
        public string WaterHeatingType;

        /// <summary>
        /// Leaves every field at its default: numbers 0, bools false, strings and SurveyDate null.
        /// Two records built this way compare equal and both hash to 0, since (0 * 397) ^ 0 is 0.
        /// </summary>
        public SAP2001EnergyDataIntermediate()
        {
        }

        /// <summary>
        /// o must not be null, because the first field read dereferences it and throws
        /// NullReferenceException. Each assignment copies a value or a string reference, and
        /// strings cannot be changed in place, so the new record does not depend on o afterwards.
        /// </summary>
        public SAP2001EnergyDataIntermediate(SAP2001EnergyDataIntermediate o)
        {
            // Every field declared above is assigned here exactly once. A field left out would
            // keep its default in copies and clones, and Equals would then report a clone as
            // different from its source whenever that field is set.
            PoundSignAutoFanAssisted = o.PoundSignAutoFanAssisted;
            PoundSignBoilerEfficiency = o.PoundSignBoilerEfficiency;
            PoundSignCHPelectricalEfficiency = o.PoundSignCHPelectricalEfficiency;
            PoundSignCHPfraction = o.PoundSignCHPfraction;
            PoundSignCHPheatefficiency = o.PoundSignCHPheatefficiency;
            PoundSignCompensatorPresent = o.PoundSignCompensatorPresent;
            PoundSignCylinderVolume = o.PoundSignCylinderVolume;
            PoundSignDoorArea = o.PoundSignDoorArea;
            PoundSignDoorConstruction = o.PoundSignDoorConstruction;
            PoundSignDoorFrame = o.PoundSignDoorFrame;
            PoundSignDraughtLobbyPresent = o.PoundSignDraughtLobbyPresent;
            PoundSignFanAssistedPresent = o.PoundSignFanAssistedPresent;
            PoundSignGroundFloorInsulationThickness = o.PoundSignGroundFloorInsulationThickness;
            PoundSignHotWaterSystemType = o.PoundSignHotWaterSystemType;
            PoundSignHotWaterThermalStorePresent = o.PoundSignHotWaterThermalStorePresent;
            PoundSignIntegratedThermalStorePresent = o.PoundSignIntegratedThermalStorePresent;
            PoundSignKeepHotElectric = o.PoundSignKeepHotElectric;
            PoundSignKeepHotFacility = o.PoundSignKeepHotFacility;
            PoundSignLivingRoomArea = o.PoundSignLivingRoomArea;
            PoundSignMainsDistributionType = o.PoundSignMainsDistributionType;
            PoundSignNoOfFanAssisted = o.PoundSignNoOfFanAssisted;
            PoundSignNoOfFansVents = o.PoundSignNoOfFansVents;
            PoundSignNoOfOpenFlues = o.PoundSignNoOfOpenFlues;
            PoundSignNoOfPumpsHeated = o.PoundSignNoOfPumpsHeated;
            PoundSignNoOfPumpsUnheated = o.PoundSignNoOfPumpsUnheated;
            PoundSignNoOfWarmAir = o.PoundSignNoOfWarmAir;
            PoundSignOilPumpPresent = o.PoundSignOilPumpPresent;
            PoundSignPressureTestLeakageRate = o.PoundSignPressureTestLeakageRate;
            PoundSignPressureTestPresent = o.PoundSignPressureTestPresent;
            PoundSignRoofArea = o.PoundSignRoofArea;
            PoundSignSolarHeatingArea = o.PoundSignSolarHeatingArea;
            PoundSignSolarHeatingPresent = o.PoundSignSolarHeatingPresent;
            PoundSignStorageCombinationBoiler = o.PoundSignStorageCombinationBoiler;
            PoundSignStorageCombinationBoilerAge = o.PoundSignStorageCombinationBoilerAge;
            PoundSignStructure = o.PoundSignStructure;
            PoundSignThermalStoreCPSUairingCupboard = o.PoundSignThermalStoreCPSUairingCupboard;
            PoundSignUnderFloorHeatingType = o.PoundSignUnderFloorHeatingType;
            PoundSignVentilationType = o.PoundSignVentilationType;
            PoundSignWallArea = o.PoundSignWallArea;
            PoundSignWindowType1AirGap = o.PoundSignWindowType1AirGap;
            PoundSignWindowType1Area = o.PoundSignWindowType1Area;
            PoundSignWindowType1Construction = o.PoundSignWindowType1Construction;
            PoundSignWindowType1Frame = o.PoundSignWindowType1Frame;
            PoundSignWindowType1Orientation = o.PoundSignWindowType1Orientation;
            PoundSignWindowType2AirGap = o.PoundSignWindowType2AirGap;
            PoundSignWindowType2Area = o.PoundSignWindowType2Area;
            PoundSignWindowType2Construction = o.PoundSignWindowType2Construction;
            PoundSignWindowType2Frame = o.PoundSignWindowType2Frame;
            PoundSignWindowType2Orientation = o.PoundSignWindowType2Orientation;
            PoundSignWinterOperatingTemperature = o.PoundSignWinterOperatingTemperature;
            AgeBand = o.AgeBand;
            CarbonIndex = o.CarbonIndex;
            CarbonValue = o.CarbonValue;
            CO2Emissions = o.CO2Emissions;
            ConsultantName = o.ConsultantName;
            CylinderInsulationThickness = o.CylinderInsulationThickness;
            CylinderInsulationType = o.CylinderInsulationType;
            CylinderPresent = o.CylinderPresent;
            CylinderStatPresent = o.CylinderStatPresent;
            DoubleGlazingPercentage = o.DoubleGlazingPercentage;
            ElementalCompliance = o.ElementalCompliance;
            EnergyCode = o.EnergyCode;
            EnergyCost = o.EnergyCost;
            FirstFloorArea = o.FirstFloorArea;
            FirstFloorHeight = o.FirstFloorHeight;
            GroundFloorArea = o.GroundFloorArea;
            GroundFloorHeight = o.GroundFloorHeight;
            GroundFloorPerimeter = o.GroundFloorPerimeter;
            GroundFloorType = o.GroundFloorType;
            NoOfExternalDoors = o.NoOfExternalDoors;
            NoOfOpenChimneys = o.NoOfOpenChimneys;
            NoOfShelteredSides = o.NoOfShelteredSides;
            NoOfStoreys = o.NoOfStoreys;
            PercentDraughtStripped = o.PercentDraughtStripped;
            PrimaryHeatingControlType = o.PrimaryHeatingControlType;
            PrimaryHeatingType1 = o.PrimaryHeatingType1;
            PrimaryHeatingType2 = o.PrimaryHeatingType2;
            PrimaryHeatingType3 = o.PrimaryHeatingType3;
            PrimaryHeatingType4 = o.PrimaryHeatingType4;
            PropertyCode = o.PropertyCode;
            PropertyType = o.PropertyType;
            RoofInsulationThickness = o.RoofInsulationThickness;
            SAPrating = o.SAPrating;
            SAPsystem = o.SAPsystem;
            SAPvalue = o.SAPvalue;
            SAPversion = o.SAPversion;
            SecondaryHeatingType1 = o.SecondaryHeatingType1;
            SecondaryHeatingType2 = o.SecondaryHeatingType2;
            SecondFloorArea = o.SecondFloorArea;
            SecondFloorHeight = o.SecondFloorHeight;
            Shading = o.Shading;
            // Nullable<DateTime> is a struct, so this assignment copies both whether a date is
            // present and the date itself.
            SurveyDate = o.SurveyDate;
            SurveyorName = o.SurveyorName;
            ThirdFloorArea = o.ThirdFloorArea;
            ThirdFloorHeight = o.ThirdFloorHeight;
            Updated = o.Updated;
            WallType1 = o.WallType1;
            WallType1Percentage = o.WallType1Percentage;
            WallType2 = o.WallType2;
            WaterHeatingType = o.WaterHeatingType;
        }

        #region ICloneable Members

        /// <summary>
        /// Returns object, as ICloneable requires, so callers must cast the result back. The copy
        /// is built by the copy constructor above, so a clone of a derived instance comes back as a
        /// plain SAP2001EnergyDataIntermediate carrying only these fields.
        /// </summary>
        public object Clone()
        {
            return new SAP2001EnergyDataIntermediate(this);
        }

        #endregion

        /// <summary>
        /// Compares two records field by field and returns false at the first difference. This lets
        /// a caller check whether an edited copy differs from the saved record. Passing null returns
        /// false.
        /// </summary>
        public override bool Equals(object obj)
        {
            // Checked before the cast because casting null to a class type succeeds without an
            // exception, and the field reads below would then throw.
            if (null == obj)
                return false;
            SAP2001EnergyDataIntermediate objectToBeCompared;
            // Any instance of this class or a class derived from it passes the cast. A derived
            // instance is then compared on these fields only, so it can equal a plain instance.
            try
            {
                //Attempt to downcast the object. If this type
                //cannot be converted an InvalidCastException
                //will be raised.
                objectToBeCompared = (SAP2001EnergyDataIntermediate)obj;
            }
            catch
            {
                // The catch has no filter, so any exception from the cast, not only
                // InvalidCastException, ends the comparison as not equal.
                return false;
            }

            // Checks run in declaration order and stop at the first mismatch. For example, if only
            // PoundSignBoilerEfficiency differs, 0.85 against 0.86, the bool check here passes and
            // the next check returns false after two comparisons.
            if (PoundSignAutoFanAssisted != objectToBeCompared.PoundSignAutoFanAssisted)
                return false;
            if (PoundSignBoilerEfficiency != objectToBeCompared.PoundSignBoilerEfficiency)
                return false;
            if (PoundSignCHPelectricalEfficiency != objectToBeCompared.PoundSignCHPelectricalEfficiency)
                return false;
            if (PoundSignCHPfraction != objectToBeCompared.PoundSignCHPfraction)
                return false;
            if (PoundSignCHPheatefficiency != objectToBeCompared.PoundSignCHPheatefficiency)
                return false;
            if (PoundSignCompensatorPresent != objectToBeCompared.PoundSignCompensatorPresent)
                return false;
            // String fields use the string != operator, which compares content ordinally and
            // case-sensitively rather than by reference. Two nulls match, but null and "" do not,
            // and neither do "A" and "a".
            if (PoundSignCylinderVolume != objectToBeCompared.PoundSignCylinderVolume)
                return false;
            if (PoundSignDoorArea != objectToBeCompared.PoundSignDoorArea)
                return false;
            if (PoundSignDoorConstruction != objectToBeCompared.PoundSignDoorConstruction)
                return false;
            if (PoundSignDoorFrame != objectToBeCompared.PoundSignDoorFrame)
                return false;
            if (PoundSignDraughtLobbyPresent != objectToBeCompared.PoundSignDraughtLobbyPresent)
                return false;
            if (PoundSignFanAssistedPresent != objectToBeCompared.PoundSignFanAssistedPresent)
                return false;
            if (PoundSignGroundFloorInsulationThickness != objectToBeCompared.PoundSignGroundFloorInsulationThickness)
                return false;
            if (PoundSignHotWaterSystemType != objectToBeCompared.PoundSignHotWaterSystemType)
                return false;
            if (PoundSignHotWaterThermalStorePresent != objectToBeCompared.PoundSignHotWaterThermalStorePresent)
                return false;
            if (PoundSignIntegratedThermalStorePresent != objectToBeCompared.PoundSignIntegratedThermalStorePresent)
                return false;
            if (PoundSignKeepHotElectric != objectToBeCompared.PoundSignKeepHotElectric)
                return false;
            if (PoundSignKeepHotFacility != objectToBeCompared.PoundSignKeepHotFacility)
                return false;
            if (PoundSignLivingRoomArea != objectToBeCompared.PoundSignLivingRoomArea)
                return false;
            if (PoundSignMainsDistributionType != objectToBeCompared.PoundSignMainsDistributionType)
                return false;
            if (PoundSignNoOfFanAssisted != objectToBeCompared.PoundSignNoOfFanAssisted)
                return false;
            if (PoundSignNoOfFansVents != objectToBeCompared.PoundSignNoOfFansVents)
                return false;
            if (PoundSignNoOfOpenFlues != objectToBeCompared.PoundSignNoOfOpenFlues)
                return false;
            if (PoundSignNoOfPumpsHeated != objectToBeCompared.PoundSignNoOfPumpsHeated)
                return false;
            if (PoundSignNoOfPumpsUnheated != objectToBeCompared.PoundSignNoOfPumpsUnheated)
                return false;
            if (PoundSignNoOfWarmAir != objectToBeCompared.PoundSignNoOfWarmAir)
                return false;
            if (PoundSignOilPumpPresent != objectToBeCompared.PoundSignOilPumpPresent)
                return false;
            if (PoundSignPressureTestLeakageRate != objectToBeCompared.PoundSignPressureTestLeakageRate)
                return false;
            if (PoundSignPressureTestPresent != objectToBeCompared.PoundSignPressureTestPresent)
                return false;
            if (PoundSignRoofArea != objectToBeCompared.PoundSignRoofArea)
                return false;
            if (PoundSignSolarHeatingArea != objectToBeCompared.PoundSignSolarHeatingArea)
                return false;
            if (PoundSignSolarHeatingPresent != objectToBeCompared.PoundSignSolarHeatingPresent)
                return false;
            if (PoundSignStorageCombinationBoiler != objectToBeCompared.PoundSignStorageCombinationBoiler)
                return false;
            if (PoundSignStorageCombinationBoilerAge != objectToBeCompared.PoundSignStorageCombinationBoilerAge)
                return false;
            if (PoundSignStructure != objectToBeCompared.PoundSignStructure)
                return false;
            if (PoundSignThermalStoreCPSUairingCupboard != objectToBeCompared.PoundSignThermalStoreCPSUairingCupboard)
                return false;
            if (PoundSignUnderFloorHeatingType != objectToBeCompared.PoundSignUnderFloorHeatingType)
                return false;
            if (PoundSignVentilationType != objectToBeCompared.PoundSignVentilationType)
                return false;
            if (PoundSignWallArea != objectToBeCompared.PoundSignWallArea)
                return false;
            if (PoundSignWindowType1AirGap != objectToBeCompared.PoundSignWindowType1AirGap)
                return false;
            if (PoundSignWindowType1Area != objectToBeCompared.PoundSignWindowType1Area)
                return false;
            if (PoundSignWindowType1Construction != objectToBeCompared.PoundSignWindowType1Construction)
                return false;
            if (PoundSignWindowType1Frame != objectToBeCompared.PoundSignWindowType1Frame)
                return false;
            if (PoundSignWindowType1Orientation != objectToBeCompared.PoundSignWindowType1Orientation)
                return false;
            if (PoundSignWindowType2AirGap != objectToBeCompared.PoundSignWindowType2AirGap)
                return false;
            if (PoundSignWindowType2Area != objectToBeCompared.PoundSignWindowType2Area)
                return false;
            if (PoundSignWindowType2Construction != objectToBeCompared.PoundSignWindowType2Construction)
                return false;
            if (PoundSignWindowType2Frame != objectToBeCompared.PoundSignWindowType2Frame)
                return false;
            if (PoundSignWindowType2Orientation != objectToBeCompared.PoundSignWindowType2Orientation)
                return false;
            if (PoundSignWinterOperatingTemperature != objectToBeCompared.PoundSignWinterOperatingTemperature)
                return false;
            if (AgeBand != objectToBeCompared.AgeBand)
                return false;
            if (CarbonIndex != objectToBeCompared.CarbonIndex)
                return false;
            if (CarbonValue != objectToBeCompared.CarbonValue)
                return false;
            if (CO2Emissions != objectToBeCompared.CO2Emissions)
                return false;
            if (ConsultantName != objectToBeCompared.ConsultantName)
                return false;
            if (CylinderInsulationThickness != objectToBeCompared.CylinderInsulationThickness)
                return false;
            if (CylinderInsulationType != objectToBeCompared.CylinderInsulationType)
                return false;
            if (CylinderPresent != objectToBeCompared.CylinderPresent)
                return false;
            if (CylinderStatPresent != objectToBeCompared.CylinderStatPresent)
                return false;
            if (DoubleGlazingPercentage != objectToBeCompared.DoubleGlazingPercentage)
                return false;
            if (ElementalCompliance != objectToBeCompared.ElementalCompliance)
                return false;
            if (EnergyCode != objectToBeCompared.EnergyCode)
                return false;
            if (EnergyCost != objectToBeCompared.EnergyCost)
                return false;
            if (FirstFloorArea != objectToBeCompared.FirstFloorArea)
                return false;
            if (FirstFloorHeight != objectToBeCompared.FirstFloorHeight)
                return false;
            if (GroundFloorArea != objectToBeCompared.GroundFloorArea)
                return false;
            if (GroundFloorHeight != objectToBeCompared.GroundFloorHeight)
                return false;
            if (GroundFloorPerimeter != objectToBeCompared.GroundFloorPerimeter)
                return false;
            if (GroundFloorType != objectToBeCompared.GroundFloorType)
                return false;
            if (NoOfExternalDoors != objectToBeCompared.NoOfExternalDoors)
                return false;
            if (NoOfOpenChimneys != objectToBeCompared.NoOfOpenChimneys)
                return false;
            if (NoOfShelteredSides != objectToBeCompared.NoOfShelteredSides)
                return false;
            if (NoOfStoreys != objectToBeCompared.NoOfStoreys)
                return false;
            if (PercentDraughtStripped != objectToBeCompared.PercentDraughtStripped)
                return false;
            if (PrimaryHeatingControlType != objectToBeCompared.PrimaryHeatingControlType)
                return false;
            if (PrimaryHeatingType1 != objectToBeCompared.PrimaryHeatingType1)
                return false;
            if (PrimaryHeatingType2 != objectToBeCompared.PrimaryHeatingType2)
                return false;
            if (PrimaryHeatingType3 != objectToBeCompared.PrimaryHeatingType3)
                return false;
            if (PrimaryHeatingType4 != objectToBeCompared.PrimaryHeatingType4)
                return false;
            if (PropertyCode != objectToBeCompared.PropertyCode)
                return false;
            if (PropertyType != objectToBeCompared.PropertyType)
                return false;
            if (RoofInsulationThickness != objectToBeCompared.RoofInsulationThickness)
                return false;
            if (SAPrating != objectToBeCompared.SAPrating)
                return false;
            if (SAPsystem != objectToBeCompared.SAPsystem)
                return false;
            if (SAPvalue != objectToBeCompared.SAPvalue)
                return false;
            if (SAPversion != objectToBeCompared.SAPversion)
                return false;
            if (SecondaryHeatingType1 != objectToBeCompared.SecondaryHeatingType1)
                return false;
            if (SecondaryHeatingType2 != objectToBeCompared.SecondaryHeatingType2)
                return false;
            if (SecondFloorArea != objectToBeCompared.SecondFloorArea)
                return false;
            if (SecondFloorHeight != objectToBeCompared.SecondFloorHeight)
                return false;
            if (Shading != objectToBeCompared.Shading)
                return false;
            // Compares the nullable dates as lifted values: both null is a match, one null is a
            // mismatch, and otherwise the two DateTime values must be equal.
            if (SurveyDate != objectToBeCompared.SurveyDate)
                return false;
            if (SurveyorName != objectToBeCompared.SurveyorName)
                return false;
            if (ThirdFloorArea != objectToBeCompared.ThirdFloorArea)
                return false;
            if (ThirdFloorHeight != objectToBeCompared.ThirdFloorHeight)
                return false;
            if (Updated != objectToBeCompared.Updated)
                return false;
            if (WallType1 != objectToBeCompared.WallType1)
                return false;
            if (WallType1Percentage != objectToBeCompared.WallType1Percentage)
                return false;
            if (WallType2 != objectToBeCompared.WallType2)
                return false;
            if (WaterHeatingType != objectToBeCompared.WaterHeatingType)
                return false;

            // Reached only when all 100 field comparisons above have passed.
            return true;
        }

        /// <summary>
        /// Built from PropertyCode and EnergyCode, which Equals compares.
        /// </summary>
        public override int GetHashCode()
        {
            // unchecked lets the multiplication wrap on overflow instead of throwing in a checked
            // context. For PropertyCode 5 and EnergyCode 3, 5 * 397 = 1985, then 1985 ^ 3 = 1986.
            // Records that differ only in other fields share a hash, which is allowed. Changing
            // either of these two public fields while the record is a dictionary key or set member
            // moves it to another bucket, so lookups will no longer find it.
            return unchecked((PropertyCode * 397) ^ EnergyCode);
        }
    }
}
