/*
 * Reads and writes rows of the table [Surveys - Energy Survey - Improvements] and maps each row to
 * and from a SAP2001EnergyImprovement object, with rows picked by property code. Every operation
 * builds one complete SQL statement as text and hands it to an SQLServer object through
 * GetDataTable, GetDataRow or Execute. Any exception raised inside the guarded part is rethrown as
 * DataAccessException carrying that SQL text. The one-argument methods get a server from
 * Utilities.CreateSqlServer and forward to the overloads that take one. Column names are repeated
 * in both select lists, three row mappings, two insert statements and the update, so a schema
 * change has to touch every one of them.
 */
using System;
using System.Collections;
using System.Data;
using System.Globalization;
using System.Text.RegularExpressions;
using Lifespan.Common;
using Lifespan.Transfer_Objects;
using Lifespan.Core;

/**
 * @file SAP2001EnergyImprovementDAO.cs
 * 
 * @section Description 
 * DataAccess class for SAP2001EnergyImprovementDao
 */


namespace Lifespan.Data_Access_Objects
{
/// <summary>
/// Holds no fields, so one instance can serve any number of calls and callers may create as many as
/// they like. The class leans on three outside helpers. SQLServer runs the text, ConvertAdapter
/// turns DataRow cells into typed property values on the way in, and SqlHelpers formats strings,
/// dates and booleans on the way out. PropertyCode is the only column used to choose rows: the
/// single select, the list select, the update and the delete all filter on it, and none of them
/// uses EnergyCode.
/// </summary>
public class SAP2001EnergyImprovementDao
    {
        /// <summary>
        /// The constructor is empty because no method keeps state between calls. Each method works
        /// only from its arguments, the server it is given or creates, and the static helpers it
        /// calls, so instances are interchangeable.
        /// </summary>
        public SAP2001EnergyImprovementDao() 
        { 
        }

    /**
    * @brief This method select one record in database
    */
    public SAP2001EnergyImprovement SelectSAP2001EnergyImprovement(int PropertyCode)
    { 
        // Gets a new server from Utilities.CreateSqlServer on every call and forwards to the
        // overload that takes one. That overload returns null when no row carries the code, and
        // the null passes straight through here. Callers that run several operations in a row and
        // want them all on the same server object should create one themselves and use the
        // two-argument overloads instead.
        return SelectSAP2001EnergyImprovement(PropertyCode, Utilities.CreateSqlServer());
    }

    /**
    * @brief This method create one record in database
    */
    public void CreateSAP2001EnergyImprovement(SAP2001EnergyImprovement sap2001energyimprovementIn) 
    { 
        // Forwards to the two-argument create with a freshly created server. The insert built
        // there leaves EnergyCode out of its column list, so whatever EnergyCode the object holds
        // is not written and the stored value comes from the table itself. Use
        // CreateSAP2001EnergyImprovementCopy when the object's EnergyCode has to be kept.
        CreateSAP2001EnergyImprovement(sap2001energyimprovementIn, Utilities.CreateSqlServer());
    }

    /**
    * @brief This method Update one record in database
    */
    public void UpdateSAP2001EnergyImprovement(SAP2001EnergyImprovement sap2001energyimprovementIn) 
    { 
        // Forwards to the two-argument update with a new server. That update rewrites every listed
        // column of each row whose PropertyCode equals the object's PropertyCode. A half-filled
        // object therefore overwrites stored values with whatever defaults its unset properties
        // hold. Load the record first with SelectSAP2001EnergyImprovement and change only the
        // needed properties before calling this.
        UpdateSAP2001EnergyImprovement(sap2001energyimprovementIn, Utilities.CreateSqlServer());
    }

    /**
    * @brief This method delete one record in database
    */

    public void DeleteSAP2001EnergyImprovement(int PropertyCode) 
    { 
        // Forwards to the two-argument delete with a new server. Every row that carries this
        // PropertyCode is removed, not only the first one, and nothing is returned to say how many
        // rows went.
        DeleteSAP2001EnergyImprovement(PropertyCode, Utilities.CreateSqlServer());
    }

	/**
	 * @brief This method select records in database
	 * 
	 * @param PropertyCodes
	 * @param server
	 * @return 
	 */
	public ArrayList SelectSAP2001EnergyImprovementIn(String PropertyCodes, SQLServer server)
	{
		// This untyped ArrayList collects one SAP2001EnergyImprovement per returned row, and
		// callers cast each element back to that type. When no row matches, the list comes back
		// empty rather than null, so callers can loop over it without a null check.
		ArrayList allSAP2001EnergyImprovement = new ArrayList();
		// Strips every character other than digits, commas, hyphens and whitespace before the
		// codes go inside the in clause. For example "12,'15'" becomes "12,15", and the hyphen is
		// kept so a negative code such as -5 survives. A null argument is treated as an empty
		// string. Callers must pass at least one code: an empty result leaves "in ()" in the text,
		// SQL Server does not accept that syntax, and the error comes back as DataAccessException.
		String safePropertyCodes = Regex.Replace(PropertyCodes ?? "", @"[^0-9,\-\s]", "");
		// The select list names each column explicitly and is the same list used by the
		// single-record select. The loop below reads each name from the row, so a column dropped
		// here but still read there makes the DataRow indexer throw ArgumentException. The table
		// name contains spaces and hyphens, which is why it sits in square brackets. There is no
		// order by clause, so the rows, and therefore the list, follow whatever order the server
		// returns.
		String sqlText = "select [BoilerCode],[BoilerDatabaseDate],[BoilerDatabaseVersion],[BoilerEfficiency],[BoilerManufacturer],[BoilerModel],[BoilerOptions],[BoilerSelect],[BoilerType],[BoilerVersion],[CarbonIndex],[CarbonValue],[CHPElectricalEfficiency],[CHPfraction],[CHPHeatEfficiency],[CO2Emissions],[Comments],[CompensatorPresent],[ConsultantName],[ControlEfficiencyAdjustment],[CylinderPresent],[CylinderStatPresent],[DoorType1AirGap],[DoorType1Area],[DoorType1Coating],[DoorType1Construction],[DoorType1Description],[DoorType1Frame],[DoorType1HalfGlazed],[DoorType1UValue],[DoorType2AirGap],[DoorType2Area],[DoorType2Coating],[DoorType2Construction],[DoorType2Description],[DoorType2Frame],[DoorType2HalfGlazed],[DoorType2UValue],[DoorType3AirGap],[DoorType3Area],[DoorType3Coating],[DoorType3Construction],[DoorType3Description],[DoorType3Frame],[DoorType3HalfGlazed],[DoorType3UValue],[DraughtLobbyPresent],[ElementalCompliance],[EnergyCode],[EnergyCost],[FanAssistedPresent],[FirstFloorArea],[FirstFloorHeight],[GasFireEfficiency],[GasFireManufacturer],[GasFireModel],[GasFireSelect],[GasFireTestMethod],[GroundFloorArea],[GroundFloorHeight],[GroundFloorInsulationThickness],[GroundFloorInsulationType],[GroundFloorPerimeter],[GroundFloorUValue],[HeatingSystemControlType],[HotWaterHeatingType],[HotWaterInsulationThickness],[HotWaterInsulationType],[HotWaterSystemType],[HotWaterThermalStorePresent],[HotWaterVolume],[IntegratedThermalStorePresent],[KeepHotElectric],[KeepHotFacility],[LivingRoomArea],[MainsDistributionType],[NoOfChimneys],[NoOfFanAssisted],[NoOfFansVents],[NoOfFlues],[NoOfPumpsHeated],[NoOfPumpsUnheated],[NoOfShelteredSides],[NoOfStoreys],[NoOfWarmAir],[OilPumpPresent],[OtherArea],[OtherDescription],[OtherHotWaterInsulationThickness],[OtherHotWaterVolume],[OtherUValue],[PercentDraughtStripped],[PressureTestLeakageRate],[PressureTestPresent],[PrimaryHeatingFuel],[PrimaryHeatingFuel2],[PrimaryHeatingType],[PropertyCode],[RoofLight2AirGap],[RoofLight2Angle],[RoofLight2Area],[RoofLight2Coating],[RoofLight2Construction],[RoofLight2Frame],[RoofLight2Orientation],[RoofLight2UValue],[RoofLight2UValueOverride],[RoofLightAirGap],[RoofLightAngle],[RoofLightArea],[RoofLightCoating],[RoofLightConstruction],[RoofLightFrame],[RoofLightOrientation],[RoofLightUValue],[RoofLightUValueOverride],[RoofType1Area],[RoofType1Construction],[RoofType1Finish],[RoofType1UValue],[RoofType2Area],[RoofType2Construction],[RoofType2Finish],[RoofType2UValue],[RoofType3Area],[RoofType3Construction],[RoofType3Finish],[RoofType3UValue],[SAPrating],[SAPsystem],[SAPvalue],[SAPversion],[SecondaryHeatingSubType],[SecondaryHeatingType],[SecondFloorArea],[SecondFloorHeight],[Shading],[SolarHeatingArea],[SolarHeatingPresent],[StorageCombinationBoiler],[StorageCombinationBoilerAge],[Structure],[SurveyDate],[SurveyorName],[ThermalStoreCPSUAiringCupboard],[ThirdFloorArea],[ThirdFloorHeight],[UnderFloorHeatingType],[VentilationType],[WallType1Area],[WallType1Construction],[WallType1UValue],[WallType2Area],[WallType2Construction],[WallType2UValue],[WallType3Area],[WallType3Construction],[WallType3UValue],[WindowType1AirGap],[WindowType1Area],[WindowType1Coating],[WindowType1Construction],[WindowType1Frame],[WindowType1Orientation],[WindowType1UValue],[WindowType1UValueOverride],[WindowType2AirGap],[WindowType2Area],[WindowType2Coating],[WindowType2Construction],[WindowType2Frame],[WindowType2Orientation],[WindowType2UValue],[WindowType2UValueOverride],[WindowType3AirGap],[WindowType3Area],[WindowType3Coating],[WindowType3Construction],[WindowType3Frame],[WindowType3Orientation],[WindowType3UValue],[WindowType3UValueOverride],[WindowType4AirGap],[WindowType4Area],[WindowType4Coating],[WindowType4Construction],[WindowType4Frame],[WindowType4Orientation],[WindowType4UValue],[WindowType4UValueOverride],[WindowType5AirGap],[WindowType5Area],[WindowType5Coating],[WindowType5Construction],[WindowType5Frame],[WindowType5Orientation],[WindowType5UValue],[WindowType5UValueOverride],[WindowType6AirGap],[WindowType6Area],[WindowType6Coating],[WindowType6Construction],[WindowType6Frame],[WindowType6Orientation],[WindowType6UValue],[WindowType6UValueOverride],[WindowType7AirGap],[WindowType7Area],[WindowType7Coating],[WindowType7Construction],[WindowType7Frame],[WindowType7Orientation],[WindowType7UValue],[WindowType7UValueOverride],[WindowType8AirGap],[WindowType8Area],[WindowType8Coating],[WindowType8Construction],[WindowType8Frame],[WindowType8Orientation],[WindowType8UValue],[WindowType8UValueOverride],[WinterOperatingTemperature],[WoodenFloorPresent],[WoodenFloorSealed] from ["+
                           "Surveys - Energy Survey - Improvements] "+
                           "where [PropertyCode] in ("+safePropertyCodes+");";
   
// The try block covers both the query and the whole mapping loop. A failure while converting any
// single cell is therefore reported just like a database error, as DataAccessException with the
// SQL text attached. No partial list is returned: either every row maps or the caller gets the
// exception.
try
{
// Fetches all matching rows at once into a DataTable. The loop then walks that table in memory, so
// all database work is finished before the first object is built, and a conversion failure
// part-way through cannot leave a query half-read.
DataTable dt = server.GetDataTable(sqlText);

// Visits rows by index from 0 to Rows.Count - 1. With zero rows the body never runs and the empty
// list is returned. With three rows the indexes 0, 1 and 2 are used, and list positions follow the
// same numbering.
for(int i=0;i< dt.Rows.Count; i++)
{
    // Holds the current row. Each cell is looked up by column name rather than by position, so the
    // order of the select list does not matter to this mapping. What matters is that every name
    // read below is present in that list.
    DataRow myRow;
    myRow = dt.Rows[i];
    // A new object is created for every row, so the list entries never share state and changing
    // one returned record does not affect another. Properties not assigned below keep whatever
    // default the SAP2001EnergyImprovement type gives them, but every selected column is assigned
    // here.
    SAP2001EnergyImprovement mySAP2001EnergyImprovement = new SAP2001EnergyImprovement();

				// BoilerCode is read as a 32-bit integer, the same width used for PropertyCode,
				// EnergyCode and KeepHotElectric; the other whole-number columns use 16 bits. The
				// assignments that follow run in the same order as the select list, which makes it
				// easier to check that each selected column is mapped exactly once.
				mySAP2001EnergyImprovement.BoilerCode = ConvertAdapter.ToInt32(myRow["BoilerCode"]);
				// BoilerDatabaseDate is read with ToNullableDateTime and is one of only two date
				// columns, the other being SurveyDate. On the way back out, both dates go through
				// SqlHelpers.ConvertDateSqlString with no quotes added by this class, so that
				// helper has to produce the entire SQL literal for a date, including the case
				// where no date is set.
				mySAP2001EnergyImprovement.BoilerDatabaseDate = ConvertAdapter.ToNullableDateTime(myRow["BoilerDatabaseDate"]);
				// BoilerDatabaseVersion, like BoilerVersion and SAPversion, is read as text. The
				// write methods wrap each of these in single quotes after
				// SqlHelpers.SafeSqlLiteral, so the database receives them as strings and any
				// comparison on them is a string comparison, not a numeric one.
				mySAP2001EnergyImprovement.BoilerDatabaseVersion = ConvertAdapter.ToString(myRow["BoilerDatabaseVersion"]);
				// BoilerEfficiency is the first of many double columns. The standard create writes
				// these with CultureInfo.InvariantCulture, so a value of 87.5 appears in the SQL
				// as 87.5 with a period as decimal separator. Nothing here checks the range, so
				// any value the column holds is copied to the object.
				mySAP2001EnergyImprovement.BoilerEfficiency = ConvertAdapter.ToDouble(myRow["BoilerEfficiency"]);
				// Manufacturer, model, options, select, type and version of the boiler are all
				// plain strings. None of them is checked here, so whatever ConvertAdapter.ToString
				// returns for each cell is what the object receives.
				mySAP2001EnergyImprovement.BoilerManufacturer = ConvertAdapter.ToString(myRow["BoilerManufacturer"]);
				mySAP2001EnergyImprovement.BoilerModel = ConvertAdapter.ToString(myRow["BoilerModel"]);
				mySAP2001EnergyImprovement.BoilerOptions = ConvertAdapter.ToString(myRow["BoilerOptions"]);
				mySAP2001EnergyImprovement.BoilerSelect = ConvertAdapter.ToString(myRow["BoilerSelect"]);
				mySAP2001EnergyImprovement.BoilerType = ConvertAdapter.ToString(myRow["BoilerType"]);
				mySAP2001EnergyImprovement.BoilerVersion = ConvertAdapter.ToString(myRow["BoilerVersion"]);
				// CarbonIndex and CarbonValue are both doubles and are copied as stored. Nothing
				// in this class derives one from the other or from CO2Emissions, so callers that
				// change one must keep the others consistent themselves.
				mySAP2001EnergyImprovement.CarbonIndex = ConvertAdapter.ToDouble(myRow["CarbonIndex"]);
				mySAP2001EnergyImprovement.CarbonValue = ConvertAdapter.ToDouble(myRow["CarbonValue"]);
				// The three CHP values, electrical efficiency, fraction and heat efficiency, are
				// doubles read independently. This class performs no range check, so a fraction
				// outside 0 to 1 or an efficiency above 100 passes through exactly as stored.
				mySAP2001EnergyImprovement.CHPElectricalEfficiency = ConvertAdapter.ToDouble(myRow["CHPElectricalEfficiency"]);
				mySAP2001EnergyImprovement.CHPfraction = ConvertAdapter.ToDouble(myRow["CHPfraction"]);
				mySAP2001EnergyImprovement.CHPHeatEfficiency = ConvertAdapter.ToDouble(myRow["CHPHeatEfficiency"]);
				// CO2Emissions is read as a double next to the carbon figures. It is not
				// recomputed from floor areas, fuels or any other column here, so the stored
				// figure is whatever was last written.
				mySAP2001EnergyImprovement.CO2Emissions = ConvertAdapter.ToDouble(myRow["CO2Emissions"]);
				// Comments is free text. When it is written back, the value passes through
				// SqlHelpers.SafeSqlLiteral and is then placed between single quotes, the same
				// treatment every string column gets in the insert and update statements.
				mySAP2001EnergyImprovement.Comments = ConvertAdapter.ToString(myRow["Comments"]);
				// CompensatorPresent is the first of the boolean flags. Flags are read with
				// ConvertAdapter.ToBoolean and written back through
				// SqlHelpers.ConvertBooleanToBit, so the value sent to the database is whatever
				// that helper produces for true and false, not the .NET text "True" or "False".
				mySAP2001EnergyImprovement.CompensatorPresent = ConvertAdapter.ToBoolean(myRow["CompensatorPresent"]);
				// ConsultantName and, further down, SurveyorName are plain strings. This class
				// does not link them to any other table, so they are stored and returned exactly
				// as given.
				mySAP2001EnergyImprovement.ConsultantName = ConvertAdapter.ToString(myRow["ConsultantName"]);
				// ControlEfficiencyAdjustment is read with ToInt16, so the property holds a 16-bit
				// integer. On write it is appended with its default text form, which for an
				// integer is plain digits with an optional minus sign, such as -5 or 3.
				mySAP2001EnergyImprovement.ControlEfficiencyAdjustment = ConvertAdapter.ToInt16(myRow["ControlEfficiencyAdjustment"]);
				// CylinderPresent and CylinderStatPresent are separate flags. The mapping keeps
				// them independent, so a record can show a cylinder thermostat as present while
				// CylinderPresent is false; no rule between them is enforced here.
				mySAP2001EnergyImprovement.CylinderPresent = ConvertAdapter.ToBoolean(myRow["CylinderPresent"]);
				mySAP2001EnergyImprovement.CylinderStatPresent = ConvertAdapter.ToBoolean(myRow["CylinderStatPresent"]);
				// The door fields come in three blocks, DoorType1 to DoorType3. Each holds air
				// gap, area, coating, construction, description, frame, half-glazed flag and
				// U-value, in that order. A change to one block usually needs the same change in
				// the other two, in both selects, both inserts and the update.
				mySAP2001EnergyImprovement.DoorType1AirGap = ConvertAdapter.ToString(myRow["DoorType1AirGap"]);
				// Door area and U-value are doubles, while air gap, coating, construction and
				// frame stay strings. An air gap therefore cannot be used in arithmetic without
				// parsing it first.
				mySAP2001EnergyImprovement.DoorType1Area = ConvertAdapter.ToDouble(myRow["DoorType1Area"]);
				mySAP2001EnergyImprovement.DoorType1Coating = ConvertAdapter.ToString(myRow["DoorType1Coating"]);
				mySAP2001EnergyImprovement.DoorType1Construction = ConvertAdapter.ToString(myRow["DoorType1Construction"]);
				mySAP2001EnergyImprovement.DoorType1Description = ConvertAdapter.ToString(myRow["DoorType1Description"]);
				mySAP2001EnergyImprovement.DoorType1Frame = ConvertAdapter.ToString(myRow["DoorType1Frame"]);
				// DoorType1HalfGlazed is a flag and follows the common pattern: ToBoolean on read
				// and ConvertBooleanToBit on write.
				mySAP2001EnergyImprovement.DoorType1HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType1HalfGlazed"]);
				mySAP2001EnergyImprovement.DoorType1UValue = ConvertAdapter.ToDouble(myRow["DoorType1UValue"]);
				// The second door block is mapped exactly like the first; only the numeral in the
				// column and property names differs.
				mySAP2001EnergyImprovement.DoorType2AirGap = ConvertAdapter.ToString(myRow["DoorType2AirGap"]);
				mySAP2001EnergyImprovement.DoorType2Area = ConvertAdapter.ToDouble(myRow["DoorType2Area"]);
				mySAP2001EnergyImprovement.DoorType2Coating = ConvertAdapter.ToString(myRow["DoorType2Coating"]);
				mySAP2001EnergyImprovement.DoorType2Construction = ConvertAdapter.ToString(myRow["DoorType2Construction"]);
				mySAP2001EnergyImprovement.DoorType2Description = ConvertAdapter.ToString(myRow["DoorType2Description"]);
				mySAP2001EnergyImprovement.DoorType2Frame = ConvertAdapter.ToString(myRow["DoorType2Frame"]);
				mySAP2001EnergyImprovement.DoorType2HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType2HalfGlazed"]);
				mySAP2001EnergyImprovement.DoorType2UValue = ConvertAdapter.ToDouble(myRow["DoorType2UValue"]);
				// Third and last door block. No query here has a fourth door type, so recording
				// another door type would need new columns, mappings and values throughout the
				// class.
				mySAP2001EnergyImprovement.DoorType3AirGap = ConvertAdapter.ToString(myRow["DoorType3AirGap"]);
				mySAP2001EnergyImprovement.DoorType3Area = ConvertAdapter.ToDouble(myRow["DoorType3Area"]);
				mySAP2001EnergyImprovement.DoorType3Coating = ConvertAdapter.ToString(myRow["DoorType3Coating"]);
				mySAP2001EnergyImprovement.DoorType3Construction = ConvertAdapter.ToString(myRow["DoorType3Construction"]);
				mySAP2001EnergyImprovement.DoorType3Description = ConvertAdapter.ToString(myRow["DoorType3Description"]);
				mySAP2001EnergyImprovement.DoorType3Frame = ConvertAdapter.ToString(myRow["DoorType3Frame"]);
				mySAP2001EnergyImprovement.DoorType3HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType3HalfGlazed"]);
				mySAP2001EnergyImprovement.DoorType3UValue = ConvertAdapter.ToDouble(myRow["DoorType3UValue"]);
				// DraughtLobbyPresent and ElementalCompliance are two independent flags that sit
				// together only because of where their names fall in the column order.
				mySAP2001EnergyImprovement.DraughtLobbyPresent = ConvertAdapter.ToBoolean(myRow["DraughtLobbyPresent"]);
				mySAP2001EnergyImprovement.ElementalCompliance = ConvertAdapter.ToBoolean(myRow["ElementalCompliance"]);
				// EnergyCode is read as an Int32 on every select. The standard create does not
				// write it, while the copy create and the update do. After a plain create, the
				// value seen here therefore comes from the database and not from the object that
				// was inserted.
				mySAP2001EnergyImprovement.EnergyCode = ConvertAdapter.ToInt32(myRow["EnergyCode"]);
				// EnergyCost is a double. It is not derived from any other column here; the stored
				// number is returned unchanged.
				mySAP2001EnergyImprovement.EnergyCost = ConvertAdapter.ToDouble(myRow["EnergyCost"]);
				// FanAssistedPresent is a flag, while the count of fan-assisted items is
				// NoOfFanAssisted further down. This code does not keep the two consistent, so a
				// zero count with the flag set, or the reverse, is stored as given.
				mySAP2001EnergyImprovement.FanAssistedPresent = ConvertAdapter.ToBoolean(myRow["FanAssistedPresent"]);
				// Floor area and height come in pairs for the ground, first, second and third
				// floors, and all of them are doubles. Nothing here totals them or checks them
				// against NoOfStoreys, and there are no columns for a fourth floor or above.
				mySAP2001EnergyImprovement.FirstFloorArea = ConvertAdapter.ToDouble(myRow["FirstFloorArea"]);
				mySAP2001EnergyImprovement.FirstFloorHeight = ConvertAdapter.ToDouble(myRow["FirstFloorHeight"]);
				// The gas fire fields partly mirror the boiler fields: efficiency is a double,
				// while manufacturer, model, select and test method are strings.
				mySAP2001EnergyImprovement.GasFireEfficiency = ConvertAdapter.ToDouble(myRow["GasFireEfficiency"]);
				mySAP2001EnergyImprovement.GasFireManufacturer = ConvertAdapter.ToString(myRow["GasFireManufacturer"]);
				mySAP2001EnergyImprovement.GasFireModel = ConvertAdapter.ToString(myRow["GasFireModel"]);
				mySAP2001EnergyImprovement.GasFireSelect = ConvertAdapter.ToString(myRow["GasFireSelect"]);
				mySAP2001EnergyImprovement.GasFireTestMethod = ConvertAdapter.ToString(myRow["GasFireTestMethod"]);
				// Ground floor area and height are doubles like the upper floors. The ground floor
				// alone also carries perimeter, U-value and insulation details.
				mySAP2001EnergyImprovement.GroundFloorArea = ConvertAdapter.ToDouble(myRow["GroundFloorArea"]);
				mySAP2001EnergyImprovement.GroundFloorHeight = ConvertAdapter.ToDouble(myRow["GroundFloorHeight"]);
				// GroundFloorInsulationThickness is read as text, not as a number, so a value such
				// as a range or one with a unit suffix can be stored. Code that needs a numeric
				// thickness has to parse it.
				mySAP2001EnergyImprovement.GroundFloorInsulationThickness = ConvertAdapter.ToString(myRow["GroundFloorInsulationThickness"]);
				mySAP2001EnergyImprovement.GroundFloorInsulationType = ConvertAdapter.ToString(myRow["GroundFloorInsulationType"]);
				// GroundFloorPerimeter and GroundFloorUValue are doubles and are mapped directly;
				// no heat-loss figure is derived from them here.
				mySAP2001EnergyImprovement.GroundFloorPerimeter = ConvertAdapter.ToDouble(myRow["GroundFloorPerimeter"]);
				mySAP2001EnergyImprovement.GroundFloorUValue = ConvertAdapter.ToDouble(myRow["GroundFloorUValue"]);
				// HeatingSystemControlType and HotWaterHeatingType are text that this class never
				// interprets.
				mySAP2001EnergyImprovement.HeatingSystemControlType = ConvertAdapter.ToString(myRow["HeatingSystemControlType"]);
				mySAP2001EnergyImprovement.HotWaterHeatingType = ConvertAdapter.ToString(myRow["HotWaterHeatingType"]);
				// HotWaterInsulationThickness and HotWaterVolume are strings, whereas
				// OtherHotWaterInsulationThickness and OtherHotWaterVolume further down are
				// doubles. Code that compares or combines these pairs has to convert the string
				// members first.
				mySAP2001EnergyImprovement.HotWaterInsulationThickness = ConvertAdapter.ToString(myRow["HotWaterInsulationThickness"]);
				mySAP2001EnergyImprovement.HotWaterInsulationType = ConvertAdapter.ToString(myRow["HotWaterInsulationType"]);
				mySAP2001EnergyImprovement.HotWaterSystemType = ConvertAdapter.ToString(myRow["HotWaterSystemType"]);
				// HotWaterThermalStorePresent and IntegratedThermalStorePresent are two
				// independent flags; setting one does not clear the other.
				mySAP2001EnergyImprovement.HotWaterThermalStorePresent = ConvertAdapter.ToBoolean(myRow["HotWaterThermalStorePresent"]);
				mySAP2001EnergyImprovement.HotWaterVolume = ConvertAdapter.ToString(myRow["HotWaterVolume"]);
				mySAP2001EnergyImprovement.IntegratedThermalStorePresent = ConvertAdapter.ToBoolean(myRow["IntegratedThermalStorePresent"]);
				// KeepHotElectric is read as a 32-bit integer while KeepHotFacility is text. The
				// two are written back differently: the integer is appended bare, and the facility
				// is quoted after SafeSqlLiteral.
				mySAP2001EnergyImprovement.KeepHotElectric = ConvertAdapter.ToInt32(myRow["KeepHotElectric"]);
				mySAP2001EnergyImprovement.KeepHotFacility = ConvertAdapter.ToString(myRow["KeepHotFacility"]);
				// LivingRoomArea is a double stored apart from the floor areas. Nothing here
				// checks that it is smaller than the ground floor area.
				mySAP2001EnergyImprovement.LivingRoomArea = ConvertAdapter.ToDouble(myRow["LivingRoomArea"]);
				// MainsDistributionType is text and is written back quoted like the other string
				// columns.
				mySAP2001EnergyImprovement.MainsDistributionType = ConvertAdapter.ToString(myRow["MainsDistributionType"]);
				// The counts for chimneys, fan-assisted items, fans and vents, flues, heated and
				// unheated pumps, storeys and warm air are all read with ToInt16. On write they
				// are appended to the SQL as plain integers with no quotes.
				mySAP2001EnergyImprovement.NoOfChimneys = ConvertAdapter.ToInt16(myRow["NoOfChimneys"]);
				mySAP2001EnergyImprovement.NoOfFanAssisted = ConvertAdapter.ToInt16(myRow["NoOfFanAssisted"]);
				mySAP2001EnergyImprovement.NoOfFansVents = ConvertAdapter.ToInt16(myRow["NoOfFansVents"]);
				mySAP2001EnergyImprovement.NoOfFlues = ConvertAdapter.ToInt16(myRow["NoOfFlues"]);
				mySAP2001EnergyImprovement.NoOfPumpsHeated = ConvertAdapter.ToInt16(myRow["NoOfPumpsHeated"]);
				mySAP2001EnergyImprovement.NoOfPumpsUnheated = ConvertAdapter.ToInt16(myRow["NoOfPumpsUnheated"]);
				// NoOfShelteredSides is the exception among the NoOf columns: it is read as a
				// double, so a fractional value such as 1.5 can be held. The standard create
				// formats it with the invariant culture like the other doubles.
				mySAP2001EnergyImprovement.NoOfShelteredSides = ConvertAdapter.ToDouble(myRow["NoOfShelteredSides"]);
				// NoOfStoreys is a 16-bit integer and is not tied to how many of the four
				// floor-area pairs hold values.
				mySAP2001EnergyImprovement.NoOfStoreys = ConvertAdapter.ToInt16(myRow["NoOfStoreys"]);
				mySAP2001EnergyImprovement.NoOfWarmAir = ConvertAdapter.ToInt16(myRow["NoOfWarmAir"]);
				// OilPumpPresent is a flag with the usual ToBoolean read and ConvertBooleanToBit
				// write.
				mySAP2001EnergyImprovement.OilPumpPresent = ConvertAdapter.ToBoolean(myRow["OilPumpPresent"]);
				// OtherArea, OtherDescription and OtherUValue describe one extra element outside
				// the named door, wall, roof and window blocks. Area and U-value are doubles and
				// the description is text.
				mySAP2001EnergyImprovement.OtherArea = ConvertAdapter.ToDouble(myRow["OtherArea"]);
				mySAP2001EnergyImprovement.OtherDescription = ConvertAdapter.ToString(myRow["OtherDescription"]);
				// The Other hot water thickness and volume are doubles, unlike their string
				// counterparts HotWaterInsulationThickness and HotWaterVolume.
				mySAP2001EnergyImprovement.OtherHotWaterInsulationThickness = ConvertAdapter.ToDouble(myRow["OtherHotWaterInsulationThickness"]);
				mySAP2001EnergyImprovement.OtherHotWaterVolume = ConvertAdapter.ToDouble(myRow["OtherHotWaterVolume"]);
				mySAP2001EnergyImprovement.OtherUValue = ConvertAdapter.ToDouble(myRow["OtherUValue"]);
				// PercentDraughtStripped is read as a 16-bit integer, so only whole percentages
				// are kept. Nothing here enforces the 0 to 100 range.
				mySAP2001EnergyImprovement.PercentDraughtStripped = ConvertAdapter.ToInt16(myRow["PercentDraughtStripped"]);
				// PressureTestLeakageRate is a double and PressureTestPresent a flag. The rate is
				// mapped whether or not the flag is set, so a stale rate can remain beside a false
				// flag.
				mySAP2001EnergyImprovement.PressureTestLeakageRate = ConvertAdapter.ToDouble(myRow["PressureTestLeakageRate"]);
				mySAP2001EnergyImprovement.PressureTestPresent = ConvertAdapter.ToBoolean(myRow["PressureTestPresent"]);
				// PrimaryHeatingFuel, PrimaryHeatingFuel2 and PrimaryHeatingType are text. There
				// are two fuel columns but only one type column.
				mySAP2001EnergyImprovement.PrimaryHeatingFuel = ConvertAdapter.ToString(myRow["PrimaryHeatingFuel"]);
				mySAP2001EnergyImprovement.PrimaryHeatingFuel2 = ConvertAdapter.ToString(myRow["PrimaryHeatingFuel2"]);
				mySAP2001EnergyImprovement.PrimaryHeatingType = ConvertAdapter.ToString(myRow["PrimaryHeatingType"]);
				// PropertyCode is the key that every other method here uses to find rows. The
				// single select, the update and the delete match on it, and the list select
				// filters on a set of its values.
				mySAP2001EnergyImprovement.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
				// The second roof light comes before the first in every list here, matching name
				// order, where RoofLight2 precedes RoofLightAirGap. In both roof light blocks,
				// angle and orientation are strings while area and U-value are doubles.
				mySAP2001EnergyImprovement.RoofLight2AirGap = ConvertAdapter.ToString(myRow["RoofLight2AirGap"]);
				mySAP2001EnergyImprovement.RoofLight2Angle = ConvertAdapter.ToString(myRow["RoofLight2Angle"]);
				mySAP2001EnergyImprovement.RoofLight2Area = ConvertAdapter.ToDouble(myRow["RoofLight2Area"]);
				mySAP2001EnergyImprovement.RoofLight2Coating = ConvertAdapter.ToString(myRow["RoofLight2Coating"]);
				mySAP2001EnergyImprovement.RoofLight2Construction = ConvertAdapter.ToString(myRow["RoofLight2Construction"]);
				mySAP2001EnergyImprovement.RoofLight2Frame = ConvertAdapter.ToString(myRow["RoofLight2Frame"]);
				mySAP2001EnergyImprovement.RoofLight2Orientation = ConvertAdapter.ToString(myRow["RoofLight2Orientation"]);
				mySAP2001EnergyImprovement.RoofLight2UValue = ConvertAdapter.ToDouble(myRow["RoofLight2UValue"]);
				// Each roof light and each window type carries a UValueOverride flag next to its
				// U-value. This class stores both and never uses the flag to decide which U-value
				// applies.
				mySAP2001EnergyImprovement.RoofLight2UValueOverride = ConvertAdapter.ToBoolean(myRow["RoofLight2UValueOverride"]);
				// First roof light block, with the same nine fields as the second, in the same
				// order.
				mySAP2001EnergyImprovement.RoofLightAirGap = ConvertAdapter.ToString(myRow["RoofLightAirGap"]);
				mySAP2001EnergyImprovement.RoofLightAngle = ConvertAdapter.ToString(myRow["RoofLightAngle"]);
				mySAP2001EnergyImprovement.RoofLightArea = ConvertAdapter.ToDouble(myRow["RoofLightArea"]);
				mySAP2001EnergyImprovement.RoofLightCoating = ConvertAdapter.ToString(myRow["RoofLightCoating"]);
				mySAP2001EnergyImprovement.RoofLightConstruction = ConvertAdapter.ToString(myRow["RoofLightConstruction"]);
				mySAP2001EnergyImprovement.RoofLightFrame = ConvertAdapter.ToString(myRow["RoofLightFrame"]);
				mySAP2001EnergyImprovement.RoofLightOrientation = ConvertAdapter.ToString(myRow["RoofLightOrientation"]);
				mySAP2001EnergyImprovement.RoofLightUValue = ConvertAdapter.ToDouble(myRow["RoofLightUValue"]);
				mySAP2001EnergyImprovement.RoofLightUValueOverride = ConvertAdapter.ToBoolean(myRow["RoofLightUValueOverride"]);
				// Roof types 1 to 3 each have area, construction, finish and U-value. Area and
				// U-value are doubles, while construction and finish are text.
				mySAP2001EnergyImprovement.RoofType1Area = ConvertAdapter.ToDouble(myRow["RoofType1Area"]);
				mySAP2001EnergyImprovement.RoofType1Construction = ConvertAdapter.ToString(myRow["RoofType1Construction"]);
				mySAP2001EnergyImprovement.RoofType1Finish = ConvertAdapter.ToString(myRow["RoofType1Finish"]);
				mySAP2001EnergyImprovement.RoofType1UValue = ConvertAdapter.ToDouble(myRow["RoofType1UValue"]);
				mySAP2001EnergyImprovement.RoofType2Area = ConvertAdapter.ToDouble(myRow["RoofType2Area"]);
				mySAP2001EnergyImprovement.RoofType2Construction = ConvertAdapter.ToString(myRow["RoofType2Construction"]);
				mySAP2001EnergyImprovement.RoofType2Finish = ConvertAdapter.ToString(myRow["RoofType2Finish"]);
				mySAP2001EnergyImprovement.RoofType2UValue = ConvertAdapter.ToDouble(myRow["RoofType2UValue"]);
				mySAP2001EnergyImprovement.RoofType3Area = ConvertAdapter.ToDouble(myRow["RoofType3Area"]);
				mySAP2001EnergyImprovement.RoofType3Construction = ConvertAdapter.ToString(myRow["RoofType3Construction"]);
				mySAP2001EnergyImprovement.RoofType3Finish = ConvertAdapter.ToString(myRow["RoofType3Finish"]);
				mySAP2001EnergyImprovement.RoofType3UValue = ConvertAdapter.ToDouble(myRow["RoofType3UValue"]);
				// SAPrating is a 16-bit integer while SAPvalue is a double. They are stored
				// independently, and nothing here rounds one into the other.
				mySAP2001EnergyImprovement.SAPrating = ConvertAdapter.ToInt16(myRow["SAPrating"]);
				// SAPsystem and SAPversion are strings and are quoted on write.
				mySAP2001EnergyImprovement.SAPsystem = ConvertAdapter.ToString(myRow["SAPsystem"]);
				mySAP2001EnergyImprovement.SAPvalue = ConvertAdapter.ToDouble(myRow["SAPvalue"]);
				mySAP2001EnergyImprovement.SAPversion = ConvertAdapter.ToString(myRow["SAPversion"]);
				// Secondary heating type and sub-type are text, mapped independently of the
				// primary heating columns.
				mySAP2001EnergyImprovement.SecondaryHeatingSubType = ConvertAdapter.ToString(myRow["SecondaryHeatingSubType"]);
				mySAP2001EnergyImprovement.SecondaryHeatingType = ConvertAdapter.ToString(myRow["SecondaryHeatingType"]);
				mySAP2001EnergyImprovement.SecondFloorArea = ConvertAdapter.ToDouble(myRow["SecondFloorArea"]);
				mySAP2001EnergyImprovement.SecondFloorHeight = ConvertAdapter.ToDouble(myRow["SecondFloorHeight"]);
				// Shading and, a few lines later, Structure are plain text columns.
				mySAP2001EnergyImprovement.Shading = ConvertAdapter.ToString(myRow["Shading"]);
				// SolarHeatingArea is a double and SolarHeatingPresent a flag. The area is copied
				// whether or not the flag is set.
				mySAP2001EnergyImprovement.SolarHeatingArea = ConvertAdapter.ToDouble(myRow["SolarHeatingArea"]);
				mySAP2001EnergyImprovement.SolarHeatingPresent = ConvertAdapter.ToBoolean(myRow["SolarHeatingPresent"]);
				// StorageCombinationBoiler and StorageCombinationBoilerAge are both strings, so
				// the age cannot be used as a number without parsing.
				mySAP2001EnergyImprovement.StorageCombinationBoiler = ConvertAdapter.ToString(myRow["StorageCombinationBoiler"]);
				mySAP2001EnergyImprovement.StorageCombinationBoilerAge = ConvertAdapter.ToString(myRow["StorageCombinationBoilerAge"]);
				mySAP2001EnergyImprovement.Structure = ConvertAdapter.ToString(myRow["Structure"]);
				// SurveyDate is the second date column and takes the same ToNullableDateTime path
				// as BoilerDatabaseDate.
				mySAP2001EnergyImprovement.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]);
				mySAP2001EnergyImprovement.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]);
				// ThermalStoreCPSUAiringCupboard is a flag with the usual boolean handling.
				mySAP2001EnergyImprovement.ThermalStoreCPSUAiringCupboard = ConvertAdapter.ToBoolean(myRow["ThermalStoreCPSUAiringCupboard"]);
				mySAP2001EnergyImprovement.ThirdFloorArea = ConvertAdapter.ToDouble(myRow["ThirdFloorArea"]);
				mySAP2001EnergyImprovement.ThirdFloorHeight = ConvertAdapter.ToDouble(myRow["ThirdFloorHeight"]);
				// UnderFloorHeatingType and VentilationType are text that this class does not
				// interpret.
				mySAP2001EnergyImprovement.UnderFloorHeatingType = ConvertAdapter.ToString(myRow["UnderFloorHeatingType"]);
				mySAP2001EnergyImprovement.VentilationType = ConvertAdapter.ToString(myRow["VentilationType"]);
				// Wall types 1 to 3 each carry area, construction and U-value. Unlike roofs and
				// windows, walls have no finish, coating or frame column.
				mySAP2001EnergyImprovement.WallType1Area = ConvertAdapter.ToDouble(myRow["WallType1Area"]);
				mySAP2001EnergyImprovement.WallType1Construction = ConvertAdapter.ToString(myRow["WallType1Construction"]);
				mySAP2001EnergyImprovement.WallType1UValue = ConvertAdapter.ToDouble(myRow["WallType1UValue"]);
				mySAP2001EnergyImprovement.WallType2Area = ConvertAdapter.ToDouble(myRow["WallType2Area"]);
				mySAP2001EnergyImprovement.WallType2Construction = ConvertAdapter.ToString(myRow["WallType2Construction"]);
				mySAP2001EnergyImprovement.WallType2UValue = ConvertAdapter.ToDouble(myRow["WallType2UValue"]);
				mySAP2001EnergyImprovement.WallType3Area = ConvertAdapter.ToDouble(myRow["WallType3Area"]);
				mySAP2001EnergyImprovement.WallType3Construction = ConvertAdapter.ToString(myRow["WallType3Construction"]);
				mySAP2001EnergyImprovement.WallType3UValue = ConvertAdapter.ToDouble(myRow["WallType3UValue"]);
				// Window types 1 to 8 each map air gap, area, coating, construction, frame,
				// orientation, U-value and override flag, in that order. The eight blocks differ
				// only in their numeral, and the insert and update statements use the same field
				// order.
				mySAP2001EnergyImprovement.WindowType1AirGap = ConvertAdapter.ToString(myRow["WindowType1AirGap"]);
				mySAP2001EnergyImprovement.WindowType1Area = ConvertAdapter.ToDouble(myRow["WindowType1Area"]);
				mySAP2001EnergyImprovement.WindowType1Coating = ConvertAdapter.ToString(myRow["WindowType1Coating"]);
				mySAP2001EnergyImprovement.WindowType1Construction = ConvertAdapter.ToString(myRow["WindowType1Construction"]);
				mySAP2001EnergyImprovement.WindowType1Frame = ConvertAdapter.ToString(myRow["WindowType1Frame"]);
				mySAP2001EnergyImprovement.WindowType1Orientation = ConvertAdapter.ToString(myRow["WindowType1Orientation"]);
				mySAP2001EnergyImprovement.WindowType1UValue = ConvertAdapter.ToDouble(myRow["WindowType1UValue"]);
				mySAP2001EnergyImprovement.WindowType1UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType1UValueOverride"]);
				mySAP2001EnergyImprovement.WindowType2AirGap = ConvertAdapter.ToString(myRow["WindowType2AirGap"]);
				mySAP2001EnergyImprovement.WindowType2Area = ConvertAdapter.ToDouble(myRow["WindowType2Area"]);
				mySAP2001EnergyImprovement.WindowType2Coating = ConvertAdapter.ToString(myRow["WindowType2Coating"]);
				mySAP2001EnergyImprovement.WindowType2Construction = ConvertAdapter.ToString(myRow["WindowType2Construction"]);
				mySAP2001EnergyImprovement.WindowType2Frame = ConvertAdapter.ToString(myRow["WindowType2Frame"]);
				mySAP2001EnergyImprovement.WindowType2Orientation = ConvertAdapter.ToString(myRow["WindowType2Orientation"]);
				mySAP2001EnergyImprovement.WindowType2UValue = ConvertAdapter.ToDouble(myRow["WindowType2UValue"]);
				mySAP2001EnergyImprovement.WindowType2UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType2UValueOverride"]);
				mySAP2001EnergyImprovement.WindowType3AirGap = ConvertAdapter.ToString(myRow["WindowType3AirGap"]);
				mySAP2001EnergyImprovement.WindowType3Area = ConvertAdapter.ToDouble(myRow["WindowType3Area"]);
				mySAP2001EnergyImprovement.WindowType3Coating = ConvertAdapter.ToString(myRow["WindowType3Coating"]);
				mySAP2001EnergyImprovement.WindowType3Construction = ConvertAdapter.ToString(myRow["WindowType3Construction"]);
				mySAP2001EnergyImprovement.WindowType3Frame = ConvertAdapter.ToString(myRow["WindowType3Frame"]);
				mySAP2001EnergyImprovement.WindowType3Orientation = ConvertAdapter.ToString(myRow["WindowType3Orientation"]);
				mySAP2001EnergyImprovement.WindowType3UValue = ConvertAdapter.ToDouble(myRow["WindowType3UValue"]);
				mySAP2001EnergyImprovement.WindowType3UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType3UValueOverride"]);
				mySAP2001EnergyImprovement.WindowType4AirGap = ConvertAdapter.ToString(myRow["WindowType4AirGap"]);
				mySAP2001EnergyImprovement.WindowType4Area = ConvertAdapter.ToDouble(myRow["WindowType4Area"]);
				mySAP2001EnergyImprovement.WindowType4Coating = ConvertAdapter.ToString(myRow["WindowType4Coating"]);
				mySAP2001EnergyImprovement.WindowType4Construction = ConvertAdapter.ToString(myRow["WindowType4Construction"]);
				mySAP2001EnergyImprovement.WindowType4Frame = ConvertAdapter.ToString(myRow["WindowType4Frame"]);
				mySAP2001EnergyImprovement.WindowType4Orientation = ConvertAdapter.ToString(myRow["WindowType4Orientation"]);
				mySAP2001EnergyImprovement.WindowType4UValue = ConvertAdapter.ToDouble(myRow["WindowType4UValue"]);
				mySAP2001EnergyImprovement.WindowType4UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType4UValueOverride"]);
				mySAP2001EnergyImprovement.WindowType5AirGap = ConvertAdapter.ToString(myRow["WindowType5AirGap"]);
				mySAP2001EnergyImprovement.WindowType5Area = ConvertAdapter.ToDouble(myRow["WindowType5Area"]);
				mySAP2001EnergyImprovement.WindowType5Coating = ConvertAdapter.ToString(myRow["WindowType5Coating"]);
				mySAP2001EnergyImprovement.WindowType5Construction = ConvertAdapter.ToString(myRow["WindowType5Construction"]);
				mySAP2001EnergyImprovement.WindowType5Frame = ConvertAdapter.ToString(myRow["WindowType5Frame"]);
				mySAP2001EnergyImprovement.WindowType5Orientation = ConvertAdapter.ToString(myRow["WindowType5Orientation"]);
				mySAP2001EnergyImprovement.WindowType5UValue = ConvertAdapter.ToDouble(myRow["WindowType5UValue"]);
				mySAP2001EnergyImprovement.WindowType5UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType5UValueOverride"]);
				mySAP2001EnergyImprovement.WindowType6AirGap = ConvertAdapter.ToString(myRow["WindowType6AirGap"]);
				mySAP2001EnergyImprovement.WindowType6Area = ConvertAdapter.ToDouble(myRow["WindowType6Area"]);
				mySAP2001EnergyImprovement.WindowType6Coating = ConvertAdapter.ToString(myRow["WindowType6Coating"]);
				mySAP2001EnergyImprovement.WindowType6Construction = ConvertAdapter.ToString(myRow["WindowType6Construction"]);
				mySAP2001EnergyImprovement.WindowType6Frame = ConvertAdapter.ToString(myRow["WindowType6Frame"]);
				mySAP2001EnergyImprovement.WindowType6Orientation = ConvertAdapter.ToString(myRow["WindowType6Orientation"]);
				mySAP2001EnergyImprovement.WindowType6UValue = ConvertAdapter.ToDouble(myRow["WindowType6UValue"]);
				mySAP2001EnergyImprovement.WindowType6UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType6UValueOverride"]);
				mySAP2001EnergyImprovement.WindowType7AirGap = ConvertAdapter.ToString(myRow["WindowType7AirGap"]);
				mySAP2001EnergyImprovement.WindowType7Area = ConvertAdapter.ToDouble(myRow["WindowType7Area"]);
				mySAP2001EnergyImprovement.WindowType7Coating = ConvertAdapter.ToString(myRow["WindowType7Coating"]);
				mySAP2001EnergyImprovement.WindowType7Construction = ConvertAdapter.ToString(myRow["WindowType7Construction"]);
				mySAP2001EnergyImprovement.WindowType7Frame = ConvertAdapter.ToString(myRow["WindowType7Frame"]);
				mySAP2001EnergyImprovement.WindowType7Orientation = ConvertAdapter.ToString(myRow["WindowType7Orientation"]);
				mySAP2001EnergyImprovement.WindowType7UValue = ConvertAdapter.ToDouble(myRow["WindowType7UValue"]);
				mySAP2001EnergyImprovement.WindowType7UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType7UValueOverride"]);
				// The eighth window block is the last one. Any window type beyond eight would need
				// new columns and new code in every statement.
				mySAP2001EnergyImprovement.WindowType8AirGap = ConvertAdapter.ToString(myRow["WindowType8AirGap"]);
				mySAP2001EnergyImprovement.WindowType8Area = ConvertAdapter.ToDouble(myRow["WindowType8Area"]);
				mySAP2001EnergyImprovement.WindowType8Coating = ConvertAdapter.ToString(myRow["WindowType8Coating"]);
				mySAP2001EnergyImprovement.WindowType8Construction = ConvertAdapter.ToString(myRow["WindowType8Construction"]);
				mySAP2001EnergyImprovement.WindowType8Frame = ConvertAdapter.ToString(myRow["WindowType8Frame"]);
				mySAP2001EnergyImprovement.WindowType8Orientation = ConvertAdapter.ToString(myRow["WindowType8Orientation"]);
				mySAP2001EnergyImprovement.WindowType8UValue = ConvertAdapter.ToDouble(myRow["WindowType8UValue"]);
				mySAP2001EnergyImprovement.WindowType8UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType8UValueOverride"]);
				// WinterOperatingTemperature is read as text, not as a number, so a caller needing
				// a temperature value has to parse it.
				mySAP2001EnergyImprovement.WinterOperatingTemperature = ConvertAdapter.ToString(myRow["WinterOperatingTemperature"]);
				// The two wooden floor flags are independent; WoodenFloorSealed is mapped even
				// when WoodenFloorPresent is false.
				mySAP2001EnergyImprovement.WoodenFloorPresent = ConvertAdapter.ToBoolean(myRow["WoodenFloorPresent"]);
				mySAP2001EnergyImprovement.WoodenFloorSealed = ConvertAdapter.ToBoolean(myRow["WoodenFloorSealed"]);

				// Adds the finished object to the list. Rows are appended in table order, so list
				// index i matches row i of the DataTable.
				allSAP2001EnergyImprovement.Add(mySAP2001EnergyImprovement);
			}

			// Reached only when every row mapped without error. If any cell conversion throws,
			// control jumps to the catch below and the partly filled list is discarded.
			return allSAP2001EnergyImprovement;
		}
		catch (Exception e)
		{
			// Rethrows any failure from the query or the mapping as DataAccessException, passing
			// both the exact SQL text and the original exception, so the statement that failed can
			// be inspected.
			throw new DataAccessException(sqlText, e);
		}
	}
	

            /**
     * @brief This function converts an objects from database to an object
     *
     * @param myRow database object, DataRow e.g. uDataRow["statusCode"]
     * @return a SAP2001EnergyImprovement
     */	

	public SAP2001EnergyImprovement DataRowToSAP2001EnergyImprovement(DataRow myRow)
    {
    // Builds the object with an object initializer from a row that must already hold every column
    // named below, such as a row produced by the select text used elsewhere in this class. A
    // missing column makes the DataRow indexer throw ArgumentException. Unlike the select methods,
    // this one has no try block, so that exception reaches the caller unwrapped. The property
    // types match the assignments in both selects.
    return new SAP2001EnergyImprovement()
                {BoilerCode=ConvertAdapter.ToInt32(myRow["BoilerCode"]),
				BoilerDatabaseDate=ConvertAdapter.ToNullableDateTime(myRow["BoilerDatabaseDate"]),
				BoilerDatabaseVersion=ConvertAdapter.ToString(myRow["BoilerDatabaseVersion"]),
				BoilerEfficiency=ConvertAdapter.ToDouble(myRow["BoilerEfficiency"]),
				BoilerManufacturer=ConvertAdapter.ToString(myRow["BoilerManufacturer"]),
				BoilerModel=ConvertAdapter.ToString(myRow["BoilerModel"]),
				BoilerOptions=ConvertAdapter.ToString(myRow["BoilerOptions"]),
				BoilerSelect=ConvertAdapter.ToString(myRow["BoilerSelect"]),
				BoilerType=ConvertAdapter.ToString(myRow["BoilerType"]),
				BoilerVersion=ConvertAdapter.ToString(myRow["BoilerVersion"]),
				CarbonIndex=ConvertAdapter.ToDouble(myRow["CarbonIndex"]),
				CarbonValue=ConvertAdapter.ToDouble(myRow["CarbonValue"]),
				CHPElectricalEfficiency=ConvertAdapter.ToDouble(myRow["CHPElectricalEfficiency"]),
				CHPfraction=ConvertAdapter.ToDouble(myRow["CHPfraction"]),
				CHPHeatEfficiency=ConvertAdapter.ToDouble(myRow["CHPHeatEfficiency"]),
				CO2Emissions=ConvertAdapter.ToDouble(myRow["CO2Emissions"]),
				Comments=ConvertAdapter.ToString(myRow["Comments"]),
				CompensatorPresent=ConvertAdapter.ToBoolean(myRow["CompensatorPresent"]),
				ConsultantName=ConvertAdapter.ToString(myRow["ConsultantName"]),
				ControlEfficiencyAdjustment=ConvertAdapter.ToInt16(myRow["ControlEfficiencyAdjustment"]),
				CylinderPresent=ConvertAdapter.ToBoolean(myRow["CylinderPresent"]),
				CylinderStatPresent=ConvertAdapter.ToBoolean(myRow["CylinderStatPresent"]),
				DoorType1AirGap=ConvertAdapter.ToString(myRow["DoorType1AirGap"]),
				DoorType1Area=ConvertAdapter.ToDouble(myRow["DoorType1Area"]),
				DoorType1Coating=ConvertAdapter.ToString(myRow["DoorType1Coating"]),
				DoorType1Construction=ConvertAdapter.ToString(myRow["DoorType1Construction"]),
				DoorType1Description=ConvertAdapter.ToString(myRow["DoorType1Description"]),
				DoorType1Frame=ConvertAdapter.ToString(myRow["DoorType1Frame"]),
				DoorType1HalfGlazed=ConvertAdapter.ToBoolean(myRow["DoorType1HalfGlazed"]),
				DoorType1UValue=ConvertAdapter.ToDouble(myRow["DoorType1UValue"]),
				DoorType2AirGap=ConvertAdapter.ToString(myRow["DoorType2AirGap"]),
				DoorType2Area=ConvertAdapter.ToDouble(myRow["DoorType2Area"]),
				DoorType2Coating=ConvertAdapter.ToString(myRow["DoorType2Coating"]),
				DoorType2Construction=ConvertAdapter.ToString(myRow["DoorType2Construction"]),
				DoorType2Description=ConvertAdapter.ToString(myRow["DoorType2Description"]),
				DoorType2Frame=ConvertAdapter.ToString(myRow["DoorType2Frame"]),
				DoorType2HalfGlazed=ConvertAdapter.ToBoolean(myRow["DoorType2HalfGlazed"]),
				DoorType2UValue=ConvertAdapter.ToDouble(myRow["DoorType2UValue"]),
				DoorType3AirGap=ConvertAdapter.ToString(myRow["DoorType3AirGap"]),
				DoorType3Area=ConvertAdapter.ToDouble(myRow["DoorType3Area"]),
				DoorType3Coating=ConvertAdapter.ToString(myRow["DoorType3Coating"]),
				DoorType3Construction=ConvertAdapter.ToString(myRow["DoorType3Construction"]),
				DoorType3Description=ConvertAdapter.ToString(myRow["DoorType3Description"]),
				DoorType3Frame=ConvertAdapter.ToString(myRow["DoorType3Frame"]),
				DoorType3HalfGlazed=ConvertAdapter.ToBoolean(myRow["DoorType3HalfGlazed"]),
				DoorType3UValue=ConvertAdapter.ToDouble(myRow["DoorType3UValue"]),
				DraughtLobbyPresent=ConvertAdapter.ToBoolean(myRow["DraughtLobbyPresent"]),
				ElementalCompliance=ConvertAdapter.ToBoolean(myRow["ElementalCompliance"]),
				EnergyCode=ConvertAdapter.ToInt32(myRow["EnergyCode"]),
				EnergyCost=ConvertAdapter.ToDouble(myRow["EnergyCost"]),
				FanAssistedPresent=ConvertAdapter.ToBoolean(myRow["FanAssistedPresent"]),
				FirstFloorArea=ConvertAdapter.ToDouble(myRow["FirstFloorArea"]),
				FirstFloorHeight=ConvertAdapter.ToDouble(myRow["FirstFloorHeight"]),
				GasFireEfficiency=ConvertAdapter.ToDouble(myRow["GasFireEfficiency"]),
				GasFireManufacturer=ConvertAdapter.ToString(myRow["GasFireManufacturer"]),
				GasFireModel=ConvertAdapter.ToString(myRow["GasFireModel"]),
				GasFireSelect=ConvertAdapter.ToString(myRow["GasFireSelect"]),
				GasFireTestMethod=ConvertAdapter.ToString(myRow["GasFireTestMethod"]),
				GroundFloorArea=ConvertAdapter.ToDouble(myRow["GroundFloorArea"]),
				GroundFloorHeight=ConvertAdapter.ToDouble(myRow["GroundFloorHeight"]),
				GroundFloorInsulationThickness=ConvertAdapter.ToString(myRow["GroundFloorInsulationThickness"]),
				GroundFloorInsulationType=ConvertAdapter.ToString(myRow["GroundFloorInsulationType"]),
				GroundFloorPerimeter=ConvertAdapter.ToDouble(myRow["GroundFloorPerimeter"]),
				GroundFloorUValue=ConvertAdapter.ToDouble(myRow["GroundFloorUValue"]),
				HeatingSystemControlType=ConvertAdapter.ToString(myRow["HeatingSystemControlType"]),
				HotWaterHeatingType=ConvertAdapter.ToString(myRow["HotWaterHeatingType"]),
				HotWaterInsulationThickness=ConvertAdapter.ToString(myRow["HotWaterInsulationThickness"]),
				HotWaterInsulationType=ConvertAdapter.ToString(myRow["HotWaterInsulationType"]),
				HotWaterSystemType=ConvertAdapter.ToString(myRow["HotWaterSystemType"]),
				HotWaterThermalStorePresent=ConvertAdapter.ToBoolean(myRow["HotWaterThermalStorePresent"]),
				HotWaterVolume=ConvertAdapter.ToString(myRow["HotWaterVolume"]),
				IntegratedThermalStorePresent=ConvertAdapter.ToBoolean(myRow["IntegratedThermalStorePresent"]),
				KeepHotElectric=ConvertAdapter.ToInt32(myRow["KeepHotElectric"]),
				KeepHotFacility=ConvertAdapter.ToString(myRow["KeepHotFacility"]),
				LivingRoomArea=ConvertAdapter.ToDouble(myRow["LivingRoomArea"]),
				MainsDistributionType=ConvertAdapter.ToString(myRow["MainsDistributionType"]),
				NoOfChimneys=ConvertAdapter.ToInt16(myRow["NoOfChimneys"]),
				NoOfFanAssisted=ConvertAdapter.ToInt16(myRow["NoOfFanAssisted"]),
				NoOfFansVents=ConvertAdapter.ToInt16(myRow["NoOfFansVents"]),
				NoOfFlues=ConvertAdapter.ToInt16(myRow["NoOfFlues"]),
				NoOfPumpsHeated=ConvertAdapter.ToInt16(myRow["NoOfPumpsHeated"]),
				NoOfPumpsUnheated=ConvertAdapter.ToInt16(myRow["NoOfPumpsUnheated"]),
				NoOfShelteredSides=ConvertAdapter.ToDouble(myRow["NoOfShelteredSides"]),
				NoOfStoreys=ConvertAdapter.ToInt16(myRow["NoOfStoreys"]),
				NoOfWarmAir=ConvertAdapter.ToInt16(myRow["NoOfWarmAir"]),
				OilPumpPresent=ConvertAdapter.ToBoolean(myRow["OilPumpPresent"]),
				OtherArea=ConvertAdapter.ToDouble(myRow["OtherArea"]),
				OtherDescription=ConvertAdapter.ToString(myRow["OtherDescription"]),
				OtherHotWaterInsulationThickness=ConvertAdapter.ToDouble(myRow["OtherHotWaterInsulationThickness"]),
				OtherHotWaterVolume=ConvertAdapter.ToDouble(myRow["OtherHotWaterVolume"]),
				OtherUValue=ConvertAdapter.ToDouble(myRow["OtherUValue"]),
				PercentDraughtStripped=ConvertAdapter.ToInt16(myRow["PercentDraughtStripped"]),
				PressureTestLeakageRate=ConvertAdapter.ToDouble(myRow["PressureTestLeakageRate"]),
				PressureTestPresent=ConvertAdapter.ToBoolean(myRow["PressureTestPresent"]),
				PrimaryHeatingFuel=ConvertAdapter.ToString(myRow["PrimaryHeatingFuel"]),
				PrimaryHeatingFuel2=ConvertAdapter.ToString(myRow["PrimaryHeatingFuel2"]),
				PrimaryHeatingType=ConvertAdapter.ToString(myRow["PrimaryHeatingType"]),
				PropertyCode=ConvertAdapter.ToInt32(myRow["PropertyCode"]),
				RoofLight2AirGap=ConvertAdapter.ToString(myRow["RoofLight2AirGap"]),
				RoofLight2Angle=ConvertAdapter.ToString(myRow["RoofLight2Angle"]),
				RoofLight2Area=ConvertAdapter.ToDouble(myRow["RoofLight2Area"]),
				RoofLight2Coating=ConvertAdapter.ToString(myRow["RoofLight2Coating"]),
				RoofLight2Construction=ConvertAdapter.ToString(myRow["RoofLight2Construction"]),
				RoofLight2Frame=ConvertAdapter.ToString(myRow["RoofLight2Frame"]),
				RoofLight2Orientation=ConvertAdapter.ToString(myRow["RoofLight2Orientation"]),
				RoofLight2UValue=ConvertAdapter.ToDouble(myRow["RoofLight2UValue"]),
				RoofLight2UValueOverride=ConvertAdapter.ToBoolean(myRow["RoofLight2UValueOverride"]),
				RoofLightAirGap=ConvertAdapter.ToString(myRow["RoofLightAirGap"]),
				RoofLightAngle=ConvertAdapter.ToString(myRow["RoofLightAngle"]),
				RoofLightArea=ConvertAdapter.ToDouble(myRow["RoofLightArea"]),
				RoofLightCoating=ConvertAdapter.ToString(myRow["RoofLightCoating"]),
				RoofLightConstruction=ConvertAdapter.ToString(myRow["RoofLightConstruction"]),
				RoofLightFrame=ConvertAdapter.ToString(myRow["RoofLightFrame"]),
				RoofLightOrientation=ConvertAdapter.ToString(myRow["RoofLightOrientation"]),
				RoofLightUValue=ConvertAdapter.ToDouble(myRow["RoofLightUValue"]),
				RoofLightUValueOverride=ConvertAdapter.ToBoolean(myRow["RoofLightUValueOverride"]),
				RoofType1Area=ConvertAdapter.ToDouble(myRow["RoofType1Area"]),
				RoofType1Construction=ConvertAdapter.ToString(myRow["RoofType1Construction"]),
				RoofType1Finish=ConvertAdapter.ToString(myRow["RoofType1Finish"]),
				RoofType1UValue=ConvertAdapter.ToDouble(myRow["RoofType1UValue"]),
				RoofType2Area=ConvertAdapter.ToDouble(myRow["RoofType2Area"]),
				RoofType2Construction=ConvertAdapter.ToString(myRow["RoofType2Construction"]),
				RoofType2Finish=ConvertAdapter.ToString(myRow["RoofType2Finish"]),
				RoofType2UValue=ConvertAdapter.ToDouble(myRow["RoofType2UValue"]),
				RoofType3Area=ConvertAdapter.ToDouble(myRow["RoofType3Area"]),
				RoofType3Construction=ConvertAdapter.ToString(myRow["RoofType3Construction"]),
				RoofType3Finish=ConvertAdapter.ToString(myRow["RoofType3Finish"]),
				RoofType3UValue=ConvertAdapter.ToDouble(myRow["RoofType3UValue"]),
				SAPrating=ConvertAdapter.ToInt16(myRow["SAPrating"]),
				SAPsystem=ConvertAdapter.ToString(myRow["SAPsystem"]),
				SAPvalue=ConvertAdapter.ToDouble(myRow["SAPvalue"]),
				SAPversion=ConvertAdapter.ToString(myRow["SAPversion"]),
				SecondaryHeatingSubType=ConvertAdapter.ToString(myRow["SecondaryHeatingSubType"]),
				SecondaryHeatingType=ConvertAdapter.ToString(myRow["SecondaryHeatingType"]),
				SecondFloorArea=ConvertAdapter.ToDouble(myRow["SecondFloorArea"]),
				SecondFloorHeight=ConvertAdapter.ToDouble(myRow["SecondFloorHeight"]),
				Shading=ConvertAdapter.ToString(myRow["Shading"]),
				SolarHeatingArea=ConvertAdapter.ToDouble(myRow["SolarHeatingArea"]),
				SolarHeatingPresent=ConvertAdapter.ToBoolean(myRow["SolarHeatingPresent"]),
				StorageCombinationBoiler=ConvertAdapter.ToString(myRow["StorageCombinationBoiler"]),
				StorageCombinationBoilerAge=ConvertAdapter.ToString(myRow["StorageCombinationBoilerAge"]),
				Structure=ConvertAdapter.ToString(myRow["Structure"]),
				SurveyDate=ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]),
				SurveyorName=ConvertAdapter.ToString(myRow["SurveyorName"]),
				ThermalStoreCPSUAiringCupboard=ConvertAdapter.ToBoolean(myRow["ThermalStoreCPSUAiringCupboard"]),
				ThirdFloorArea=ConvertAdapter.ToDouble(myRow["ThirdFloorArea"]),
				ThirdFloorHeight=ConvertAdapter.ToDouble(myRow["ThirdFloorHeight"]),
				UnderFloorHeatingType=ConvertAdapter.ToString(myRow["UnderFloorHeatingType"]),
				VentilationType=ConvertAdapter.ToString(myRow["VentilationType"]),
				WallType1Area=ConvertAdapter.ToDouble(myRow["WallType1Area"]),
				WallType1Construction=ConvertAdapter.ToString(myRow["WallType1Construction"]),
				WallType1UValue=ConvertAdapter.ToDouble(myRow["WallType1UValue"]),
				WallType2Area=ConvertAdapter.ToDouble(myRow["WallType2Area"]),
				WallType2Construction=ConvertAdapter.ToString(myRow["WallType2Construction"]),
				WallType2UValue=ConvertAdapter.ToDouble(myRow["WallType2UValue"]),
				WallType3Area=ConvertAdapter.ToDouble(myRow["WallType3Area"]),
				WallType3Construction=ConvertAdapter.ToString(myRow["WallType3Construction"]),
				WallType3UValue=ConvertAdapter.ToDouble(myRow["WallType3UValue"]),
				WindowType1AirGap=ConvertAdapter.ToString(myRow["WindowType1AirGap"]),
				WindowType1Area=ConvertAdapter.ToDouble(myRow["WindowType1Area"]),
				WindowType1Coating=ConvertAdapter.ToString(myRow["WindowType1Coating"]),
				WindowType1Construction=ConvertAdapter.ToString(myRow["WindowType1Construction"]),
				WindowType1Frame=ConvertAdapter.ToString(myRow["WindowType1Frame"]),
				WindowType1Orientation=ConvertAdapter.ToString(myRow["WindowType1Orientation"]),
				WindowType1UValue=ConvertAdapter.ToDouble(myRow["WindowType1UValue"]),
				WindowType1UValueOverride=ConvertAdapter.ToBoolean(myRow["WindowType1UValueOverride"]),
				WindowType2AirGap=ConvertAdapter.ToString(myRow["WindowType2AirGap"]),
				WindowType2Area=ConvertAdapter.ToDouble(myRow["WindowType2Area"]),
				WindowType2Coating=ConvertAdapter.ToString(myRow["WindowType2Coating"]),
				WindowType2Construction=ConvertAdapter.ToString(myRow["WindowType2Construction"]),
				WindowType2Frame=ConvertAdapter.ToString(myRow["WindowType2Frame"]),
				WindowType2Orientation=ConvertAdapter.ToString(myRow["WindowType2Orientation"]),
				WindowType2UValue=ConvertAdapter.ToDouble(myRow["WindowType2UValue"]),
				WindowType2UValueOverride=ConvertAdapter.ToBoolean(myRow["WindowType2UValueOverride"]),
				WindowType3AirGap=ConvertAdapter.ToString(myRow["WindowType3AirGap"]),
				WindowType3Area=ConvertAdapter.ToDouble(myRow["WindowType3Area"]),
				WindowType3Coating=ConvertAdapter.ToString(myRow["WindowType3Coating"]),
				WindowType3Construction=ConvertAdapter.ToString(myRow["WindowType3Construction"]),
				WindowType3Frame=ConvertAdapter.ToString(myRow["WindowType3Frame"]),
				WindowType3Orientation=ConvertAdapter.ToString(myRow["WindowType3Orientation"]),
				WindowType3UValue=ConvertAdapter.ToDouble(myRow["WindowType3UValue"]),
				WindowType3UValueOverride=ConvertAdapter.ToBoolean(myRow["WindowType3UValueOverride"]),
				WindowType4AirGap=ConvertAdapter.ToString(myRow["WindowType4AirGap"]),
				WindowType4Area=ConvertAdapter.ToDouble(myRow["WindowType4Area"]),
				WindowType4Coating=ConvertAdapter.ToString(myRow["WindowType4Coating"]),
				WindowType4Construction=ConvertAdapter.ToString(myRow["WindowType4Construction"]),
				WindowType4Frame=ConvertAdapter.ToString(myRow["WindowType4Frame"]),
				WindowType4Orientation=ConvertAdapter.ToString(myRow["WindowType4Orientation"]),
				WindowType4UValue=ConvertAdapter.ToDouble(myRow["WindowType4UValue"]),
				WindowType4UValueOverride=ConvertAdapter.ToBoolean(myRow["WindowType4UValueOverride"]),
				WindowType5AirGap=ConvertAdapter.ToString(myRow["WindowType5AirGap"]),
				WindowType5Area=ConvertAdapter.ToDouble(myRow["WindowType5Area"]),
				WindowType5Coating=ConvertAdapter.ToString(myRow["WindowType5Coating"]),
				WindowType5Construction=ConvertAdapter.ToString(myRow["WindowType5Construction"]),
				WindowType5Frame=ConvertAdapter.ToString(myRow["WindowType5Frame"]),
				WindowType5Orientation=ConvertAdapter.ToString(myRow["WindowType5Orientation"]),
				WindowType5UValue=ConvertAdapter.ToDouble(myRow["WindowType5UValue"]),
				WindowType5UValueOverride=ConvertAdapter.ToBoolean(myRow["WindowType5UValueOverride"]),
				WindowType6AirGap=ConvertAdapter.ToString(myRow["WindowType6AirGap"]),
				WindowType6Area=ConvertAdapter.ToDouble(myRow["WindowType6Area"]),
				WindowType6Coating=ConvertAdapter.ToString(myRow["WindowType6Coating"]),
				WindowType6Construction=ConvertAdapter.ToString(myRow["WindowType6Construction"]),
				WindowType6Frame=ConvertAdapter.ToString(myRow["WindowType6Frame"]),
				WindowType6Orientation=ConvertAdapter.ToString(myRow["WindowType6Orientation"]),
				WindowType6UValue=ConvertAdapter.ToDouble(myRow["WindowType6UValue"]),
				WindowType6UValueOverride=ConvertAdapter.ToBoolean(myRow["WindowType6UValueOverride"]),
				WindowType7AirGap=ConvertAdapter.ToString(myRow["WindowType7AirGap"]),
				WindowType7Area=ConvertAdapter.ToDouble(myRow["WindowType7Area"]),
				WindowType7Coating=ConvertAdapter.ToString(myRow["WindowType7Coating"]),
				WindowType7Construction=ConvertAdapter.ToString(myRow["WindowType7Construction"]),
				WindowType7Frame=ConvertAdapter.ToString(myRow["WindowType7Frame"]),
				WindowType7Orientation=ConvertAdapter.ToString(myRow["WindowType7Orientation"]),
				WindowType7UValue=ConvertAdapter.ToDouble(myRow["WindowType7UValue"]),
				WindowType7UValueOverride=ConvertAdapter.ToBoolean(myRow["WindowType7UValueOverride"]),
				WindowType8AirGap=ConvertAdapter.ToString(myRow["WindowType8AirGap"]),
				WindowType8Area=ConvertAdapter.ToDouble(myRow["WindowType8Area"]),
				WindowType8Coating=ConvertAdapter.ToString(myRow["WindowType8Coating"]),
				WindowType8Construction=ConvertAdapter.ToString(myRow["WindowType8Construction"]),
				WindowType8Frame=ConvertAdapter.ToString(myRow["WindowType8Frame"]),
				WindowType8Orientation=ConvertAdapter.ToString(myRow["WindowType8Orientation"]),
				WindowType8UValue=ConvertAdapter.ToDouble(myRow["WindowType8UValue"]),
				WindowType8UValueOverride=ConvertAdapter.ToBoolean(myRow["WindowType8UValueOverride"]),
				WinterOperatingTemperature=ConvertAdapter.ToString(myRow["WinterOperatingTemperature"]),
				WoodenFloorPresent=ConvertAdapter.ToBoolean(myRow["WoodenFloorPresent"]),
				WoodenFloorSealed=ConvertAdapter.ToBoolean(myRow["WoodenFloorSealed"])
                }; 
    } 
    
	/**
	 * @brief This method select one record in database
	 * 
	 * @param PropertyCode
	 * @param server
	 * @return 
	 */
	public SAP2001EnergyImprovement SelectSAP2001EnergyImprovement(int PropertyCode, SQLServer server)
	{
		// Uses the same column list as the list select but matches one code with an equals test.
		// The integer is appended as digits, so PropertyCode 42 gives the clause "where
		// [PropertyCode] = 42;". Since the argument is an int, only digits and an optional minus
		// sign can appear after the equals sign.
		String sqlText = "select [BoilerCode],[BoilerDatabaseDate],[BoilerDatabaseVersion],[BoilerEfficiency],[BoilerManufacturer],[BoilerModel],[BoilerOptions],[BoilerSelect],[BoilerType],[BoilerVersion],[CarbonIndex],[CarbonValue],[CHPElectricalEfficiency],[CHPfraction],[CHPHeatEfficiency],[CO2Emissions],[Comments],[CompensatorPresent],[ConsultantName],[ControlEfficiencyAdjustment],[CylinderPresent],[CylinderStatPresent],[DoorType1AirGap],[DoorType1Area],[DoorType1Coating],[DoorType1Construction],[DoorType1Description],[DoorType1Frame],[DoorType1HalfGlazed],[DoorType1UValue],[DoorType2AirGap],[DoorType2Area],[DoorType2Coating],[DoorType2Construction],[DoorType2Description],[DoorType2Frame],[DoorType2HalfGlazed],[DoorType2UValue],[DoorType3AirGap],[DoorType3Area],[DoorType3Coating],[DoorType3Construction],[DoorType3Description],[DoorType3Frame],[DoorType3HalfGlazed],[DoorType3UValue],[DraughtLobbyPresent],[ElementalCompliance],[EnergyCode],[EnergyCost],[FanAssistedPresent],[FirstFloorArea],[FirstFloorHeight],[GasFireEfficiency],[GasFireManufacturer],[GasFireModel],[GasFireSelect],[GasFireTestMethod],[GroundFloorArea],[GroundFloorHeight],[GroundFloorInsulationThickness],[GroundFloorInsulationType],[GroundFloorPerimeter],[GroundFloorUValue],[HeatingSystemControlType],[HotWaterHeatingType],[HotWaterInsulationThickness],[HotWaterInsulationType],[HotWaterSystemType],[HotWaterThermalStorePresent],[HotWaterVolume],[IntegratedThermalStorePresent],[KeepHotElectric],[KeepHotFacility],[LivingRoomArea],[MainsDistributionType],[NoOfChimneys],[NoOfFanAssisted],[NoOfFansVents],[NoOfFlues],[NoOfPumpsHeated],[NoOfPumpsUnheated],[NoOfShelteredSides],[NoOfStoreys],[NoOfWarmAir],[OilPumpPresent],[OtherArea],[OtherDescription],[OtherHotWaterInsulationThickness],[OtherHotWaterVolume],[OtherUValue],[PercentDraughtStripped],[PressureTestLeakageRate],[PressureTestPresent],[PrimaryHeatingFuel],[PrimaryHeatingFuel2],[PrimaryHeatingType],[PropertyCode],[RoofLight2AirGap],[RoofLight2Angle],[RoofLight2Area],[RoofLight2Coating],[RoofLight2Construction],[RoofLight2Frame],[RoofLight2Orientation],[RoofLight2UValue],[RoofLight2UValueOverride],[RoofLightAirGap],[RoofLightAngle],[RoofLightArea],[RoofLightCoating],[RoofLightConstruction],[RoofLightFrame],[RoofLightOrientation],[RoofLightUValue],[RoofLightUValueOverride],[RoofType1Area],[RoofType1Construction],[RoofType1Finish],[RoofType1UValue],[RoofType2Area],[RoofType2Construction],[RoofType2Finish],[RoofType2UValue],[RoofType3Area],[RoofType3Construction],[RoofType3Finish],[RoofType3UValue],[SAPrating],[SAPsystem],[SAPvalue],[SAPversion],[SecondaryHeatingSubType],[SecondaryHeatingType],[SecondFloorArea],[SecondFloorHeight],[Shading],[SolarHeatingArea],[SolarHeatingPresent],[StorageCombinationBoiler],[StorageCombinationBoilerAge],[Structure],[SurveyDate],[SurveyorName],[ThermalStoreCPSUAiringCupboard],[ThirdFloorArea],[ThirdFloorHeight],[UnderFloorHeatingType],[VentilationType],[WallType1Area],[WallType1Construction],[WallType1UValue],[WallType2Area],[WallType2Construction],[WallType2UValue],[WallType3Area],[WallType3Construction],[WallType3UValue],[WindowType1AirGap],[WindowType1Area],[WindowType1Coating],[WindowType1Construction],[WindowType1Frame],[WindowType1Orientation],[WindowType1UValue],[WindowType1UValueOverride],[WindowType2AirGap],[WindowType2Area],[WindowType2Coating],[WindowType2Construction],[WindowType2Frame],[WindowType2Orientation],[WindowType2UValue],[WindowType2UValueOverride],[WindowType3AirGap],[WindowType3Area],[WindowType3Coating],[WindowType3Construction],[WindowType3Frame],[WindowType3Orientation],[WindowType3UValue],[WindowType3UValueOverride],[WindowType4AirGap],[WindowType4Area],[WindowType4Coating],[WindowType4Construction],[WindowType4Frame],[WindowType4Orientation],[WindowType4UValue],[WindowType4UValueOverride],[WindowType5AirGap],[WindowType5Area],[WindowType5Coating],[WindowType5Construction],[WindowType5Frame],[WindowType5Orientation],[WindowType5UValue],[WindowType5UValueOverride],[WindowType6AirGap],[WindowType6Area],[WindowType6Coating],[WindowType6Construction],[WindowType6Frame],[WindowType6Orientation],[WindowType6UValue],[WindowType6UValueOverride],[WindowType7AirGap],[WindowType7Area],[WindowType7Coating],[WindowType7Construction],[WindowType7Frame],[WindowType7Orientation],[WindowType7UValue],[WindowType7UValueOverride],[WindowType8AirGap],[WindowType8Area],[WindowType8Coating],[WindowType8Construction],[WindowType8Frame],[WindowType8Orientation],[WindowType8UValue],[WindowType8UValueOverride],[WinterOperatingTemperature],[WoodenFloorPresent],[WoodenFloorSealed] from ["+
                           "Surveys - Energy Survey - Improvements] "+
                           "where [PropertyCode] = "+PropertyCode+";";
   
// The try block spans the fetch and every conversion, so a conversion failure is reported with the
// SQL text just like a database error.
try
{
// GetDataRow returns a single row or null. If several rows share the code, which one comes back is
// decided inside SQLServer, not here.
DataRow myRow = server.GetDataRow(sqlText);

// A null row means no record exists for the code. The method then returns null rather than an
// empty object, so callers must check for null before reading any property.
if(myRow == null)
{
return null;
}   

// Builds the object field by field in the same order as the list select. This block, the loop in
// the list select and DataRowToSAP2001EnergyImprovement are three copies of one mapping that must
// be changed together.
SAP2001EnergyImprovement mySAP2001EnergyImprovement = new SAP2001EnergyImprovement();
				// Every name read from myRow here must also appear in the select text at the top
				// of this method. If it does not, the DataRow indexer throws ArgumentException,
				// and the catch below turns that into DataAccessException.
				mySAP2001EnergyImprovement.BoilerCode = ConvertAdapter.ToInt32(myRow["BoilerCode"]);
				mySAP2001EnergyImprovement.BoilerDatabaseDate = ConvertAdapter.ToNullableDateTime(myRow["BoilerDatabaseDate"]);
				// When this date is written back, the insert and update place the result of
				// ConvertDateSqlString into the SQL without quotes of their own.
				mySAP2001EnergyImprovement.BoilerDatabaseVersion = ConvertAdapter.ToString(myRow["BoilerDatabaseVersion"]);
				mySAP2001EnergyImprovement.BoilerEfficiency = ConvertAdapter.ToDouble(myRow["BoilerEfficiency"]);
				mySAP2001EnergyImprovement.BoilerManufacturer = ConvertAdapter.ToString(myRow["BoilerManufacturer"]);
				mySAP2001EnergyImprovement.BoilerModel = ConvertAdapter.ToString(myRow["BoilerModel"]);
				mySAP2001EnergyImprovement.BoilerOptions = ConvertAdapter.ToString(myRow["BoilerOptions"]);
				mySAP2001EnergyImprovement.BoilerSelect = ConvertAdapter.ToString(myRow["BoilerSelect"]);
				mySAP2001EnergyImprovement.BoilerType = ConvertAdapter.ToString(myRow["BoilerType"]);
				mySAP2001EnergyImprovement.BoilerVersion = ConvertAdapter.ToString(myRow["BoilerVersion"]);
				mySAP2001EnergyImprovement.CarbonIndex = ConvertAdapter.ToDouble(myRow["CarbonIndex"]);
				mySAP2001EnergyImprovement.CarbonValue = ConvertAdapter.ToDouble(myRow["CarbonValue"]);
				mySAP2001EnergyImprovement.CHPElectricalEfficiency = ConvertAdapter.ToDouble(myRow["CHPElectricalEfficiency"]);
				mySAP2001EnergyImprovement.CHPfraction = ConvertAdapter.ToDouble(myRow["CHPfraction"]);
				mySAP2001EnergyImprovement.CHPHeatEfficiency = ConvertAdapter.ToDouble(myRow["CHPHeatEfficiency"]);
				mySAP2001EnergyImprovement.CO2Emissions = ConvertAdapter.ToDouble(myRow["CO2Emissions"]);
				mySAP2001EnergyImprovement.Comments = ConvertAdapter.ToString(myRow["Comments"]);
				// Flags read here return to the database through SqlHelpers.ConvertBooleanToBit in
				// all three write statements. A flag change in this mapping therefore needs the
				// matching change in each write.
				mySAP2001EnergyImprovement.CompensatorPresent = ConvertAdapter.ToBoolean(myRow["CompensatorPresent"]);
				mySAP2001EnergyImprovement.ConsultantName = ConvertAdapter.ToString(myRow["ConsultantName"]);
				// Property types must match the list select exactly. If one property's type
				// changes, both selects and the initializer mapping have to change with it, or the
				// two selects will fill that property differently.
				mySAP2001EnergyImprovement.ControlEfficiencyAdjustment = ConvertAdapter.ToInt16(myRow["ControlEfficiencyAdjustment"]);
				mySAP2001EnergyImprovement.CylinderPresent = ConvertAdapter.ToBoolean(myRow["CylinderPresent"]);
				mySAP2001EnergyImprovement.CylinderStatPresent = ConvertAdapter.ToBoolean(myRow["CylinderStatPresent"]);
				// The door blocks read here are written back in the same field order in both
				// inserts and in the update. That shared order makes it easy to compare a column
				// list against its values when a door field is added.
				mySAP2001EnergyImprovement.DoorType1AirGap = ConvertAdapter.ToString(myRow["DoorType1AirGap"]);
				mySAP2001EnergyImprovement.DoorType1Area = ConvertAdapter.ToDouble(myRow["DoorType1Area"]);
				mySAP2001EnergyImprovement.DoorType1Coating = ConvertAdapter.ToString(myRow["DoorType1Coating"]);
				mySAP2001EnergyImprovement.DoorType1Construction = ConvertAdapter.ToString(myRow["DoorType1Construction"]);
				mySAP2001EnergyImprovement.DoorType1Description = ConvertAdapter.ToString(myRow["DoorType1Description"]);
				mySAP2001EnergyImprovement.DoorType1Frame = ConvertAdapter.ToString(myRow["DoorType1Frame"]);
				mySAP2001EnergyImprovement.DoorType1HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType1HalfGlazed"]);
				mySAP2001EnergyImprovement.DoorType1UValue = ConvertAdapter.ToDouble(myRow["DoorType1UValue"]);
				mySAP2001EnergyImprovement.DoorType2AirGap = ConvertAdapter.ToString(myRow["DoorType2AirGap"]);
				mySAP2001EnergyImprovement.DoorType2Area = ConvertAdapter.ToDouble(myRow["DoorType2Area"]);
				mySAP2001EnergyImprovement.DoorType2Coating = ConvertAdapter.ToString(myRow["DoorType2Coating"]);
				mySAP2001EnergyImprovement.DoorType2Construction = ConvertAdapter.ToString(myRow["DoorType2Construction"]);
				mySAP2001EnergyImprovement.DoorType2Description = ConvertAdapter.ToString(myRow["DoorType2Description"]);
				mySAP2001EnergyImprovement.DoorType2Frame = ConvertAdapter.ToString(myRow["DoorType2Frame"]);
				mySAP2001EnergyImprovement.DoorType2HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType2HalfGlazed"]);
				mySAP2001EnergyImprovement.DoorType2UValue = ConvertAdapter.ToDouble(myRow["DoorType2UValue"]);
				mySAP2001EnergyImprovement.DoorType3AirGap = ConvertAdapter.ToString(myRow["DoorType3AirGap"]);
				mySAP2001EnergyImprovement.DoorType3Area = ConvertAdapter.ToDouble(myRow["DoorType3Area"]);
				mySAP2001EnergyImprovement.DoorType3Coating = ConvertAdapter.ToString(myRow["DoorType3Coating"]);
				mySAP2001EnergyImprovement.DoorType3Construction = ConvertAdapter.ToString(myRow["DoorType3Construction"]);
				mySAP2001EnergyImprovement.DoorType3Description = ConvertAdapter.ToString(myRow["DoorType3Description"]);
				mySAP2001EnergyImprovement.DoorType3Frame = ConvertAdapter.ToString(myRow["DoorType3Frame"]);
				mySAP2001EnergyImprovement.DoorType3HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType3HalfGlazed"]);
				mySAP2001EnergyImprovement.DoorType3UValue = ConvertAdapter.ToDouble(myRow["DoorType3UValue"]);
				mySAP2001EnergyImprovement.DraughtLobbyPresent = ConvertAdapter.ToBoolean(myRow["DraughtLobbyPresent"]);
				mySAP2001EnergyImprovement.ElementalCompliance = ConvertAdapter.ToBoolean(myRow["ElementalCompliance"]);
				// EnergyCode is read back from the database, so after a standard create, selecting
				// the record by PropertyCode is how a caller learns the EnergyCode the row holds.
				mySAP2001EnergyImprovement.EnergyCode = ConvertAdapter.ToInt32(myRow["EnergyCode"]);
				mySAP2001EnergyImprovement.EnergyCost = ConvertAdapter.ToDouble(myRow["EnergyCost"]);
				mySAP2001EnergyImprovement.FanAssistedPresent = ConvertAdapter.ToBoolean(myRow["FanAssistedPresent"]);
				mySAP2001EnergyImprovement.FirstFloorArea = ConvertAdapter.ToDouble(myRow["FirstFloorArea"]);
				mySAP2001EnergyImprovement.FirstFloorHeight = ConvertAdapter.ToDouble(myRow["FirstFloorHeight"]);
				mySAP2001EnergyImprovement.GasFireEfficiency = ConvertAdapter.ToDouble(myRow["GasFireEfficiency"]);
				mySAP2001EnergyImprovement.GasFireManufacturer = ConvertAdapter.ToString(myRow["GasFireManufacturer"]);
				mySAP2001EnergyImprovement.GasFireModel = ConvertAdapter.ToString(myRow["GasFireModel"]);
				mySAP2001EnergyImprovement.GasFireSelect = ConvertAdapter.ToString(myRow["GasFireSelect"]);
				mySAP2001EnergyImprovement.GasFireTestMethod = ConvertAdapter.ToString(myRow["GasFireTestMethod"]);
				mySAP2001EnergyImprovement.GroundFloorArea = ConvertAdapter.ToDouble(myRow["GroundFloorArea"]);
				mySAP2001EnergyImprovement.GroundFloorHeight = ConvertAdapter.ToDouble(myRow["GroundFloorHeight"]);
				mySAP2001EnergyImprovement.GroundFloorInsulationThickness = ConvertAdapter.ToString(myRow["GroundFloorInsulationThickness"]);
				mySAP2001EnergyImprovement.GroundFloorInsulationType = ConvertAdapter.ToString(myRow["GroundFloorInsulationType"]);
				mySAP2001EnergyImprovement.GroundFloorPerimeter = ConvertAdapter.ToDouble(myRow["GroundFloorPerimeter"]);
				mySAP2001EnergyImprovement.GroundFloorUValue = ConvertAdapter.ToDouble(myRow["GroundFloorUValue"]);
				mySAP2001EnergyImprovement.HeatingSystemControlType = ConvertAdapter.ToString(myRow["HeatingSystemControlType"]);
				mySAP2001EnergyImprovement.HotWaterHeatingType = ConvertAdapter.ToString(myRow["HotWaterHeatingType"]);
				mySAP2001EnergyImprovement.HotWaterInsulationThickness = ConvertAdapter.ToString(myRow["HotWaterInsulationThickness"]);
				mySAP2001EnergyImprovement.HotWaterInsulationType = ConvertAdapter.ToString(myRow["HotWaterInsulationType"]);
				mySAP2001EnergyImprovement.HotWaterSystemType = ConvertAdapter.ToString(myRow["HotWaterSystemType"]);
				mySAP2001EnergyImprovement.HotWaterThermalStorePresent = ConvertAdapter.ToBoolean(myRow["HotWaterThermalStorePresent"]);
				mySAP2001EnergyImprovement.HotWaterVolume = ConvertAdapter.ToString(myRow["HotWaterVolume"]);
				mySAP2001EnergyImprovement.IntegratedThermalStorePresent = ConvertAdapter.ToBoolean(myRow["IntegratedThermalStorePresent"]);
				mySAP2001EnergyImprovement.KeepHotElectric = ConvertAdapter.ToInt32(myRow["KeepHotElectric"]);
				mySAP2001EnergyImprovement.KeepHotFacility = ConvertAdapter.ToString(myRow["KeepHotFacility"]);
				mySAP2001EnergyImprovement.LivingRoomArea = ConvertAdapter.ToDouble(myRow["LivingRoomArea"]);
				mySAP2001EnergyImprovement.MainsDistributionType = ConvertAdapter.ToString(myRow["MainsDistributionType"]);
				// The 16-bit counts read here are written back as bare integers in every write
				// statement, so no quoting or formatting helper is involved for them.
				mySAP2001EnergyImprovement.NoOfChimneys = ConvertAdapter.ToInt16(myRow["NoOfChimneys"]);
				mySAP2001EnergyImprovement.NoOfFanAssisted = ConvertAdapter.ToInt16(myRow["NoOfFanAssisted"]);
				mySAP2001EnergyImprovement.NoOfFansVents = ConvertAdapter.ToInt16(myRow["NoOfFansVents"]);
				mySAP2001EnergyImprovement.NoOfFlues = ConvertAdapter.ToInt16(myRow["NoOfFlues"]);
				mySAP2001EnergyImprovement.NoOfPumpsHeated = ConvertAdapter.ToInt16(myRow["NoOfPumpsHeated"]);
				mySAP2001EnergyImprovement.NoOfPumpsUnheated = ConvertAdapter.ToInt16(myRow["NoOfPumpsUnheated"]);
				mySAP2001EnergyImprovement.NoOfShelteredSides = ConvertAdapter.ToDouble(myRow["NoOfShelteredSides"]);
				mySAP2001EnergyImprovement.NoOfStoreys = ConvertAdapter.ToInt16(myRow["NoOfStoreys"]);
				mySAP2001EnergyImprovement.NoOfWarmAir = ConvertAdapter.ToInt16(myRow["NoOfWarmAir"]);
				mySAP2001EnergyImprovement.OilPumpPresent = ConvertAdapter.ToBoolean(myRow["OilPumpPresent"]);
				mySAP2001EnergyImprovement.OtherArea = ConvertAdapter.ToDouble(myRow["OtherArea"]);
				mySAP2001EnergyImprovement.OtherDescription = ConvertAdapter.ToString(myRow["OtherDescription"]);
				mySAP2001EnergyImprovement.OtherHotWaterInsulationThickness = ConvertAdapter.ToDouble(myRow["OtherHotWaterInsulationThickness"]);
				mySAP2001EnergyImprovement.OtherHotWaterVolume = ConvertAdapter.ToDouble(myRow["OtherHotWaterVolume"]);
				mySAP2001EnergyImprovement.OtherUValue = ConvertAdapter.ToDouble(myRow["OtherUValue"]);
				mySAP2001EnergyImprovement.PercentDraughtStripped = ConvertAdapter.ToInt16(myRow["PercentDraughtStripped"]);
				mySAP2001EnergyImprovement.PressureTestLeakageRate = ConvertAdapter.ToDouble(myRow["PressureTestLeakageRate"]);
				mySAP2001EnergyImprovement.PressureTestPresent = ConvertAdapter.ToBoolean(myRow["PressureTestPresent"]);
				mySAP2001EnergyImprovement.PrimaryHeatingFuel = ConvertAdapter.ToString(myRow["PrimaryHeatingFuel"]);
				mySAP2001EnergyImprovement.PrimaryHeatingFuel2 = ConvertAdapter.ToString(myRow["PrimaryHeatingFuel2"]);
				mySAP2001EnergyImprovement.PrimaryHeatingType = ConvertAdapter.ToString(myRow["PrimaryHeatingType"]);
				// PropertyCode is read from the row, and for this query it always equals the
				// argument, because the where clause matches it exactly.
				mySAP2001EnergyImprovement.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
				mySAP2001EnergyImprovement.RoofLight2AirGap = ConvertAdapter.ToString(myRow["RoofLight2AirGap"]);
				mySAP2001EnergyImprovement.RoofLight2Angle = ConvertAdapter.ToString(myRow["RoofLight2Angle"]);
				mySAP2001EnergyImprovement.RoofLight2Area = ConvertAdapter.ToDouble(myRow["RoofLight2Area"]);
				mySAP2001EnergyImprovement.RoofLight2Coating = ConvertAdapter.ToString(myRow["RoofLight2Coating"]);
				mySAP2001EnergyImprovement.RoofLight2Construction = ConvertAdapter.ToString(myRow["RoofLight2Construction"]);
				mySAP2001EnergyImprovement.RoofLight2Frame = ConvertAdapter.ToString(myRow["RoofLight2Frame"]);
				mySAP2001EnergyImprovement.RoofLight2Orientation = ConvertAdapter.ToString(myRow["RoofLight2Orientation"]);
				mySAP2001EnergyImprovement.RoofLight2UValue = ConvertAdapter.ToDouble(myRow["RoofLight2UValue"]);
				mySAP2001EnergyImprovement.RoofLight2UValueOverride = ConvertAdapter.ToBoolean(myRow["RoofLight2UValueOverride"]);
				mySAP2001EnergyImprovement.RoofLightAirGap = ConvertAdapter.ToString(myRow["RoofLightAirGap"]);
				mySAP2001EnergyImprovement.RoofLightAngle = ConvertAdapter.ToString(myRow["RoofLightAngle"]);
				mySAP2001EnergyImprovement.RoofLightArea = ConvertAdapter.ToDouble(myRow["RoofLightArea"]);
				mySAP2001EnergyImprovement.RoofLightCoating = ConvertAdapter.ToString(myRow["RoofLightCoating"]);
				mySAP2001EnergyImprovement.RoofLightConstruction = ConvertAdapter.ToString(myRow["RoofLightConstruction"]);
				mySAP2001EnergyImprovement.RoofLightFrame = ConvertAdapter.ToString(myRow["RoofLightFrame"]);
				mySAP2001EnergyImprovement.RoofLightOrientation = ConvertAdapter.ToString(myRow["RoofLightOrientation"]);
				mySAP2001EnergyImprovement.RoofLightUValue = ConvertAdapter.ToDouble(myRow["RoofLightUValue"]);
				mySAP2001EnergyImprovement.RoofLightUValueOverride = ConvertAdapter.ToBoolean(myRow["RoofLightUValueOverride"]);
				mySAP2001EnergyImprovement.RoofType1Area = ConvertAdapter.ToDouble(myRow["RoofType1Area"]);
				mySAP2001EnergyImprovement.RoofType1Construction = ConvertAdapter.ToString(myRow["RoofType1Construction"]);
				mySAP2001EnergyImprovement.RoofType1Finish = ConvertAdapter.ToString(myRow["RoofType1Finish"]);
				mySAP2001EnergyImprovement.RoofType1UValue = ConvertAdapter.ToDouble(myRow["RoofType1UValue"]);
				mySAP2001EnergyImprovement.RoofType2Area = ConvertAdapter.ToDouble(myRow["RoofType2Area"]);
				mySAP2001EnergyImprovement.RoofType2Construction = ConvertAdapter.ToString(myRow["RoofType2Construction"]);
				mySAP2001EnergyImprovement.RoofType2Finish = ConvertAdapter.ToString(myRow["RoofType2Finish"]);
				mySAP2001EnergyImprovement.RoofType2UValue = ConvertAdapter.ToDouble(myRow["RoofType2UValue"]);
				mySAP2001EnergyImprovement.RoofType3Area = ConvertAdapter.ToDouble(myRow["RoofType3Area"]);
				mySAP2001EnergyImprovement.RoofType3Construction = ConvertAdapter.ToString(myRow["RoofType3Construction"]);
				mySAP2001EnergyImprovement.RoofType3Finish = ConvertAdapter.ToString(myRow["RoofType3Finish"]);
				mySAP2001EnergyImprovement.RoofType3UValue = ConvertAdapter.ToDouble(myRow["RoofType3UValue"]);
				mySAP2001EnergyImprovement.SAPrating = ConvertAdapter.ToInt16(myRow["SAPrating"]);
				mySAP2001EnergyImprovement.SAPsystem = ConvertAdapter.ToString(myRow["SAPsystem"]);
				mySAP2001EnergyImprovement.SAPvalue = ConvertAdapter.ToDouble(myRow["SAPvalue"]);
				mySAP2001EnergyImprovement.SAPversion = ConvertAdapter.ToString(myRow["SAPversion"]);
				mySAP2001EnergyImprovement.SecondaryHeatingSubType = ConvertAdapter.ToString(myRow["SecondaryHeatingSubType"]);
				mySAP2001EnergyImprovement.SecondaryHeatingType = ConvertAdapter.ToString(myRow["SecondaryHeatingType"]);
				mySAP2001EnergyImprovement.SecondFloorArea = ConvertAdapter.ToDouble(myRow["SecondFloorArea"]);
				mySAP2001EnergyImprovement.SecondFloorHeight = ConvertAdapter.ToDouble(myRow["SecondFloorHeight"]);
				mySAP2001EnergyImprovement.Shading = ConvertAdapter.ToString(myRow["Shading"]);
				mySAP2001EnergyImprovement.SolarHeatingArea = ConvertAdapter.ToDouble(myRow["SolarHeatingArea"]);
				mySAP2001EnergyImprovement.SolarHeatingPresent = ConvertAdapter.ToBoolean(myRow["SolarHeatingPresent"]);
				mySAP2001EnergyImprovement.StorageCombinationBoiler = ConvertAdapter.ToString(myRow["StorageCombinationBoiler"]);
				mySAP2001EnergyImprovement.StorageCombinationBoilerAge = ConvertAdapter.ToString(myRow["StorageCombinationBoilerAge"]);
				mySAP2001EnergyImprovement.Structure = ConvertAdapter.ToString(myRow["Structure"]);
				mySAP2001EnergyImprovement.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]);
				mySAP2001EnergyImprovement.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]);
				mySAP2001EnergyImprovement.ThermalStoreCPSUAiringCupboard = ConvertAdapter.ToBoolean(myRow["ThermalStoreCPSUAiringCupboard"]);
				mySAP2001EnergyImprovement.ThirdFloorArea = ConvertAdapter.ToDouble(myRow["ThirdFloorArea"]);
				mySAP2001EnergyImprovement.ThirdFloorHeight = ConvertAdapter.ToDouble(myRow["ThirdFloorHeight"]);
				mySAP2001EnergyImprovement.UnderFloorHeatingType = ConvertAdapter.ToString(myRow["UnderFloorHeatingType"]);
				mySAP2001EnergyImprovement.VentilationType = ConvertAdapter.ToString(myRow["VentilationType"]);
				mySAP2001EnergyImprovement.WallType1Area = ConvertAdapter.ToDouble(myRow["WallType1Area"]);
				mySAP2001EnergyImprovement.WallType1Construction = ConvertAdapter.ToString(myRow["WallType1Construction"]);
				mySAP2001EnergyImprovement.WallType1UValue = ConvertAdapter.ToDouble(myRow["WallType1UValue"]);
				mySAP2001EnergyImprovement.WallType2Area = ConvertAdapter.ToDouble(myRow["WallType2Area"]);
				mySAP2001EnergyImprovement.WallType2Construction = ConvertAdapter.ToString(myRow["WallType2Construction"]);
				mySAP2001EnergyImprovement.WallType2UValue = ConvertAdapter.ToDouble(myRow["WallType2UValue"]);
				mySAP2001EnergyImprovement.WallType3Area = ConvertAdapter.ToDouble(myRow["WallType3Area"]);
				mySAP2001EnergyImprovement.WallType3Construction = ConvertAdapter.ToString(myRow["WallType3Construction"]);
				mySAP2001EnergyImprovement.WallType3UValue = ConvertAdapter.ToDouble(myRow["WallType3UValue"]);
				// The eight window blocks that follow use the same field order as the list select,
				// the inserts and the update.
				mySAP2001EnergyImprovement.WindowType1AirGap = ConvertAdapter.ToString(myRow["WindowType1AirGap"]);
				mySAP2001EnergyImprovement.WindowType1Area = ConvertAdapter.ToDouble(myRow["WindowType1Area"]);
				mySAP2001EnergyImprovement.WindowType1Coating = ConvertAdapter.ToString(myRow["WindowType1Coating"]);
				mySAP2001EnergyImprovement.WindowType1Construction = ConvertAdapter.ToString(myRow["WindowType1Construction"]);
				mySAP2001EnergyImprovement.WindowType1Frame = ConvertAdapter.ToString(myRow["WindowType1Frame"]);
				mySAP2001EnergyImprovement.WindowType1Orientation = ConvertAdapter.ToString(myRow["WindowType1Orientation"]);
				mySAP2001EnergyImprovement.WindowType1UValue = ConvertAdapter.ToDouble(myRow["WindowType1UValue"]);
				mySAP2001EnergyImprovement.WindowType1UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType1UValueOverride"]);
				mySAP2001EnergyImprovement.WindowType2AirGap = ConvertAdapter.ToString(myRow["WindowType2AirGap"]);
				mySAP2001EnergyImprovement.WindowType2Area = ConvertAdapter.ToDouble(myRow["WindowType2Area"]);
				mySAP2001EnergyImprovement.WindowType2Coating = ConvertAdapter.ToString(myRow["WindowType2Coating"]);
				mySAP2001EnergyImprovement.WindowType2Construction = ConvertAdapter.ToString(myRow["WindowType2Construction"]);
				mySAP2001EnergyImprovement.WindowType2Frame = ConvertAdapter.ToString(myRow["WindowType2Frame"]);
				mySAP2001EnergyImprovement.WindowType2Orientation = ConvertAdapter.ToString(myRow["WindowType2Orientation"]);
				mySAP2001EnergyImprovement.WindowType2UValue = ConvertAdapter.ToDouble(myRow["WindowType2UValue"]);
				mySAP2001EnergyImprovement.WindowType2UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType2UValueOverride"]);
				mySAP2001EnergyImprovement.WindowType3AirGap = ConvertAdapter.ToString(myRow["WindowType3AirGap"]);
				mySAP2001EnergyImprovement.WindowType3Area = ConvertAdapter.ToDouble(myRow["WindowType3Area"]);
				mySAP2001EnergyImprovement.WindowType3Coating = ConvertAdapter.ToString(myRow["WindowType3Coating"]);
				mySAP2001EnergyImprovement.WindowType3Construction = ConvertAdapter.ToString(myRow["WindowType3Construction"]);
				mySAP2001EnergyImprovement.WindowType3Frame = ConvertAdapter.ToString(myRow["WindowType3Frame"]);
				mySAP2001EnergyImprovement.WindowType3Orientation = ConvertAdapter.ToString(myRow["WindowType3Orientation"]);
				mySAP2001EnergyImprovement.WindowType3UValue = ConvertAdapter.ToDouble(myRow["WindowType3UValue"]);
				mySAP2001EnergyImprovement.WindowType3UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType3UValueOverride"]);
				mySAP2001EnergyImprovement.WindowType4AirGap = ConvertAdapter.ToString(myRow["WindowType4AirGap"]);
				mySAP2001EnergyImprovement.WindowType4Area = ConvertAdapter.ToDouble(myRow["WindowType4Area"]);
				mySAP2001EnergyImprovement.WindowType4Coating = ConvertAdapter.ToString(myRow["WindowType4Coating"]);
				mySAP2001EnergyImprovement.WindowType4Construction = ConvertAdapter.ToString(myRow["WindowType4Construction"]);
				mySAP2001EnergyImprovement.WindowType4Frame = ConvertAdapter.ToString(myRow["WindowType4Frame"]);
				mySAP2001EnergyImprovement.WindowType4Orientation = ConvertAdapter.ToString(myRow["WindowType4Orientation"]);
				mySAP2001EnergyImprovement.WindowType4UValue = ConvertAdapter.ToDouble(myRow["WindowType4UValue"]);
				mySAP2001EnergyImprovement.WindowType4UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType4UValueOverride"]);
				mySAP2001EnergyImprovement.WindowType5AirGap = ConvertAdapter.ToString(myRow["WindowType5AirGap"]);
				mySAP2001EnergyImprovement.WindowType5Area = ConvertAdapter.ToDouble(myRow["WindowType5Area"]);
				mySAP2001EnergyImprovement.WindowType5Coating = ConvertAdapter.ToString(myRow["WindowType5Coating"]);
				mySAP2001EnergyImprovement.WindowType5Construction = ConvertAdapter.ToString(myRow["WindowType5Construction"]);
				mySAP2001EnergyImprovement.WindowType5Frame = ConvertAdapter.ToString(myRow["WindowType5Frame"]);
				mySAP2001EnergyImprovement.WindowType5Orientation = ConvertAdapter.ToString(myRow["WindowType5Orientation"]);
				mySAP2001EnergyImprovement.WindowType5UValue = ConvertAdapter.ToDouble(myRow["WindowType5UValue"]);
				mySAP2001EnergyImprovement.WindowType5UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType5UValueOverride"]);
				mySAP2001EnergyImprovement.WindowType6AirGap = ConvertAdapter.ToString(myRow["WindowType6AirGap"]);
				mySAP2001EnergyImprovement.WindowType6Area = ConvertAdapter.ToDouble(myRow["WindowType6Area"]);
				mySAP2001EnergyImprovement.WindowType6Coating = ConvertAdapter.ToString(myRow["WindowType6Coating"]);
				mySAP2001EnergyImprovement.WindowType6Construction = ConvertAdapter.ToString(myRow["WindowType6Construction"]);
				mySAP2001EnergyImprovement.WindowType6Frame = ConvertAdapter.ToString(myRow["WindowType6Frame"]);
				mySAP2001EnergyImprovement.WindowType6Orientation = ConvertAdapter.ToString(myRow["WindowType6Orientation"]);
				mySAP2001EnergyImprovement.WindowType6UValue = ConvertAdapter.ToDouble(myRow["WindowType6UValue"]);
				mySAP2001EnergyImprovement.WindowType6UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType6UValueOverride"]);
				mySAP2001EnergyImprovement.WindowType7AirGap = ConvertAdapter.ToString(myRow["WindowType7AirGap"]);
				mySAP2001EnergyImprovement.WindowType7Area = ConvertAdapter.ToDouble(myRow["WindowType7Area"]);
				mySAP2001EnergyImprovement.WindowType7Coating = ConvertAdapter.ToString(myRow["WindowType7Coating"]);
				mySAP2001EnergyImprovement.WindowType7Construction = ConvertAdapter.ToString(myRow["WindowType7Construction"]);
				mySAP2001EnergyImprovement.WindowType7Frame = ConvertAdapter.ToString(myRow["WindowType7Frame"]);
				mySAP2001EnergyImprovement.WindowType7Orientation = ConvertAdapter.ToString(myRow["WindowType7Orientation"]);
				mySAP2001EnergyImprovement.WindowType7UValue = ConvertAdapter.ToDouble(myRow["WindowType7UValue"]);
				mySAP2001EnergyImprovement.WindowType7UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType7UValueOverride"]);
				mySAP2001EnergyImprovement.WindowType8AirGap = ConvertAdapter.ToString(myRow["WindowType8AirGap"]);
				mySAP2001EnergyImprovement.WindowType8Area = ConvertAdapter.ToDouble(myRow["WindowType8Area"]);
				mySAP2001EnergyImprovement.WindowType8Coating = ConvertAdapter.ToString(myRow["WindowType8Coating"]);
				mySAP2001EnergyImprovement.WindowType8Construction = ConvertAdapter.ToString(myRow["WindowType8Construction"]);
				mySAP2001EnergyImprovement.WindowType8Frame = ConvertAdapter.ToString(myRow["WindowType8Frame"]);
				mySAP2001EnergyImprovement.WindowType8Orientation = ConvertAdapter.ToString(myRow["WindowType8Orientation"]);
				mySAP2001EnergyImprovement.WindowType8UValue = ConvertAdapter.ToDouble(myRow["WindowType8UValue"]);
				mySAP2001EnergyImprovement.WindowType8UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType8UValueOverride"]);
				mySAP2001EnergyImprovement.WinterOperatingTemperature = ConvertAdapter.ToString(myRow["WinterOperatingTemperature"]);
				mySAP2001EnergyImprovement.WoodenFloorPresent = ConvertAdapter.ToBoolean(myRow["WoodenFloorPresent"]);
				// WoodenFloorSealed is the last column in every list of this class. In the insert
				// and update text it is also the value with no trailing comma.
				mySAP2001EnergyImprovement.WoodenFloorSealed = ConvertAdapter.ToBoolean(myRow["WoodenFloorSealed"]);

// Each call returns a new object, so two calls for the same code give two separate objects that
// can be changed independently.
return mySAP2001EnergyImprovement;
}
catch(Exception e)
{
// Wraps failures from the fetch or the mapping with the SQL text, as the list select does.
throw new DataAccessException(sqlText, e);
}
}   
    
	/// <summary>
	/// Inserts one row built from every property of the object except EnergyCode. Strings are
	/// quoted after SqlHelpers.SafeSqlLiteral, booleans go through ConvertBooleanToBit, dates
	/// through ConvertDateSqlString, integers are appended as digits, and doubles are formatted
	/// with CultureInfo.InvariantCulture. No check is made for an existing row with the same
	/// PropertyCode. Whether a second row for one property is accepted depends only on the table's
	/// own constraints.
	/// </summary>
	public void CreateSAP2001EnergyImprovement(SAP2001EnergyImprovement sap2001energyimprovementIn, SQLServer server) 
	{
		// The column list and the values list must stay in the same order, one value per column;
		// inserting a field in one list but not the other shifts every later value into the wrong
		// column or breaks the count. Each string value is written as quote, text, quote, space,
		// comma, so Comments abc appears as 'abc' followed by the next value. A DoorType1Area of
		// 1.85 is written as 1.85. WoodenFloorSealed, the last value, has no trailing comma before
		// the closing parenthesis.
		String sqlText = "insert into ["+
			"Surveys - Energy Survey - Improvements] "+
			"(" +
			"[BoilerCode],[BoilerDatabaseDate],[BoilerDatabaseVersion],[BoilerEfficiency],[BoilerManufacturer],[BoilerModel],[BoilerOptions],[BoilerSelect],[BoilerType],[BoilerVersion],[CarbonIndex],[CarbonValue],[CHPElectricalEfficiency],[CHPfraction],[CHPHeatEfficiency],[CO2Emissions],[Comments],[CompensatorPresent],[ConsultantName],[ControlEfficiencyAdjustment],[CylinderPresent],[CylinderStatPresent],[DoorType1AirGap],[DoorType1Area],[DoorType1Coating],[DoorType1Construction],[DoorType1Description],[DoorType1Frame],[DoorType1HalfGlazed],[DoorType1UValue],[DoorType2AirGap],[DoorType2Area],[DoorType2Coating],[DoorType2Construction],[DoorType2Description],[DoorType2Frame],[DoorType2HalfGlazed],[DoorType2UValue],[DoorType3AirGap],[DoorType3Area],[DoorType3Coating],[DoorType3Construction],[DoorType3Description],[DoorType3Frame],[DoorType3HalfGlazed],[DoorType3UValue],[DraughtLobbyPresent],[ElementalCompliance],[EnergyCost],[FanAssistedPresent],[FirstFloorArea],[FirstFloorHeight],[GasFireEfficiency],[GasFireManufacturer],[GasFireModel],[GasFireSelect],[GasFireTestMethod],[GroundFloorArea],[GroundFloorHeight],[GroundFloorInsulationThickness],[GroundFloorInsulationType],[GroundFloorPerimeter],[GroundFloorUValue],[HeatingSystemControlType],[HotWaterHeatingType],[HotWaterInsulationThickness],[HotWaterInsulationType],[HotWaterSystemType],[HotWaterThermalStorePresent],[HotWaterVolume],[IntegratedThermalStorePresent],[KeepHotElectric],[KeepHotFacility],[LivingRoomArea],[MainsDistributionType],[NoOfChimneys],[NoOfFanAssisted],[NoOfFansVents],[NoOfFlues],[NoOfPumpsHeated],[NoOfPumpsUnheated],[NoOfShelteredSides],[NoOfStoreys],[NoOfWarmAir],[OilPumpPresent],[OtherArea],[OtherDescription],[OtherHotWaterInsulationThickness],[OtherHotWaterVolume],[OtherUValue],[PercentDraughtStripped],[PressureTestLeakageRate],[PressureTestPresent],[PrimaryHeatingFuel],[PrimaryHeatingFuel2],[PrimaryHeatingType],[PropertyCode],[RoofLight2AirGap],[RoofLight2Angle],[RoofLight2Area],[RoofLight2Coating],[RoofLight2Construction],[RoofLight2Frame],[RoofLight2Orientation],[RoofLight2UValue],[RoofLight2UValueOverride],[RoofLightAirGap],[RoofLightAngle],[RoofLightArea],[RoofLightCoating],[RoofLightConstruction],[RoofLightFrame],[RoofLightOrientation],[RoofLightUValue],[RoofLightUValueOverride],[RoofType1Area],[RoofType1Construction],[RoofType1Finish],[RoofType1UValue],[RoofType2Area],[RoofType2Construction],[RoofType2Finish],[RoofType2UValue],[RoofType3Area],[RoofType3Construction],[RoofType3Finish],[RoofType3UValue],[SAPrating],[SAPsystem],[SAPvalue],[SAPversion],[SecondaryHeatingSubType],[SecondaryHeatingType],[SecondFloorArea],[SecondFloorHeight],[Shading],[SolarHeatingArea],[SolarHeatingPresent],[StorageCombinationBoiler],[StorageCombinationBoilerAge],[Structure],[SurveyDate],[SurveyorName],[ThermalStoreCPSUAiringCupboard],[ThirdFloorArea],[ThirdFloorHeight],[UnderFloorHeatingType],[VentilationType],[WallType1Area],[WallType1Construction],[WallType1UValue],[WallType2Area],[WallType2Construction],[WallType2UValue],[WallType3Area],[WallType3Construction],[WallType3UValue],[WindowType1AirGap],[WindowType1Area],[WindowType1Coating],[WindowType1Construction],[WindowType1Frame],[WindowType1Orientation],[WindowType1UValue],[WindowType1UValueOverride],[WindowType2AirGap],[WindowType2Area],[WindowType2Coating],[WindowType2Construction],[WindowType2Frame],[WindowType2Orientation],[WindowType2UValue],[WindowType2UValueOverride],[WindowType3AirGap],[WindowType3Area],[WindowType3Coating],[WindowType3Construction],[WindowType3Frame],[WindowType3Orientation],[WindowType3UValue],[WindowType3UValueOverride],[WindowType4AirGap],[WindowType4Area],[WindowType4Coating],[WindowType4Construction],[WindowType4Frame],[WindowType4Orientation],[WindowType4UValue],[WindowType4UValueOverride],[WindowType5AirGap],[WindowType5Area],[WindowType5Coating],[WindowType5Construction],[WindowType5Frame],[WindowType5Orientation],[WindowType5UValue],[WindowType5UValueOverride],[WindowType6AirGap],[WindowType6Area],[WindowType6Coating],[WindowType6Construction],[WindowType6Frame],[WindowType6Orientation],[WindowType6UValue],[WindowType6UValueOverride],[WindowType7AirGap],[WindowType7Area],[WindowType7Coating],[WindowType7Construction],[WindowType7Frame],[WindowType7Orientation],[WindowType7UValue],[WindowType7UValueOverride],[WindowType8AirGap],[WindowType8Area],[WindowType8Coating],[WindowType8Construction],[WindowType8Frame],[WindowType8Orientation],[WindowType8UValue],[WindowType8UValueOverride],[WinterOperatingTemperature],[WoodenFloorPresent],[WoodenFloorSealed]" +
			") " +
			"values (" +
			sap2001energyimprovementIn.BoilerCode + ", "+ 
			SqlHelpers.ConvertDateSqlString(sap2001energyimprovementIn.BoilerDatabaseDate) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerDatabaseVersion) +"' , "+ 
			sap2001energyimprovementIn.BoilerEfficiency.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerManufacturer) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerModel) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerOptions) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerSelect) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerType) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerVersion) +"' , "+ 
			sap2001energyimprovementIn.CarbonIndex.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.CarbonValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.CHPElectricalEfficiency.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.CHPfraction.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.CHPHeatEfficiency.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.CO2Emissions.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.Comments) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.CompensatorPresent) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.ConsultantName) +"' , "+ 
			sap2001energyimprovementIn.ControlEfficiencyAdjustment + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.CylinderPresent) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.CylinderStatPresent) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1AirGap) +"' , "+ 
			sap2001energyimprovementIn.DoorType1Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1Description) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1Frame) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.DoorType1HalfGlazed) + ", "+ 
			sap2001energyimprovementIn.DoorType1UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2AirGap) +"' , "+ 
			sap2001energyimprovementIn.DoorType2Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2Description) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2Frame) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.DoorType2HalfGlazed) + ", "+ 
			sap2001energyimprovementIn.DoorType2UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3AirGap) +"' , "+ 
			sap2001energyimprovementIn.DoorType3Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3Description) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3Frame) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.DoorType3HalfGlazed) + ", "+ 
			sap2001energyimprovementIn.DoorType3UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.DraughtLobbyPresent) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.ElementalCompliance) + ", "+ 
			sap2001energyimprovementIn.EnergyCost.ToString(CultureInfo.InvariantCulture) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.FanAssistedPresent) + ", "+ 
			sap2001energyimprovementIn.FirstFloorArea.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.FirstFloorHeight.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.GasFireEfficiency.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GasFireManufacturer) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GasFireModel) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GasFireSelect) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GasFireTestMethod) +"' , "+ 
			sap2001energyimprovementIn.GroundFloorArea.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.GroundFloorHeight.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GroundFloorInsulationThickness) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GroundFloorInsulationType) +"' , "+ 
			sap2001energyimprovementIn.GroundFloorPerimeter.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.GroundFloorUValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HeatingSystemControlType) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterHeatingType) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterInsulationThickness) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterInsulationType) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterSystemType) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.HotWaterThermalStorePresent) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterVolume) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.IntegratedThermalStorePresent) + ", "+ 
			sap2001energyimprovementIn.KeepHotElectric + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.KeepHotFacility) +"' , "+ 
			sap2001energyimprovementIn.LivingRoomArea.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.MainsDistributionType) +"' , "+ 
			sap2001energyimprovementIn.NoOfChimneys + ", "+ 
			sap2001energyimprovementIn.NoOfFanAssisted + ", "+ 
			sap2001energyimprovementIn.NoOfFansVents + ", "+ 
			sap2001energyimprovementIn.NoOfFlues + ", "+ 
			sap2001energyimprovementIn.NoOfPumpsHeated + ", "+ 
			sap2001energyimprovementIn.NoOfPumpsUnheated + ", "+ 
			sap2001energyimprovementIn.NoOfShelteredSides.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.NoOfStoreys + ", "+ 
			sap2001energyimprovementIn.NoOfWarmAir + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.OilPumpPresent) + ", "+ 
			sap2001energyimprovementIn.OtherArea.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.OtherDescription) +"' , "+ 
			sap2001energyimprovementIn.OtherHotWaterInsulationThickness.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.OtherHotWaterVolume.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.OtherUValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.PercentDraughtStripped + ", "+ 
			sap2001energyimprovementIn.PressureTestLeakageRate.ToString(CultureInfo.InvariantCulture) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.PressureTestPresent) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.PrimaryHeatingFuel) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.PrimaryHeatingFuel2) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.PrimaryHeatingType) +"' , "+ 
			sap2001energyimprovementIn.PropertyCode + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2AirGap) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Angle) +"' , "+ 
			sap2001energyimprovementIn.RoofLight2Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Orientation) +"' , "+ 
			sap2001energyimprovementIn.RoofLight2UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.RoofLight2UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightAirGap) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightAngle) +"' , "+ 
			sap2001energyimprovementIn.RoofLightArea.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightCoating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightConstruction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightFrame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightOrientation) +"' , "+ 
			sap2001energyimprovementIn.RoofLightUValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.RoofLightUValueOverride) + ", "+ 
			sap2001energyimprovementIn.RoofType1Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType1Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType1Finish) +"' , "+ 
			sap2001energyimprovementIn.RoofType1UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.RoofType2Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType2Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType2Finish) +"' , "+ 
			sap2001energyimprovementIn.RoofType2UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.RoofType3Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType3Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType3Finish) +"' , "+ 
			sap2001energyimprovementIn.RoofType3UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.SAPrating + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SAPsystem) +"' , "+ 
			sap2001energyimprovementIn.SAPvalue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SAPversion) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SecondaryHeatingSubType) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SecondaryHeatingType) +"' , "+ 
			sap2001energyimprovementIn.SecondFloorArea.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.SecondFloorHeight.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.Shading) +"' , "+ 
			sap2001energyimprovementIn.SolarHeatingArea.ToString(CultureInfo.InvariantCulture) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.SolarHeatingPresent) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.StorageCombinationBoiler) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.StorageCombinationBoilerAge) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.Structure) +"' , "+ 
			SqlHelpers.ConvertDateSqlString(sap2001energyimprovementIn.SurveyDate) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SurveyorName) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.ThermalStoreCPSUAiringCupboard) + ", "+ 
			sap2001energyimprovementIn.ThirdFloorArea.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.ThirdFloorHeight.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.UnderFloorHeatingType) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.VentilationType) +"' , "+ 
			sap2001energyimprovementIn.WallType1Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WallType1Construction) +"' , "+ 
			sap2001energyimprovementIn.WallType1UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.WallType2Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WallType2Construction) +"' , "+ 
			sap2001energyimprovementIn.WallType2UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			sap2001energyimprovementIn.WallType3Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WallType3Construction) +"' , "+ 
			sap2001energyimprovementIn.WallType3UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType1Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType1UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType1UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType2Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType2UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType2UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType3Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType3UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType3UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType4Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType4UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType4UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType5Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType5UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType5UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType6Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType6UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType6UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType7Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType7UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType7UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType8Area.ToString(CultureInfo.InvariantCulture) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType8UValue.ToString(CultureInfo.InvariantCulture) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType8UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WinterOperatingTemperature) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WoodenFloorPresent) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WoodenFloorSealed) +

			 ")";

		// The whole statement is built before this try, so only execution is wrapped. A null
		// object, or a helper that throws while formatting a value, fails before the try and
		// reaches the caller as the original exception, not as DataAccessException.
		try
		{
			// The result of Execute is not read, so this method gives the caller no row count or
			// generated key. A caller that needs the new EnergyCode must select the row again by
			// PropertyCode.
			server.Execute(sqlText);
		}
		catch (Exception e)
		{
			// Wraps any failure of the insert itself with the SQL text so the exact statement can
			// be logged or inspected.
			throw new DataAccessException(sqlText, e);
		}
	}
  

		

    

    /// <summary>
    /// Inserts a row like CreateSAP2001EnergyImprovement but also writes EnergyCode, placed first
    /// in both the column list and the values, so the new row keeps the code carried by the object.
    /// Whether the table accepts an explicit EnergyCode is decided by its schema, not by this
    /// method. No existing row is checked or removed first.
    /// </summary>
    public void CreateSAP2001EnergyImprovementCopy(SAP2001EnergyImprovement sap2001energyimprovementIn, SQLServer server) 
    { 
        // Column and value order must match one to one, starting with EnergyCode. Apart from that
        // leading column, the fields follow the same order as the standard create, so the two
        // statements can be compared line by line when a field is added. As there, the text is
        // fully assembled before the try, so a null object or a helper failure escapes without the
        // DataAccessException wrapper.
        String sqlText = "insert into ["+
        "Surveys - Energy Survey - Improvements] "+
        "(" +
			"[EnergyCode],[BoilerCode],[BoilerDatabaseDate],[BoilerDatabaseVersion],[BoilerEfficiency],[BoilerManufacturer],[BoilerModel],[BoilerOptions],[BoilerSelect],[BoilerType],[BoilerVersion],[CarbonIndex],[CarbonValue],[CHPElectricalEfficiency],[CHPfraction],[CHPHeatEfficiency],[CO2Emissions],[Comments],[CompensatorPresent],[ConsultantName],[ControlEfficiencyAdjustment],[CylinderPresent],[CylinderStatPresent],[DoorType1AirGap],[DoorType1Area],[DoorType1Coating],[DoorType1Construction],[DoorType1Description],[DoorType1Frame],[DoorType1HalfGlazed],[DoorType1UValue],[DoorType2AirGap],[DoorType2Area],[DoorType2Coating],[DoorType2Construction],[DoorType2Description],[DoorType2Frame],[DoorType2HalfGlazed],[DoorType2UValue],[DoorType3AirGap],[DoorType3Area],[DoorType3Coating],[DoorType3Construction],[DoorType3Description],[DoorType3Frame],[DoorType3HalfGlazed],[DoorType3UValue],[DraughtLobbyPresent],[ElementalCompliance],[EnergyCost],[FanAssistedPresent],[FirstFloorArea],[FirstFloorHeight],[GasFireEfficiency],[GasFireManufacturer],[GasFireModel],[GasFireSelect],[GasFireTestMethod],[GroundFloorArea],[GroundFloorHeight],[GroundFloorInsulationThickness],[GroundFloorInsulationType],[GroundFloorPerimeter],[GroundFloorUValue],[HeatingSystemControlType],[HotWaterHeatingType],[HotWaterInsulationThickness],[HotWaterInsulationType],[HotWaterSystemType],[HotWaterThermalStorePresent],[HotWaterVolume],[IntegratedThermalStorePresent],[KeepHotElectric],[KeepHotFacility],[LivingRoomArea],[MainsDistributionType],[NoOfChimneys],[NoOfFanAssisted],[NoOfFansVents],[NoOfFlues],[NoOfPumpsHeated],[NoOfPumpsUnheated],[NoOfShelteredSides],[NoOfStoreys],[NoOfWarmAir],[OilPumpPresent],[OtherArea],[OtherDescription],[OtherHotWaterInsulationThickness],[OtherHotWaterVolume],[OtherUValue],[PercentDraughtStripped],[PressureTestLeakageRate],[PressureTestPresent],[PrimaryHeatingFuel],[PrimaryHeatingFuel2],[PrimaryHeatingType],[PropertyCode],[RoofLight2AirGap],[RoofLight2Angle],[RoofLight2Area],[RoofLight2Coating],[RoofLight2Construction],[RoofLight2Frame],[RoofLight2Orientation],[RoofLight2UValue],[RoofLight2UValueOverride],[RoofLightAirGap],[RoofLightAngle],[RoofLightArea],[RoofLightCoating],[RoofLightConstruction],[RoofLightFrame],[RoofLightOrientation],[RoofLightUValue],[RoofLightUValueOverride],[RoofType1Area],[RoofType1Construction],[RoofType1Finish],[RoofType1UValue],[RoofType2Area],[RoofType2Construction],[RoofType2Finish],[RoofType2UValue],[RoofType3Area],[RoofType3Construction],[RoofType3Finish],[RoofType3UValue],[SAPrating],[SAPsystem],[SAPvalue],[SAPversion],[SecondaryHeatingSubType],[SecondaryHeatingType],[SecondFloorArea],[SecondFloorHeight],[Shading],[SolarHeatingArea],[SolarHeatingPresent],[StorageCombinationBoiler],[StorageCombinationBoilerAge],[Structure],[SurveyDate],[SurveyorName],[ThermalStoreCPSUAiringCupboard],[ThirdFloorArea],[ThirdFloorHeight],[UnderFloorHeatingType],[VentilationType],[WallType1Area],[WallType1Construction],[WallType1UValue],[WallType2Area],[WallType2Construction],[WallType2UValue],[WallType3Area],[WallType3Construction],[WallType3UValue],[WindowType1AirGap],[WindowType1Area],[WindowType1Coating],[WindowType1Construction],[WindowType1Frame],[WindowType1Orientation],[WindowType1UValue],[WindowType1UValueOverride],[WindowType2AirGap],[WindowType2Area],[WindowType2Coating],[WindowType2Construction],[WindowType2Frame],[WindowType2Orientation],[WindowType2UValue],[WindowType2UValueOverride],[WindowType3AirGap],[WindowType3Area],[WindowType3Coating],[WindowType3Construction],[WindowType3Frame],[WindowType3Orientation],[WindowType3UValue],[WindowType3UValueOverride],[WindowType4AirGap],[WindowType4Area],[WindowType4Coating],[WindowType4Construction],[WindowType4Frame],[WindowType4Orientation],[WindowType4UValue],[WindowType4UValueOverride],[WindowType5AirGap],[WindowType5Area],[WindowType5Coating],[WindowType5Construction],[WindowType5Frame],[WindowType5Orientation],[WindowType5UValue],[WindowType5UValueOverride],[WindowType6AirGap],[WindowType6Area],[WindowType6Coating],[WindowType6Construction],[WindowType6Frame],[WindowType6Orientation],[WindowType6UValue],[WindowType6UValueOverride],[WindowType7AirGap],[WindowType7Area],[WindowType7Coating],[WindowType7Construction],[WindowType7Frame],[WindowType7Orientation],[WindowType7UValue],[WindowType7UValueOverride],[WindowType8AirGap],[WindowType8Area],[WindowType8Coating],[WindowType8Construction],[WindowType8Frame],[WindowType8Orientation],[WindowType8UValue],[WindowType8UValueOverride],[WinterOperatingTemperature],[WoodenFloorPresent],[WoodenFloorSealed]" +
        ") " +
        "values (" +
        		sap2001energyimprovementIn.EnergyCode + ", "+ 
			sap2001energyimprovementIn.BoilerCode + ", "+ 
			SqlHelpers.ConvertDateSqlString(sap2001energyimprovementIn.BoilerDatabaseDate) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerDatabaseVersion) +"' , "+ 
			sap2001energyimprovementIn.BoilerEfficiency + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerManufacturer) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerModel) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerOptions) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerSelect) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerType) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerVersion) +"' , "+ 
			sap2001energyimprovementIn.CarbonIndex + ", "+ 
			sap2001energyimprovementIn.CarbonValue + ", "+ 
			sap2001energyimprovementIn.CHPElectricalEfficiency + ", "+ 
			sap2001energyimprovementIn.CHPfraction + ", "+ 
			sap2001energyimprovementIn.CHPHeatEfficiency + ", "+ 
			sap2001energyimprovementIn.CO2Emissions + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.Comments) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.CompensatorPresent) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.ConsultantName) +"' , "+ 
			sap2001energyimprovementIn.ControlEfficiencyAdjustment + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.CylinderPresent) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.CylinderStatPresent) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1AirGap) +"' , "+ 
			sap2001energyimprovementIn.DoorType1Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1Description) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1Frame) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.DoorType1HalfGlazed) + ", "+ 
			sap2001energyimprovementIn.DoorType1UValue + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2AirGap) +"' , "+ 
			sap2001energyimprovementIn.DoorType2Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2Description) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2Frame) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.DoorType2HalfGlazed) + ", "+ 
			sap2001energyimprovementIn.DoorType2UValue + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3AirGap) +"' , "+ 
			sap2001energyimprovementIn.DoorType3Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3Description) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3Frame) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.DoorType3HalfGlazed) + ", "+ 
			sap2001energyimprovementIn.DoorType3UValue + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.DraughtLobbyPresent) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.ElementalCompliance) + ", "+ 
			sap2001energyimprovementIn.EnergyCost + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.FanAssistedPresent) + ", "+ 
			sap2001energyimprovementIn.FirstFloorArea + ", "+ 
			sap2001energyimprovementIn.FirstFloorHeight + ", "+ 
			sap2001energyimprovementIn.GasFireEfficiency + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GasFireManufacturer) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GasFireModel) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GasFireSelect) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GasFireTestMethod) +"' , "+ 
			sap2001energyimprovementIn.GroundFloorArea + ", "+ 
			sap2001energyimprovementIn.GroundFloorHeight + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GroundFloorInsulationThickness) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GroundFloorInsulationType) +"' , "+ 
			sap2001energyimprovementIn.GroundFloorPerimeter + ", "+ 
			sap2001energyimprovementIn.GroundFloorUValue + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HeatingSystemControlType) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterHeatingType) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterInsulationThickness) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterInsulationType) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterSystemType) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.HotWaterThermalStorePresent) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterVolume) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.IntegratedThermalStorePresent) + ", "+ 
			sap2001energyimprovementIn.KeepHotElectric + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.KeepHotFacility) +"' , "+ 
			sap2001energyimprovementIn.LivingRoomArea + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.MainsDistributionType) +"' , "+ 
			sap2001energyimprovementIn.NoOfChimneys + ", "+ 
			sap2001energyimprovementIn.NoOfFanAssisted + ", "+ 
			sap2001energyimprovementIn.NoOfFansVents + ", "+ 
			sap2001energyimprovementIn.NoOfFlues + ", "+ 
			sap2001energyimprovementIn.NoOfPumpsHeated + ", "+ 
			sap2001energyimprovementIn.NoOfPumpsUnheated + ", "+ 
			sap2001energyimprovementIn.NoOfShelteredSides + ", "+ 
			sap2001energyimprovementIn.NoOfStoreys + ", "+ 
			sap2001energyimprovementIn.NoOfWarmAir + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.OilPumpPresent) + ", "+ 
			sap2001energyimprovementIn.OtherArea + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.OtherDescription) +"' , "+ 
			sap2001energyimprovementIn.OtherHotWaterInsulationThickness + ", "+ 
			sap2001energyimprovementIn.OtherHotWaterVolume + ", "+ 
			sap2001energyimprovementIn.OtherUValue + ", "+ 
			sap2001energyimprovementIn.PercentDraughtStripped + ", "+ 
			sap2001energyimprovementIn.PressureTestLeakageRate + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.PressureTestPresent) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.PrimaryHeatingFuel) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.PrimaryHeatingFuel2) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.PrimaryHeatingType) +"' , "+ 
			sap2001energyimprovementIn.PropertyCode + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2AirGap) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Angle) +"' , "+ 
			sap2001energyimprovementIn.RoofLight2Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Orientation) +"' , "+ 
			sap2001energyimprovementIn.RoofLight2UValue + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.RoofLight2UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightAirGap) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightAngle) +"' , "+ 
			sap2001energyimprovementIn.RoofLightArea + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightCoating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightConstruction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightFrame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightOrientation) +"' , "+ 
			sap2001energyimprovementIn.RoofLightUValue + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.RoofLightUValueOverride) + ", "+ 
			sap2001energyimprovementIn.RoofType1Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType1Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType1Finish) +"' , "+ 
			sap2001energyimprovementIn.RoofType1UValue + ", "+ 
			sap2001energyimprovementIn.RoofType2Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType2Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType2Finish) +"' , "+ 
			sap2001energyimprovementIn.RoofType2UValue + ", "+ 
			sap2001energyimprovementIn.RoofType3Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType3Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType3Finish) +"' , "+ 
			sap2001energyimprovementIn.RoofType3UValue + ", "+ 
			sap2001energyimprovementIn.SAPrating + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SAPsystem) +"' , "+ 
			sap2001energyimprovementIn.SAPvalue + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SAPversion) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SecondaryHeatingSubType) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SecondaryHeatingType) +"' , "+ 
			sap2001energyimprovementIn.SecondFloorArea + ", "+ 
			sap2001energyimprovementIn.SecondFloorHeight + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.Shading) +"' , "+ 
			sap2001energyimprovementIn.SolarHeatingArea + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.SolarHeatingPresent) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.StorageCombinationBoiler) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.StorageCombinationBoilerAge) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.Structure) +"' , "+ 
			SqlHelpers.ConvertDateSqlString(sap2001energyimprovementIn.SurveyDate) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SurveyorName) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.ThermalStoreCPSUAiringCupboard) + ", "+ 
			sap2001energyimprovementIn.ThirdFloorArea + ", "+ 
			sap2001energyimprovementIn.ThirdFloorHeight + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.UnderFloorHeatingType) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.VentilationType) +"' , "+ 
			sap2001energyimprovementIn.WallType1Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WallType1Construction) +"' , "+ 
			sap2001energyimprovementIn.WallType1UValue + ", "+ 
			sap2001energyimprovementIn.WallType2Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WallType2Construction) +"' , "+ 
			sap2001energyimprovementIn.WallType2UValue + ", "+ 
			sap2001energyimprovementIn.WallType3Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WallType3Construction) +"' , "+ 
			sap2001energyimprovementIn.WallType3UValue + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType1Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType1UValue + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType1UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType2Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType2UValue + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType2UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType3Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType3UValue + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType3UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType4Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType4UValue + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType4UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType5Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType5UValue + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType5UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType6Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType6UValue + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType6UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType7Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType7UValue + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType7UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8AirGap) +"' , "+ 
			sap2001energyimprovementIn.WindowType8Area + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8Coating) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8Construction) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8Frame) +"' , "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8Orientation) +"' , "+ 
			sap2001energyimprovementIn.WindowType8UValue + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType8UValueOverride) + ", "+ 
			"'" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WinterOperatingTemperature) +"' , "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WoodenFloorPresent) + ", "+ 
			SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WoodenFloorSealed) +
		 ")";
// Only the execution of the finished statement is guarded here.
try
{
// Execute's return value is ignored, so success means only that no exception was thrown.
server.Execute(sqlText);
}
catch(Exception e)
{
// Rethrows failures of the copy insert with its SQL text attached.
throw new DataAccessException(sqlText, e);
}
} 
    
	 
	/// <summary>
	/// Rewrites every data column of each row whose PropertyCode equals the object's PropertyCode.
	/// The set list includes PropertyCode itself, assigned the same value it is matched on, so this
	/// method never changes a record's key. Moving a record to another code means deleting it and
	/// creating it again. EnergyCode is also set from the object, so an object whose EnergyCode is
	/// 0 writes 0 into that column.
	/// </summary>
	public void UpdateSAP2001EnergyImprovement(SAP2001EnergyImprovement sap2001energyimprovementIn, SQLServer server) 
    { 
        // Each assignment has the form [Column] = value, with strings quoted after SafeSqlLiteral,
        // flags through ConvertBooleanToBit and dates through ConvertDateSqlString. EnergyCode
        // sits right after PropertyCode in the set list rather than in name order. For
        // PropertyCode 42 the text ends with the WoodenFloorSealed assignment followed by " where
        // [PropertyCode] = 42;".
        String sqlText = "update ["+
        "Surveys - Energy Survey - Improvements] "+
        "set  "+
        "[BoilerCode] = " + sap2001energyimprovementIn.BoilerCode + ", "+ 
		"[BoilerDatabaseDate] = " + SqlHelpers.ConvertDateSqlString(sap2001energyimprovementIn.BoilerDatabaseDate) + ", "+ 
		"[BoilerDatabaseVersion] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerDatabaseVersion) +"' , "+ 
		"[BoilerEfficiency] = " + sap2001energyimprovementIn.BoilerEfficiency + ", "+ 
		"[BoilerManufacturer] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerManufacturer) +"' , "+ 
		"[BoilerModel] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerModel) +"' , "+ 
		"[BoilerOptions] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerOptions) +"' , "+ 
		"[BoilerSelect] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerSelect) +"' , "+ 
		"[BoilerType] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerType) +"' , "+ 
		"[BoilerVersion] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.BoilerVersion) +"' , "+ 
		"[CarbonIndex] = " + sap2001energyimprovementIn.CarbonIndex + ", "+ 
		"[CarbonValue] = " + sap2001energyimprovementIn.CarbonValue + ", "+ 
		"[CHPElectricalEfficiency] = " + sap2001energyimprovementIn.CHPElectricalEfficiency + ", "+ 
		"[CHPfraction] = " + sap2001energyimprovementIn.CHPfraction + ", "+ 
		"[CHPHeatEfficiency] = " + sap2001energyimprovementIn.CHPHeatEfficiency + ", "+ 
		"[CO2Emissions] = " + sap2001energyimprovementIn.CO2Emissions + ", "+ 
		"[Comments] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.Comments) +"' , "+ 
		"[CompensatorPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.CompensatorPresent) + ", "+ 
		"[ConsultantName] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.ConsultantName) +"' , "+ 
		"[ControlEfficiencyAdjustment] = " + sap2001energyimprovementIn.ControlEfficiencyAdjustment + ", "+ 
		"[CylinderPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.CylinderPresent) + ", "+ 
		"[CylinderStatPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.CylinderStatPresent) + ", "+ 
		"[DoorType1AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1AirGap) +"' , "+ 
		"[DoorType1Area] = " + sap2001energyimprovementIn.DoorType1Area + ", "+ 
		"[DoorType1Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1Coating) +"' , "+ 
		"[DoorType1Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1Construction) +"' , "+ 
		"[DoorType1Description] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1Description) +"' , "+ 
		"[DoorType1Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType1Frame) +"' , "+ 
		"[DoorType1HalfGlazed] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.DoorType1HalfGlazed) + ", "+ 
		"[DoorType1UValue] = " + sap2001energyimprovementIn.DoorType1UValue + ", "+ 
		"[DoorType2AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2AirGap) +"' , "+ 
		"[DoorType2Area] = " + sap2001energyimprovementIn.DoorType2Area + ", "+ 
		"[DoorType2Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2Coating) +"' , "+ 
		"[DoorType2Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2Construction) +"' , "+ 
		"[DoorType2Description] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2Description) +"' , "+ 
		"[DoorType2Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType2Frame) +"' , "+ 
		"[DoorType2HalfGlazed] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.DoorType2HalfGlazed) + ", "+ 
		"[DoorType2UValue] = " + sap2001energyimprovementIn.DoorType2UValue + ", "+ 
		"[DoorType3AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3AirGap) +"' , "+ 
		"[DoorType3Area] = " + sap2001energyimprovementIn.DoorType3Area + ", "+ 
		"[DoorType3Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3Coating) +"' , "+ 
		"[DoorType3Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3Construction) +"' , "+ 
		"[DoorType3Description] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3Description) +"' , "+ 
		"[DoorType3Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.DoorType3Frame) +"' , "+ 
		"[DoorType3HalfGlazed] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.DoorType3HalfGlazed) + ", "+ 
		"[DoorType3UValue] = " + sap2001energyimprovementIn.DoorType3UValue + ", "+ 
		"[DraughtLobbyPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.DraughtLobbyPresent) + ", "+ 
		"[ElementalCompliance] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.ElementalCompliance) + ", "+ 
		"[EnergyCost] = " + sap2001energyimprovementIn.EnergyCost + ", "+ 
		"[FanAssistedPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.FanAssistedPresent) + ", "+ 
		"[FirstFloorArea] = " + sap2001energyimprovementIn.FirstFloorArea + ", "+ 
		"[FirstFloorHeight] = " + sap2001energyimprovementIn.FirstFloorHeight + ", "+ 
		"[GasFireEfficiency] = " + sap2001energyimprovementIn.GasFireEfficiency + ", "+ 
		"[GasFireManufacturer] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GasFireManufacturer) +"' , "+ 
		"[GasFireModel] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GasFireModel) +"' , "+ 
		"[GasFireSelect] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GasFireSelect) +"' , "+ 
		"[GasFireTestMethod] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GasFireTestMethod) +"' , "+ 
		"[GroundFloorArea] = " + sap2001energyimprovementIn.GroundFloorArea + ", "+ 
		"[GroundFloorHeight] = " + sap2001energyimprovementIn.GroundFloorHeight + ", "+ 
		"[GroundFloorInsulationThickness] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GroundFloorInsulationThickness) +"' , "+ 
		"[GroundFloorInsulationType] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.GroundFloorInsulationType) +"' , "+ 
		"[GroundFloorPerimeter] = " + sap2001energyimprovementIn.GroundFloorPerimeter + ", "+ 
		"[GroundFloorUValue] = " + sap2001energyimprovementIn.GroundFloorUValue + ", "+ 
		"[HeatingSystemControlType] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HeatingSystemControlType) +"' , "+ 
		"[HotWaterHeatingType] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterHeatingType) +"' , "+ 
		"[HotWaterInsulationThickness] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterInsulationThickness) +"' , "+ 
		"[HotWaterInsulationType] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterInsulationType) +"' , "+ 
		"[HotWaterSystemType] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterSystemType) +"' , "+ 
		"[HotWaterThermalStorePresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.HotWaterThermalStorePresent) + ", "+ 
		"[HotWaterVolume] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.HotWaterVolume) +"' , "+ 
		"[IntegratedThermalStorePresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.IntegratedThermalStorePresent) + ", "+ 
		"[KeepHotElectric] = " + sap2001energyimprovementIn.KeepHotElectric + ", "+ 
		"[KeepHotFacility] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.KeepHotFacility) +"' , "+ 
		"[LivingRoomArea] = " + sap2001energyimprovementIn.LivingRoomArea + ", "+ 
		"[MainsDistributionType] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.MainsDistributionType) +"' , "+ 
		"[NoOfChimneys] = " + sap2001energyimprovementIn.NoOfChimneys + ", "+ 
		"[NoOfFanAssisted] = " + sap2001energyimprovementIn.NoOfFanAssisted + ", "+ 
		"[NoOfFansVents] = " + sap2001energyimprovementIn.NoOfFansVents + ", "+ 
		"[NoOfFlues] = " + sap2001energyimprovementIn.NoOfFlues + ", "+ 
		"[NoOfPumpsHeated] = " + sap2001energyimprovementIn.NoOfPumpsHeated + ", "+ 
		"[NoOfPumpsUnheated] = " + sap2001energyimprovementIn.NoOfPumpsUnheated + ", "+ 
		"[NoOfShelteredSides] = " + sap2001energyimprovementIn.NoOfShelteredSides + ", "+ 
		"[NoOfStoreys] = " + sap2001energyimprovementIn.NoOfStoreys + ", "+ 
		"[NoOfWarmAir] = " + sap2001energyimprovementIn.NoOfWarmAir + ", "+ 
		"[OilPumpPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.OilPumpPresent) + ", "+ 
		"[OtherArea] = " + sap2001energyimprovementIn.OtherArea + ", "+ 
		"[OtherDescription] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.OtherDescription) +"' , "+ 
		"[OtherHotWaterInsulationThickness] = " + sap2001energyimprovementIn.OtherHotWaterInsulationThickness + ", "+ 
		"[OtherHotWaterVolume] = " + sap2001energyimprovementIn.OtherHotWaterVolume + ", "+ 
		"[OtherUValue] = " + sap2001energyimprovementIn.OtherUValue + ", "+ 
		"[PercentDraughtStripped] = " + sap2001energyimprovementIn.PercentDraughtStripped + ", "+ 
		"[PressureTestLeakageRate] = " + sap2001energyimprovementIn.PressureTestLeakageRate + ", "+ 
		"[PressureTestPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.PressureTestPresent) + ", "+ 
		"[PrimaryHeatingFuel] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.PrimaryHeatingFuel) +"' , "+ 
		"[PrimaryHeatingFuel2] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.PrimaryHeatingFuel2) +"' , "+ 
		"[PrimaryHeatingType] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.PrimaryHeatingType) +"' , "+ 
		"[PropertyCode] = " + sap2001energyimprovementIn.PropertyCode + ", "+ 
		"[EnergyCode] = " + sap2001energyimprovementIn.EnergyCode + ", "+ 
		"[RoofLight2AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2AirGap) +"' , "+ 
		"[RoofLight2Angle] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Angle) +"' , "+ 
		"[RoofLight2Area] = " + sap2001energyimprovementIn.RoofLight2Area + ", "+ 
		"[RoofLight2Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Coating) +"' , "+ 
		"[RoofLight2Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Construction) +"' , "+ 
		"[RoofLight2Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Frame) +"' , "+ 
		"[RoofLight2Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLight2Orientation) +"' , "+ 
		"[RoofLight2UValue] = " + sap2001energyimprovementIn.RoofLight2UValue + ", "+ 
		"[RoofLight2UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.RoofLight2UValueOverride) + ", "+ 
		"[RoofLightAirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightAirGap) +"' , "+ 
		"[RoofLightAngle] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightAngle) +"' , "+ 
		"[RoofLightArea] = " + sap2001energyimprovementIn.RoofLightArea + ", "+ 
		"[RoofLightCoating] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightCoating) +"' , "+ 
		"[RoofLightConstruction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightConstruction) +"' , "+ 
		"[RoofLightFrame] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightFrame) +"' , "+ 
		"[RoofLightOrientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofLightOrientation) +"' , "+ 
		"[RoofLightUValue] = " + sap2001energyimprovementIn.RoofLightUValue + ", "+ 
		"[RoofLightUValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.RoofLightUValueOverride) + ", "+ 
		"[RoofType1Area] = " + sap2001energyimprovementIn.RoofType1Area + ", "+ 
		"[RoofType1Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType1Construction) +"' , "+ 
		"[RoofType1Finish] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType1Finish) +"' , "+ 
		"[RoofType1UValue] = " + sap2001energyimprovementIn.RoofType1UValue + ", "+ 
		"[RoofType2Area] = " + sap2001energyimprovementIn.RoofType2Area + ", "+ 
		"[RoofType2Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType2Construction) +"' , "+ 
		"[RoofType2Finish] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType2Finish) +"' , "+ 
		"[RoofType2UValue] = " + sap2001energyimprovementIn.RoofType2UValue + ", "+ 
		"[RoofType3Area] = " + sap2001energyimprovementIn.RoofType3Area + ", "+ 
		"[RoofType3Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType3Construction) +"' , "+ 
		"[RoofType3Finish] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.RoofType3Finish) +"' , "+ 
		"[RoofType3UValue] = " + sap2001energyimprovementIn.RoofType3UValue + ", "+ 
		"[SAPrating] = " + sap2001energyimprovementIn.SAPrating + ", "+ 
		"[SAPsystem] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SAPsystem) +"' , "+ 
		"[SAPvalue] = " + sap2001energyimprovementIn.SAPvalue + ", "+ 
		"[SAPversion] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SAPversion) +"' , "+ 
		"[SecondaryHeatingSubType] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SecondaryHeatingSubType) +"' , "+ 
		"[SecondaryHeatingType] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SecondaryHeatingType) +"' , "+ 
		"[SecondFloorArea] = " + sap2001energyimprovementIn.SecondFloorArea + ", "+ 
		"[SecondFloorHeight] = " + sap2001energyimprovementIn.SecondFloorHeight + ", "+ 
		"[Shading] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.Shading) +"' , "+ 
		"[SolarHeatingArea] = " + sap2001energyimprovementIn.SolarHeatingArea + ", "+ 
		"[SolarHeatingPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.SolarHeatingPresent) + ", "+ 
		"[StorageCombinationBoiler] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.StorageCombinationBoiler) +"' , "+ 
		"[StorageCombinationBoilerAge] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.StorageCombinationBoilerAge) +"' , "+ 
		"[Structure] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.Structure) +"' , "+ 
		"[SurveyDate] = " + SqlHelpers.ConvertDateSqlString(sap2001energyimprovementIn.SurveyDate) + ", "+ 
		"[SurveyorName] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.SurveyorName) +"' , "+ 
		"[ThermalStoreCPSUAiringCupboard] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.ThermalStoreCPSUAiringCupboard) + ", "+ 
		"[ThirdFloorArea] = " + sap2001energyimprovementIn.ThirdFloorArea + ", "+ 
		"[ThirdFloorHeight] = " + sap2001energyimprovementIn.ThirdFloorHeight + ", "+ 
		"[UnderFloorHeatingType] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.UnderFloorHeatingType) +"' , "+ 
		"[VentilationType] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.VentilationType) +"' , "+ 
		"[WallType1Area] = " + sap2001energyimprovementIn.WallType1Area + ", "+ 
		"[WallType1Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WallType1Construction) +"' , "+ 
		"[WallType1UValue] = " + sap2001energyimprovementIn.WallType1UValue + ", "+ 
		"[WallType2Area] = " + sap2001energyimprovementIn.WallType2Area + ", "+ 
		"[WallType2Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WallType2Construction) +"' , "+ 
		"[WallType2UValue] = " + sap2001energyimprovementIn.WallType2UValue + ", "+ 
		"[WallType3Area] = " + sap2001energyimprovementIn.WallType3Area + ", "+ 
		"[WallType3Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WallType3Construction) +"' , "+ 
		"[WallType3UValue] = " + sap2001energyimprovementIn.WallType3UValue + ", "+ 
		"[WindowType1AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1AirGap) +"' , "+ 
		"[WindowType1Area] = " + sap2001energyimprovementIn.WindowType1Area + ", "+ 
		"[WindowType1Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1Coating) +"' , "+ 
		"[WindowType1Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1Construction) +"' , "+ 
		"[WindowType1Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1Frame) +"' , "+ 
		"[WindowType1Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType1Orientation) +"' , "+ 
		"[WindowType1UValue] = " + sap2001energyimprovementIn.WindowType1UValue + ", "+ 
		"[WindowType1UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType1UValueOverride) + ", "+ 
		"[WindowType2AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2AirGap) +"' , "+ 
		"[WindowType2Area] = " + sap2001energyimprovementIn.WindowType2Area + ", "+ 
		"[WindowType2Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2Coating) +"' , "+ 
		"[WindowType2Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2Construction) +"' , "+ 
		"[WindowType2Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2Frame) +"' , "+ 
		"[WindowType2Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType2Orientation) +"' , "+ 
		"[WindowType2UValue] = " + sap2001energyimprovementIn.WindowType2UValue + ", "+ 
		"[WindowType2UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType2UValueOverride) + ", "+ 
		"[WindowType3AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3AirGap) +"' , "+ 
		"[WindowType3Area] = " + sap2001energyimprovementIn.WindowType3Area + ", "+ 
		"[WindowType3Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3Coating) +"' , "+ 
		"[WindowType3Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3Construction) +"' , "+ 
		"[WindowType3Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3Frame) +"' , "+ 
		"[WindowType3Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType3Orientation) +"' , "+ 
		"[WindowType3UValue] = " + sap2001energyimprovementIn.WindowType3UValue + ", "+ 
		"[WindowType3UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType3UValueOverride) + ", "+ 
		"[WindowType4AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4AirGap) +"' , "+ 
		"[WindowType4Area] = " + sap2001energyimprovementIn.WindowType4Area + ", "+ 
		"[WindowType4Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4Coating) +"' , "+ 
		"[WindowType4Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4Construction) +"' , "+ 
		"[WindowType4Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4Frame) +"' , "+ 
		"[WindowType4Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType4Orientation) +"' , "+ 
		"[WindowType4UValue] = " + sap2001energyimprovementIn.WindowType4UValue + ", "+ 
		"[WindowType4UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType4UValueOverride) + ", "+ 
		"[WindowType5AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5AirGap) +"' , "+ 
		"[WindowType5Area] = " + sap2001energyimprovementIn.WindowType5Area + ", "+ 
		"[WindowType5Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5Coating) +"' , "+ 
		"[WindowType5Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5Construction) +"' , "+ 
		"[WindowType5Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5Frame) +"' , "+ 
		"[WindowType5Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType5Orientation) +"' , "+ 
		"[WindowType5UValue] = " + sap2001energyimprovementIn.WindowType5UValue + ", "+ 
		"[WindowType5UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType5UValueOverride) + ", "+ 
		"[WindowType6AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6AirGap) +"' , "+ 
		"[WindowType6Area] = " + sap2001energyimprovementIn.WindowType6Area + ", "+ 
		"[WindowType6Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6Coating) +"' , "+ 
		"[WindowType6Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6Construction) +"' , "+ 
		"[WindowType6Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6Frame) +"' , "+ 
		"[WindowType6Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType6Orientation) +"' , "+ 
		"[WindowType6UValue] = " + sap2001energyimprovementIn.WindowType6UValue + ", "+ 
		"[WindowType6UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType6UValueOverride) + ", "+ 
		"[WindowType7AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7AirGap) +"' , "+ 
		"[WindowType7Area] = " + sap2001energyimprovementIn.WindowType7Area + ", "+ 
		"[WindowType7Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7Coating) +"' , "+ 
		"[WindowType7Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7Construction) +"' , "+ 
		"[WindowType7Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7Frame) +"' , "+ 
		"[WindowType7Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType7Orientation) +"' , "+ 
		"[WindowType7UValue] = " + sap2001energyimprovementIn.WindowType7UValue + ", "+ 
		"[WindowType7UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType7UValueOverride) + ", "+ 
		"[WindowType8AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8AirGap) +"' , "+ 
		"[WindowType8Area] = " + sap2001energyimprovementIn.WindowType8Area + ", "+ 
		"[WindowType8Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8Coating) +"' , "+ 
		"[WindowType8Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8Construction) +"' , "+ 
		"[WindowType8Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8Frame) +"' , "+ 
		"[WindowType8Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WindowType8Orientation) +"' , "+ 
		"[WindowType8UValue] = " + sap2001energyimprovementIn.WindowType8UValue + ", "+ 
		"[WindowType8UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WindowType8UValueOverride) + ", "+ 
		"[WinterOperatingTemperature] = '" + SqlHelpers.SafeSqlLiteral(sap2001energyimprovementIn.WinterOperatingTemperature) +"' , "+ 
		"[WoodenFloorPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WoodenFloorPresent) + ", "+ 
		"[WoodenFloorSealed] = " + SqlHelpers.ConvertBooleanToBit(sap2001energyimprovementIn.WoodenFloorSealed) +
        " where [PropertyCode] = " +sap2001energyimprovementIn.PropertyCode + ";";
        
// The statement is complete before this try, so a failure while building it is not wrapped; only
// the database call is.
try
{
// If no row has the PropertyCode, the update changes nothing and the statement does not fail. This
// method reads no row count, so the caller cannot tell a missing record from a successful update.
server.Execute(sqlText);
}
catch (Exception e)
{
// Rethrows failures of the update with the full SQL text, which includes every new value and the
// where clause.
throw new DataAccessException(sqlText, e);
}
} 
    
	/**
	 * @brief This method delete one record in database
	 * 
	 * @param PropertyCode
	 * @param server
	 */
	public void DeleteSAP2001EnergyImprovement(int PropertyCode, SQLServer server) 
	{
		// Deletes by PropertyCode. The integer is appended as digits, so 42 gives "delete from
		// [Surveys - Energy Survey - Improvements] where [PropertyCode] = 42;". Every row with
		// that code is removed, and the statement does not fail when no row matches.
		String sqlText = "delete from "+
			"[Surveys - Energy Survey - Improvements] "+
			"where [PropertyCode] = "+PropertyCode+";";

		// Only execution is guarded; the text is built from an int and fixed strings, so building
		// it cannot fail.
		try
		{
			// The number of deleted rows is not read or returned.
			server.Execute(sqlText);
		}
		catch (Exception e)
		{
			// Rethrows failures of the delete with the SQL text attached, as the other methods do.
			throw new DataAccessException(sqlText, e);
		}
	}
  		

    }
}
