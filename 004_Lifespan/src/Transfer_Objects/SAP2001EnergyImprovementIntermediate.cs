/*
 * Holds one record of a property's energy survey and rating figures as plain public fields,
 * carried to and from the data access layer. The copy constructor, Clone, Equals and GetHashCode
 * all work from the same set of fields. The copy constructor copies every field one by one, and
 * Clone simply calls it. Equals compares every field in declaration order and returns at the first
 * mismatch. Nothing is validated or computed on assignment, so whatever a caller stores is what
 * gets copied and compared, and GetHashCode reads only two integer fields that Equals also checks.
 */
using System;

namespace Lifespan.Transfer_Objects
{
    /// <summary>
    /// Transfer object for the SAP2001EnergyImprovementIntermediate data - to/from the data access layer calls  
    /// </summary>
    public class SAP2001EnergyImprovementIntermediate : System.ICloneable
    {
		#region SAP2001EnergyImprovementIntermediate Private Members

        #region SAP2001EnergyImprovementIntermediate Public Properties

        /// <summary>
        /// Fields are public and unguarded. A record made with the parameterless constructor starts
        /// with false, 0, null strings and a null SurveyDate until the caller fills it in.
        /// </summary>
        public bool PoundSignAutoFanAssisted;
		public double PoundSignBoilerEfficiency;
		public double PoundSignCHPelectricalEfficiency;
		public double PoundSignCHPfraction;
		public double PoundSignCHPheatefficiency;
		public bool PoundSignCompensatorPresent;
		/// <summary>
		/// Several sizes and thicknesses are held as text rather than numbers, so Equals compares
		/// them as exact ordinal strings: "25" and "25.0" differ, as do values that differ only in
		/// case or spacing, while two nulls match.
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
		/// Counts use short, so each ranges from -32768 to 32767, and nothing here rejects a
		/// negative count.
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
		public string PoundSignStorageCombinationBoiler;
		public string PoundSignStorageCombinationBoilerAge;
		public string PoundSignStructure;
		public bool PoundSignThermalStoreCPSUairingCupboard;
		public string PoundSignUnderFloorHeatingType;
		public string PoundSignVentilationType;
		public double PoundSignWallArea;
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
		/// From here on the fields lack the prefix, but the copy constructor and Equals treat them
		/// exactly like the prefixed ones.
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
		/// Percentages are stored as short with no range check, so a value outside 0 to 100 is
		/// copied and compared like any other.
		/// </summary>
		public short DoubleGlazingPercentage;
		public bool ElementalCompliance;
		public int EnergyCode;
		public double EnergyCost;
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
		public string PrimaryHeatingType1;
		public string PrimaryHeatingType2;
		public string PrimaryHeatingType3;
		public string PrimaryHeatingType4;
		/// <summary>
		/// PropertyCode and EnergyCode are the only fields GetHashCode reads. Changing either after
		/// the record is placed in a hash-based collection can leave it filed under the wrong
		/// bucket.
		/// </summary>
		public int PropertyCode;
		public string PropertyType;
		public string RoofInsulationThickness;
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
		/// Nullable, so a survey with no date is distinct from any dated one; Equals handles it in
		/// a block of its own.
		/// </summary>
		public DateTime? SurveyDate;
		public string SurveyorName;
		public double ThirdFloorArea;
		public double ThirdFloorHeight;
		/// <summary>
		/// Updated is compared in Equals like every other field, so two records with identical data
		/// but different Updated flags are not equal.
		/// </summary>
		public bool Updated;
		public string WallType1;
		public short WallType1Percentage;
		public string WallType2;
		public string WaterHeatingType;
        #endregion

        #endregion

        #region SAP2001EnergyImprovementIntermediate class representations
        /// <summary>
        /// Initialize a new instance of the SAP2001EnergyImprovementIntermediate class.
        /// </summary>
        public SAP2001EnergyImprovementIntermediate()
        {
            
        }
        /// <summary>
        /// Initialize a new instance of the SAP2001EnergyImprovementIntermediate class.
        /// </summary>
        /// <param name="o">
        /// Initialization object to represent SAP2001EnergyImprovementIntermediate properties
        ///</param>
        public SAP2001EnergyImprovementIntermediate(SAP2001EnergyImprovementIntermediate o)
        {
			// Each field is copied by plain assignment, making a shallow copy. Value-type fields
			// and the nullable date are duplicated, and string fields refer to the same immutable
			// string instances, so later changes to either record do not show in the other.
			// Passing null for o throws NullReferenceException at this first read, before any
			// field is set.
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
			// The unprefixed fields follow in the same order as their declarations, so comparing
			// the two lists side by side shows any missing assignment.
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
			// SurveyDate is a nullable value type, so the copy holds its own value and a null
			// stays null.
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
        /// Returns object to satisfy ICloneable, so callers must cast the result back. The copy is
        /// built by the copy constructor and is therefore shallow in the same way.
        /// </summary>
        public Object Clone()
        {
            return new SAP2001EnergyImprovementIntermediate(this);
        }

         #endregion
        #region Object Overrides

        /// <summary>
        /// Two records are equal only when every field below matches. A new field must be added
        /// here, in the copy constructor and in the declarations together, or copies and
        /// comparisons will silently ignore it. Passing null returns false.
        /// </summary>
        public override bool Equals(object obj)
        {
            // A null argument can never match, since this instance exists.
            if(obj==null)
            {
                return false;
            }

            SAP2001EnergyImprovementIntermediate o;
            try
            {
                // A direct cast is tried and any exception from it is swallowed, so an object of
                // an unrelated type yields false rather than an InvalidCastException. An instance
                // of a subclass casts successfully and is compared on these fields alone, with
                // anything the subclass adds ignored.
                o = (SAP2001EnergyImprovementIntermediate)obj;
            }
            catch
            {
                return false;
            }

			// Fields are checked in declaration order, and the method returns on the first
			// mismatch. Bools, ints and shorts compare by value. Strings use the string ==
			// operator, which compares content ordinally and treats two nulls as equal.
			if(this.PoundSignAutoFanAssisted != o.PoundSignAutoFanAssisted) return false;
			// Doubles compare exactly with no tolerance, so a stored 0.1 + 0.2 does not equal a
			// stored 0.3. A NaN in any double field makes the record unequal even to its own
			// clone, because NaN != NaN is true.
			if(this.PoundSignBoilerEfficiency != o.PoundSignBoilerEfficiency) return false;
			if(this.PoundSignCHPelectricalEfficiency != o.PoundSignCHPelectricalEfficiency) return false;
			if(this.PoundSignCHPfraction != o.PoundSignCHPfraction) return false;
			if(this.PoundSignCHPheatefficiency != o.PoundSignCHPheatefficiency) return false;
			if(this.PoundSignCompensatorPresent != o.PoundSignCompensatorPresent) return false;
			if(this.PoundSignCylinderVolume != o.PoundSignCylinderVolume) return false;
			if(this.PoundSignDoorArea != o.PoundSignDoorArea) return false;
			if(this.PoundSignDoorConstruction != o.PoundSignDoorConstruction) return false;
			if(this.PoundSignDoorFrame != o.PoundSignDoorFrame) return false;
			if(this.PoundSignDraughtLobbyPresent != o.PoundSignDraughtLobbyPresent) return false;
			if(this.PoundSignFanAssistedPresent != o.PoundSignFanAssistedPresent) return false;
			if(this.PoundSignGroundFloorInsulationThickness != o.PoundSignGroundFloorInsulationThickness) return false;
			if(this.PoundSignHotWaterSystemType != o.PoundSignHotWaterSystemType) return false;
			if(this.PoundSignHotWaterThermalStorePresent != o.PoundSignHotWaterThermalStorePresent) return false;
			if(this.PoundSignIntegratedThermalStorePresent != o.PoundSignIntegratedThermalStorePresent) return false;
			if(this.PoundSignKeepHotElectric != o.PoundSignKeepHotElectric) return false;
			if(this.PoundSignKeepHotFacility != o.PoundSignKeepHotFacility) return false;
			if(this.PoundSignLivingRoomArea != o.PoundSignLivingRoomArea) return false;
			if(this.PoundSignMainsDistributionType != o.PoundSignMainsDistributionType) return false;
			if(this.PoundSignNoOfFanAssisted != o.PoundSignNoOfFanAssisted) return false;
			if(this.PoundSignNoOfFansVents != o.PoundSignNoOfFansVents) return false;
			if(this.PoundSignNoOfOpenFlues != o.PoundSignNoOfOpenFlues) return false;
			if(this.PoundSignNoOfPumpsHeated != o.PoundSignNoOfPumpsHeated) return false;
			if(this.PoundSignNoOfPumpsUnheated != o.PoundSignNoOfPumpsUnheated) return false;
			if(this.PoundSignNoOfWarmAir != o.PoundSignNoOfWarmAir) return false;
			if(this.PoundSignOilPumpPresent != o.PoundSignOilPumpPresent) return false;
			if(this.PoundSignPressureTestLeakageRate != o.PoundSignPressureTestLeakageRate) return false;
			if(this.PoundSignPressureTestPresent != o.PoundSignPressureTestPresent) return false;
			if(this.PoundSignRoofArea != o.PoundSignRoofArea) return false;
			if(this.PoundSignSolarHeatingArea != o.PoundSignSolarHeatingArea) return false;
			if(this.PoundSignSolarHeatingPresent != o.PoundSignSolarHeatingPresent) return false;
			if(this.PoundSignStorageCombinationBoiler != o.PoundSignStorageCombinationBoiler) return false;
			if(this.PoundSignStorageCombinationBoilerAge != o.PoundSignStorageCombinationBoilerAge) return false;
			if(this.PoundSignStructure != o.PoundSignStructure) return false;
			if(this.PoundSignThermalStoreCPSUairingCupboard != o.PoundSignThermalStoreCPSUairingCupboard) return false;
			if(this.PoundSignUnderFloorHeatingType != o.PoundSignUnderFloorHeatingType) return false;
			if(this.PoundSignVentilationType != o.PoundSignVentilationType) return false;
			if(this.PoundSignWallArea != o.PoundSignWallArea) return false;
			if(this.PoundSignWindowType1AirGap != o.PoundSignWindowType1AirGap) return false;
			if(this.PoundSignWindowType1Area != o.PoundSignWindowType1Area) return false;
			if(this.PoundSignWindowType1Construction != o.PoundSignWindowType1Construction) return false;
			if(this.PoundSignWindowType1Frame != o.PoundSignWindowType1Frame) return false;
			if(this.PoundSignWindowType1Orientation != o.PoundSignWindowType1Orientation) return false;
			if(this.PoundSignWindowType2AirGap != o.PoundSignWindowType2AirGap) return false;
			if(this.PoundSignWindowType2Area != o.PoundSignWindowType2Area) return false;
			if(this.PoundSignWindowType2Construction != o.PoundSignWindowType2Construction) return false;
			if(this.PoundSignWindowType2Frame != o.PoundSignWindowType2Frame) return false;
			if(this.PoundSignWindowType2Orientation != o.PoundSignWindowType2Orientation) return false;
			if(this.PoundSignWinterOperatingTemperature != o.PoundSignWinterOperatingTemperature) return false;
			// A string field left null and one set to the empty string differ here, since ==
			// treats null and empty as different values.
			if(this.AgeBand != o.AgeBand) return false;
			if(this.CarbonIndex != o.CarbonIndex) return false;
			if(this.CarbonValue != o.CarbonValue) return false;
			if(this.CO2Emissions != o.CO2Emissions) return false;
			if(this.ConsultantName != o.ConsultantName) return false;
			if(this.CylinderInsulationThickness != o.CylinderInsulationThickness) return false;
			if(this.CylinderInsulationType != o.CylinderInsulationType) return false;
			if(this.CylinderPresent != o.CylinderPresent) return false;
			if(this.CylinderStatPresent != o.CylinderStatPresent) return false;
			if(this.DoubleGlazingPercentage != o.DoubleGlazingPercentage) return false;
			if(this.ElementalCompliance != o.ElementalCompliance) return false;
			if(this.EnergyCode != o.EnergyCode) return false;
			if(this.EnergyCost != o.EnergyCost) return false;
			if(this.FirstFloorArea != o.FirstFloorArea) return false;
			if(this.FirstFloorHeight != o.FirstFloorHeight) return false;
			if(this.GroundFloorArea != o.GroundFloorArea) return false;
			if(this.GroundFloorHeight != o.GroundFloorHeight) return false;
			if(this.GroundFloorPerimeter != o.GroundFloorPerimeter) return false;
			if(this.GroundFloorType != o.GroundFloorType) return false;
			if(this.NoOfExternalDoors != o.NoOfExternalDoors) return false;
			if(this.NoOfOpenChimneys != o.NoOfOpenChimneys) return false;
			if(this.NoOfShelteredSides != o.NoOfShelteredSides) return false;
			if(this.NoOfStoreys != o.NoOfStoreys) return false;
			if(this.PercentDraughtStripped != o.PercentDraughtStripped) return false;
			if(this.PrimaryHeatingControlType != o.PrimaryHeatingControlType) return false;
			if(this.PrimaryHeatingType1 != o.PrimaryHeatingType1) return false;
			if(this.PrimaryHeatingType2 != o.PrimaryHeatingType2) return false;
			if(this.PrimaryHeatingType3 != o.PrimaryHeatingType3) return false;
			if(this.PrimaryHeatingType4 != o.PrimaryHeatingType4) return false;
			if(this.PropertyCode != o.PropertyCode) return false;
			if(this.PropertyType != o.PropertyType) return false;
			if(this.RoofInsulationThickness != o.RoofInsulationThickness) return false;
			if(this.SAPrating != o.SAPrating) return false;
			if(this.SAPsystem != o.SAPsystem) return false;
			if(this.SAPvalue != o.SAPvalue) return false;
			if(this.SAPversion != o.SAPversion) return false;
			if(this.SecondaryHeatingType1 != o.SecondaryHeatingType1) return false;
			if(this.SecondaryHeatingType2 != o.SecondaryHeatingType2) return false;
			if(this.SecondFloorArea != o.SecondFloorArea) return false;
			if(this.SecondFloorHeight != o.SecondFloorHeight) return false;
			if(this.Shading != o.Shading) return false;
			{
				// The nullable dates are copied to locals and compared in three cases. Both null
				// counts as equal; one null and one set is unequal; and when both are set the
				// DateTime values are compared by their ticks. For example, null against null
				// passes, while null against any date returns false.
				DateTime? obj1 = this.SurveyDate;
				DateTime? obj2 = o.SurveyDate;
				bool bothNull = !obj1.HasValue && !obj2.HasValue;
				// On nullable DateTime, obj1 == obj2 already covers both the null cases and the
				// value case. The extra HasValue test spells out the value comparison and gives
				// the same result.
				bool equalsValue = obj1 == obj2 || (obj1.HasValue && obj2.HasValue && obj1.GetValueOrDefault() == obj2.GetValueOrDefault());
				if(!(bothNull || equalsValue)) return false;
			}
			if(this.SurveyorName != o.SurveyorName) return false;
			if(this.ThirdFloorArea != o.ThirdFloorArea) return false;
			if(this.ThirdFloorHeight != o.ThirdFloorHeight) return false;
			if(this.Updated != o.Updated) return false;
			if(this.WallType1 != o.WallType1) return false;
			if(this.WallType1Percentage != o.WallType1Percentage) return false;
			if(this.WallType2 != o.WallType2) return false;
			if(this.WaterHeatingType != o.WaterHeatingType) return false;

            // Reached only when every field has matched.
            return true;
        }
        /// <summary>
        /// The hash comes from fields compared in Equals, so equal records share a hash code.
        /// </summary>
        public override int GetHashCode()
        {
            // EnergyCode is scaled by 397 before the XOR so that swapping the two values usually
            // changes the hash. For PropertyCode 5 and EnergyCode 2 the result is 5 ^ 794 = 799,
            // while PropertyCode 2 and EnergyCode 5 gives 2 ^ 1985 = 1987. In the default
            // unchecked context a large EnergyCode overflows and wraps instead of throwing.
            // Records that differ only in other fields share a hash, which is allowed but puts
            // them in the same bucket.
            return PropertyCode ^ (EnergyCode * 397);
        }

        #endregion
        #endregion

    }

}
