/*
 * Reads and writes rows of the [Surveys - Energy Survey - Data] table as SAP2001Data objects. It
 * builds SQL text and hands it to an SQLServer object. The overloads without a server argument get
 * one from Utilities.CreateSqlServer and delegate to the overloads that take a server. Reads copy
 * each selected column into the property of the same name through ConvertAdapter, in three
 * identical mapping blocks. Inserts and updates splice each property back into SQL text through
 * SqlHelpers. Every method that runs SQL rethrows any failure as a DataAccessException carrying
 * the statement text, and the class keeps no state between calls.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects {
	/// <summary>
	/// Table Gateway for table named [Surveys - Energy Survey - Data]
	/// </summary>
	public class SAP2001DataDao {
		/// <summary>
		/// Creates an instance of SAP2001DataDao
		/// </summary>
		public SAP2001DataDao() {}

		/// <summary>
		/// Selects a SAP2001Data from the database by primary key
		/// </summary>
		/// <returns>A new SAP2001Data instance filled from the database</returns>
		public SAP2001Data SelectSAP2001Data(int EnergyCode) {
			// Convenience overload for callers that have no server. It gets one from
			// Utilities.CreateSqlServer on every call and passes it to the two-argument
			// SelectSAP2001Data, so the results are that method's: a filled object for a found
			// key, null for a missing one, DataAccessException when the query fails. The server is
			// obtained here, outside that method's try block, so any exception raised while
			// getting it reaches the caller unwrapped.
			return SelectSAP2001Data(EnergyCode, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Inserts a SAP2001Data into the database
		/// </summary>
		public void CreateSAP2001Data(SAP2001Data sap2001dataIn) {
			// Gets a server and forwards to the two-argument insert. That overload never sends the
			// object's EnergyCode. So passing an object that was read from the table issues a new
			// insert and leaves the row it came from untouched. The object's EnergyCode keeps
			// whatever value it already had. As with the other wrappers, a failure inside
			// Utilities.CreateSqlServer is not wrapped in DataAccessException.
			CreateSAP2001Data(sap2001dataIn, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Updates a record in the database with the contents of the SAP2001Data passed in
		/// </summary>
		public void UpdateSAP2001Data(SAP2001Data sap2001dataIn) {
			// Gets a server and forwards to the two-argument update, which picks the target row
			// only by the object's EnergyCode. The object therefore has to carry the key of an
			// existing row, normally because one of the read methods produced it. Otherwise the
			// update matches nothing and still returns normally, with no sign that no row changed.
			UpdateSAP2001Data(sap2001dataIn, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Deletes a SAP2001Data from the database by primary key
		/// </summary>
		public void DeleteSAP2001Data(int EnergyCode) {
			// Gets a server and forwards deletion by key. Deleting a key that does not exist
			// completes quietly, because the two-argument overload does not examine anything
			// Execute returns. Only errors raised during execution surface, wrapped as
			// DataAccessException; an error while getting the server arrives unwrapped.
			DeleteSAP2001Data(EnergyCode, Utilities.CreateSqlServer());
		}

		/// <summary>
		/// Batch read by property. It returns every survey row whose PropertyCode is in a
		/// comma-separated list, each mapped to SAP2001Data and held in a non-generic ArrayList, so
		/// callers must cast every element. The caller supplies the server; no overload creates
		/// one. The raw text is reduced to parsed integers before any SQL is built, and when
		/// nothing parses the method returns without touching the database.
		/// </summary>
		public ArrayList SelectSAP2001DataIn(string PropertyCodes, SQLServer server)
		{
			// Created before validation so that every normal exit returns this same list object.
			// Both the early return for unusable input and the return after the query hand it
			// back, so no path returns null. An exception after the query starts discards the list
			// entirely; the caller never sees a partly filled one.
			ArrayList sap2001dataInList = new ArrayList();

			// Collects the accepted codes as strings that int.ToString produces from the parsed
			// values. The IN clause therefore receives each number's own rendering rather than the
			// caller's text, and characters around the digits in the input never reach the
			// statement.
			List<string> propertyCodeList = new List<string>();
			// The null-coalescing operator turns a null argument into an empty string. Splitting
			// that gives a single empty part, which fails to parse, so null ends at the early
			// return below without an exception. Only commas separate parts: "3;4" or "3 4" stays
			// one part, fails to parse and is dropped rather than read as two codes.
			foreach (string part in (PropertyCodes ?? string.Empty).Split(','))
			{
				// Holds the parse result for the current part. Its value counts only when TryParse
				// reports success, and every pass of the loop overwrites it.
				int propertyCode;
				// Trims each part and parses it as a 32-bit integer; parts that fail are skipped
				// without any error. Example: " 12, 007,abc,,+5,99999999999" keeps 12, 7 and 5.
				// "abc" and the empty part are not numbers, and 99999999999 exceeds int.MaxValue
				// (2147483647). The leading zeros and the plus sign disappear when the value is
				// rendered again. Negative codes such as "-3" are kept, and so are duplicates:
				// "4,4" stays "4,4", while the IN test still matches each row only once.
				if (int.TryParse(part.Trim(), out propertyCode))
					propertyCodeList.Add(propertyCode.ToString());
			}
			// Rejoins the accepted codes with bare commas. The example above becomes "12,7,5",
			// which goes inside the parentheses of the IN clause. The join runs before the
			// emptiness test, but its result is used only when at least one code parsed.
			string safePropertyCodes = string.Join(",", propertyCodeList);
			// Leaves before any SQL is built or run when no part parsed, because an IN clause with
			// empty parentheses is a syntax error in SQL Server. The caller gets the same empty
			// list for unusable input such as "a,b" as for valid codes that have no survey rows,
			// and cannot tell the two apart from the result.
			if (propertyCodeList.Count == 0)
				return sap2001dataInList;

			// Names every column explicitly, in the same order as SelectSAP2001Data. Each name
			// read in the loop below has to appear here, because indexing a DataRow by a column
			// its table lacks throws ArgumentException. There is no ORDER BY, so the returned list
			// follows the DataTable's row order, not the order of the codes in the input. A
			// property with several survey rows contributes one object per row.
			string sqlString = "select [BoilerCode],[BoilerDatabaseDate],[BoilerDatabaseVersion],[BoilerEfficiency],[BoilerManufacturer],[BoilerModel],[BoilerOptions],[BoilerSelect],[BoilerType],[BoilerVersion],[CarbonIndex],[CarbonValue],[CHPElectricalEfficiency],[CHPfraction],[CHPHeatEfficiency],[CO2Emissions],[Comments],[CompensatorPresent],[ConsultantName],[ControlEfficiencyAdjustment],[CylinderPresent],[CylinderStatPresent],[DoorType1AirGap],[DoorType1Area],[DoorType1Coating],[DoorType1Construction],[DoorType1Description],[DoorType1Frame],[DoorType1HalfGlazed],[DoorType1UValue],[DoorType2AirGap],[DoorType2Area],[DoorType2Coating],[DoorType2Construction],[DoorType2Description],[DoorType2Frame],[DoorType2HalfGlazed],[DoorType2UValue],[DoorType3AirGap],[DoorType3Area],[DoorType3Coating],[DoorType3Construction],[DoorType3Description],[DoorType3Frame],[DoorType3HalfGlazed],[DoorType3UValue],[DraughtLobbyPresent],[ElementalCompliance],[EnergyCode],[EnergyCost],[FanAssistedPresent],[FirstFloorArea],[FirstFloorHeight],[GasFireEfficiency],[GasFireManufacturer],[GasFireModel],[GasFireSelect],[GasFireTestMethod],[GroundFloorArea],[GroundFloorHeight],[GroundFloorInsulationThickness],[GroundFloorInsulationType],[GroundFloorPerimeter],[GroundFloorUValue],[HeatingSystemControlType],[HotWaterHeatingType],[HotWaterInsulationThickness],[HotWaterInsulationType],[HotWaterSystemType],[HotWaterThermalStorePresent],[HotWaterVolume],[IntegratedThermalStorePresent],[KeepHotElectric],[KeepHotFacility],[LivingRoomArea],[MainsDistributionType],[NoOfChimneys],[NoOfFanAssisted],[NoOfFansVents],[NoOfFlues],[NoOfPumpsHeated],[NoOfPumpsUnheated],[NoOfShelteredSides],[NoOfStoreys],[NoOfWarmAir],[OilPumpPresent],[OtherArea],[OtherDescription],[OtherHotWaterInsulationThickness],[OtherHotWaterVolume],[OtherUValue],[PercentDraughtStripped],[PressureTestLeakageRate],[PressureTestPresent],[PrimaryHeatingFuel],[PrimaryHeatingFuel2],[PrimaryHeatingType],[PropertyCode],[RoofLight2AirGap],[RoofLight2Angle],[RoofLight2Area],[RoofLight2Coating],[RoofLight2Construction],[RoofLight2Frame],[RoofLight2Orientation],[RoofLight2UValue],[RoofLight2UValueOverride],[RoofLightAirGap],[RoofLightAngle],[RoofLightArea],[RoofLightCoating],[RoofLightConstruction],[RoofLightFrame],[RoofLightOrientation],[RoofLightUValue],[RoofLightUValueOverride],[RoofType1Area],[RoofType1Construction],[RoofType1Finish],[RoofType1UValue],[RoofType2Area],[RoofType2Construction],[RoofType2Finish],[RoofType2UValue],[RoofType3Area],[RoofType3Construction],[RoofType3Finish],[RoofType3UValue],[SAPrating],[SAPsystem],[SAPvalue],[SAPversion],[SecondaryHeatingSubType],[SecondaryHeatingType],[SecondFloorArea],[SecondFloorHeight],[Shading],[SolarHeatingArea],[SolarHeatingPresent],[StorageCombinationBoiler],[StorageCombinationBoilerAge],[Structure],[SurveyDate],[SurveyorName],[ThermalStoreCPSUAiringCupboard],[ThirdFloorArea],[ThirdFloorHeight],[UnderFloorHeatingType],[VentilationType],[WallType1Area],[WallType1Construction],[WallType1UValue],[WallType2Area],[WallType2Construction],[WallType2UValue],[WallType3Area],[WallType3Construction],[WallType3UValue],[WindowType1AirGap],[WindowType1Area],[WindowType1Coating],[WindowType1Construction],[WindowType1Frame],[WindowType1Orientation],[WindowType1UValue],[WindowType1UValueOverride],[WindowType2AirGap],[WindowType2Area],[WindowType2Coating],[WindowType2Construction],[WindowType2Frame],[WindowType2Orientation],[WindowType2UValue],[WindowType2UValueOverride],[WindowType3AirGap],[WindowType3Area],[WindowType3Coating],[WindowType3Construction],[WindowType3Frame],[WindowType3Orientation],[WindowType3UValue],[WindowType3UValueOverride],[WindowType4AirGap],[WindowType4Area],[WindowType4Coating],[WindowType4Construction],[WindowType4Frame],[WindowType4Orientation],[WindowType4UValue],[WindowType4UValueOverride],[WindowType5AirGap],[WindowType5Area],[WindowType5Coating],[WindowType5Construction],[WindowType5Frame],[WindowType5Orientation],[WindowType5UValue],[WindowType5UValueOverride],[WindowType6AirGap],[WindowType6Area],[WindowType6Coating],[WindowType6Construction],[WindowType6Frame],[WindowType6Orientation],[WindowType6UValue],[WindowType6UValueOverride],[WindowType7AirGap],[WindowType7Area],[WindowType7Coating],[WindowType7Construction],[WindowType7Frame],[WindowType7Orientation],[WindowType7UValue],[WindowType7UValueOverride],[WindowType8AirGap],[WindowType8Area],[WindowType8Coating],[WindowType8Construction],[WindowType8Frame],[WindowType8Orientation],[WindowType8UValue],[WindowType8UValueOverride],[WinterOperatingTemperature],[WoodenFloorPresent],[WoodenFloorSealed] from [Surveys - Energy Survey - Data] where [PropertyCode] in (" + safePropertyCodes + ");";

			// The try encloses only the query and the mapping. The parsing above cannot throw,
			// because TryParse reports failure instead of raising it. Any exception inside the
			// try, including a failed conversion of one column in one row, abandons the whole
			// result rather than skipping that row.
			try
			{
				// Fetches all matching rows in one call into an in-memory DataTable. A long code
				// list is answered by a single statement instead of one query per property, and
				// the whole result is held in memory before mapping begins.
				DataTable results = server.GetDataTable( sqlString );
				// Iterates by index over the fetched rows. With zero rows the body never runs, and
				// the still-empty list is returned from inside the try.
				for ( int i = 0; i < results.Rows.Count; i++ )
				{
					// Rows are taken by position, so the object order in the list mirrors the
					// DataTable order.
					DataRow myRow = results.Rows[i];
				// Creates a new object for every row and appends it only after all its columns are
				// copied, so a half-filled object is never added to the list.
				SAP2001Data sap2001DataIn = new SAP2001Data();
				// Columns are copied in alphabetical order, one property per column. BoilerCode,
				// EnergyCode, PropertyCode and KeepHotElectric go through ConvertAdapter.ToInt32.
				// What a NULL cell becomes in this or any other conversion is decided inside
				// ConvertAdapter, not in this class.
				sap2001DataIn.BoilerCode = ConvertAdapter.ToInt32(myRow["BoilerCode"]);
				// BoilerDatabaseDate and SurveyDate are the only two columns read with
				// ToNullableDateTime, so the object can hold the absence of a date. When saving,
				// the same two properties are the only ones passed through
				// SqlHelpers.ConvertDateSqlString, so each date makes its round trip through a
				// matching pair of helpers.
				sap2001DataIn.BoilerDatabaseDate = ConvertAdapter.ToNullableDateTime(myRow["BoilerDatabaseDate"]);
				// Text columns use ConvertAdapter.ToString. On insert and update, each string
				// property is written back between single quotes after SqlHelpers.SafeSqlLiteral,
				// so a value read here and saved again passes through both helpers on its way back
				// to the table.
				sap2001DataIn.BoilerDatabaseVersion = ConvertAdapter.ToString(myRow["BoilerDatabaseVersion"]);
				// Efficiencies, areas, heights, U-values and similar measures are read as doubles.
				// They are written back unquoted, using the default string conversion of the
				// number.
				sap2001DataIn.BoilerEfficiency = ConvertAdapter.ToDouble(myRow["BoilerEfficiency"]);
				sap2001DataIn.BoilerManufacturer = ConvertAdapter.ToString(myRow["BoilerManufacturer"]);
				sap2001DataIn.BoilerModel = ConvertAdapter.ToString(myRow["BoilerModel"]);
				sap2001DataIn.BoilerOptions = ConvertAdapter.ToString(myRow["BoilerOptions"]);
				sap2001DataIn.BoilerSelect = ConvertAdapter.ToString(myRow["BoilerSelect"]);
				sap2001DataIn.BoilerType = ConvertAdapter.ToString(myRow["BoilerType"]);
				sap2001DataIn.BoilerVersion = ConvertAdapter.ToString(myRow["BoilerVersion"]);
				sap2001DataIn.CarbonIndex = ConvertAdapter.ToDouble(myRow["CarbonIndex"]);
				sap2001DataIn.CarbonValue = ConvertAdapter.ToDouble(myRow["CarbonValue"]);
				sap2001DataIn.CHPElectricalEfficiency = ConvertAdapter.ToDouble(myRow["CHPElectricalEfficiency"]);
				sap2001DataIn.CHPfraction = ConvertAdapter.ToDouble(myRow["CHPfraction"]);
				sap2001DataIn.CHPHeatEfficiency = ConvertAdapter.ToDouble(myRow["CHPHeatEfficiency"]);
				sap2001DataIn.CO2Emissions = ConvertAdapter.ToDouble(myRow["CO2Emissions"]);
				sap2001DataIn.Comments = ConvertAdapter.ToString(myRow["Comments"]);
				// Flags are read with ConvertAdapter.ToBoolean and written with
				// SqlHelpers.ConvertBooleanToBit. That helper's output goes into the statement
				// unquoted, so it has to be a complete SQL value on its own.
				sap2001DataIn.CompensatorPresent = ConvertAdapter.ToBoolean(myRow["CompensatorPresent"]);
				sap2001DataIn.ConsultantName = ConvertAdapter.ToString(myRow["ConsultantName"]);
				// ControlEfficiencyAdjustment is one of the 16-bit columns. The others are the
				// NoOf counts except NoOfShelteredSides, plus PercentDraughtStripped and
				// SAPrating. An exception from ConvertAdapter.ToInt16 here is caught and wrapped
				// like any other mapping failure.
				sap2001DataIn.ControlEfficiencyAdjustment = ConvertAdapter.ToInt16(myRow["ControlEfficiencyAdjustment"]);
				sap2001DataIn.CylinderPresent = ConvertAdapter.ToBoolean(myRow["CylinderPresent"]);
				sap2001DataIn.CylinderStatPresent = ConvertAdapter.ToBoolean(myRow["CylinderStatPresent"]);
				// Door types 1 to 3 each map eight columns: AirGap, Area, Coating, Construction,
				// Description, Frame, HalfGlazed and UValue. Only Area and UValue are numeric, and
				// HalfGlazed is a flag. Adding a door type means extending, in the same way, this
				// block, the two other mapping blocks, both select lists, both INSERT statements
				// and the UPDATE.
				sap2001DataIn.DoorType1AirGap = ConvertAdapter.ToString(myRow["DoorType1AirGap"]);
				sap2001DataIn.DoorType1Area = ConvertAdapter.ToDouble(myRow["DoorType1Area"]);
				sap2001DataIn.DoorType1Coating = ConvertAdapter.ToString(myRow["DoorType1Coating"]);
				sap2001DataIn.DoorType1Construction = ConvertAdapter.ToString(myRow["DoorType1Construction"]);
				sap2001DataIn.DoorType1Description = ConvertAdapter.ToString(myRow["DoorType1Description"]);
				sap2001DataIn.DoorType1Frame = ConvertAdapter.ToString(myRow["DoorType1Frame"]);
				sap2001DataIn.DoorType1HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType1HalfGlazed"]);
				sap2001DataIn.DoorType1UValue = ConvertAdapter.ToDouble(myRow["DoorType1UValue"]);
				sap2001DataIn.DoorType2AirGap = ConvertAdapter.ToString(myRow["DoorType2AirGap"]);
				sap2001DataIn.DoorType2Area = ConvertAdapter.ToDouble(myRow["DoorType2Area"]);
				sap2001DataIn.DoorType2Coating = ConvertAdapter.ToString(myRow["DoorType2Coating"]);
				sap2001DataIn.DoorType2Construction = ConvertAdapter.ToString(myRow["DoorType2Construction"]);
				sap2001DataIn.DoorType2Description = ConvertAdapter.ToString(myRow["DoorType2Description"]);
				sap2001DataIn.DoorType2Frame = ConvertAdapter.ToString(myRow["DoorType2Frame"]);
				sap2001DataIn.DoorType2HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType2HalfGlazed"]);
				sap2001DataIn.DoorType2UValue = ConvertAdapter.ToDouble(myRow["DoorType2UValue"]);
				sap2001DataIn.DoorType3AirGap = ConvertAdapter.ToString(myRow["DoorType3AirGap"]);
				sap2001DataIn.DoorType3Area = ConvertAdapter.ToDouble(myRow["DoorType3Area"]);
				sap2001DataIn.DoorType3Coating = ConvertAdapter.ToString(myRow["DoorType3Coating"]);
				sap2001DataIn.DoorType3Construction = ConvertAdapter.ToString(myRow["DoorType3Construction"]);
				sap2001DataIn.DoorType3Description = ConvertAdapter.ToString(myRow["DoorType3Description"]);
				sap2001DataIn.DoorType3Frame = ConvertAdapter.ToString(myRow["DoorType3Frame"]);
				sap2001DataIn.DoorType3HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType3HalfGlazed"]);
				sap2001DataIn.DoorType3UValue = ConvertAdapter.ToDouble(myRow["DoorType3UValue"]);
				// DraughtLobbyPresent and ElementalCompliance are copied as stored; the class
				// computes nothing from them.
				sap2001DataIn.DraughtLobbyPresent = ConvertAdapter.ToBoolean(myRow["DraughtLobbyPresent"]);
				sap2001DataIn.ElementalCompliance = ConvertAdapter.ToBoolean(myRow["ElementalCompliance"]);
				// EnergyCode is the value that the single-row select, the update and the delete
				// filter on. Copying it onto each object is what lets an object from this list be
				// passed later to UpdateSAP2001Data or DeleteSAP2001Data and reach the same row.
				sap2001DataIn.EnergyCode = ConvertAdapter.ToInt32(myRow["EnergyCode"]);
				sap2001DataIn.EnergyCost = ConvertAdapter.ToDouble(myRow["EnergyCost"]);
				sap2001DataIn.FanAssistedPresent = ConvertAdapter.ToBoolean(myRow["FanAssistedPresent"]);
				// Floor geometry is held per storey for the ground, first, second and third
				// floors, plus LivingRoomArea and OtherArea. All are independent doubles; no
				// totals are formed here and nothing is checked against NoOfStoreys.
				sap2001DataIn.FirstFloorArea = ConvertAdapter.ToDouble(myRow["FirstFloorArea"]);
				sap2001DataIn.FirstFloorHeight = ConvertAdapter.ToDouble(myRow["FirstFloorHeight"]);
				// GasFireEfficiency is the only numeric gas fire column. The four text columns
				// beside it are copied without affecting it.
				sap2001DataIn.GasFireEfficiency = ConvertAdapter.ToDouble(myRow["GasFireEfficiency"]);
				sap2001DataIn.GasFireManufacturer = ConvertAdapter.ToString(myRow["GasFireManufacturer"]);
				sap2001DataIn.GasFireModel = ConvertAdapter.ToString(myRow["GasFireModel"]);
				sap2001DataIn.GasFireSelect = ConvertAdapter.ToString(myRow["GasFireSelect"]);
				sap2001DataIn.GasFireTestMethod = ConvertAdapter.ToString(myRow["GasFireTestMethod"]);
				sap2001DataIn.GroundFloorArea = ConvertAdapter.ToDouble(myRow["GroundFloorArea"]);
				sap2001DataIn.GroundFloorHeight = ConvertAdapter.ToDouble(myRow["GroundFloorHeight"]);
				sap2001DataIn.GroundFloorInsulationThickness = ConvertAdapter.ToString(myRow["GroundFloorInsulationThickness"]);
				sap2001DataIn.GroundFloorInsulationType = ConvertAdapter.ToString(myRow["GroundFloorInsulationType"]);
				sap2001DataIn.GroundFloorPerimeter = ConvertAdapter.ToDouble(myRow["GroundFloorPerimeter"]);
				sap2001DataIn.GroundFloorUValue = ConvertAdapter.ToDouble(myRow["GroundFloorUValue"]);
				sap2001DataIn.HeatingSystemControlType = ConvertAdapter.ToString(myRow["HeatingSystemControlType"]);
				sap2001DataIn.HotWaterHeatingType = ConvertAdapter.ToString(myRow["HotWaterHeatingType"]);
				sap2001DataIn.HotWaterInsulationThickness = ConvertAdapter.ToString(myRow["HotWaterInsulationThickness"]);
				sap2001DataIn.HotWaterInsulationType = ConvertAdapter.ToString(myRow["HotWaterInsulationType"]);
				sap2001DataIn.HotWaterSystemType = ConvertAdapter.ToString(myRow["HotWaterSystemType"]);
				sap2001DataIn.HotWaterThermalStorePresent = ConvertAdapter.ToBoolean(myRow["HotWaterThermalStorePresent"]);
				// HotWaterVolume and HotWaterInsulationThickness are strings, while
				// OtherHotWaterVolume and OtherHotWaterInsulationThickness further down are
				// doubles. The INSERT and UPDATE statements keep the same split: the first pair is
				// quoted and the second is not. Changing the type of one of these properties
				// therefore means changing its quoting in every write statement too, or the
				// generated SQL will not match the column.
				sap2001DataIn.HotWaterVolume = ConvertAdapter.ToString(myRow["HotWaterVolume"]);
				sap2001DataIn.IntegratedThermalStorePresent = ConvertAdapter.ToBoolean(myRow["IntegratedThermalStorePresent"]);
				sap2001DataIn.KeepHotElectric = ConvertAdapter.ToInt32(myRow["KeepHotElectric"]);
				sap2001DataIn.KeepHotFacility = ConvertAdapter.ToString(myRow["KeepHotFacility"]);
				sap2001DataIn.LivingRoomArea = ConvertAdapter.ToDouble(myRow["LivingRoomArea"]);
				sap2001DataIn.MainsDistributionType = ConvertAdapter.ToString(myRow["MainsDistributionType"]);
				sap2001DataIn.NoOfChimneys = ConvertAdapter.ToInt16(myRow["NoOfChimneys"]);
				sap2001DataIn.NoOfFanAssisted = ConvertAdapter.ToInt16(myRow["NoOfFanAssisted"]);
				sap2001DataIn.NoOfFansVents = ConvertAdapter.ToInt16(myRow["NoOfFansVents"]);
				sap2001DataIn.NoOfFlues = ConvertAdapter.ToInt16(myRow["NoOfFlues"]);
				sap2001DataIn.NoOfPumpsHeated = ConvertAdapter.ToInt16(myRow["NoOfPumpsHeated"]);
				sap2001DataIn.NoOfPumpsUnheated = ConvertAdapter.ToInt16(myRow["NoOfPumpsUnheated"]);
				// NoOfShelteredSides is the one NoOf column read as a double rather than Int16. A
				// fractional stored value survives the read and is written back unquoted like the
				// other doubles.
				sap2001DataIn.NoOfShelteredSides = ConvertAdapter.ToDouble(myRow["NoOfShelteredSides"]);
				sap2001DataIn.NoOfStoreys = ConvertAdapter.ToInt16(myRow["NoOfStoreys"]);
				sap2001DataIn.NoOfWarmAir = ConvertAdapter.ToInt16(myRow["NoOfWarmAir"]);
				sap2001DataIn.OilPumpPresent = ConvertAdapter.ToBoolean(myRow["OilPumpPresent"]);
				sap2001DataIn.OtherArea = ConvertAdapter.ToDouble(myRow["OtherArea"]);
				sap2001DataIn.OtherDescription = ConvertAdapter.ToString(myRow["OtherDescription"]);
				sap2001DataIn.OtherHotWaterInsulationThickness = ConvertAdapter.ToDouble(myRow["OtherHotWaterInsulationThickness"]);
				sap2001DataIn.OtherHotWaterVolume = ConvertAdapter.ToDouble(myRow["OtherHotWaterVolume"]);
				sap2001DataIn.OtherUValue = ConvertAdapter.ToDouble(myRow["OtherUValue"]);
				sap2001DataIn.PercentDraughtStripped = ConvertAdapter.ToInt16(myRow["PercentDraughtStripped"]);
				// The leakage rate is copied regardless of PressureTestPresent; nothing in this
				// class makes the flag control whether the value is used.
				sap2001DataIn.PressureTestLeakageRate = ConvertAdapter.ToDouble(myRow["PressureTestLeakageRate"]);
				sap2001DataIn.PressureTestPresent = ConvertAdapter.ToBoolean(myRow["PressureTestPresent"]);
				sap2001DataIn.PrimaryHeatingFuel = ConvertAdapter.ToString(myRow["PrimaryHeatingFuel"]);
				sap2001DataIn.PrimaryHeatingFuel2 = ConvertAdapter.ToString(myRow["PrimaryHeatingFuel2"]);
				sap2001DataIn.PrimaryHeatingType = ConvertAdapter.ToString(myRow["PrimaryHeatingType"]);
				// PropertyCode is the column the IN filter matched, so every object in the
				// returned list has a PropertyCode equal to one of the parsed input codes.
				sap2001DataIn.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
				// The two roof lights are named RoofLight2 and RoofLight, with no 1; RoofLight2
				// comes first only because of alphabetical order. Each has AirGap, Angle, Area,
				// Coating, Construction, Frame, Orientation, UValue and UValueOverride. Angle and
				// Orientation are text, not numbers.
				sap2001DataIn.RoofLight2AirGap = ConvertAdapter.ToString(myRow["RoofLight2AirGap"]);
				sap2001DataIn.RoofLight2Angle = ConvertAdapter.ToString(myRow["RoofLight2Angle"]);
				sap2001DataIn.RoofLight2Area = ConvertAdapter.ToDouble(myRow["RoofLight2Area"]);
				sap2001DataIn.RoofLight2Coating = ConvertAdapter.ToString(myRow["RoofLight2Coating"]);
				sap2001DataIn.RoofLight2Construction = ConvertAdapter.ToString(myRow["RoofLight2Construction"]);
				sap2001DataIn.RoofLight2Frame = ConvertAdapter.ToString(myRow["RoofLight2Frame"]);
				sap2001DataIn.RoofLight2Orientation = ConvertAdapter.ToString(myRow["RoofLight2Orientation"]);
				sap2001DataIn.RoofLight2UValue = ConvertAdapter.ToDouble(myRow["RoofLight2UValue"]);
				sap2001DataIn.RoofLight2UValueOverride = ConvertAdapter.ToBoolean(myRow["RoofLight2UValueOverride"]);
				sap2001DataIn.RoofLightAirGap = ConvertAdapter.ToString(myRow["RoofLightAirGap"]);
				sap2001DataIn.RoofLightAngle = ConvertAdapter.ToString(myRow["RoofLightAngle"]);
				sap2001DataIn.RoofLightArea = ConvertAdapter.ToDouble(myRow["RoofLightArea"]);
				sap2001DataIn.RoofLightCoating = ConvertAdapter.ToString(myRow["RoofLightCoating"]);
				sap2001DataIn.RoofLightConstruction = ConvertAdapter.ToString(myRow["RoofLightConstruction"]);
				sap2001DataIn.RoofLightFrame = ConvertAdapter.ToString(myRow["RoofLightFrame"]);
				sap2001DataIn.RoofLightOrientation = ConvertAdapter.ToString(myRow["RoofLightOrientation"]);
				sap2001DataIn.RoofLightUValue = ConvertAdapter.ToDouble(myRow["RoofLightUValue"]);
				sap2001DataIn.RoofLightUValueOverride = ConvertAdapter.ToBoolean(myRow["RoofLightUValueOverride"]);
				// Roof types 1 to 3 map Area and UValue as doubles and Construction and Finish as
				// text.
				sap2001DataIn.RoofType1Area = ConvertAdapter.ToDouble(myRow["RoofType1Area"]);
				sap2001DataIn.RoofType1Construction = ConvertAdapter.ToString(myRow["RoofType1Construction"]);
				sap2001DataIn.RoofType1Finish = ConvertAdapter.ToString(myRow["RoofType1Finish"]);
				sap2001DataIn.RoofType1UValue = ConvertAdapter.ToDouble(myRow["RoofType1UValue"]);
				sap2001DataIn.RoofType2Area = ConvertAdapter.ToDouble(myRow["RoofType2Area"]);
				sap2001DataIn.RoofType2Construction = ConvertAdapter.ToString(myRow["RoofType2Construction"]);
				sap2001DataIn.RoofType2Finish = ConvertAdapter.ToString(myRow["RoofType2Finish"]);
				sap2001DataIn.RoofType2UValue = ConvertAdapter.ToDouble(myRow["RoofType2UValue"]);
				sap2001DataIn.RoofType3Area = ConvertAdapter.ToDouble(myRow["RoofType3Area"]);
				sap2001DataIn.RoofType3Construction = ConvertAdapter.ToString(myRow["RoofType3Construction"]);
				sap2001DataIn.RoofType3Finish = ConvertAdapter.ToString(myRow["RoofType3Finish"]);
				sap2001DataIn.RoofType3UValue = ConvertAdapter.ToDouble(myRow["RoofType3UValue"]);
				// SAPrating is read as a 16-bit integer while SAPvalue is a double, so the two SAP
				// figures have different numeric types on the object.
				sap2001DataIn.SAPrating = ConvertAdapter.ToInt16(myRow["SAPrating"]);
				sap2001DataIn.SAPsystem = ConvertAdapter.ToString(myRow["SAPsystem"]);
				sap2001DataIn.SAPvalue = ConvertAdapter.ToDouble(myRow["SAPvalue"]);
				sap2001DataIn.SAPversion = ConvertAdapter.ToString(myRow["SAPversion"]);
				sap2001DataIn.SecondaryHeatingSubType = ConvertAdapter.ToString(myRow["SecondaryHeatingSubType"]);
				sap2001DataIn.SecondaryHeatingType = ConvertAdapter.ToString(myRow["SecondaryHeatingType"]);
				sap2001DataIn.SecondFloorArea = ConvertAdapter.ToDouble(myRow["SecondFloorArea"]);
				sap2001DataIn.SecondFloorHeight = ConvertAdapter.ToDouble(myRow["SecondFloorHeight"]);
				sap2001DataIn.Shading = ConvertAdapter.ToString(myRow["Shading"]);
				sap2001DataIn.SolarHeatingArea = ConvertAdapter.ToDouble(myRow["SolarHeatingArea"]);
				sap2001DataIn.SolarHeatingPresent = ConvertAdapter.ToBoolean(myRow["SolarHeatingPresent"]);
				sap2001DataIn.StorageCombinationBoiler = ConvertAdapter.ToString(myRow["StorageCombinationBoiler"]);
				sap2001DataIn.StorageCombinationBoilerAge = ConvertAdapter.ToString(myRow["StorageCombinationBoilerAge"]);
				sap2001DataIn.Structure = ConvertAdapter.ToString(myRow["Structure"]);
				sap2001DataIn.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]);
				sap2001DataIn.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]);
				sap2001DataIn.ThermalStoreCPSUAiringCupboard = ConvertAdapter.ToBoolean(myRow["ThermalStoreCPSUAiringCupboard"]);
				sap2001DataIn.ThirdFloorArea = ConvertAdapter.ToDouble(myRow["ThirdFloorArea"]);
				sap2001DataIn.ThirdFloorHeight = ConvertAdapter.ToDouble(myRow["ThirdFloorHeight"]);
				sap2001DataIn.UnderFloorHeatingType = ConvertAdapter.ToString(myRow["UnderFloorHeatingType"]);
				sap2001DataIn.VentilationType = ConvertAdapter.ToString(myRow["VentilationType"]);
				// Wall types 1 to 3 map Area and UValue as doubles and Construction as text.
				// Unlike roofs, walls have no Finish column.
				sap2001DataIn.WallType1Area = ConvertAdapter.ToDouble(myRow["WallType1Area"]);
				sap2001DataIn.WallType1Construction = ConvertAdapter.ToString(myRow["WallType1Construction"]);
				sap2001DataIn.WallType1UValue = ConvertAdapter.ToDouble(myRow["WallType1UValue"]);
				sap2001DataIn.WallType2Area = ConvertAdapter.ToDouble(myRow["WallType2Area"]);
				sap2001DataIn.WallType2Construction = ConvertAdapter.ToString(myRow["WallType2Construction"]);
				sap2001DataIn.WallType2UValue = ConvertAdapter.ToDouble(myRow["WallType2UValue"]);
				sap2001DataIn.WallType3Area = ConvertAdapter.ToDouble(myRow["WallType3Area"]);
				sap2001DataIn.WallType3Construction = ConvertAdapter.ToString(myRow["WallType3Construction"]);
				sap2001DataIn.WallType3UValue = ConvertAdapter.ToDouble(myRow["WallType3UValue"]);
				// Window types 1 to 8 each map AirGap, Area, Coating, Construction, Frame,
				// Orientation, UValue and UValueOverride. The override flag is stored beside the
				// U-value, but nothing here chooses between values on its account; both are copied
				// as stored.
				sap2001DataIn.WindowType1AirGap = ConvertAdapter.ToString(myRow["WindowType1AirGap"]);
				sap2001DataIn.WindowType1Area = ConvertAdapter.ToDouble(myRow["WindowType1Area"]);
				sap2001DataIn.WindowType1Coating = ConvertAdapter.ToString(myRow["WindowType1Coating"]);
				sap2001DataIn.WindowType1Construction = ConvertAdapter.ToString(myRow["WindowType1Construction"]);
				sap2001DataIn.WindowType1Frame = ConvertAdapter.ToString(myRow["WindowType1Frame"]);
				sap2001DataIn.WindowType1Orientation = ConvertAdapter.ToString(myRow["WindowType1Orientation"]);
				sap2001DataIn.WindowType1UValue = ConvertAdapter.ToDouble(myRow["WindowType1UValue"]);
				sap2001DataIn.WindowType1UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType1UValueOverride"]);
				sap2001DataIn.WindowType2AirGap = ConvertAdapter.ToString(myRow["WindowType2AirGap"]);
				sap2001DataIn.WindowType2Area = ConvertAdapter.ToDouble(myRow["WindowType2Area"]);
				sap2001DataIn.WindowType2Coating = ConvertAdapter.ToString(myRow["WindowType2Coating"]);
				sap2001DataIn.WindowType2Construction = ConvertAdapter.ToString(myRow["WindowType2Construction"]);
				sap2001DataIn.WindowType2Frame = ConvertAdapter.ToString(myRow["WindowType2Frame"]);
				sap2001DataIn.WindowType2Orientation = ConvertAdapter.ToString(myRow["WindowType2Orientation"]);
				sap2001DataIn.WindowType2UValue = ConvertAdapter.ToDouble(myRow["WindowType2UValue"]);
				sap2001DataIn.WindowType2UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType2UValueOverride"]);
				sap2001DataIn.WindowType3AirGap = ConvertAdapter.ToString(myRow["WindowType3AirGap"]);
				sap2001DataIn.WindowType3Area = ConvertAdapter.ToDouble(myRow["WindowType3Area"]);
				sap2001DataIn.WindowType3Coating = ConvertAdapter.ToString(myRow["WindowType3Coating"]);
				sap2001DataIn.WindowType3Construction = ConvertAdapter.ToString(myRow["WindowType3Construction"]);
				sap2001DataIn.WindowType3Frame = ConvertAdapter.ToString(myRow["WindowType3Frame"]);
				sap2001DataIn.WindowType3Orientation = ConvertAdapter.ToString(myRow["WindowType3Orientation"]);
				sap2001DataIn.WindowType3UValue = ConvertAdapter.ToDouble(myRow["WindowType3UValue"]);
				sap2001DataIn.WindowType3UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType3UValueOverride"]);
				sap2001DataIn.WindowType4AirGap = ConvertAdapter.ToString(myRow["WindowType4AirGap"]);
				sap2001DataIn.WindowType4Area = ConvertAdapter.ToDouble(myRow["WindowType4Area"]);
				sap2001DataIn.WindowType4Coating = ConvertAdapter.ToString(myRow["WindowType4Coating"]);
				sap2001DataIn.WindowType4Construction = ConvertAdapter.ToString(myRow["WindowType4Construction"]);
				sap2001DataIn.WindowType4Frame = ConvertAdapter.ToString(myRow["WindowType4Frame"]);
				sap2001DataIn.WindowType4Orientation = ConvertAdapter.ToString(myRow["WindowType4Orientation"]);
				sap2001DataIn.WindowType4UValue = ConvertAdapter.ToDouble(myRow["WindowType4UValue"]);
				sap2001DataIn.WindowType4UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType4UValueOverride"]);
				sap2001DataIn.WindowType5AirGap = ConvertAdapter.ToString(myRow["WindowType5AirGap"]);
				sap2001DataIn.WindowType5Area = ConvertAdapter.ToDouble(myRow["WindowType5Area"]);
				sap2001DataIn.WindowType5Coating = ConvertAdapter.ToString(myRow["WindowType5Coating"]);
				sap2001DataIn.WindowType5Construction = ConvertAdapter.ToString(myRow["WindowType5Construction"]);
				sap2001DataIn.WindowType5Frame = ConvertAdapter.ToString(myRow["WindowType5Frame"]);
				sap2001DataIn.WindowType5Orientation = ConvertAdapter.ToString(myRow["WindowType5Orientation"]);
				sap2001DataIn.WindowType5UValue = ConvertAdapter.ToDouble(myRow["WindowType5UValue"]);
				sap2001DataIn.WindowType5UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType5UValueOverride"]);
				sap2001DataIn.WindowType6AirGap = ConvertAdapter.ToString(myRow["WindowType6AirGap"]);
				sap2001DataIn.WindowType6Area = ConvertAdapter.ToDouble(myRow["WindowType6Area"]);
				sap2001DataIn.WindowType6Coating = ConvertAdapter.ToString(myRow["WindowType6Coating"]);
				sap2001DataIn.WindowType6Construction = ConvertAdapter.ToString(myRow["WindowType6Construction"]);
				sap2001DataIn.WindowType6Frame = ConvertAdapter.ToString(myRow["WindowType6Frame"]);
				sap2001DataIn.WindowType6Orientation = ConvertAdapter.ToString(myRow["WindowType6Orientation"]);
				sap2001DataIn.WindowType6UValue = ConvertAdapter.ToDouble(myRow["WindowType6UValue"]);
				sap2001DataIn.WindowType6UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType6UValueOverride"]);
				sap2001DataIn.WindowType7AirGap = ConvertAdapter.ToString(myRow["WindowType7AirGap"]);
				sap2001DataIn.WindowType7Area = ConvertAdapter.ToDouble(myRow["WindowType7Area"]);
				sap2001DataIn.WindowType7Coating = ConvertAdapter.ToString(myRow["WindowType7Coating"]);
				sap2001DataIn.WindowType7Construction = ConvertAdapter.ToString(myRow["WindowType7Construction"]);
				sap2001DataIn.WindowType7Frame = ConvertAdapter.ToString(myRow["WindowType7Frame"]);
				sap2001DataIn.WindowType7Orientation = ConvertAdapter.ToString(myRow["WindowType7Orientation"]);
				sap2001DataIn.WindowType7UValue = ConvertAdapter.ToDouble(myRow["WindowType7UValue"]);
				sap2001DataIn.WindowType7UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType7UValueOverride"]);
				sap2001DataIn.WindowType8AirGap = ConvertAdapter.ToString(myRow["WindowType8AirGap"]);
				sap2001DataIn.WindowType8Area = ConvertAdapter.ToDouble(myRow["WindowType8Area"]);
				sap2001DataIn.WindowType8Coating = ConvertAdapter.ToString(myRow["WindowType8Coating"]);
				sap2001DataIn.WindowType8Construction = ConvertAdapter.ToString(myRow["WindowType8Construction"]);
				sap2001DataIn.WindowType8Frame = ConvertAdapter.ToString(myRow["WindowType8Frame"]);
				sap2001DataIn.WindowType8Orientation = ConvertAdapter.ToString(myRow["WindowType8Orientation"]);
				sap2001DataIn.WindowType8UValue = ConvertAdapter.ToDouble(myRow["WindowType8UValue"]);
				sap2001DataIn.WindowType8UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType8UValueOverride"]);
				sap2001DataIn.WinterOperatingTemperature = ConvertAdapter.ToString(myRow["WinterOperatingTemperature"]);
				// WoodenFloorSealed is copied independently of WoodenFloorPresent; no rule in this
				// class ties the two flags together.
				sap2001DataIn.WoodenFloorPresent = ConvertAdapter.ToBoolean(myRow["WoodenFloorPresent"]);
				sap2001DataIn.WoodenFloorSealed = ConvertAdapter.ToBoolean(myRow["WoodenFloorSealed"]);
				// The object is added in DataTable order, once every column of its row has
				// converted.
				sap2001dataInList.Add(sap2001DataIn);
				}
				// Returned from inside the try, so reaching this line means every row mapped
				// without an exception.
				return sap2001dataInList;
			}
			catch(Exception exc)
			{
				// Rethrows any failure as a DataAccessException built from the statement and the
				// original exception. The statement already holds the expanded IN list, so whoever
				// handles the exception can see exactly which codes were queried.
				throw new DataAccessException(sqlString, exc);
			}
		}

		/// <summary>
		/// Selects a SAP2001Data from the database by primary key
		/// </summary>
		/// <returns>A new SAP2001Data instance filled from the database</returns>
		public SAP2001Data SelectSAP2001Data(int EnergyCode, SQLServer server)
		{
			// Looks up a single survey by EnergyCode. The int key is appended directly: key 42
			// ends the statement with "where [EnergyCode] = 42;", and a negative key such as -5
			// gives "= -5", which is still valid SQL. The column list matches SelectSAP2001DataIn
			// and the names read below.
			string sqlString = "select [BoilerCode],[BoilerDatabaseDate],[BoilerDatabaseVersion],[BoilerEfficiency],[BoilerManufacturer],[BoilerModel],[BoilerOptions],[BoilerSelect],[BoilerType],[BoilerVersion],[CarbonIndex],[CarbonValue],[CHPElectricalEfficiency],[CHPfraction],[CHPHeatEfficiency],[CO2Emissions],[Comments],[CompensatorPresent],[ConsultantName],[ControlEfficiencyAdjustment],[CylinderPresent],[CylinderStatPresent],[DoorType1AirGap],[DoorType1Area],[DoorType1Coating],[DoorType1Construction],[DoorType1Description],[DoorType1Frame],[DoorType1HalfGlazed],[DoorType1UValue],[DoorType2AirGap],[DoorType2Area],[DoorType2Coating],[DoorType2Construction],[DoorType2Description],[DoorType2Frame],[DoorType2HalfGlazed],[DoorType2UValue],[DoorType3AirGap],[DoorType3Area],[DoorType3Coating],[DoorType3Construction],[DoorType3Description],[DoorType3Frame],[DoorType3HalfGlazed],[DoorType3UValue],[DraughtLobbyPresent],[ElementalCompliance],[EnergyCode],[EnergyCost],[FanAssistedPresent],[FirstFloorArea],[FirstFloorHeight],[GasFireEfficiency],[GasFireManufacturer],[GasFireModel],[GasFireSelect],[GasFireTestMethod],[GroundFloorArea],[GroundFloorHeight],[GroundFloorInsulationThickness],[GroundFloorInsulationType],[GroundFloorPerimeter],[GroundFloorUValue],[HeatingSystemControlType],[HotWaterHeatingType],[HotWaterInsulationThickness],[HotWaterInsulationType],[HotWaterSystemType],[HotWaterThermalStorePresent],[HotWaterVolume],[IntegratedThermalStorePresent],[KeepHotElectric],[KeepHotFacility],[LivingRoomArea],[MainsDistributionType],[NoOfChimneys],[NoOfFanAssisted],[NoOfFansVents],[NoOfFlues],[NoOfPumpsHeated],[NoOfPumpsUnheated],[NoOfShelteredSides],[NoOfStoreys],[NoOfWarmAir],[OilPumpPresent],[OtherArea],[OtherDescription],[OtherHotWaterInsulationThickness],[OtherHotWaterVolume],[OtherUValue],[PercentDraughtStripped],[PressureTestLeakageRate],[PressureTestPresent],[PrimaryHeatingFuel],[PrimaryHeatingFuel2],[PrimaryHeatingType],[PropertyCode],[RoofLight2AirGap],[RoofLight2Angle],[RoofLight2Area],[RoofLight2Coating],[RoofLight2Construction],[RoofLight2Frame],[RoofLight2Orientation],[RoofLight2UValue],[RoofLight2UValueOverride],[RoofLightAirGap],[RoofLightAngle],[RoofLightArea],[RoofLightCoating],[RoofLightConstruction],[RoofLightFrame],[RoofLightOrientation],[RoofLightUValue],[RoofLightUValueOverride],[RoofType1Area],[RoofType1Construction],[RoofType1Finish],[RoofType1UValue],[RoofType2Area],[RoofType2Construction],[RoofType2Finish],[RoofType2UValue],[RoofType3Area],[RoofType3Construction],[RoofType3Finish],[RoofType3UValue],[SAPrating],[SAPsystem],[SAPvalue],[SAPversion],[SecondaryHeatingSubType],[SecondaryHeatingType],[SecondFloorArea],[SecondFloorHeight],[Shading],[SolarHeatingArea],[SolarHeatingPresent],[StorageCombinationBoiler],[StorageCombinationBoilerAge],[Structure],[SurveyDate],[SurveyorName],[ThermalStoreCPSUAiringCupboard],[ThirdFloorArea],[ThirdFloorHeight],[UnderFloorHeatingType],[VentilationType],[WallType1Area],[WallType1Construction],[WallType1UValue],[WallType2Area],[WallType2Construction],[WallType2UValue],[WallType3Area],[WallType3Construction],[WallType3UValue],[WindowType1AirGap],[WindowType1Area],[WindowType1Coating],[WindowType1Construction],[WindowType1Frame],[WindowType1Orientation],[WindowType1UValue],[WindowType1UValueOverride],[WindowType2AirGap],[WindowType2Area],[WindowType2Coating],[WindowType2Construction],[WindowType2Frame],[WindowType2Orientation],[WindowType2UValue],[WindowType2UValueOverride],[WindowType3AirGap],[WindowType3Area],[WindowType3Coating],[WindowType3Construction],[WindowType3Frame],[WindowType3Orientation],[WindowType3UValue],[WindowType3UValueOverride],[WindowType4AirGap],[WindowType4Area],[WindowType4Coating],[WindowType4Construction],[WindowType4Frame],[WindowType4Orientation],[WindowType4UValue],[WindowType4UValueOverride],[WindowType5AirGap],[WindowType5Area],[WindowType5Coating],[WindowType5Construction],[WindowType5Frame],[WindowType5Orientation],[WindowType5UValue],[WindowType5UValueOverride],[WindowType6AirGap],[WindowType6Area],[WindowType6Coating],[WindowType6Construction],[WindowType6Frame],[WindowType6Orientation],[WindowType6UValue],[WindowType6UValueOverride],[WindowType7AirGap],[WindowType7Area],[WindowType7Coating],[WindowType7Construction],[WindowType7Frame],[WindowType7Orientation],[WindowType7UValue],[WindowType7UValueOverride],[WindowType8AirGap],[WindowType8Area],[WindowType8Coating],[WindowType8Construction],[WindowType8Frame],[WindowType8Orientation],[WindowType8UValue],[WindowType8UValueOverride],[WinterOperatingTemperature],[WoodenFloorPresent],[WoodenFloorSealed] from [Surveys - Energy Survey - Data] where [EnergyCode] = " + EnergyCode + ";";

			// The fetch and the mapping share one try, so a missing column or a failed conversion
			// is reported together with this statement text.
			try
			{
     // GetDataRow returns a single DataRow rather than a table, and only that row is mapped.
     DataRow myRow = server.GetDataRow(sqlString);

     // A null row means the key was not found, and the method returns null instead of throwing.
     // Callers, including the one-argument overload, receive null and must test for it before use.
     // GetEnergyCode behaves differently: it turns a missing row into an exception.
     if (myRow == null)
      return null;

				// From here to the return, the mapping repeats the loop body of
				// SelectSAP2001DataIn and the body of DataRowToSAP2001Data column for column. The
				// three copies have to stay identical for all three read paths to build the same
				// object from the same row.
				SAP2001Data sap2001DataOut = new SAP2001Data();
				sap2001DataOut.BoilerCode = ConvertAdapter.ToInt32(myRow["BoilerCode"]);
				sap2001DataOut.BoilerDatabaseDate = ConvertAdapter.ToNullableDateTime(myRow["BoilerDatabaseDate"]);
				sap2001DataOut.BoilerDatabaseVersion = ConvertAdapter.ToString(myRow["BoilerDatabaseVersion"]);
				sap2001DataOut.BoilerEfficiency = ConvertAdapter.ToDouble(myRow["BoilerEfficiency"]);
				sap2001DataOut.BoilerManufacturer = ConvertAdapter.ToString(myRow["BoilerManufacturer"]);
				sap2001DataOut.BoilerModel = ConvertAdapter.ToString(myRow["BoilerModel"]);
				sap2001DataOut.BoilerOptions = ConvertAdapter.ToString(myRow["BoilerOptions"]);
				sap2001DataOut.BoilerSelect = ConvertAdapter.ToString(myRow["BoilerSelect"]);
				sap2001DataOut.BoilerType = ConvertAdapter.ToString(myRow["BoilerType"]);
				sap2001DataOut.BoilerVersion = ConvertAdapter.ToString(myRow["BoilerVersion"]);
				sap2001DataOut.CarbonIndex = ConvertAdapter.ToDouble(myRow["CarbonIndex"]);
				sap2001DataOut.CarbonValue = ConvertAdapter.ToDouble(myRow["CarbonValue"]);
				sap2001DataOut.CHPElectricalEfficiency = ConvertAdapter.ToDouble(myRow["CHPElectricalEfficiency"]);
				sap2001DataOut.CHPfraction = ConvertAdapter.ToDouble(myRow["CHPfraction"]);
				sap2001DataOut.CHPHeatEfficiency = ConvertAdapter.ToDouble(myRow["CHPHeatEfficiency"]);
				sap2001DataOut.CO2Emissions = ConvertAdapter.ToDouble(myRow["CO2Emissions"]);
				sap2001DataOut.Comments = ConvertAdapter.ToString(myRow["Comments"]);
				sap2001DataOut.CompensatorPresent = ConvertAdapter.ToBoolean(myRow["CompensatorPresent"]);
				sap2001DataOut.ConsultantName = ConvertAdapter.ToString(myRow["ConsultantName"]);
				sap2001DataOut.ControlEfficiencyAdjustment = ConvertAdapter.ToInt16(myRow["ControlEfficiencyAdjustment"]);
				sap2001DataOut.CylinderPresent = ConvertAdapter.ToBoolean(myRow["CylinderPresent"]);
				sap2001DataOut.CylinderStatPresent = ConvertAdapter.ToBoolean(myRow["CylinderStatPresent"]);
				sap2001DataOut.DoorType1AirGap = ConvertAdapter.ToString(myRow["DoorType1AirGap"]);
				sap2001DataOut.DoorType1Area = ConvertAdapter.ToDouble(myRow["DoorType1Area"]);
				sap2001DataOut.DoorType1Coating = ConvertAdapter.ToString(myRow["DoorType1Coating"]);
				sap2001DataOut.DoorType1Construction = ConvertAdapter.ToString(myRow["DoorType1Construction"]);
				sap2001DataOut.DoorType1Description = ConvertAdapter.ToString(myRow["DoorType1Description"]);
				sap2001DataOut.DoorType1Frame = ConvertAdapter.ToString(myRow["DoorType1Frame"]);
				sap2001DataOut.DoorType1HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType1HalfGlazed"]);
				sap2001DataOut.DoorType1UValue = ConvertAdapter.ToDouble(myRow["DoorType1UValue"]);
				sap2001DataOut.DoorType2AirGap = ConvertAdapter.ToString(myRow["DoorType2AirGap"]);
				sap2001DataOut.DoorType2Area = ConvertAdapter.ToDouble(myRow["DoorType2Area"]);
				sap2001DataOut.DoorType2Coating = ConvertAdapter.ToString(myRow["DoorType2Coating"]);
				sap2001DataOut.DoorType2Construction = ConvertAdapter.ToString(myRow["DoorType2Construction"]);
				sap2001DataOut.DoorType2Description = ConvertAdapter.ToString(myRow["DoorType2Description"]);
				sap2001DataOut.DoorType2Frame = ConvertAdapter.ToString(myRow["DoorType2Frame"]);
				sap2001DataOut.DoorType2HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType2HalfGlazed"]);
				sap2001DataOut.DoorType2UValue = ConvertAdapter.ToDouble(myRow["DoorType2UValue"]);
				sap2001DataOut.DoorType3AirGap = ConvertAdapter.ToString(myRow["DoorType3AirGap"]);
				sap2001DataOut.DoorType3Area = ConvertAdapter.ToDouble(myRow["DoorType3Area"]);
				sap2001DataOut.DoorType3Coating = ConvertAdapter.ToString(myRow["DoorType3Coating"]);
				sap2001DataOut.DoorType3Construction = ConvertAdapter.ToString(myRow["DoorType3Construction"]);
				sap2001DataOut.DoorType3Description = ConvertAdapter.ToString(myRow["DoorType3Description"]);
				sap2001DataOut.DoorType3Frame = ConvertAdapter.ToString(myRow["DoorType3Frame"]);
				sap2001DataOut.DoorType3HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType3HalfGlazed"]);
				sap2001DataOut.DoorType3UValue = ConvertAdapter.ToDouble(myRow["DoorType3UValue"]);
				sap2001DataOut.DraughtLobbyPresent = ConvertAdapter.ToBoolean(myRow["DraughtLobbyPresent"]);
				sap2001DataOut.ElementalCompliance = ConvertAdapter.ToBoolean(myRow["ElementalCompliance"]);
				// The EnergyCode property is taken from the row rather than from the argument. For
				// a found row they are the same number, because the row was selected by it.
				sap2001DataOut.EnergyCode = ConvertAdapter.ToInt32(myRow["EnergyCode"]);
				sap2001DataOut.EnergyCost = ConvertAdapter.ToDouble(myRow["EnergyCost"]);
				sap2001DataOut.FanAssistedPresent = ConvertAdapter.ToBoolean(myRow["FanAssistedPresent"]);
				sap2001DataOut.FirstFloorArea = ConvertAdapter.ToDouble(myRow["FirstFloorArea"]);
				sap2001DataOut.FirstFloorHeight = ConvertAdapter.ToDouble(myRow["FirstFloorHeight"]);
				sap2001DataOut.GasFireEfficiency = ConvertAdapter.ToDouble(myRow["GasFireEfficiency"]);
				sap2001DataOut.GasFireManufacturer = ConvertAdapter.ToString(myRow["GasFireManufacturer"]);
				sap2001DataOut.GasFireModel = ConvertAdapter.ToString(myRow["GasFireModel"]);
				sap2001DataOut.GasFireSelect = ConvertAdapter.ToString(myRow["GasFireSelect"]);
				sap2001DataOut.GasFireTestMethod = ConvertAdapter.ToString(myRow["GasFireTestMethod"]);
				sap2001DataOut.GroundFloorArea = ConvertAdapter.ToDouble(myRow["GroundFloorArea"]);
				sap2001DataOut.GroundFloorHeight = ConvertAdapter.ToDouble(myRow["GroundFloorHeight"]);
				sap2001DataOut.GroundFloorInsulationThickness = ConvertAdapter.ToString(myRow["GroundFloorInsulationThickness"]);
				sap2001DataOut.GroundFloorInsulationType = ConvertAdapter.ToString(myRow["GroundFloorInsulationType"]);
				sap2001DataOut.GroundFloorPerimeter = ConvertAdapter.ToDouble(myRow["GroundFloorPerimeter"]);
				sap2001DataOut.GroundFloorUValue = ConvertAdapter.ToDouble(myRow["GroundFloorUValue"]);
				sap2001DataOut.HeatingSystemControlType = ConvertAdapter.ToString(myRow["HeatingSystemControlType"]);
				sap2001DataOut.HotWaterHeatingType = ConvertAdapter.ToString(myRow["HotWaterHeatingType"]);
				sap2001DataOut.HotWaterInsulationThickness = ConvertAdapter.ToString(myRow["HotWaterInsulationThickness"]);
				sap2001DataOut.HotWaterInsulationType = ConvertAdapter.ToString(myRow["HotWaterInsulationType"]);
				sap2001DataOut.HotWaterSystemType = ConvertAdapter.ToString(myRow["HotWaterSystemType"]);
				sap2001DataOut.HotWaterThermalStorePresent = ConvertAdapter.ToBoolean(myRow["HotWaterThermalStorePresent"]);
				sap2001DataOut.HotWaterVolume = ConvertAdapter.ToString(myRow["HotWaterVolume"]);
				// IntegratedThermalStorePresent and HotWaterThermalStorePresent are separate
				// flags, each copied from its own column.
				sap2001DataOut.IntegratedThermalStorePresent = ConvertAdapter.ToBoolean(myRow["IntegratedThermalStorePresent"]);
				sap2001DataOut.KeepHotElectric = ConvertAdapter.ToInt32(myRow["KeepHotElectric"]);
				sap2001DataOut.KeepHotFacility = ConvertAdapter.ToString(myRow["KeepHotFacility"]);
				sap2001DataOut.LivingRoomArea = ConvertAdapter.ToDouble(myRow["LivingRoomArea"]);
				sap2001DataOut.MainsDistributionType = ConvertAdapter.ToString(myRow["MainsDistributionType"]);
				sap2001DataOut.NoOfChimneys = ConvertAdapter.ToInt16(myRow["NoOfChimneys"]);
				sap2001DataOut.NoOfFanAssisted = ConvertAdapter.ToInt16(myRow["NoOfFanAssisted"]);
				sap2001DataOut.NoOfFansVents = ConvertAdapter.ToInt16(myRow["NoOfFansVents"]);
				sap2001DataOut.NoOfFlues = ConvertAdapter.ToInt16(myRow["NoOfFlues"]);
				sap2001DataOut.NoOfPumpsHeated = ConvertAdapter.ToInt16(myRow["NoOfPumpsHeated"]);
				sap2001DataOut.NoOfPumpsUnheated = ConvertAdapter.ToInt16(myRow["NoOfPumpsUnheated"]);
				sap2001DataOut.NoOfShelteredSides = ConvertAdapter.ToDouble(myRow["NoOfShelteredSides"]);
				sap2001DataOut.NoOfStoreys = ConvertAdapter.ToInt16(myRow["NoOfStoreys"]);
				sap2001DataOut.NoOfWarmAir = ConvertAdapter.ToInt16(myRow["NoOfWarmAir"]);
				sap2001DataOut.OilPumpPresent = ConvertAdapter.ToBoolean(myRow["OilPumpPresent"]);
				sap2001DataOut.OtherArea = ConvertAdapter.ToDouble(myRow["OtherArea"]);
				sap2001DataOut.OtherDescription = ConvertAdapter.ToString(myRow["OtherDescription"]);
				sap2001DataOut.OtherHotWaterInsulationThickness = ConvertAdapter.ToDouble(myRow["OtherHotWaterInsulationThickness"]);
				sap2001DataOut.OtherHotWaterVolume = ConvertAdapter.ToDouble(myRow["OtherHotWaterVolume"]);
				sap2001DataOut.OtherUValue = ConvertAdapter.ToDouble(myRow["OtherUValue"]);
				sap2001DataOut.PercentDraughtStripped = ConvertAdapter.ToInt16(myRow["PercentDraughtStripped"]);
				sap2001DataOut.PressureTestLeakageRate = ConvertAdapter.ToDouble(myRow["PressureTestLeakageRate"]);
				sap2001DataOut.PressureTestPresent = ConvertAdapter.ToBoolean(myRow["PressureTestPresent"]);
				sap2001DataOut.PrimaryHeatingFuel = ConvertAdapter.ToString(myRow["PrimaryHeatingFuel"]);
				sap2001DataOut.PrimaryHeatingFuel2 = ConvertAdapter.ToString(myRow["PrimaryHeatingFuel2"]);
				sap2001DataOut.PrimaryHeatingType = ConvertAdapter.ToString(myRow["PrimaryHeatingType"]);
				// PropertyCode links the survey to a property. It is the column that GetEnergyCode
				// and the IN filter search by. The UPDATE rewrites it from the object, so changing
				// it on the object and saving moves the survey to another property code.
				sap2001DataOut.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
				sap2001DataOut.RoofLight2AirGap = ConvertAdapter.ToString(myRow["RoofLight2AirGap"]);
				sap2001DataOut.RoofLight2Angle = ConvertAdapter.ToString(myRow["RoofLight2Angle"]);
				sap2001DataOut.RoofLight2Area = ConvertAdapter.ToDouble(myRow["RoofLight2Area"]);
				sap2001DataOut.RoofLight2Coating = ConvertAdapter.ToString(myRow["RoofLight2Coating"]);
				sap2001DataOut.RoofLight2Construction = ConvertAdapter.ToString(myRow["RoofLight2Construction"]);
				sap2001DataOut.RoofLight2Frame = ConvertAdapter.ToString(myRow["RoofLight2Frame"]);
				sap2001DataOut.RoofLight2Orientation = ConvertAdapter.ToString(myRow["RoofLight2Orientation"]);
				sap2001DataOut.RoofLight2UValue = ConvertAdapter.ToDouble(myRow["RoofLight2UValue"]);
				// RoofLight2UValueOverride and RoofLightUValueOverride are flags stored beside
				// their U-values and copied unchanged.
				sap2001DataOut.RoofLight2UValueOverride = ConvertAdapter.ToBoolean(myRow["RoofLight2UValueOverride"]);
				sap2001DataOut.RoofLightAirGap = ConvertAdapter.ToString(myRow["RoofLightAirGap"]);
				sap2001DataOut.RoofLightAngle = ConvertAdapter.ToString(myRow["RoofLightAngle"]);
				sap2001DataOut.RoofLightArea = ConvertAdapter.ToDouble(myRow["RoofLightArea"]);
				sap2001DataOut.RoofLightCoating = ConvertAdapter.ToString(myRow["RoofLightCoating"]);
				sap2001DataOut.RoofLightConstruction = ConvertAdapter.ToString(myRow["RoofLightConstruction"]);
				sap2001DataOut.RoofLightFrame = ConvertAdapter.ToString(myRow["RoofLightFrame"]);
				sap2001DataOut.RoofLightOrientation = ConvertAdapter.ToString(myRow["RoofLightOrientation"]);
				sap2001DataOut.RoofLightUValue = ConvertAdapter.ToDouble(myRow["RoofLightUValue"]);
				sap2001DataOut.RoofLightUValueOverride = ConvertAdapter.ToBoolean(myRow["RoofLightUValueOverride"]);
				sap2001DataOut.RoofType1Area = ConvertAdapter.ToDouble(myRow["RoofType1Area"]);
				sap2001DataOut.RoofType1Construction = ConvertAdapter.ToString(myRow["RoofType1Construction"]);
				sap2001DataOut.RoofType1Finish = ConvertAdapter.ToString(myRow["RoofType1Finish"]);
				sap2001DataOut.RoofType1UValue = ConvertAdapter.ToDouble(myRow["RoofType1UValue"]);
				sap2001DataOut.RoofType2Area = ConvertAdapter.ToDouble(myRow["RoofType2Area"]);
				sap2001DataOut.RoofType2Construction = ConvertAdapter.ToString(myRow["RoofType2Construction"]);
				sap2001DataOut.RoofType2Finish = ConvertAdapter.ToString(myRow["RoofType2Finish"]);
				sap2001DataOut.RoofType2UValue = ConvertAdapter.ToDouble(myRow["RoofType2UValue"]);
				sap2001DataOut.RoofType3Area = ConvertAdapter.ToDouble(myRow["RoofType3Area"]);
				sap2001DataOut.RoofType3Construction = ConvertAdapter.ToString(myRow["RoofType3Construction"]);
				sap2001DataOut.RoofType3Finish = ConvertAdapter.ToString(myRow["RoofType3Finish"]);
				sap2001DataOut.RoofType3UValue = ConvertAdapter.ToDouble(myRow["RoofType3UValue"]);
				sap2001DataOut.SAPrating = ConvertAdapter.ToInt16(myRow["SAPrating"]);
				sap2001DataOut.SAPsystem = ConvertAdapter.ToString(myRow["SAPsystem"]);
				sap2001DataOut.SAPvalue = ConvertAdapter.ToDouble(myRow["SAPvalue"]);
				sap2001DataOut.SAPversion = ConvertAdapter.ToString(myRow["SAPversion"]);
				sap2001DataOut.SecondaryHeatingSubType = ConvertAdapter.ToString(myRow["SecondaryHeatingSubType"]);
				sap2001DataOut.SecondaryHeatingType = ConvertAdapter.ToString(myRow["SecondaryHeatingType"]);
				sap2001DataOut.SecondFloorArea = ConvertAdapter.ToDouble(myRow["SecondFloorArea"]);
				sap2001DataOut.SecondFloorHeight = ConvertAdapter.ToDouble(myRow["SecondFloorHeight"]);
				sap2001DataOut.Shading = ConvertAdapter.ToString(myRow["Shading"]);
				sap2001DataOut.SolarHeatingArea = ConvertAdapter.ToDouble(myRow["SolarHeatingArea"]);
				sap2001DataOut.SolarHeatingPresent = ConvertAdapter.ToBoolean(myRow["SolarHeatingPresent"]);
				sap2001DataOut.StorageCombinationBoiler = ConvertAdapter.ToString(myRow["StorageCombinationBoiler"]);
				sap2001DataOut.StorageCombinationBoilerAge = ConvertAdapter.ToString(myRow["StorageCombinationBoilerAge"]);
				sap2001DataOut.Structure = ConvertAdapter.ToString(myRow["Structure"]);
				sap2001DataOut.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]);
				sap2001DataOut.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]);
				sap2001DataOut.ThermalStoreCPSUAiringCupboard = ConvertAdapter.ToBoolean(myRow["ThermalStoreCPSUAiringCupboard"]);
				sap2001DataOut.ThirdFloorArea = ConvertAdapter.ToDouble(myRow["ThirdFloorArea"]);
				sap2001DataOut.ThirdFloorHeight = ConvertAdapter.ToDouble(myRow["ThirdFloorHeight"]);
				sap2001DataOut.UnderFloorHeatingType = ConvertAdapter.ToString(myRow["UnderFloorHeatingType"]);
				sap2001DataOut.VentilationType = ConvertAdapter.ToString(myRow["VentilationType"]);
				sap2001DataOut.WallType1Area = ConvertAdapter.ToDouble(myRow["WallType1Area"]);
				sap2001DataOut.WallType1Construction = ConvertAdapter.ToString(myRow["WallType1Construction"]);
				sap2001DataOut.WallType1UValue = ConvertAdapter.ToDouble(myRow["WallType1UValue"]);
				sap2001DataOut.WallType2Area = ConvertAdapter.ToDouble(myRow["WallType2Area"]);
				sap2001DataOut.WallType2Construction = ConvertAdapter.ToString(myRow["WallType2Construction"]);
				sap2001DataOut.WallType2UValue = ConvertAdapter.ToDouble(myRow["WallType2UValue"]);
				sap2001DataOut.WallType3Area = ConvertAdapter.ToDouble(myRow["WallType3Area"]);
				sap2001DataOut.WallType3Construction = ConvertAdapter.ToString(myRow["WallType3Construction"]);
				sap2001DataOut.WallType3UValue = ConvertAdapter.ToDouble(myRow["WallType3UValue"]);
				// All eight window types are copied even when a survey records fewer windows.
				// Unused slots come through with whatever ConvertAdapter produces for their stored
				// values.
				sap2001DataOut.WindowType1AirGap = ConvertAdapter.ToString(myRow["WindowType1AirGap"]);
				sap2001DataOut.WindowType1Area = ConvertAdapter.ToDouble(myRow["WindowType1Area"]);
				sap2001DataOut.WindowType1Coating = ConvertAdapter.ToString(myRow["WindowType1Coating"]);
				sap2001DataOut.WindowType1Construction = ConvertAdapter.ToString(myRow["WindowType1Construction"]);
				sap2001DataOut.WindowType1Frame = ConvertAdapter.ToString(myRow["WindowType1Frame"]);
				sap2001DataOut.WindowType1Orientation = ConvertAdapter.ToString(myRow["WindowType1Orientation"]);
				sap2001DataOut.WindowType1UValue = ConvertAdapter.ToDouble(myRow["WindowType1UValue"]);
				sap2001DataOut.WindowType1UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType1UValueOverride"]);
				sap2001DataOut.WindowType2AirGap = ConvertAdapter.ToString(myRow["WindowType2AirGap"]);
				sap2001DataOut.WindowType2Area = ConvertAdapter.ToDouble(myRow["WindowType2Area"]);
				sap2001DataOut.WindowType2Coating = ConvertAdapter.ToString(myRow["WindowType2Coating"]);
				sap2001DataOut.WindowType2Construction = ConvertAdapter.ToString(myRow["WindowType2Construction"]);
				sap2001DataOut.WindowType2Frame = ConvertAdapter.ToString(myRow["WindowType2Frame"]);
				sap2001DataOut.WindowType2Orientation = ConvertAdapter.ToString(myRow["WindowType2Orientation"]);
				sap2001DataOut.WindowType2UValue = ConvertAdapter.ToDouble(myRow["WindowType2UValue"]);
				sap2001DataOut.WindowType2UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType2UValueOverride"]);
				sap2001DataOut.WindowType3AirGap = ConvertAdapter.ToString(myRow["WindowType3AirGap"]);
				sap2001DataOut.WindowType3Area = ConvertAdapter.ToDouble(myRow["WindowType3Area"]);
				sap2001DataOut.WindowType3Coating = ConvertAdapter.ToString(myRow["WindowType3Coating"]);
				sap2001DataOut.WindowType3Construction = ConvertAdapter.ToString(myRow["WindowType3Construction"]);
				sap2001DataOut.WindowType3Frame = ConvertAdapter.ToString(myRow["WindowType3Frame"]);
				sap2001DataOut.WindowType3Orientation = ConvertAdapter.ToString(myRow["WindowType3Orientation"]);
				sap2001DataOut.WindowType3UValue = ConvertAdapter.ToDouble(myRow["WindowType3UValue"]);
				sap2001DataOut.WindowType3UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType3UValueOverride"]);
				sap2001DataOut.WindowType4AirGap = ConvertAdapter.ToString(myRow["WindowType4AirGap"]);
				sap2001DataOut.WindowType4Area = ConvertAdapter.ToDouble(myRow["WindowType4Area"]);
				sap2001DataOut.WindowType4Coating = ConvertAdapter.ToString(myRow["WindowType4Coating"]);
				sap2001DataOut.WindowType4Construction = ConvertAdapter.ToString(myRow["WindowType4Construction"]);
				sap2001DataOut.WindowType4Frame = ConvertAdapter.ToString(myRow["WindowType4Frame"]);
				sap2001DataOut.WindowType4Orientation = ConvertAdapter.ToString(myRow["WindowType4Orientation"]);
				sap2001DataOut.WindowType4UValue = ConvertAdapter.ToDouble(myRow["WindowType4UValue"]);
				sap2001DataOut.WindowType4UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType4UValueOverride"]);
				sap2001DataOut.WindowType5AirGap = ConvertAdapter.ToString(myRow["WindowType5AirGap"]);
				sap2001DataOut.WindowType5Area = ConvertAdapter.ToDouble(myRow["WindowType5Area"]);
				sap2001DataOut.WindowType5Coating = ConvertAdapter.ToString(myRow["WindowType5Coating"]);
				sap2001DataOut.WindowType5Construction = ConvertAdapter.ToString(myRow["WindowType5Construction"]);
				sap2001DataOut.WindowType5Frame = ConvertAdapter.ToString(myRow["WindowType5Frame"]);
				sap2001DataOut.WindowType5Orientation = ConvertAdapter.ToString(myRow["WindowType5Orientation"]);
				sap2001DataOut.WindowType5UValue = ConvertAdapter.ToDouble(myRow["WindowType5UValue"]);
				sap2001DataOut.WindowType5UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType5UValueOverride"]);
				sap2001DataOut.WindowType6AirGap = ConvertAdapter.ToString(myRow["WindowType6AirGap"]);
				sap2001DataOut.WindowType6Area = ConvertAdapter.ToDouble(myRow["WindowType6Area"]);
				sap2001DataOut.WindowType6Coating = ConvertAdapter.ToString(myRow["WindowType6Coating"]);
				sap2001DataOut.WindowType6Construction = ConvertAdapter.ToString(myRow["WindowType6Construction"]);
				sap2001DataOut.WindowType6Frame = ConvertAdapter.ToString(myRow["WindowType6Frame"]);
				sap2001DataOut.WindowType6Orientation = ConvertAdapter.ToString(myRow["WindowType6Orientation"]);
				sap2001DataOut.WindowType6UValue = ConvertAdapter.ToDouble(myRow["WindowType6UValue"]);
				sap2001DataOut.WindowType6UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType6UValueOverride"]);
				sap2001DataOut.WindowType7AirGap = ConvertAdapter.ToString(myRow["WindowType7AirGap"]);
				sap2001DataOut.WindowType7Area = ConvertAdapter.ToDouble(myRow["WindowType7Area"]);
				sap2001DataOut.WindowType7Coating = ConvertAdapter.ToString(myRow["WindowType7Coating"]);
				sap2001DataOut.WindowType7Construction = ConvertAdapter.ToString(myRow["WindowType7Construction"]);
				sap2001DataOut.WindowType7Frame = ConvertAdapter.ToString(myRow["WindowType7Frame"]);
				sap2001DataOut.WindowType7Orientation = ConvertAdapter.ToString(myRow["WindowType7Orientation"]);
				sap2001DataOut.WindowType7UValue = ConvertAdapter.ToDouble(myRow["WindowType7UValue"]);
				sap2001DataOut.WindowType7UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType7UValueOverride"]);
				sap2001DataOut.WindowType8AirGap = ConvertAdapter.ToString(myRow["WindowType8AirGap"]);
				sap2001DataOut.WindowType8Area = ConvertAdapter.ToDouble(myRow["WindowType8Area"]);
				sap2001DataOut.WindowType8Coating = ConvertAdapter.ToString(myRow["WindowType8Coating"]);
				sap2001DataOut.WindowType8Construction = ConvertAdapter.ToString(myRow["WindowType8Construction"]);
				sap2001DataOut.WindowType8Frame = ConvertAdapter.ToString(myRow["WindowType8Frame"]);
				sap2001DataOut.WindowType8Orientation = ConvertAdapter.ToString(myRow["WindowType8Orientation"]);
				sap2001DataOut.WindowType8UValue = ConvertAdapter.ToDouble(myRow["WindowType8UValue"]);
				sap2001DataOut.WindowType8UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType8UValueOverride"]);
				// WinterOperatingTemperature is stored as text and is quoted as a string literal
				// when written back.
				sap2001DataOut.WinterOperatingTemperature = ConvertAdapter.ToString(myRow["WinterOperatingTemperature"]);
				sap2001DataOut.WoodenFloorPresent = ConvertAdapter.ToBoolean(myRow["WoodenFloorPresent"]);
				sap2001DataOut.WoodenFloorSealed = ConvertAdapter.ToBoolean(myRow["WoodenFloorSealed"]);
				// Returned inside the try; the catch below is reached only when the fetch or one
				// of the conversions throws.
				return sap2001DataOut;
			}
			catch(Exception exc)
			{
				// Rethrows as DataAccessException with the statement text, so the key that was
				// looked up appears in the exception.
				throw new DataAccessException(sqlString, exc);
			}
		}

		/// <summary>
		/// Inserts a SAP2001Data into the database
		/// </summary>
		public void CreateSAP2001Data(SAP2001Data sap2001dataIn, SQLServer server)
		{
			// Builds one INSERT that lists every mapped column except EnergyCode, followed by a
			// VALUES list in the same order. The two lists pair up by position only, so adding or
			// removing a column means editing both at the same place. Strings go between single
			// quotes around SqlHelpers.SafeSqlLiteral, flags through ConvertBooleanToBit, and the
			// two dates through ConvertDateSqlString with no added quotes. Numbers are appended in
			// their default string form. Because EnergyCode is left out, its value comes from the
			// table and is not copied back onto the object.
			string sqlString = "insert into [Surveys - Energy Survey - Data] ([BoilerCode],[BoilerDatabaseDate],[BoilerDatabaseVersion],[BoilerEfficiency],[BoilerManufacturer],[BoilerModel],[BoilerOptions],[BoilerSelect],[BoilerType],[BoilerVersion],[CarbonIndex],[CarbonValue],[CHPElectricalEfficiency],[CHPfraction],[CHPHeatEfficiency],[CO2Emissions],[Comments],[CompensatorPresent],[ConsultantName],[ControlEfficiencyAdjustment],[CylinderPresent],[CylinderStatPresent],[DoorType1AirGap],[DoorType1Area],[DoorType1Coating],[DoorType1Construction],[DoorType1Description],[DoorType1Frame],[DoorType1HalfGlazed],[DoorType1UValue],[DoorType2AirGap],[DoorType2Area],[DoorType2Coating],[DoorType2Construction],[DoorType2Description],[DoorType2Frame],[DoorType2HalfGlazed],[DoorType2UValue],[DoorType3AirGap],[DoorType3Area],[DoorType3Coating],[DoorType3Construction],[DoorType3Description],[DoorType3Frame],[DoorType3HalfGlazed],[DoorType3UValue],[DraughtLobbyPresent],[ElementalCompliance],[EnergyCost],[FanAssistedPresent],[FirstFloorArea],[FirstFloorHeight],[GasFireEfficiency],[GasFireManufacturer],[GasFireModel],[GasFireSelect],[GasFireTestMethod],[GroundFloorArea],[GroundFloorHeight],[GroundFloorInsulationThickness],[GroundFloorInsulationType],[GroundFloorPerimeter],[GroundFloorUValue],[HeatingSystemControlType],[HotWaterHeatingType],[HotWaterInsulationThickness],[HotWaterInsulationType],[HotWaterSystemType],[HotWaterThermalStorePresent],[HotWaterVolume],[IntegratedThermalStorePresent],[KeepHotElectric],[KeepHotFacility],[LivingRoomArea],[MainsDistributionType],[NoOfChimneys],[NoOfFanAssisted],[NoOfFansVents],[NoOfFlues],[NoOfPumpsHeated],[NoOfPumpsUnheated],[NoOfShelteredSides],[NoOfStoreys],[NoOfWarmAir],[OilPumpPresent],[OtherArea],[OtherDescription],[OtherHotWaterInsulationThickness],[OtherHotWaterVolume],[OtherUValue],[PercentDraughtStripped],[PressureTestLeakageRate],[PressureTestPresent],[PrimaryHeatingFuel],[PrimaryHeatingFuel2],[PrimaryHeatingType],[PropertyCode],[RoofLight2AirGap],[RoofLight2Angle],[RoofLight2Area],[RoofLight2Coating],[RoofLight2Construction],[RoofLight2Frame],[RoofLight2Orientation],[RoofLight2UValue],[RoofLight2UValueOverride],[RoofLightAirGap],[RoofLightAngle],[RoofLightArea],[RoofLightCoating],[RoofLightConstruction],[RoofLightFrame],[RoofLightOrientation],[RoofLightUValue],[RoofLightUValueOverride],[RoofType1Area],[RoofType1Construction],[RoofType1Finish],[RoofType1UValue],[RoofType2Area],[RoofType2Construction],[RoofType2Finish],[RoofType2UValue],[RoofType3Area],[RoofType3Construction],[RoofType3Finish],[RoofType3UValue],[SAPrating],[SAPsystem],[SAPvalue],[SAPversion],[SecondaryHeatingSubType],[SecondaryHeatingType],[SecondFloorArea],[SecondFloorHeight],[Shading],[SolarHeatingArea],[SolarHeatingPresent],[StorageCombinationBoiler],[StorageCombinationBoilerAge],[Structure],[SurveyDate],[SurveyorName],[ThermalStoreCPSUAiringCupboard],[ThirdFloorArea],[ThirdFloorHeight],[UnderFloorHeatingType],[VentilationType],[WallType1Area],[WallType1Construction],[WallType1UValue],[WallType2Area],[WallType2Construction],[WallType2UValue],[WallType3Area],[WallType3Construction],[WallType3UValue],[WindowType1AirGap],[WindowType1Area],[WindowType1Coating],[WindowType1Construction],[WindowType1Frame],[WindowType1Orientation],[WindowType1UValue],[WindowType1UValueOverride],[WindowType2AirGap],[WindowType2Area],[WindowType2Coating],[WindowType2Construction],[WindowType2Frame],[WindowType2Orientation],[WindowType2UValue],[WindowType2UValueOverride],[WindowType3AirGap],[WindowType3Area],[WindowType3Coating],[WindowType3Construction],[WindowType3Frame],[WindowType3Orientation],[WindowType3UValue],[WindowType3UValueOverride],[WindowType4AirGap],[WindowType4Area],[WindowType4Coating],[WindowType4Construction],[WindowType4Frame],[WindowType4Orientation],[WindowType4UValue],[WindowType4UValueOverride],[WindowType5AirGap],[WindowType5Area],[WindowType5Coating],[WindowType5Construction],[WindowType5Frame],[WindowType5Orientation],[WindowType5UValue],[WindowType5UValueOverride],[WindowType6AirGap],[WindowType6Area],[WindowType6Coating],[WindowType6Construction],[WindowType6Frame],[WindowType6Orientation],[WindowType6UValue],[WindowType6UValueOverride],[WindowType7AirGap],[WindowType7Area],[WindowType7Coating],[WindowType7Construction],[WindowType7Frame],[WindowType7Orientation],[WindowType7UValue],[WindowType7UValueOverride],[WindowType8AirGap],[WindowType8Area],[WindowType8Coating],[WindowType8Construction],[WindowType8Frame],[WindowType8Orientation],[WindowType8UValue],[WindowType8UValueOverride],[WinterOperatingTemperature],[WoodenFloorPresent],[WoodenFloorSealed]) values (" + sap2001dataIn.BoilerCode + ", " + SqlHelpers.ConvertDateSqlString(sap2001dataIn.BoilerDatabaseDate) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerDatabaseVersion) + "'" 
				+ ", " + sap2001dataIn.BoilerEfficiency + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerManufacturer) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerModel) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerOptions) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerSelect) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerType) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerVersion) + "'" 
				+ ", " + sap2001dataIn.CarbonIndex + ", " + sap2001dataIn.CarbonValue + ", " + sap2001dataIn.CHPElectricalEfficiency + ", " + sap2001dataIn.CHPfraction + ", " + sap2001dataIn.CHPHeatEfficiency + ", " + sap2001dataIn.CO2Emissions + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.Comments) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.CompensatorPresent) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.ConsultantName) + "'" 
				+ ", " + sap2001dataIn.ControlEfficiencyAdjustment + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.CylinderPresent) + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.CylinderStatPresent) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1AirGap) + "'" 
				+ ", " + sap2001dataIn.DoorType1Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1Description) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1Frame) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.DoorType1HalfGlazed) + ", " + sap2001dataIn.DoorType1UValue + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2AirGap) + "'" 
				+ ", " + sap2001dataIn.DoorType2Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2Description) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2Frame) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.DoorType2HalfGlazed) + ", " + sap2001dataIn.DoorType2UValue + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3AirGap) + "'" 
				+ ", " + sap2001dataIn.DoorType3Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3Description) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3Frame) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.DoorType3HalfGlazed) + ", " + sap2001dataIn.DoorType3UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.DraughtLobbyPresent) + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.ElementalCompliance) + ", " + sap2001dataIn.EnergyCost + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.FanAssistedPresent) + ", " + sap2001dataIn.FirstFloorArea + ", " + sap2001dataIn.FirstFloorHeight + ", " + sap2001dataIn.GasFireEfficiency + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GasFireManufacturer) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GasFireModel) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GasFireSelect) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GasFireTestMethod) + "'" 
				+ ", " + sap2001dataIn.GroundFloorArea + ", " + sap2001dataIn.GroundFloorHeight + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GroundFloorInsulationThickness) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GroundFloorInsulationType) + "'" 
				+ ", " + sap2001dataIn.GroundFloorPerimeter + ", " + sap2001dataIn.GroundFloorUValue + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HeatingSystemControlType) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterHeatingType) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterInsulationThickness) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterInsulationType) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterSystemType) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.HotWaterThermalStorePresent) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterVolume) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.IntegratedThermalStorePresent) + ", " + sap2001dataIn.KeepHotElectric + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.KeepHotFacility) + "'" 
				+ ", " + sap2001dataIn.LivingRoomArea + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.MainsDistributionType) + "'" 
				+ ", " + sap2001dataIn.NoOfChimneys + ", " + sap2001dataIn.NoOfFanAssisted + ", " + sap2001dataIn.NoOfFansVents + ", " + sap2001dataIn.NoOfFlues + ", " + sap2001dataIn.NoOfPumpsHeated + ", " + sap2001dataIn.NoOfPumpsUnheated + ", " + sap2001dataIn.NoOfShelteredSides + ", " + sap2001dataIn.NoOfStoreys + ", " + sap2001dataIn.NoOfWarmAir + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.OilPumpPresent) + ", " + sap2001dataIn.OtherArea + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.OtherDescription) + "'" 
				+ ", " + sap2001dataIn.OtherHotWaterInsulationThickness + ", " + sap2001dataIn.OtherHotWaterVolume + ", " + sap2001dataIn.OtherUValue + ", " + sap2001dataIn.PercentDraughtStripped + ", " + sap2001dataIn.PressureTestLeakageRate + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.PressureTestPresent) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.PrimaryHeatingFuel) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.PrimaryHeatingFuel2) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.PrimaryHeatingType) + "'" 
				+ ", " + sap2001dataIn.PropertyCode + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2AirGap) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Angle) + "'" 
				+ ", " + sap2001dataIn.RoofLight2Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Orientation) + "'" 
				+ ", " + sap2001dataIn.RoofLight2UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.RoofLight2UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightAirGap) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightAngle) + "'" 
				+ ", " + sap2001dataIn.RoofLightArea + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightCoating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightConstruction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightFrame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightOrientation) + "'" 
				+ ", " + sap2001dataIn.RoofLightUValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.RoofLightUValueOverride) + ", " + sap2001dataIn.RoofType1Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType1Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType1Finish) + "'" 
				+ ", " + sap2001dataIn.RoofType1UValue + ", " + sap2001dataIn.RoofType2Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType2Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType2Finish) + "'" 
				+ ", " + sap2001dataIn.RoofType2UValue + ", " + sap2001dataIn.RoofType3Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType3Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType3Finish) + "'" 
				+ ", " + sap2001dataIn.RoofType3UValue + ", " + sap2001dataIn.SAPrating + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SAPsystem) + "'" 
				+ ", " + sap2001dataIn.SAPvalue + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SAPversion) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SecondaryHeatingSubType) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SecondaryHeatingType) + "'" 
				+ ", " + sap2001dataIn.SecondFloorArea + ", " + sap2001dataIn.SecondFloorHeight + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.Shading) + "'" 
				+ ", " + sap2001dataIn.SolarHeatingArea + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.SolarHeatingPresent) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.StorageCombinationBoiler) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.StorageCombinationBoilerAge) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.Structure) + "'" 
				+ ", " + SqlHelpers.ConvertDateSqlString(sap2001dataIn.SurveyDate) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SurveyorName) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.ThermalStoreCPSUAiringCupboard) + ", " + sap2001dataIn.ThirdFloorArea + ", " + sap2001dataIn.ThirdFloorHeight + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.UnderFloorHeatingType) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.VentilationType) + "'" 
				+ ", " + sap2001dataIn.WallType1Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WallType1Construction) + "'" 
				+ ", " + sap2001dataIn.WallType1UValue + ", " + sap2001dataIn.WallType2Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WallType2Construction) + "'" 
				+ ", " + sap2001dataIn.WallType2UValue + ", " + sap2001dataIn.WallType3Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WallType3Construction) + "'" 
				+ ", " + sap2001dataIn.WallType3UValue + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType1Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType1UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType1UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType2Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType2UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType2UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType3Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType3UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType3UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType4Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType4UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType4UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType5Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType5UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType5UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType6Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType6UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType6UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType7Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType7UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType7UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType8Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType8UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType8UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WinterOperatingTemperature) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WoodenFloorPresent) + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WoodenFloorSealed) + ")";

			// The statement above is built outside the try. An exception while reading the
			// object's properties, for example when the object itself is null, therefore reaches
			// the caller unwrapped rather than as DataAccessException.
			try
			{
				// Runs the INSERT without reading anything back, so the EnergyCode given to the
				// new row is not known afterwards. A caller that needs it has to query for it, for
				// example through GetEnergyCode with the row's PropertyCode.
				server.Execute(sqlString);
			}
			catch(Exception exc)
			{
				// Database failures come back as a DataAccessException holding the whole INSERT
				// text, which contains every field value of the object.
				throw new DataAccessException(sqlString, exc);
			}
		}

		/// <summary>
		/// Inserts a row using the EnergyCode already on the object instead of leaving it to the
		/// table, so a survey can be copied or recreated under a chosen key. It is the only method
		/// here that writes EnergyCode explicitly. SelectNextAvaliableIdentity returns one more
		/// than the largest stored key, a value that fits this method. Whether the table accepts an
		/// explicit or repeated key is up to the database, and a refusal arrives as
		/// DataAccessException.
		/// </summary>
		public void CreateSAP2001DataCopy(SAP2001Data sap2001dataIn, SQLServer server)
		{
			// Identical to the statement in CreateSAP2001Data, except that [EnergyCode] heads the
			// column list and the object's EnergyCode heads the VALUES list. The remaining columns
			// and values must stay in step with that statement and with each other by position.
			// Here too, the output of ConvertDateSqlString is inserted without surrounding quotes,
			// so the helper has to produce a complete SQL value on its own.
			string sqlString = "insert into [Surveys - Energy Survey - Data] ([EnergyCode], [BoilerCode],[BoilerDatabaseDate],[BoilerDatabaseVersion],[BoilerEfficiency],[BoilerManufacturer],[BoilerModel],[BoilerOptions],[BoilerSelect],[BoilerType],[BoilerVersion],[CarbonIndex],[CarbonValue],[CHPElectricalEfficiency],[CHPfraction],[CHPHeatEfficiency],[CO2Emissions],[Comments],[CompensatorPresent],[ConsultantName],[ControlEfficiencyAdjustment],[CylinderPresent],[CylinderStatPresent],[DoorType1AirGap],[DoorType1Area],[DoorType1Coating],[DoorType1Construction],[DoorType1Description],[DoorType1Frame],[DoorType1HalfGlazed],[DoorType1UValue],[DoorType2AirGap],[DoorType2Area],[DoorType2Coating],[DoorType2Construction],[DoorType2Description],[DoorType2Frame],[DoorType2HalfGlazed],[DoorType2UValue],[DoorType3AirGap],[DoorType3Area],[DoorType3Coating],[DoorType3Construction],[DoorType3Description],[DoorType3Frame],[DoorType3HalfGlazed],[DoorType3UValue],[DraughtLobbyPresent],[ElementalCompliance],[EnergyCost],[FanAssistedPresent],[FirstFloorArea],[FirstFloorHeight],[GasFireEfficiency],[GasFireManufacturer],[GasFireModel],[GasFireSelect],[GasFireTestMethod],[GroundFloorArea],[GroundFloorHeight],[GroundFloorInsulationThickness],[GroundFloorInsulationType],[GroundFloorPerimeter],[GroundFloorUValue],[HeatingSystemControlType],[HotWaterHeatingType],[HotWaterInsulationThickness],[HotWaterInsulationType],[HotWaterSystemType],[HotWaterThermalStorePresent],[HotWaterVolume],[IntegratedThermalStorePresent],[KeepHotElectric],[KeepHotFacility],[LivingRoomArea],[MainsDistributionType],[NoOfChimneys],[NoOfFanAssisted],[NoOfFansVents],[NoOfFlues],[NoOfPumpsHeated],[NoOfPumpsUnheated],[NoOfShelteredSides],[NoOfStoreys],[NoOfWarmAir],[OilPumpPresent],[OtherArea],[OtherDescription],[OtherHotWaterInsulationThickness],[OtherHotWaterVolume],[OtherUValue],[PercentDraughtStripped],[PressureTestLeakageRate],[PressureTestPresent],[PrimaryHeatingFuel],[PrimaryHeatingFuel2],[PrimaryHeatingType],[PropertyCode],[RoofLight2AirGap],[RoofLight2Angle],[RoofLight2Area],[RoofLight2Coating],[RoofLight2Construction],[RoofLight2Frame],[RoofLight2Orientation],[RoofLight2UValue],[RoofLight2UValueOverride],[RoofLightAirGap],[RoofLightAngle],[RoofLightArea],[RoofLightCoating],[RoofLightConstruction],[RoofLightFrame],[RoofLightOrientation],[RoofLightUValue],[RoofLightUValueOverride],[RoofType1Area],[RoofType1Construction],[RoofType1Finish],[RoofType1UValue],[RoofType2Area],[RoofType2Construction],[RoofType2Finish],[RoofType2UValue],[RoofType3Area],[RoofType3Construction],[RoofType3Finish],[RoofType3UValue],[SAPrating],[SAPsystem],[SAPvalue],[SAPversion],[SecondaryHeatingSubType],[SecondaryHeatingType],[SecondFloorArea],[SecondFloorHeight],[Shading],[SolarHeatingArea],[SolarHeatingPresent],[StorageCombinationBoiler],[StorageCombinationBoilerAge],[Structure],[SurveyDate],[SurveyorName],[ThermalStoreCPSUAiringCupboard],[ThirdFloorArea],[ThirdFloorHeight],[UnderFloorHeatingType],[VentilationType],[WallType1Area],[WallType1Construction],[WallType1UValue],[WallType2Area],[WallType2Construction],[WallType2UValue],[WallType3Area],[WallType3Construction],[WallType3UValue],[WindowType1AirGap],[WindowType1Area],[WindowType1Coating],[WindowType1Construction],[WindowType1Frame],[WindowType1Orientation],[WindowType1UValue],[WindowType1UValueOverride],[WindowType2AirGap],[WindowType2Area],[WindowType2Coating],[WindowType2Construction],[WindowType2Frame],[WindowType2Orientation],[WindowType2UValue],[WindowType2UValueOverride],[WindowType3AirGap],[WindowType3Area],[WindowType3Coating],[WindowType3Construction],[WindowType3Frame],[WindowType3Orientation],[WindowType3UValue],[WindowType3UValueOverride],[WindowType4AirGap],[WindowType4Area],[WindowType4Coating],[WindowType4Construction],[WindowType4Frame],[WindowType4Orientation],[WindowType4UValue],[WindowType4UValueOverride],[WindowType5AirGap],[WindowType5Area],[WindowType5Coating],[WindowType5Construction],[WindowType5Frame],[WindowType5Orientation],[WindowType5UValue],[WindowType5UValueOverride],[WindowType6AirGap],[WindowType6Area],[WindowType6Coating],[WindowType6Construction],[WindowType6Frame],[WindowType6Orientation],[WindowType6UValue],[WindowType6UValueOverride],[WindowType7AirGap],[WindowType7Area],[WindowType7Coating],[WindowType7Construction],[WindowType7Frame],[WindowType7Orientation],[WindowType7UValue],[WindowType7UValueOverride],[WindowType8AirGap],[WindowType8Area],[WindowType8Coating],[WindowType8Construction],[WindowType8Frame],[WindowType8Orientation],[WindowType8UValue],[WindowType8UValueOverride],[WinterOperatingTemperature],[WoodenFloorPresent],[WoodenFloorSealed]) values (" + sap2001dataIn.EnergyCode + ", " + sap2001dataIn.BoilerCode + ", " + SqlHelpers.ConvertDateSqlString(sap2001dataIn.BoilerDatabaseDate) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerDatabaseVersion) + "'" 
				+ ", " + sap2001dataIn.BoilerEfficiency + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerManufacturer) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerModel) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerOptions) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerSelect) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerType) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerVersion) + "'" 
				+ ", " + sap2001dataIn.CarbonIndex + ", " + sap2001dataIn.CarbonValue + ", " + sap2001dataIn.CHPElectricalEfficiency + ", " + sap2001dataIn.CHPfraction + ", " + sap2001dataIn.CHPHeatEfficiency + ", " + sap2001dataIn.CO2Emissions + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.Comments) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.CompensatorPresent) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.ConsultantName) + "'" 
				+ ", " + sap2001dataIn.ControlEfficiencyAdjustment + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.CylinderPresent) + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.CylinderStatPresent) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1AirGap) + "'" 
				+ ", " + sap2001dataIn.DoorType1Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1Description) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1Frame) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.DoorType1HalfGlazed) + ", " + sap2001dataIn.DoorType1UValue + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2AirGap) + "'" 
				+ ", " + sap2001dataIn.DoorType2Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2Description) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2Frame) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.DoorType2HalfGlazed) + ", " + sap2001dataIn.DoorType2UValue + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3AirGap) + "'" 
				+ ", " + sap2001dataIn.DoorType3Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3Description) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3Frame) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.DoorType3HalfGlazed) + ", " + sap2001dataIn.DoorType3UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.DraughtLobbyPresent) + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.ElementalCompliance) + ", " + sap2001dataIn.EnergyCost + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.FanAssistedPresent) + ", " + sap2001dataIn.FirstFloorArea + ", " + sap2001dataIn.FirstFloorHeight + ", " + sap2001dataIn.GasFireEfficiency + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GasFireManufacturer) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GasFireModel) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GasFireSelect) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GasFireTestMethod) + "'" 
				+ ", " + sap2001dataIn.GroundFloorArea + ", " + sap2001dataIn.GroundFloorHeight + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GroundFloorInsulationThickness) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GroundFloorInsulationType) + "'" 
				+ ", " + sap2001dataIn.GroundFloorPerimeter + ", " + sap2001dataIn.GroundFloorUValue + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HeatingSystemControlType) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterHeatingType) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterInsulationThickness) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterInsulationType) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterSystemType) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.HotWaterThermalStorePresent) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterVolume) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.IntegratedThermalStorePresent) + ", " + sap2001dataIn.KeepHotElectric + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.KeepHotFacility) + "'" 
				+ ", " + sap2001dataIn.LivingRoomArea + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.MainsDistributionType) + "'" 
				+ ", " + sap2001dataIn.NoOfChimneys + ", " + sap2001dataIn.NoOfFanAssisted + ", " + sap2001dataIn.NoOfFansVents + ", " + sap2001dataIn.NoOfFlues + ", " + sap2001dataIn.NoOfPumpsHeated + ", " + sap2001dataIn.NoOfPumpsUnheated + ", " + sap2001dataIn.NoOfShelteredSides + ", " + sap2001dataIn.NoOfStoreys + ", " + sap2001dataIn.NoOfWarmAir + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.OilPumpPresent) + ", " + sap2001dataIn.OtherArea + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.OtherDescription) + "'" 
				+ ", " + sap2001dataIn.OtherHotWaterInsulationThickness + ", " + sap2001dataIn.OtherHotWaterVolume + ", " + sap2001dataIn.OtherUValue + ", " + sap2001dataIn.PercentDraughtStripped + ", " + sap2001dataIn.PressureTestLeakageRate + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.PressureTestPresent) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.PrimaryHeatingFuel) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.PrimaryHeatingFuel2) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.PrimaryHeatingType) + "'" 
				+ ", " + sap2001dataIn.PropertyCode + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2AirGap) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Angle) + "'" 
				+ ", " + sap2001dataIn.RoofLight2Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Orientation) + "'" 
				+ ", " + sap2001dataIn.RoofLight2UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.RoofLight2UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightAirGap) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightAngle) + "'" 
				+ ", " + sap2001dataIn.RoofLightArea + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightCoating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightConstruction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightFrame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightOrientation) + "'" 
				+ ", " + sap2001dataIn.RoofLightUValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.RoofLightUValueOverride) + ", " + sap2001dataIn.RoofType1Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType1Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType1Finish) + "'" 
				+ ", " + sap2001dataIn.RoofType1UValue + ", " + sap2001dataIn.RoofType2Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType2Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType2Finish) + "'" 
				+ ", " + sap2001dataIn.RoofType2UValue + ", " + sap2001dataIn.RoofType3Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType3Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType3Finish) + "'" 
				+ ", " + sap2001dataIn.RoofType3UValue + ", " + sap2001dataIn.SAPrating + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SAPsystem) + "'" 
				+ ", " + sap2001dataIn.SAPvalue + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SAPversion) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SecondaryHeatingSubType) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SecondaryHeatingType) + "'" 
				+ ", " + sap2001dataIn.SecondFloorArea + ", " + sap2001dataIn.SecondFloorHeight + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.Shading) + "'" 
				+ ", " + sap2001dataIn.SolarHeatingArea + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.SolarHeatingPresent) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.StorageCombinationBoiler) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.StorageCombinationBoilerAge) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.Structure) + "'" 
				+ ", " + SqlHelpers.ConvertDateSqlString(sap2001dataIn.SurveyDate) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SurveyorName) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.ThermalStoreCPSUAiringCupboard) + ", " + sap2001dataIn.ThirdFloorArea + ", " + sap2001dataIn.ThirdFloorHeight + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.UnderFloorHeatingType) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.VentilationType) + "'" 
				+ ", " + sap2001dataIn.WallType1Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WallType1Construction) + "'" 
				+ ", " + sap2001dataIn.WallType1UValue + ", " + sap2001dataIn.WallType2Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WallType2Construction) + "'" 
				+ ", " + sap2001dataIn.WallType2UValue + ", " + sap2001dataIn.WallType3Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WallType3Construction) + "'" 
				+ ", " + sap2001dataIn.WallType3UValue + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType1Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType1UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType1UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType2Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType2UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType2UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType3Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType3UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType3UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType4Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType4UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType4UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType5Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType5UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType5UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType6Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType6UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType6UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType7Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType7UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType7UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8AirGap) + "'" 
				+ ", " + sap2001dataIn.WindowType8Area + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8Coating) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8Construction) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8Frame) + "'" 
				+ ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8Orientation) + "'" 
				+ ", " + sap2001dataIn.WindowType8UValue + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType8UValueOverride) + ", '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WinterOperatingTemperature) + "'" 
				+ ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WoodenFloorPresent) + ", " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WoodenFloorSealed) + ")";

			// As in the plain insert, the statement is built before the try, so only failures
			// during execution are wrapped.
			try
			{
				// Executes once, with no check beforehand for an existing key. The table's own
				// constraints decide whether a duplicate EnergyCode is refused.
				server.Execute(sqlString);
			}
			catch(Exception exc)
			{
				// The VALUES list of the wrapped statement begins with the attempted EnergyCode,
				// which identifies the key when the database refuses it.
				throw new DataAccessException(sqlString, exc);
			}
		}
		

		/// <summary>
		/// Updates a record in the database with the contents of the SAP2001Data passed in
		/// </summary>
		public void UpdateSAP2001Data(SAP2001Data sap2001dataIn, SQLServer server)
		{
			// Rewrites every mapped column except EnergyCode with the object's current values, for
			// the row whose EnergyCode equals the object's. An object with EnergyCode 42 ends in
			// "where [EnergyCode] = 42;". Fields use the same helpers and quoting as the inserts.
			// There is no partial update: a property left at its default on the object overwrites
			// the stored value. PropertyCode is among the columns rewritten.
			string sqlString = "update [Surveys - Energy Survey - Data] set [BoilerCode] = " + sap2001dataIn.BoilerCode + ", [BoilerDatabaseDate] = " + SqlHelpers.ConvertDateSqlString(sap2001dataIn.BoilerDatabaseDate) 
				+ ", [BoilerDatabaseVersion] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerDatabaseVersion) + "' , [BoilerEfficiency] = " + sap2001dataIn.BoilerEfficiency + ", [BoilerManufacturer] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerManufacturer) + "' , [BoilerModel] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerModel) + "' , [BoilerOptions] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerOptions) + "' , [BoilerSelect] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerSelect) + "' , [BoilerType] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerType) + "' , [BoilerVersion] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.BoilerVersion) + "' , [CarbonIndex] = " + sap2001dataIn.CarbonIndex + ", [CarbonValue] = " + sap2001dataIn.CarbonValue + ", [CHPElectricalEfficiency] = " + sap2001dataIn.CHPElectricalEfficiency + ", [CHPfraction] = " + sap2001dataIn.CHPfraction + ", [CHPHeatEfficiency] = " + sap2001dataIn.CHPHeatEfficiency + ", [CO2Emissions] = " + sap2001dataIn.CO2Emissions 
				+ ", [Comments] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.Comments) + "' , [CompensatorPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.CompensatorPresent) 
				+ ", [ConsultantName] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.ConsultantName) + "' , [ControlEfficiencyAdjustment] = " + sap2001dataIn.ControlEfficiencyAdjustment + ", [CylinderPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.CylinderPresent) + ", [CylinderStatPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.CylinderStatPresent) + ", [DoorType1AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1AirGap) + "' , [DoorType1Area] = " + sap2001dataIn.DoorType1Area + ", [DoorType1Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1Coating) + "' , [DoorType1Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1Construction) + "' , [DoorType1Description] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1Description) + "' , [DoorType1Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType1Frame) + "' , [DoorType1HalfGlazed] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.DoorType1HalfGlazed) + ", [DoorType1UValue] = " + sap2001dataIn.DoorType1UValue + ", [DoorType2AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2AirGap) + "' , [DoorType2Area] = " + sap2001dataIn.DoorType2Area + ", [DoorType2Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2Coating) + "' , [DoorType2Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2Construction) + "' , [DoorType2Description] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2Description) + "' , [DoorType2Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType2Frame) + "' , [DoorType2HalfGlazed] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.DoorType2HalfGlazed) + ", [DoorType2UValue] = " + sap2001dataIn.DoorType2UValue + ", [DoorType3AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3AirGap) + "' , [DoorType3Area] = " + sap2001dataIn.DoorType3Area + ", [DoorType3Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3Coating) + "' , [DoorType3Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3Construction) + "' , [DoorType3Description] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3Description) + "' , [DoorType3Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.DoorType3Frame) + "' , [DoorType3HalfGlazed] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.DoorType3HalfGlazed) + ", [DoorType3UValue] = " + sap2001dataIn.DoorType3UValue 
				+ ", [DraughtLobbyPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.DraughtLobbyPresent) + ", [ElementalCompliance] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.ElementalCompliance) + ", [EnergyCost] = " + sap2001dataIn.EnergyCost + ", [FanAssistedPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.FanAssistedPresent) + ", [FirstFloorArea] = " + sap2001dataIn.FirstFloorArea + ", [FirstFloorHeight] = " + sap2001dataIn.FirstFloorHeight + ", [GasFireEfficiency] = " + sap2001dataIn.GasFireEfficiency + ", [GasFireManufacturer] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GasFireManufacturer) + "' , [GasFireModel] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GasFireModel) + "' , [GasFireSelect] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GasFireSelect) + "' , [GasFireTestMethod] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GasFireTestMethod) + "' , [GroundFloorArea] = " + sap2001dataIn.GroundFloorArea + ", [GroundFloorHeight] = " + sap2001dataIn.GroundFloorHeight + ", [GroundFloorInsulationThickness] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GroundFloorInsulationThickness) + "' , [GroundFloorInsulationType] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.GroundFloorInsulationType) + "' , [GroundFloorPerimeter] = " + sap2001dataIn.GroundFloorPerimeter + ", [GroundFloorUValue] = " + sap2001dataIn.GroundFloorUValue + ", [HeatingSystemControlType] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HeatingSystemControlType) + "' , [HotWaterHeatingType] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterHeatingType) + "' , [HotWaterInsulationThickness] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterInsulationThickness) + "' , [HotWaterInsulationType] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterInsulationType) + "' , [HotWaterSystemType] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterSystemType) + "' , [HotWaterThermalStorePresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.HotWaterThermalStorePresent) + ", [HotWaterVolume] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.HotWaterVolume) + "' , [IntegratedThermalStorePresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.IntegratedThermalStorePresent) + ", [KeepHotElectric] = " + sap2001dataIn.KeepHotElectric + ", [KeepHotFacility] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.KeepHotFacility) + "' , [LivingRoomArea] = " + sap2001dataIn.LivingRoomArea + ", [MainsDistributionType] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.MainsDistributionType) + "' , [NoOfChimneys] = " + sap2001dataIn.NoOfChimneys + ", [NoOfFanAssisted] = " + sap2001dataIn.NoOfFanAssisted + ", [NoOfFansVents] = " + sap2001dataIn.NoOfFansVents + ", [NoOfFlues] = " + sap2001dataIn.NoOfFlues + ", [NoOfPumpsHeated] = " + sap2001dataIn.NoOfPumpsHeated + ", [NoOfPumpsUnheated] = " + sap2001dataIn.NoOfPumpsUnheated + ", [NoOfShelteredSides] = " + sap2001dataIn.NoOfShelteredSides + ", [NoOfStoreys] = " + sap2001dataIn.NoOfStoreys + ", [NoOfWarmAir] = " + sap2001dataIn.NoOfWarmAir 
				+ ", [OilPumpPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.OilPumpPresent) + ", [OtherArea] = " + sap2001dataIn.OtherArea + ", [OtherDescription] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.OtherDescription) + "' , [OtherHotWaterInsulationThickness] = " + sap2001dataIn.OtherHotWaterInsulationThickness + ", [OtherHotWaterVolume] = " + sap2001dataIn.OtherHotWaterVolume + ", [OtherUValue] = " + sap2001dataIn.OtherUValue + ", [PercentDraughtStripped] = " + sap2001dataIn.PercentDraughtStripped + ", [PressureTestLeakageRate] = " + sap2001dataIn.PressureTestLeakageRate + ", [PressureTestPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.PressureTestPresent) + ", [PrimaryHeatingFuel] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.PrimaryHeatingFuel) + "' , [PrimaryHeatingFuel2] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.PrimaryHeatingFuel2) + "' , [PrimaryHeatingType] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.PrimaryHeatingType) + "' , [PropertyCode] = " + sap2001dataIn.PropertyCode + ", [RoofLight2AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2AirGap) + "' , [RoofLight2Angle] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Angle) + "' , [RoofLight2Area] = " + sap2001dataIn.RoofLight2Area + ", [RoofLight2Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Coating) + "' , [RoofLight2Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Construction) + "' , [RoofLight2Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Frame) + "' , [RoofLight2Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLight2Orientation) + "' , [RoofLight2UValue] = " + sap2001dataIn.RoofLight2UValue + ", [RoofLight2UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.RoofLight2UValueOverride) + ", [RoofLightAirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightAirGap) + "' , [RoofLightAngle] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightAngle) + "' , [RoofLightArea] = " + sap2001dataIn.RoofLightArea + ", [RoofLightCoating] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightCoating) + "' , [RoofLightConstruction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightConstruction) + "' , [RoofLightFrame] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightFrame) + "' , [RoofLightOrientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofLightOrientation) + "' , [RoofLightUValue] = " + sap2001dataIn.RoofLightUValue 
				+ ", [RoofLightUValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.RoofLightUValueOverride) + ", [RoofType1Area] = " + sap2001dataIn.RoofType1Area + ", [RoofType1Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType1Construction) + "' , [RoofType1Finish] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType1Finish) + "' , [RoofType1UValue] = " + sap2001dataIn.RoofType1UValue + ", [RoofType2Area] = " + sap2001dataIn.RoofType2Area + ", [RoofType2Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType2Construction) + "' , [RoofType2Finish] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType2Finish) + "' , [RoofType2UValue] = " + sap2001dataIn.RoofType2UValue 
				+ ", [RoofType3Area] = " + sap2001dataIn.RoofType3Area + ", [RoofType3Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType3Construction) + "' , [RoofType3Finish] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.RoofType3Finish) + "' , [RoofType3UValue] = " + sap2001dataIn.RoofType3UValue + ", [SAPrating] = " + sap2001dataIn.SAPrating + ", [SAPsystem] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SAPsystem) + "' , [SAPvalue] = " + sap2001dataIn.SAPvalue + ", [SAPversion] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SAPversion) + "' , [SecondaryHeatingSubType] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SecondaryHeatingSubType) + "' , [SecondaryHeatingType] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SecondaryHeatingType) + "' , [SecondFloorArea] = " + sap2001dataIn.SecondFloorArea + ", [SecondFloorHeight] = " + sap2001dataIn.SecondFloorHeight + ", [Shading] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.Shading) + "' , [SolarHeatingArea] = " + sap2001dataIn.SolarHeatingArea + ", [SolarHeatingPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.SolarHeatingPresent) + ", [StorageCombinationBoiler] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.StorageCombinationBoiler) + "' , [StorageCombinationBoilerAge] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.StorageCombinationBoilerAge) + "' , [Structure] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.Structure) + "' , [SurveyDate] = " + SqlHelpers.ConvertDateSqlString(sap2001dataIn.SurveyDate) + ", [SurveyorName] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.SurveyorName) + "' , [ThermalStoreCPSUAiringCupboard] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.ThermalStoreCPSUAiringCupboard) + ", [ThirdFloorArea] = " + sap2001dataIn.ThirdFloorArea + ", [ThirdFloorHeight] = " + sap2001dataIn.ThirdFloorHeight + ", [UnderFloorHeatingType] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.UnderFloorHeatingType) + "' , [VentilationType] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.VentilationType) + "' , [WallType1Area] = " + sap2001dataIn.WallType1Area + ", [WallType1Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WallType1Construction) + "' , [WallType1UValue] = " + sap2001dataIn.WallType1UValue + ", [WallType2Area] = " + sap2001dataIn.WallType2Area + ", [WallType2Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WallType2Construction) + "' , [WallType2UValue] = " + sap2001dataIn.WallType2UValue + ", [WallType3Area] = " + sap2001dataIn.WallType3Area + ", [WallType3Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WallType3Construction) + "' , [WallType3UValue] = " + sap2001dataIn.WallType3UValue + ", [WindowType1AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1AirGap) + "' , [WindowType1Area] = " + sap2001dataIn.WindowType1Area + ", [WindowType1Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1Coating) + "' , [WindowType1Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1Construction) + "' , [WindowType1Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1Frame) + "' , [WindowType1Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType1Orientation) + "' , [WindowType1UValue] = " + sap2001dataIn.WindowType1UValue + ", [WindowType1UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType1UValueOverride) + ", [WindowType2AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2AirGap) + "' , [WindowType2Area] = " + sap2001dataIn.WindowType2Area + ", [WindowType2Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2Coating) + "' , [WindowType2Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2Construction) + "' , [WindowType2Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2Frame) + "' , [WindowType2Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType2Orientation) + "' , [WindowType2UValue] = " + sap2001dataIn.WindowType2UValue 
				+ ", [WindowType2UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType2UValueOverride) + ", [WindowType3AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3AirGap) + "' , [WindowType3Area] = " + sap2001dataIn.WindowType3Area + ", [WindowType3Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3Coating) + "' , [WindowType3Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3Construction) + "' , [WindowType3Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3Frame) + "' , [WindowType3Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType3Orientation) + "' , [WindowType3UValue] = " + sap2001dataIn.WindowType3UValue + ", [WindowType3UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType3UValueOverride) + ", [WindowType4AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4AirGap) + "' , [WindowType4Area] = " + sap2001dataIn.WindowType4Area + ", [WindowType4Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4Coating) + "' , [WindowType4Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4Construction) + "' , [WindowType4Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4Frame) + "' , [WindowType4Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType4Orientation) + "' , [WindowType4UValue] = " + sap2001dataIn.WindowType4UValue 
				+ ", [WindowType4UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType4UValueOverride) + ", [WindowType5AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5AirGap) + "' , [WindowType5Area] = " + sap2001dataIn.WindowType5Area + ", [WindowType5Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5Coating) + "' , [WindowType5Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5Construction) + "' , [WindowType5Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5Frame) + "' , [WindowType5Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType5Orientation) + "' , [WindowType5UValue] = " + sap2001dataIn.WindowType5UValue + ", [WindowType5UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType5UValueOverride) + ", [WindowType6AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6AirGap) + "' , [WindowType6Area] = " + sap2001dataIn.WindowType6Area + ", [WindowType6Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6Coating) + "' , [WindowType6Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6Construction) + "' , [WindowType6Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6Frame) + "' , [WindowType6Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType6Orientation) + "' , [WindowType6UValue] = " + sap2001dataIn.WindowType6UValue + ", [WindowType6UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType6UValueOverride) + ", [WindowType7AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7AirGap) + "' , [WindowType7Area] = " + sap2001dataIn.WindowType7Area + ", [WindowType7Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7Coating) + "' , [WindowType7Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7Construction) + "' , [WindowType7Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7Frame) + "' , [WindowType7Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType7Orientation) + "' , [WindowType7UValue] = " + sap2001dataIn.WindowType7UValue + ", [WindowType7UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType7UValueOverride) + ", [WindowType8AirGap] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8AirGap) + "' , [WindowType8Area] = " + sap2001dataIn.WindowType8Area + ", [WindowType8Coating] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8Coating) + "' , [WindowType8Construction] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8Construction) + "' , [WindowType8Frame] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8Frame) + "' , [WindowType8Orientation] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WindowType8Orientation) + "' , [WindowType8UValue] = " + sap2001dataIn.WindowType8UValue + ", [WindowType8UValueOverride] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WindowType8UValueOverride) + ", [WinterOperatingTemperature] = '" + SqlHelpers.SafeSqlLiteral(sap2001dataIn.WinterOperatingTemperature) + "' , [WoodenFloorPresent] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WoodenFloorPresent) + ", [WoodenFloorSealed] = " + SqlHelpers.ConvertBooleanToBit(sap2001dataIn.WoodenFloorSealed) 
				+ " where [EnergyCode] = " + sap2001dataIn.EnergyCode + ";";

			// The statement is assembled outside the try, so a null object fails with a plain
			// NullReferenceException rather than a DataAccessException.
			try
			{
				// Runs the UPDATE without checking how many rows changed. An EnergyCode that
				// matches no row completes normally and changes nothing, and the caller cannot
				// tell that case from a successful save.
				server.Execute(sqlString);
			}
			catch(Exception exc)
			{
				// Wraps failures with the full UPDATE text, whose where clause shows which key was
				// targeted.
				throw new DataAccessException(sqlString, exc);
			}
		}

		/// <summary>
		/// Deletes a SAP2001Data from the database by primary key
		/// </summary>
		public void DeleteSAP2001Data(int EnergyCode, SQLServer server)
		{
			// Deletes by key, with the int appended directly: key 42 gives "delete from [Surveys -
			// Energy Survey - Data] where [EnergyCode] = 42;". This statement removes rows from
			// this one table only.
			string sqlString = "delete from [Surveys - Energy Survey - Data] where [EnergyCode] = " + EnergyCode + ";";

			try
			{
				// Executes the DELETE without looking at any row count, so deleting an absent key,
				// or the same key twice, completes without an error.
				server.Execute(sqlString);
			}
			catch(Exception exc)
			{
				// Wraps errors raised during execution with the DELETE text, which shows the key
				// involved.
				throw new DataAccessException(sqlString, exc);
			}
		}

		/// <summary>
		/// Finds the EnergyCode of the survey attached to a property by reading the first column of
		/// the row GetDataRow returns. A property with no survey row does not produce a sentinel
		/// value. If GetDataRow returns null for no match, as SelectSAP2001Data expects, indexing
		/// it throws and the catch turns that into a DataAccessException. When a property has
		/// several survey rows, only the row GetDataRow hands back is read.
		/// </summary>
		public int GetEnergyCode(int PropertyCode, SQLServer server)
		{
			// Selects only EnergyCode, so index 0 below is that column. The property code is an
			// int appended directly: 17 gives "... where [PropertyCode] = 17". The statement has
			// no trailing semicolon, which SQL Server does not require.
			string sqlString = "select [EnergyCode] from [Surveys - Energy Survey - Data] where [PropertyCode] = " + PropertyCode;

			try
			{
				// Uses the framework's Convert.ToInt32 rather than ConvertAdapter. A NULL
				// EnergyCode cell arrives as DBNull and makes Convert.ToInt32 throw
				// InvalidCastException; that case and the null-row case are both caught below.
				return Convert.ToInt32(server.GetDataRow(sqlString)[0]);
			}
			catch(Exception exc)
			{
				// Every failure path ends here as a DataAccessException carrying the query: no
				// row, a NULL key, or a database error.
				throw new DataAccessException(sqlString, exc);
			}
		}

		/// <summary>
		/// Maps an already-fetched DataRow to a SAP2001Data using the same column-to-property rules
		/// as the two select methods, without touching the database. It has no try/catch, so errors
		/// are not wrapped in DataAccessException. A null row throws NullReferenceException, and a
		/// row missing any mapped column throws ArgumentException from the DataRow indexer. The row
		/// must therefore come from a query that returns every column in the select lists, not from
		/// a narrower one such as GetEnergyCode's.
		/// </summary>
		public SAP2001Data DataRowToSAP2001Data(DataRow myRow)
		{
			// A fresh object is filled on every call; nothing is cached between calls.
			SAP2001Data sap2001DataOut = new SAP2001Data();
				// Reads follow the alphabetical column order of the select lists. A column added
				// to the table mapping has to be added here as well as in the two select methods,
				// or objects built here will lack it.
				sap2001DataOut.BoilerCode = ConvertAdapter.ToInt32(myRow["BoilerCode"]);
				sap2001DataOut.BoilerDatabaseDate = ConvertAdapter.ToNullableDateTime(myRow["BoilerDatabaseDate"]);
				sap2001DataOut.BoilerDatabaseVersion = ConvertAdapter.ToString(myRow["BoilerDatabaseVersion"]);
				sap2001DataOut.BoilerEfficiency = ConvertAdapter.ToDouble(myRow["BoilerEfficiency"]);
				sap2001DataOut.BoilerManufacturer = ConvertAdapter.ToString(myRow["BoilerManufacturer"]);
				sap2001DataOut.BoilerModel = ConvertAdapter.ToString(myRow["BoilerModel"]);
				sap2001DataOut.BoilerOptions = ConvertAdapter.ToString(myRow["BoilerOptions"]);
				sap2001DataOut.BoilerSelect = ConvertAdapter.ToString(myRow["BoilerSelect"]);
				sap2001DataOut.BoilerType = ConvertAdapter.ToString(myRow["BoilerType"]);
				sap2001DataOut.BoilerVersion = ConvertAdapter.ToString(myRow["BoilerVersion"]);
				sap2001DataOut.CarbonIndex = ConvertAdapter.ToDouble(myRow["CarbonIndex"]);
				sap2001DataOut.CarbonValue = ConvertAdapter.ToDouble(myRow["CarbonValue"]);
				sap2001DataOut.CHPElectricalEfficiency = ConvertAdapter.ToDouble(myRow["CHPElectricalEfficiency"]);
				sap2001DataOut.CHPfraction = ConvertAdapter.ToDouble(myRow["CHPfraction"]);
				sap2001DataOut.CHPHeatEfficiency = ConvertAdapter.ToDouble(myRow["CHPHeatEfficiency"]);
				sap2001DataOut.CO2Emissions = ConvertAdapter.ToDouble(myRow["CO2Emissions"]);
				sap2001DataOut.Comments = ConvertAdapter.ToString(myRow["Comments"]);
				sap2001DataOut.CompensatorPresent = ConvertAdapter.ToBoolean(myRow["CompensatorPresent"]);
				sap2001DataOut.ConsultantName = ConvertAdapter.ToString(myRow["ConsultantName"]);
				sap2001DataOut.ControlEfficiencyAdjustment = ConvertAdapter.ToInt16(myRow["ControlEfficiencyAdjustment"]);
				sap2001DataOut.CylinderPresent = ConvertAdapter.ToBoolean(myRow["CylinderPresent"]);
				sap2001DataOut.CylinderStatPresent = ConvertAdapter.ToBoolean(myRow["CylinderStatPresent"]);
				sap2001DataOut.DoorType1AirGap = ConvertAdapter.ToString(myRow["DoorType1AirGap"]);
				sap2001DataOut.DoorType1Area = ConvertAdapter.ToDouble(myRow["DoorType1Area"]);
				sap2001DataOut.DoorType1Coating = ConvertAdapter.ToString(myRow["DoorType1Coating"]);
				sap2001DataOut.DoorType1Construction = ConvertAdapter.ToString(myRow["DoorType1Construction"]);
				sap2001DataOut.DoorType1Description = ConvertAdapter.ToString(myRow["DoorType1Description"]);
				sap2001DataOut.DoorType1Frame = ConvertAdapter.ToString(myRow["DoorType1Frame"]);
				sap2001DataOut.DoorType1HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType1HalfGlazed"]);
				sap2001DataOut.DoorType1UValue = ConvertAdapter.ToDouble(myRow["DoorType1UValue"]);
				sap2001DataOut.DoorType2AirGap = ConvertAdapter.ToString(myRow["DoorType2AirGap"]);
				sap2001DataOut.DoorType2Area = ConvertAdapter.ToDouble(myRow["DoorType2Area"]);
				sap2001DataOut.DoorType2Coating = ConvertAdapter.ToString(myRow["DoorType2Coating"]);
				sap2001DataOut.DoorType2Construction = ConvertAdapter.ToString(myRow["DoorType2Construction"]);
				sap2001DataOut.DoorType2Description = ConvertAdapter.ToString(myRow["DoorType2Description"]);
				sap2001DataOut.DoorType2Frame = ConvertAdapter.ToString(myRow["DoorType2Frame"]);
				sap2001DataOut.DoorType2HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType2HalfGlazed"]);
				sap2001DataOut.DoorType2UValue = ConvertAdapter.ToDouble(myRow["DoorType2UValue"]);
				sap2001DataOut.DoorType3AirGap = ConvertAdapter.ToString(myRow["DoorType3AirGap"]);
				sap2001DataOut.DoorType3Area = ConvertAdapter.ToDouble(myRow["DoorType3Area"]);
				sap2001DataOut.DoorType3Coating = ConvertAdapter.ToString(myRow["DoorType3Coating"]);
				sap2001DataOut.DoorType3Construction = ConvertAdapter.ToString(myRow["DoorType3Construction"]);
				sap2001DataOut.DoorType3Description = ConvertAdapter.ToString(myRow["DoorType3Description"]);
				sap2001DataOut.DoorType3Frame = ConvertAdapter.ToString(myRow["DoorType3Frame"]);
				sap2001DataOut.DoorType3HalfGlazed = ConvertAdapter.ToBoolean(myRow["DoorType3HalfGlazed"]);
				sap2001DataOut.DoorType3UValue = ConvertAdapter.ToDouble(myRow["DoorType3UValue"]);
				sap2001DataOut.DraughtLobbyPresent = ConvertAdapter.ToBoolean(myRow["DraughtLobbyPresent"]);
				sap2001DataOut.ElementalCompliance = ConvertAdapter.ToBoolean(myRow["ElementalCompliance"]);
				// EnergyCode comes from the supplied row, so the object carries that row's key and
				// can be handed to update or delete.
				sap2001DataOut.EnergyCode = ConvertAdapter.ToInt32(myRow["EnergyCode"]);
				sap2001DataOut.EnergyCost = ConvertAdapter.ToDouble(myRow["EnergyCost"]);
				sap2001DataOut.FanAssistedPresent = ConvertAdapter.ToBoolean(myRow["FanAssistedPresent"]);
				sap2001DataOut.FirstFloorArea = ConvertAdapter.ToDouble(myRow["FirstFloorArea"]);
				sap2001DataOut.FirstFloorHeight = ConvertAdapter.ToDouble(myRow["FirstFloorHeight"]);
				sap2001DataOut.GasFireEfficiency = ConvertAdapter.ToDouble(myRow["GasFireEfficiency"]);
				sap2001DataOut.GasFireManufacturer = ConvertAdapter.ToString(myRow["GasFireManufacturer"]);
				sap2001DataOut.GasFireModel = ConvertAdapter.ToString(myRow["GasFireModel"]);
				sap2001DataOut.GasFireSelect = ConvertAdapter.ToString(myRow["GasFireSelect"]);
				sap2001DataOut.GasFireTestMethod = ConvertAdapter.ToString(myRow["GasFireTestMethod"]);
				sap2001DataOut.GroundFloorArea = ConvertAdapter.ToDouble(myRow["GroundFloorArea"]);
				sap2001DataOut.GroundFloorHeight = ConvertAdapter.ToDouble(myRow["GroundFloorHeight"]);
				sap2001DataOut.GroundFloorInsulationThickness = ConvertAdapter.ToString(myRow["GroundFloorInsulationThickness"]);
				sap2001DataOut.GroundFloorInsulationType = ConvertAdapter.ToString(myRow["GroundFloorInsulationType"]);
				sap2001DataOut.GroundFloorPerimeter = ConvertAdapter.ToDouble(myRow["GroundFloorPerimeter"]);
				sap2001DataOut.GroundFloorUValue = ConvertAdapter.ToDouble(myRow["GroundFloorUValue"]);
				sap2001DataOut.HeatingSystemControlType = ConvertAdapter.ToString(myRow["HeatingSystemControlType"]);
				sap2001DataOut.HotWaterHeatingType = ConvertAdapter.ToString(myRow["HotWaterHeatingType"]);
				sap2001DataOut.HotWaterInsulationThickness = ConvertAdapter.ToString(myRow["HotWaterInsulationThickness"]);
				sap2001DataOut.HotWaterInsulationType = ConvertAdapter.ToString(myRow["HotWaterInsulationType"]);
				sap2001DataOut.HotWaterSystemType = ConvertAdapter.ToString(myRow["HotWaterSystemType"]);
				sap2001DataOut.HotWaterThermalStorePresent = ConvertAdapter.ToBoolean(myRow["HotWaterThermalStorePresent"]);
				sap2001DataOut.HotWaterVolume = ConvertAdapter.ToString(myRow["HotWaterVolume"]);
				sap2001DataOut.IntegratedThermalStorePresent = ConvertAdapter.ToBoolean(myRow["IntegratedThermalStorePresent"]);
				// KeepHotElectric is an Int32 column while KeepHotFacility beside it is text; the
				// two are copied independently.
				sap2001DataOut.KeepHotElectric = ConvertAdapter.ToInt32(myRow["KeepHotElectric"]);
				sap2001DataOut.KeepHotFacility = ConvertAdapter.ToString(myRow["KeepHotFacility"]);
				sap2001DataOut.LivingRoomArea = ConvertAdapter.ToDouble(myRow["LivingRoomArea"]);
				sap2001DataOut.MainsDistributionType = ConvertAdapter.ToString(myRow["MainsDistributionType"]);
				sap2001DataOut.NoOfChimneys = ConvertAdapter.ToInt16(myRow["NoOfChimneys"]);
				sap2001DataOut.NoOfFanAssisted = ConvertAdapter.ToInt16(myRow["NoOfFanAssisted"]);
				sap2001DataOut.NoOfFansVents = ConvertAdapter.ToInt16(myRow["NoOfFansVents"]);
				sap2001DataOut.NoOfFlues = ConvertAdapter.ToInt16(myRow["NoOfFlues"]);
				sap2001DataOut.NoOfPumpsHeated = ConvertAdapter.ToInt16(myRow["NoOfPumpsHeated"]);
				sap2001DataOut.NoOfPumpsUnheated = ConvertAdapter.ToInt16(myRow["NoOfPumpsUnheated"]);
				sap2001DataOut.NoOfShelteredSides = ConvertAdapter.ToDouble(myRow["NoOfShelteredSides"]);
				sap2001DataOut.NoOfStoreys = ConvertAdapter.ToInt16(myRow["NoOfStoreys"]);
				sap2001DataOut.NoOfWarmAir = ConvertAdapter.ToInt16(myRow["NoOfWarmAir"]);
				sap2001DataOut.OilPumpPresent = ConvertAdapter.ToBoolean(myRow["OilPumpPresent"]);
				sap2001DataOut.OtherArea = ConvertAdapter.ToDouble(myRow["OtherArea"]);
				sap2001DataOut.OtherDescription = ConvertAdapter.ToString(myRow["OtherDescription"]);
				sap2001DataOut.OtherHotWaterInsulationThickness = ConvertAdapter.ToDouble(myRow["OtherHotWaterInsulationThickness"]);
				sap2001DataOut.OtherHotWaterVolume = ConvertAdapter.ToDouble(myRow["OtherHotWaterVolume"]);
				sap2001DataOut.OtherUValue = ConvertAdapter.ToDouble(myRow["OtherUValue"]);
				sap2001DataOut.PercentDraughtStripped = ConvertAdapter.ToInt16(myRow["PercentDraughtStripped"]);
				sap2001DataOut.PressureTestLeakageRate = ConvertAdapter.ToDouble(myRow["PressureTestLeakageRate"]);
				sap2001DataOut.PressureTestPresent = ConvertAdapter.ToBoolean(myRow["PressureTestPresent"]);
				sap2001DataOut.PrimaryHeatingFuel = ConvertAdapter.ToString(myRow["PrimaryHeatingFuel"]);
				sap2001DataOut.PrimaryHeatingFuel2 = ConvertAdapter.ToString(myRow["PrimaryHeatingFuel2"]);
				sap2001DataOut.PrimaryHeatingType = ConvertAdapter.ToString(myRow["PrimaryHeatingType"]);
				// PropertyCode is copied without being checked against anything; the row alone
				// decides it.
				sap2001DataOut.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
				sap2001DataOut.RoofLight2AirGap = ConvertAdapter.ToString(myRow["RoofLight2AirGap"]);
				sap2001DataOut.RoofLight2Angle = ConvertAdapter.ToString(myRow["RoofLight2Angle"]);
				sap2001DataOut.RoofLight2Area = ConvertAdapter.ToDouble(myRow["RoofLight2Area"]);
				sap2001DataOut.RoofLight2Coating = ConvertAdapter.ToString(myRow["RoofLight2Coating"]);
				sap2001DataOut.RoofLight2Construction = ConvertAdapter.ToString(myRow["RoofLight2Construction"]);
				sap2001DataOut.RoofLight2Frame = ConvertAdapter.ToString(myRow["RoofLight2Frame"]);
				sap2001DataOut.RoofLight2Orientation = ConvertAdapter.ToString(myRow["RoofLight2Orientation"]);
				sap2001DataOut.RoofLight2UValue = ConvertAdapter.ToDouble(myRow["RoofLight2UValue"]);
				sap2001DataOut.RoofLight2UValueOverride = ConvertAdapter.ToBoolean(myRow["RoofLight2UValueOverride"]);
				sap2001DataOut.RoofLightAirGap = ConvertAdapter.ToString(myRow["RoofLightAirGap"]);
				sap2001DataOut.RoofLightAngle = ConvertAdapter.ToString(myRow["RoofLightAngle"]);
				sap2001DataOut.RoofLightArea = ConvertAdapter.ToDouble(myRow["RoofLightArea"]);
				sap2001DataOut.RoofLightCoating = ConvertAdapter.ToString(myRow["RoofLightCoating"]);
				sap2001DataOut.RoofLightConstruction = ConvertAdapter.ToString(myRow["RoofLightConstruction"]);
				sap2001DataOut.RoofLightFrame = ConvertAdapter.ToString(myRow["RoofLightFrame"]);
				sap2001DataOut.RoofLightOrientation = ConvertAdapter.ToString(myRow["RoofLightOrientation"]);
				sap2001DataOut.RoofLightUValue = ConvertAdapter.ToDouble(myRow["RoofLightUValue"]);
				sap2001DataOut.RoofLightUValueOverride = ConvertAdapter.ToBoolean(myRow["RoofLightUValueOverride"]);
				sap2001DataOut.RoofType1Area = ConvertAdapter.ToDouble(myRow["RoofType1Area"]);
				sap2001DataOut.RoofType1Construction = ConvertAdapter.ToString(myRow["RoofType1Construction"]);
				sap2001DataOut.RoofType1Finish = ConvertAdapter.ToString(myRow["RoofType1Finish"]);
				sap2001DataOut.RoofType1UValue = ConvertAdapter.ToDouble(myRow["RoofType1UValue"]);
				sap2001DataOut.RoofType2Area = ConvertAdapter.ToDouble(myRow["RoofType2Area"]);
				sap2001DataOut.RoofType2Construction = ConvertAdapter.ToString(myRow["RoofType2Construction"]);
				sap2001DataOut.RoofType2Finish = ConvertAdapter.ToString(myRow["RoofType2Finish"]);
				sap2001DataOut.RoofType2UValue = ConvertAdapter.ToDouble(myRow["RoofType2UValue"]);
				sap2001DataOut.RoofType3Area = ConvertAdapter.ToDouble(myRow["RoofType3Area"]);
				sap2001DataOut.RoofType3Construction = ConvertAdapter.ToString(myRow["RoofType3Construction"]);
				sap2001DataOut.RoofType3Finish = ConvertAdapter.ToString(myRow["RoofType3Finish"]);
				sap2001DataOut.RoofType3UValue = ConvertAdapter.ToDouble(myRow["RoofType3UValue"]);
				// SAPrating goes through the 16-bit conversion here too, matching the other two
				// read paths.
				sap2001DataOut.SAPrating = ConvertAdapter.ToInt16(myRow["SAPrating"]);
				sap2001DataOut.SAPsystem = ConvertAdapter.ToString(myRow["SAPsystem"]);
				sap2001DataOut.SAPvalue = ConvertAdapter.ToDouble(myRow["SAPvalue"]);
				sap2001DataOut.SAPversion = ConvertAdapter.ToString(myRow["SAPversion"]);
				sap2001DataOut.SecondaryHeatingSubType = ConvertAdapter.ToString(myRow["SecondaryHeatingSubType"]);
				sap2001DataOut.SecondaryHeatingType = ConvertAdapter.ToString(myRow["SecondaryHeatingType"]);
				sap2001DataOut.SecondFloorArea = ConvertAdapter.ToDouble(myRow["SecondFloorArea"]);
				sap2001DataOut.SecondFloorHeight = ConvertAdapter.ToDouble(myRow["SecondFloorHeight"]);
				sap2001DataOut.Shading = ConvertAdapter.ToString(myRow["Shading"]);
				sap2001DataOut.SolarHeatingArea = ConvertAdapter.ToDouble(myRow["SolarHeatingArea"]);
				sap2001DataOut.SolarHeatingPresent = ConvertAdapter.ToBoolean(myRow["SolarHeatingPresent"]);
				sap2001DataOut.StorageCombinationBoiler = ConvertAdapter.ToString(myRow["StorageCombinationBoiler"]);
				sap2001DataOut.StorageCombinationBoilerAge = ConvertAdapter.ToString(myRow["StorageCombinationBoilerAge"]);
				sap2001DataOut.Structure = ConvertAdapter.ToString(myRow["Structure"]);
				// SurveyDate stays nullable on the object here, as in the selects, so both dates
				// can represent an absent value whichever path built the object.
				sap2001DataOut.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]);
				sap2001DataOut.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]);
				sap2001DataOut.ThermalStoreCPSUAiringCupboard = ConvertAdapter.ToBoolean(myRow["ThermalStoreCPSUAiringCupboard"]);
				sap2001DataOut.ThirdFloorArea = ConvertAdapter.ToDouble(myRow["ThirdFloorArea"]);
				sap2001DataOut.ThirdFloorHeight = ConvertAdapter.ToDouble(myRow["ThirdFloorHeight"]);
				sap2001DataOut.UnderFloorHeatingType = ConvertAdapter.ToString(myRow["UnderFloorHeatingType"]);
				sap2001DataOut.VentilationType = ConvertAdapter.ToString(myRow["VentilationType"]);
				sap2001DataOut.WallType1Area = ConvertAdapter.ToDouble(myRow["WallType1Area"]);
				sap2001DataOut.WallType1Construction = ConvertAdapter.ToString(myRow["WallType1Construction"]);
				sap2001DataOut.WallType1UValue = ConvertAdapter.ToDouble(myRow["WallType1UValue"]);
				sap2001DataOut.WallType2Area = ConvertAdapter.ToDouble(myRow["WallType2Area"]);
				sap2001DataOut.WallType2Construction = ConvertAdapter.ToString(myRow["WallType2Construction"]);
				sap2001DataOut.WallType2UValue = ConvertAdapter.ToDouble(myRow["WallType2UValue"]);
				sap2001DataOut.WallType3Area = ConvertAdapter.ToDouble(myRow["WallType3Area"]);
				sap2001DataOut.WallType3Construction = ConvertAdapter.ToString(myRow["WallType3Construction"]);
				sap2001DataOut.WallType3UValue = ConvertAdapter.ToDouble(myRow["WallType3UValue"]);
				sap2001DataOut.WindowType1AirGap = ConvertAdapter.ToString(myRow["WindowType1AirGap"]);
				sap2001DataOut.WindowType1Area = ConvertAdapter.ToDouble(myRow["WindowType1Area"]);
				sap2001DataOut.WindowType1Coating = ConvertAdapter.ToString(myRow["WindowType1Coating"]);
				sap2001DataOut.WindowType1Construction = ConvertAdapter.ToString(myRow["WindowType1Construction"]);
				sap2001DataOut.WindowType1Frame = ConvertAdapter.ToString(myRow["WindowType1Frame"]);
				sap2001DataOut.WindowType1Orientation = ConvertAdapter.ToString(myRow["WindowType1Orientation"]);
				sap2001DataOut.WindowType1UValue = ConvertAdapter.ToDouble(myRow["WindowType1UValue"]);
				sap2001DataOut.WindowType1UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType1UValueOverride"]);
				sap2001DataOut.WindowType2AirGap = ConvertAdapter.ToString(myRow["WindowType2AirGap"]);
				sap2001DataOut.WindowType2Area = ConvertAdapter.ToDouble(myRow["WindowType2Area"]);
				sap2001DataOut.WindowType2Coating = ConvertAdapter.ToString(myRow["WindowType2Coating"]);
				sap2001DataOut.WindowType2Construction = ConvertAdapter.ToString(myRow["WindowType2Construction"]);
				sap2001DataOut.WindowType2Frame = ConvertAdapter.ToString(myRow["WindowType2Frame"]);
				sap2001DataOut.WindowType2Orientation = ConvertAdapter.ToString(myRow["WindowType2Orientation"]);
				sap2001DataOut.WindowType2UValue = ConvertAdapter.ToDouble(myRow["WindowType2UValue"]);
				sap2001DataOut.WindowType2UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType2UValueOverride"]);
				sap2001DataOut.WindowType3AirGap = ConvertAdapter.ToString(myRow["WindowType3AirGap"]);
				sap2001DataOut.WindowType3Area = ConvertAdapter.ToDouble(myRow["WindowType3Area"]);
				sap2001DataOut.WindowType3Coating = ConvertAdapter.ToString(myRow["WindowType3Coating"]);
				sap2001DataOut.WindowType3Construction = ConvertAdapter.ToString(myRow["WindowType3Construction"]);
				sap2001DataOut.WindowType3Frame = ConvertAdapter.ToString(myRow["WindowType3Frame"]);
				sap2001DataOut.WindowType3Orientation = ConvertAdapter.ToString(myRow["WindowType3Orientation"]);
				sap2001DataOut.WindowType3UValue = ConvertAdapter.ToDouble(myRow["WindowType3UValue"]);
				sap2001DataOut.WindowType3UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType3UValueOverride"]);
				sap2001DataOut.WindowType4AirGap = ConvertAdapter.ToString(myRow["WindowType4AirGap"]);
				sap2001DataOut.WindowType4Area = ConvertAdapter.ToDouble(myRow["WindowType4Area"]);
				sap2001DataOut.WindowType4Coating = ConvertAdapter.ToString(myRow["WindowType4Coating"]);
				sap2001DataOut.WindowType4Construction = ConvertAdapter.ToString(myRow["WindowType4Construction"]);
				sap2001DataOut.WindowType4Frame = ConvertAdapter.ToString(myRow["WindowType4Frame"]);
				sap2001DataOut.WindowType4Orientation = ConvertAdapter.ToString(myRow["WindowType4Orientation"]);
				sap2001DataOut.WindowType4UValue = ConvertAdapter.ToDouble(myRow["WindowType4UValue"]);
				sap2001DataOut.WindowType4UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType4UValueOverride"]);
				sap2001DataOut.WindowType5AirGap = ConvertAdapter.ToString(myRow["WindowType5AirGap"]);
				sap2001DataOut.WindowType5Area = ConvertAdapter.ToDouble(myRow["WindowType5Area"]);
				sap2001DataOut.WindowType5Coating = ConvertAdapter.ToString(myRow["WindowType5Coating"]);
				sap2001DataOut.WindowType5Construction = ConvertAdapter.ToString(myRow["WindowType5Construction"]);
				sap2001DataOut.WindowType5Frame = ConvertAdapter.ToString(myRow["WindowType5Frame"]);
				sap2001DataOut.WindowType5Orientation = ConvertAdapter.ToString(myRow["WindowType5Orientation"]);
				sap2001DataOut.WindowType5UValue = ConvertAdapter.ToDouble(myRow["WindowType5UValue"]);
				sap2001DataOut.WindowType5UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType5UValueOverride"]);
				sap2001DataOut.WindowType6AirGap = ConvertAdapter.ToString(myRow["WindowType6AirGap"]);
				sap2001DataOut.WindowType6Area = ConvertAdapter.ToDouble(myRow["WindowType6Area"]);
				sap2001DataOut.WindowType6Coating = ConvertAdapter.ToString(myRow["WindowType6Coating"]);
				sap2001DataOut.WindowType6Construction = ConvertAdapter.ToString(myRow["WindowType6Construction"]);
				sap2001DataOut.WindowType6Frame = ConvertAdapter.ToString(myRow["WindowType6Frame"]);
				sap2001DataOut.WindowType6Orientation = ConvertAdapter.ToString(myRow["WindowType6Orientation"]);
				sap2001DataOut.WindowType6UValue = ConvertAdapter.ToDouble(myRow["WindowType6UValue"]);
				sap2001DataOut.WindowType6UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType6UValueOverride"]);
				sap2001DataOut.WindowType7AirGap = ConvertAdapter.ToString(myRow["WindowType7AirGap"]);
				sap2001DataOut.WindowType7Area = ConvertAdapter.ToDouble(myRow["WindowType7Area"]);
				sap2001DataOut.WindowType7Coating = ConvertAdapter.ToString(myRow["WindowType7Coating"]);
				sap2001DataOut.WindowType7Construction = ConvertAdapter.ToString(myRow["WindowType7Construction"]);
				sap2001DataOut.WindowType7Frame = ConvertAdapter.ToString(myRow["WindowType7Frame"]);
				sap2001DataOut.WindowType7Orientation = ConvertAdapter.ToString(myRow["WindowType7Orientation"]);
				sap2001DataOut.WindowType7UValue = ConvertAdapter.ToDouble(myRow["WindowType7UValue"]);
				sap2001DataOut.WindowType7UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType7UValueOverride"]);
				sap2001DataOut.WindowType8AirGap = ConvertAdapter.ToString(myRow["WindowType8AirGap"]);
				sap2001DataOut.WindowType8Area = ConvertAdapter.ToDouble(myRow["WindowType8Area"]);
				sap2001DataOut.WindowType8Coating = ConvertAdapter.ToString(myRow["WindowType8Coating"]);
				sap2001DataOut.WindowType8Construction = ConvertAdapter.ToString(myRow["WindowType8Construction"]);
				sap2001DataOut.WindowType8Frame = ConvertAdapter.ToString(myRow["WindowType8Frame"]);
				sap2001DataOut.WindowType8Orientation = ConvertAdapter.ToString(myRow["WindowType8Orientation"]);
				sap2001DataOut.WindowType8UValue = ConvertAdapter.ToDouble(myRow["WindowType8UValue"]);
				sap2001DataOut.WindowType8UValueOverride = ConvertAdapter.ToBoolean(myRow["WindowType8UValueOverride"]);
				// The last three columns close the mapping. A new column has to be added to all
				// three mapping blocks and to the UPDATE. It also has to go at matching positions
				// in the column list and value list of both INSERT statements.
				sap2001DataOut.WinterOperatingTemperature = ConvertAdapter.ToString(myRow["WinterOperatingTemperature"]);
				sap2001DataOut.WoodenFloorPresent = ConvertAdapter.ToBoolean(myRow["WoodenFloorPresent"]);
				sap2001DataOut.WoodenFloorSealed = ConvertAdapter.ToBoolean(myRow["WoodenFloorSealed"]);
				// The only outcomes are a filled object or an exception; unlike SelectSAP2001Data,
				// this method never returns null.
				return sap2001DataOut;
		}

		/// <summary>
		/// Computes a candidate EnergyCode as one more than the largest stored value. It writes no
		/// row and reserves nothing in the table. Example: stored codes 3, 8 and 41 give 42. Gaps
		/// below the maximum are never filled, so with 3 and 41 stored the result is 42, not 4.
		/// After 41 is deleted, the next call returns 9.
		/// </summary>
		public int SelectNextAvaliableIdentity(SQLServer server)
		{
			// The database evaluates MAX plus one and aliases the result EnergyCode, so it can be
			// read by that name below. On an empty table MAX is NULL and NULL + 1 stays NULL. The
			// single returned row then holds NULL, and the result depends on how
			// ConvertAdapter.ToInt32 treats DBNull. If the stored maximum is already the largest
			// value the column type can hold, adding one raises an arithmetic overflow error in
			// SQL Server, which arrives wrapped.
			string sqlString = "select MAX([EnergyCode]) + 1 As EnergyCode FROM [Surveys - Energy Survey - Data]";

			// The try covers the query, the null check and the conversion, so all three fail in
			// the same way.
			try
			{
				// An aggregate query without GROUP BY returns one row even from an empty table, so
				// a row is expected here in the normal case.
				DataRow myRow = server.GetDataRow(sqlString);
				// Turns a null row into an exception rather than returning an invented key. The
				// exception is thrown inside the same try, so the catch below rewraps it, and
				// callers only ever receive DataAccessException from this method.
				if (myRow == null)
				{
					throw new Exception("Unable to get maximum EnergyCode");
				}
				// Reads the aliased column by name through ConvertAdapter.ToInt32, the same
				// conversion the mappers use for EnergyCode.
				return ConvertAdapter.ToInt32(myRow["EnergyCode"]);
			}
			catch(Exception exc)
			{
				// Wraps failures with the MAX query text, which contains no caller-supplied
				// values.
				throw new DataAccessException(sqlString, exc);
			}
		}
	}
}
