/*
 * Reads and writes rows of the [Surveys - Energy Survey - Data Intermediate] table as
 * SAP2001EnergyDataIntermediate objects by building SQL text and handing it to an SQLServer
 * instance. Each public operation comes in two forms: one creates its own server through
 * Utilities.CreateSqlServer and forwards, and the other takes a server from the caller so several
 * calls can run against the same instance. Reads copy each selected column onto the object through
 * ConvertAdapter; columns whose names start with the pound sign go to properties with the
 * PoundSign prefix. Writes turn each property back into SQL text through SqlHelpers or plain
 * string conversion. Single-row select, update and delete are keyed by EnergyCode, while the list
 * query filters on PropertyCode, and failures while running or mapping a statement are rethrown as
 * DataAccessException with the SQL text attached.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections;
using System.Collections.Generic;
using Lifespan.Transfer_Objects;
using Lifespan.Data_Access_Objects;
using Lifespan.Common;
using Lifespan.Core;
using System.Data.SqlServerCe;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// SAP2001EnergyDataIntermediateDao Class
    /// </summary>
	public class SAP2001EnergyDataIntermediateDao
	{
        /// <summary>
        /// The class has no fields, so every instance behaves the same and no call depends on an
        /// earlier one; the constructor has nothing to set up.
        /// </summary>
        public SAP2001EnergyDataIntermediateDao()
		{
		}

		/// <summary>
		/// Looks up one row by EnergyCode on a server made for this call only, and returns whatever
		/// the server-taking overload returns, including null when no row has that code.
		/// </summary>
		public SAP2001EnergyDataIntermediate SelectSAP2001EnergyDataIntermediate(int EnergyCode)
		{
            // The server comes from Utilities.CreateSqlServer on every call rather than from a
            // field, so these convenience overloads never share a server with each other or with
            // the caller.
            SQLServer server = Utilities.CreateSqlServer();
			// Forwarding keeps the SQL text and the column mapping in one place, so any change to
			// the query only has to be made in the overload.
			return SelectSAP2001EnergyDataIntermediate(EnergyCode, server);

		}
		
		/// <summary>
		/// Inserts the object as a new row on a server made for this call. As in the overload it
		/// calls, the object's EnergyCode is not written and is not filled in afterwards.
		/// </summary>
		public void CreateSAP2001EnergyDataIntermediate(SAP2001EnergyDataIntermediate sap2001energydataintermediateIn)
		{
            SQLServer server = Utilities.CreateSqlServer();
			// A DataAccessException raised by the overload passes through unchanged, since nothing
			// here catches it.
			CreateSAP2001EnergyDataIntermediate(sap2001energydataintermediateIn, server);

		}

		/// <summary>
		/// Rewrites every non-key column of the row whose EnergyCode equals the object's
		/// EnergyCode, on a server made for this call.
		/// </summary>
		public void UpdateSAP2001EnergyDataIntermediate(SAP2001EnergyDataIntermediate sap2001energydataintermediateIn)
		{
            SQLServer server = Utilities.CreateSqlServer();
			// The object is passed on as it is; which row changes depends only on its EnergyCode
			// property.
			UpdateSAP2001EnergyDataIntermediate(sap2001energydataintermediateIn, server);

		}

		/// <summary>
		/// Removes the row with the given EnergyCode on a server made for this call. A code that
		/// matches no row gives a delete statement that affects nothing.
		/// </summary>
		public void DeleteSAP2001EnergyDataIntermediate(int EnergyCode)
		{
            SQLServer server = Utilities.CreateSqlServer();
			// Errors from the delete come back from the overload as DataAccessException and are
			// not caught here.
			DeleteSAP2001EnergyDataIntermediate(EnergyCode, server);

		}

        /// <summary>
        /// Rebuilds a comma-separated list of codes so that only whole numbers reach the SQL text.
        /// Each piece is trimmed of spaces, then of single quotes, parsed with int.TryParse and
        /// written out again from the parsed int; pieces that fail to parse are dropped without
        /// error. For example, " 12, '34', abc,5" becomes "12,34,5", and both null and "abc" become
        /// an empty string.
        /// </summary>
        private static string SanitizeCodeList(string codes)
        {
            // Holds the re-rendered numbers in input order; duplicates are kept, so "3,3" stays
            // "3,3".
            List<string> safeCodes = new List<string>();
            // A null input skips the loop and yields an empty result instead of throwing from
            // Split.
            if (codes != null)
            {
                // Split keeps empty pieces, so input such as "1,,2" produces an empty piece that
                // fails to parse and is dropped, giving "1,2".
                foreach (string part in codes.Split(','))
                {
                    int code;
                    // Spaces are trimmed before quotes, so "' 8 '" becomes " 8 ", which
                    // int.TryParse still accepts because it allows surrounding whitespace. A value
                    // outside the Int32 range, such as "99999999999", fails to parse and is
                    // dropped, and the piece is written out from the parsed int, so "007" becomes
                    // "7".
                    if (int.TryParse(part.Trim().Trim('\''), out code))
                        safeCodes.Add(code.ToString());
                }
            }
            // string.Join on an empty list returns an empty string, which is what the caller tests
            // for to see that no usable codes remain.
            return string.Join(",", safeCodes);
        }

        /// <summary>
        /// Returns every row whose PropertyCode is in the given comma-separated list, one new
        /// object per row, as an ArrayList of SAP2001EnergyDataIntermediate on the caller's server.
        /// The list is never null: input with no usable codes and a query with no matching rows
        /// both give an empty list. The query has no order by clause, so entries come back in
        /// whatever order the database returns the rows.
        /// </summary>
        public ArrayList SelectSAP2001EnergyDataIntermediateIn(string PropertyCodes, SQLServer server)
        {
            // Created before the early return, so both exits hand back the same kind of empty list
            // and callers need no null check.
            ArrayList sap2001energydataintermediateSomeRecords = new ArrayList();
            // Returns before any query when no usable codes remain, because an empty in () list
            // would not be valid SQL. For example, "x,y" sanitizes to nothing, and the method
            // returns the empty list without touching the server.
            if (SanitizeCodeList(PropertyCodes).Length == 0)
                return sap2001energydataintermediateSomeRecords;
            // The list is sanitized again here and gives the same text as the check above; with
            // "3, '7', x" the statement ends in where [PropertyCode] in (3,7);. Brackets are
            // needed because the table name has spaces and hyphens and many column names start
            // with the pound sign. The mapping below reads columns by name, so the order of this
            // list does not matter, but every name read below must appear in it.
            string sqlText = @"select [£AutoFanAssisted],[£BoilerEfficiency],[£CHPelectricalEfficiency],[£CHPfraction],[£CHPheatefficiency],[£CompensatorPresent],[£CylinderVolume],[£DoorArea],[£DoorConstruction],[£DoorFrame],[£DraughtLobbyPresent],[£FanAssistedPresent],[£GroundFloorInsulationThickness],[£HotWaterSystemType],[£HotWaterThermalStorePresent],[£IntegratedThermalStorePresent],[£KeepHotElectric],[£KeepHotFacility],[£LivingRoomArea],[£MainsDistributionType],[£NoOfFanAssisted],[£NoOfFansVents],[£NoOfOpenFlues],[£NoOfPumpsHeated],[£NoOfPumpsUnheated],[£NoOfWarmAir],[£OilPumpPresent],[£PressureTestLeakageRate],[£PressureTestPresent],[£RoofArea],[£SolarHeatingArea],[£SolarHeatingPresent],[£StorageCombinationBoiler],[£StorageCombinationBoilerAge],[£Structure],[£ThermalStoreCPSUairingCupboard],[£UnderFloorHeatingType],[£VentilationType],[£WallArea],[£WindowType1AirGap],[£WindowType1Area],[£WindowType1Construction],[£WindowType1Frame],[£WindowType1Orientation],[£WindowType2AirGap],[£WindowType2Area],[£WindowType2Construction],[£WindowType2Frame],[£WindowType2Orientation],[£WinterOperatingTemperature],[AgeBand],[CarbonIndex],[CarbonValue],[CO2Emissions],[ConsultantName],[CylinderInsulationThickness],[CylinderInsulationType],[CylinderPresent],[CylinderStatPresent],[DoubleGlazingPercentage],[ElementalCompliance],[EnergyCode],[EnergyCost],[FirstFloorArea],[FirstFloorHeight],[GroundFloorArea],[GroundFloorHeight],[GroundFloorPerimeter],[GroundFloorType],[NoOfExternalDoors],[NoOfOpenChimneys],[NoOfShelteredSides],[NoOfStoreys],[PercentDraughtStripped],[PrimaryHeatingControlType],[PrimaryHeatingType1],[PrimaryHeatingType2],[PrimaryHeatingType3],[PrimaryHeatingType4],[PropertyCode],[PropertyType],[RoofInsulationThickness],[SAPrating],[SAPsystem],[SAPvalue],[SAPversion],[SecondaryHeatingType1],[SecondaryHeatingType2],[SecondFloorArea],[SecondFloorHeight],[Shading],[SurveyDate],[SurveyorName],[ThirdFloorArea],[ThirdFloorHeight],[Updated],[WallType1],[WallType1Percentage],[WallType2],[WaterHeatingType] from [Surveys - Energy Survey - Data Intermediate] where [PropertyCode] in (" + SanitizeCodeList(PropertyCodes) + ");";

            // The query and the mapping share one try block, so a failed conversion of a single
            // column is reported in the same way as a failed query.
            try
            {
                // The whole result set is loaded into a DataTable before mapping starts, so rows
                // are converted from memory and not while a reader is open.
                DataTable myTable = server.GetDataTable(sqlText);

                // Walks the rows by position; a table with zero rows skips the loop and returns
                // the empty list.
                for (int i = 0; i < myTable.Rows.Count; i++)
                {
                    // Each row is taken from the table in turn and read only by column name below.
                    DataRow myRow = myTable.Rows[i];
                    // A new object for every row, so entries in the returned list never share
                    // state with each other.
                    SAP2001EnergyDataIntermediate sap2001energydataintermediateTemp = new SAP2001EnergyDataIntermediate();

                    // Each property is set from the column with the same name, and the pound sign
                    // at the start of a column name becomes PoundSign in the property name. The
                    // ConvertAdapter method used for each column sets the type the value arrives
                    // as: Boolean, Double, String, Int16, Int32 or nullable DateTime.
                    sap2001energydataintermediateTemp.PoundSignAutoFanAssisted = ConvertAdapter.ToBoolean(myRow["£AutoFanAssisted"]);
                    sap2001energydataintermediateTemp.PoundSignBoilerEfficiency = ConvertAdapter.ToDouble(myRow["£BoilerEfficiency"]);
                    sap2001energydataintermediateTemp.PoundSignCHPelectricalEfficiency = ConvertAdapter.ToDouble(myRow["£CHPelectricalEfficiency"]);
                    sap2001energydataintermediateTemp.PoundSignCHPfraction = ConvertAdapter.ToDouble(myRow["£CHPfraction"]);
                    sap2001energydataintermediateTemp.PoundSignCHPheatefficiency = ConvertAdapter.ToDouble(myRow["£CHPheatefficiency"]);
                    sap2001energydataintermediateTemp.PoundSignCompensatorPresent = ConvertAdapter.ToBoolean(myRow["£CompensatorPresent"]);
                    // £CylinderVolume is read as text, not as a number, unlike the area fields
                    // around it, and it is written back quoted.
                    sap2001energydataintermediateTemp.PoundSignCylinderVolume = ConvertAdapter.ToString(myRow["£CylinderVolume"]);
                    sap2001energydataintermediateTemp.PoundSignDoorArea = ConvertAdapter.ToDouble(myRow["£DoorArea"]);
                    sap2001energydataintermediateTemp.PoundSignDoorConstruction = ConvertAdapter.ToString(myRow["£DoorConstruction"]);
                    sap2001energydataintermediateTemp.PoundSignDoorFrame = ConvertAdapter.ToString(myRow["£DoorFrame"]);
                    sap2001energydataintermediateTemp.PoundSignDraughtLobbyPresent = ConvertAdapter.ToBoolean(myRow["£DraughtLobbyPresent"]);
                    sap2001energydataintermediateTemp.PoundSignFanAssistedPresent = ConvertAdapter.ToBoolean(myRow["£FanAssistedPresent"]);
                    sap2001energydataintermediateTemp.PoundSignGroundFloorInsulationThickness = ConvertAdapter.ToString(myRow["£GroundFloorInsulationThickness"]);
                    sap2001energydataintermediateTemp.PoundSignHotWaterSystemType = ConvertAdapter.ToString(myRow["£HotWaterSystemType"]);
                    sap2001energydataintermediateTemp.PoundSignHotWaterThermalStorePresent = ConvertAdapter.ToBoolean(myRow["£HotWaterThermalStorePresent"]);
                    sap2001energydataintermediateTemp.PoundSignIntegratedThermalStorePresent = ConvertAdapter.ToBoolean(myRow["£IntegratedThermalStorePresent"]);
                    // £KeepHotElectric is read with ToInt32, while the other count-like pound-sign
                    // fields use ToInt16.
                    sap2001energydataintermediateTemp.PoundSignKeepHotElectric = ConvertAdapter.ToInt32(myRow["£KeepHotElectric"]);
                    sap2001energydataintermediateTemp.PoundSignKeepHotFacility = ConvertAdapter.ToString(myRow["£KeepHotFacility"]);
                    sap2001energydataintermediateTemp.PoundSignLivingRoomArea = ConvertAdapter.ToDouble(myRow["£LivingRoomArea"]);
                    sap2001energydataintermediateTemp.PoundSignMainsDistributionType = ConvertAdapter.ToString(myRow["£MainsDistributionType"]);
                    // The pound-sign counts from here to £NoOfWarmAir are read as Int16, so each
                    // holds values from -32768 to 32767.
                    sap2001energydataintermediateTemp.PoundSignNoOfFanAssisted = ConvertAdapter.ToInt16(myRow["£NoOfFanAssisted"]);
                    sap2001energydataintermediateTemp.PoundSignNoOfFansVents = ConvertAdapter.ToInt16(myRow["£NoOfFansVents"]);
                    sap2001energydataintermediateTemp.PoundSignNoOfOpenFlues = ConvertAdapter.ToInt16(myRow["£NoOfOpenFlues"]);
                    sap2001energydataintermediateTemp.PoundSignNoOfPumpsHeated = ConvertAdapter.ToInt16(myRow["£NoOfPumpsHeated"]);
                    sap2001energydataintermediateTemp.PoundSignNoOfPumpsUnheated = ConvertAdapter.ToInt16(myRow["£NoOfPumpsUnheated"]);
                    sap2001energydataintermediateTemp.PoundSignNoOfWarmAir = ConvertAdapter.ToInt16(myRow["£NoOfWarmAir"]);
                    sap2001energydataintermediateTemp.PoundSignOilPumpPresent = ConvertAdapter.ToBoolean(myRow["£OilPumpPresent"]);
                    sap2001energydataintermediateTemp.PoundSignPressureTestLeakageRate = ConvertAdapter.ToBoolean(myRow["£PressureTestLeakageRate"]);
                    sap2001energydataintermediateTemp.PoundSignPressureTestPresent = ConvertAdapter.ToBoolean(myRow["£PressureTestPresent"]);
                    sap2001energydataintermediateTemp.PoundSignRoofArea = ConvertAdapter.ToDouble(myRow["£RoofArea"]);
                    sap2001energydataintermediateTemp.PoundSignSolarHeatingArea = ConvertAdapter.ToDouble(myRow["£SolarHeatingArea"]);
                    sap2001energydataintermediateTemp.PoundSignSolarHeatingPresent = ConvertAdapter.ToBoolean(myRow["£SolarHeatingPresent"]);
                    sap2001energydataintermediateTemp.PoundSignStorageCombinationBoiler = ConvertAdapter.ToString(myRow["£StorageCombinationBoiler"]);
                    sap2001energydataintermediateTemp.PoundSignStorageCombinationBoilerAge = ConvertAdapter.ToString(myRow["£StorageCombinationBoilerAge"]);
                    sap2001energydataintermediateTemp.PoundSignStructure = ConvertAdapter.ToString(myRow["£Structure"]);
                    sap2001energydataintermediateTemp.PoundSignThermalStoreCPSUairingCupboard = ConvertAdapter.ToBoolean(myRow["£ThermalStoreCPSUairingCupboard"]);
                    sap2001energydataintermediateTemp.PoundSignUnderFloorHeatingType = ConvertAdapter.ToString(myRow["£UnderFloorHeatingType"]);
                    sap2001energydataintermediateTemp.PoundSignVentilationType = ConvertAdapter.ToString(myRow["£VentilationType"]);
                    sap2001energydataintermediateTemp.PoundSignWallArea = ConvertAdapter.ToDouble(myRow["£WallArea"]);
                    sap2001energydataintermediateTemp.PoundSignWindowType1AirGap = ConvertAdapter.ToString(myRow["£WindowType1AirGap"]);
                    sap2001energydataintermediateTemp.PoundSignWindowType1Area = ConvertAdapter.ToDouble(myRow["£WindowType1Area"]);
                    sap2001energydataintermediateTemp.PoundSignWindowType1Construction = ConvertAdapter.ToString(myRow["£WindowType1Construction"]);
                    sap2001energydataintermediateTemp.PoundSignWindowType1Frame = ConvertAdapter.ToString(myRow["£WindowType1Frame"]);
                    sap2001energydataintermediateTemp.PoundSignWindowType1Orientation = ConvertAdapter.ToString(myRow["£WindowType1Orientation"]);
                    sap2001energydataintermediateTemp.PoundSignWindowType2AirGap = ConvertAdapter.ToString(myRow["£WindowType2AirGap"]);
                    sap2001energydataintermediateTemp.PoundSignWindowType2Area = ConvertAdapter.ToDouble(myRow["£WindowType2Area"]);
                    sap2001energydataintermediateTemp.PoundSignWindowType2Construction = ConvertAdapter.ToString(myRow["£WindowType2Construction"]);
                    sap2001energydataintermediateTemp.PoundSignWindowType2Frame = ConvertAdapter.ToString(myRow["£WindowType2Frame"]);
                    sap2001energydataintermediateTemp.PoundSignWindowType2Orientation = ConvertAdapter.ToString(myRow["£WindowType2Orientation"]);
                    sap2001energydataintermediateTemp.PoundSignWinterOperatingTemperature = ConvertAdapter.ToString(myRow["£WinterOperatingTemperature"]);
                    // From here the columns have no pound-sign prefix and map to properties with
                    // exactly the same names.
                    sap2001energydataintermediateTemp.AgeBand = ConvertAdapter.ToString(myRow["AgeBand"]);
                    sap2001energydataintermediateTemp.CarbonIndex = ConvertAdapter.ToDouble(myRow["CarbonIndex"]);
                    sap2001energydataintermediateTemp.CarbonValue = ConvertAdapter.ToDouble(myRow["CarbonValue"]);
                    sap2001energydataintermediateTemp.CO2Emissions = ConvertAdapter.ToDouble(myRow["CO2Emissions"]);
                    sap2001energydataintermediateTemp.ConsultantName = ConvertAdapter.ToString(myRow["ConsultantName"]);
                    sap2001energydataintermediateTemp.CylinderInsulationThickness = ConvertAdapter.ToString(myRow["CylinderInsulationThickness"]);
                    sap2001energydataintermediateTemp.CylinderInsulationType = ConvertAdapter.ToString(myRow["CylinderInsulationType"]);
                    sap2001energydataintermediateTemp.CylinderPresent = ConvertAdapter.ToBoolean(myRow["CylinderPresent"]);
                    sap2001energydataintermediateTemp.CylinderStatPresent = ConvertAdapter.ToBoolean(myRow["CylinderStatPresent"]);
                    // Percentages such as this one, PercentDraughtStripped and WallType1Percentage
                    // are read as Int16, and nothing here checks that they lie between 0 and 100.
                    sap2001energydataintermediateTemp.DoubleGlazingPercentage = ConvertAdapter.ToInt16(myRow["DoubleGlazingPercentage"]);
                    sap2001energydataintermediateTemp.ElementalCompliance = ConvertAdapter.ToBoolean(myRow["ElementalCompliance"]);
                    // EnergyCode is read back here; it is the key that the single-row select,
                    // update and delete filter on.
                    sap2001energydataintermediateTemp.EnergyCode = ConvertAdapter.ToInt32(myRow["EnergyCode"]);
                    sap2001energydataintermediateTemp.EnergyCost = ConvertAdapter.ToDouble(myRow["EnergyCost"]);
                    sap2001energydataintermediateTemp.FirstFloorArea = ConvertAdapter.ToDouble(myRow["FirstFloorArea"]);
                    sap2001energydataintermediateTemp.FirstFloorHeight = ConvertAdapter.ToDouble(myRow["FirstFloorHeight"]);
                    sap2001energydataintermediateTemp.GroundFloorArea = ConvertAdapter.ToDouble(myRow["GroundFloorArea"]);
                    sap2001energydataintermediateTemp.GroundFloorHeight = ConvertAdapter.ToDouble(myRow["GroundFloorHeight"]);
                    sap2001energydataintermediateTemp.GroundFloorPerimeter = ConvertAdapter.ToDouble(myRow["GroundFloorPerimeter"]);
                    sap2001energydataintermediateTemp.GroundFloorType = ConvertAdapter.ToString(myRow["GroundFloorType"]);
                    sap2001energydataintermediateTemp.NoOfExternalDoors = ConvertAdapter.ToInt16(myRow["NoOfExternalDoors"]);
                    sap2001energydataintermediateTemp.NoOfOpenChimneys = ConvertAdapter.ToInt16(myRow["NoOfOpenChimneys"]);
                    sap2001energydataintermediateTemp.NoOfShelteredSides = ConvertAdapter.ToInt16(myRow["NoOfShelteredSides"]);
                    sap2001energydataintermediateTemp.NoOfStoreys = ConvertAdapter.ToInt16(myRow["NoOfStoreys"]);
                    sap2001energydataintermediateTemp.PercentDraughtStripped = ConvertAdapter.ToInt16(myRow["PercentDraughtStripped"]);
                    sap2001energydataintermediateTemp.PrimaryHeatingControlType = ConvertAdapter.ToString(myRow["PrimaryHeatingControlType"]);
                    sap2001energydataintermediateTemp.PrimaryHeatingType1 = ConvertAdapter.ToString(myRow["PrimaryHeatingType1"]);
                    sap2001energydataintermediateTemp.PrimaryHeatingType2 = ConvertAdapter.ToString(myRow["PrimaryHeatingType2"]);
                    sap2001energydataintermediateTemp.PrimaryHeatingType3 = ConvertAdapter.ToString(myRow["PrimaryHeatingType3"]);
                    sap2001energydataintermediateTemp.PrimaryHeatingType4 = ConvertAdapter.ToString(myRow["PrimaryHeatingType4"]);
                    // PropertyCode is the column the query filters on, so each object in the
                    // result carries one of the requested codes.
                    sap2001energydataintermediateTemp.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
                    sap2001energydataintermediateTemp.PropertyType = ConvertAdapter.ToString(myRow["PropertyType"]);
                    sap2001energydataintermediateTemp.RoofInsulationThickness = ConvertAdapter.ToString(myRow["RoofInsulationThickness"]);
                    // SAPrating is read as a whole number (Int16), while SAPvalue below is read as
                    // a Double.
                    sap2001energydataintermediateTemp.SAPrating = ConvertAdapter.ToInt16(myRow["SAPrating"]);
                    sap2001energydataintermediateTemp.SAPsystem = ConvertAdapter.ToString(myRow["SAPsystem"]);
                    sap2001energydataintermediateTemp.SAPvalue = ConvertAdapter.ToDouble(myRow["SAPvalue"]);
                    sap2001energydataintermediateTemp.SAPversion = ConvertAdapter.ToString(myRow["SAPversion"]);
                    sap2001energydataintermediateTemp.SecondaryHeatingType1 = ConvertAdapter.ToString(myRow["SecondaryHeatingType1"]);
                    sap2001energydataintermediateTemp.SecondaryHeatingType2 = ConvertAdapter.ToString(myRow["SecondaryHeatingType2"]);
                    sap2001energydataintermediateTemp.SecondFloorArea = ConvertAdapter.ToDouble(myRow["SecondFloorArea"]);
                    sap2001energydataintermediateTemp.SecondFloorHeight = ConvertAdapter.ToDouble(myRow["SecondFloorHeight"]);
                    sap2001energydataintermediateTemp.Shading = ConvertAdapter.ToString(myRow["Shading"]);
                    // SurveyDate is the only field read through ToNullableDateTime; on write it
                    // goes through SqlHelpers.ConvertDateSqlString instead of being quoted like
                    // the strings.
                    sap2001energydataintermediateTemp.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]);
                    sap2001energydataintermediateTemp.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]);
                    sap2001energydataintermediateTemp.ThirdFloorArea = ConvertAdapter.ToDouble(myRow["ThirdFloorArea"]);
                    sap2001energydataintermediateTemp.ThirdFloorHeight = ConvertAdapter.ToDouble(myRow["ThirdFloorHeight"]);
                    // Updated is copied in and out like any other column; nothing in this class
                    // sets or clears it.
                    sap2001energydataintermediateTemp.Updated = ConvertAdapter.ToBoolean(myRow["Updated"]);
                    sap2001energydataintermediateTemp.WallType1 = ConvertAdapter.ToString(myRow["WallType1"]);
                    sap2001energydataintermediateTemp.WallType1Percentage = ConvertAdapter.ToInt16(myRow["WallType1Percentage"]);
                    sap2001energydataintermediateTemp.WallType2 = ConvertAdapter.ToString(myRow["WallType2"]);
                    sap2001energydataintermediateTemp.WaterHeatingType = ConvertAdapter.ToString(myRow["WaterHeatingType"]);
                    // The object is added only after all its fields are set. If an exception
                    // occurs partway through, the whole list is discarded, because the catch below
                    // rethrows it.
                    sap2001energydataintermediateSomeRecords.Add(sap2001energydataintermediateTemp);
                }
                // Returned from inside the try, so a caller only ever receives a fully mapped
                // list.
                return sap2001energydataintermediateSomeRecords;
            }
            catch (Exception ex)
            {
                // Any failure, including one from ConvertAdapter on a single column, becomes a
                // DataAccessException that carries the SQL text, with the original exception
                // passed in as well.
                throw new DataAccessException(sqlText, ex);
            }
        }

        /// <summary>
        /// Builds one object from a DataRow the caller already has, using the same
        /// column-to-property mapping as the two select methods. The row must contain every column
        /// read here, because the DataRow name indexer throws ArgumentException for a missing
        /// column. There is no try block, so that exception, or any conversion error, reaches the
        /// caller unwrapped rather than as a DataAccessException. All three mapping blocks in this
        /// class must be kept in step when a column is added or retyped.
        /// </summary>
        public SAP2001EnergyDataIntermediate DataRowToSAP2001EnergyDataIntermediate(DataRow myRow)
        {
            // Always returns a new object and has no null case, unlike the single-row select;
            // myRow must not be null, or the first column read throws.
            SAP2001EnergyDataIntermediate sap2001energydataintermediateTemp = new Lifespan.Transfer_Objects.SAP2001EnergyDataIntermediate();

            // Reads are by name, so this order only mirrors the select lists and carries no
            // meaning of its own.
            sap2001energydataintermediateTemp.PoundSignAutoFanAssisted = ConvertAdapter.ToBoolean(myRow["£AutoFanAssisted"]); 
            sap2001energydataintermediateTemp.PoundSignBoilerEfficiency = ConvertAdapter.ToDouble(myRow["£BoilerEfficiency"]); 
            sap2001energydataintermediateTemp.PoundSignCHPelectricalEfficiency = ConvertAdapter.ToDouble(myRow["£CHPelectricalEfficiency"]); 
            sap2001energydataintermediateTemp.PoundSignCHPfraction = ConvertAdapter.ToDouble(myRow["£CHPfraction"]); 
            sap2001energydataintermediateTemp.PoundSignCHPheatefficiency = ConvertAdapter.ToDouble(myRow["£CHPheatefficiency"]); 
            sap2001energydataintermediateTemp.PoundSignCompensatorPresent = ConvertAdapter.ToBoolean(myRow["£CompensatorPresent"]); 
            sap2001energydataintermediateTemp.PoundSignCylinderVolume = ConvertAdapter.ToString(myRow["£CylinderVolume"]); 
            sap2001energydataintermediateTemp.PoundSignDoorArea = ConvertAdapter.ToDouble(myRow["£DoorArea"]); 
            sap2001energydataintermediateTemp.PoundSignDoorConstruction = ConvertAdapter.ToString(myRow["£DoorConstruction"]); 
            sap2001energydataintermediateTemp.PoundSignDoorFrame = ConvertAdapter.ToString(myRow["£DoorFrame"]); 
            sap2001energydataintermediateTemp.PoundSignDraughtLobbyPresent = ConvertAdapter.ToBoolean(myRow["£DraughtLobbyPresent"]); 
            sap2001energydataintermediateTemp.PoundSignFanAssistedPresent = ConvertAdapter.ToBoolean(myRow["£FanAssistedPresent"]); 
            sap2001energydataintermediateTemp.PoundSignGroundFloorInsulationThickness = ConvertAdapter.ToString(myRow["£GroundFloorInsulationThickness"]); 
            sap2001energydataintermediateTemp.PoundSignHotWaterSystemType = ConvertAdapter.ToString(myRow["£HotWaterSystemType"]); 
            sap2001energydataintermediateTemp.PoundSignHotWaterThermalStorePresent = ConvertAdapter.ToBoolean(myRow["£HotWaterThermalStorePresent"]); 
            sap2001energydataintermediateTemp.PoundSignIntegratedThermalStorePresent = ConvertAdapter.ToBoolean(myRow["£IntegratedThermalStorePresent"]); 
            // As in the list query, £KeepHotElectric is read with ToInt32, while the neighbouring
            // pound-sign counts use ToInt16.
            sap2001energydataintermediateTemp.PoundSignKeepHotElectric = ConvertAdapter.ToInt32(myRow["£KeepHotElectric"]); 
            sap2001energydataintermediateTemp.PoundSignKeepHotFacility = ConvertAdapter.ToString(myRow["£KeepHotFacility"]); 
            sap2001energydataintermediateTemp.PoundSignLivingRoomArea = ConvertAdapter.ToDouble(myRow["£LivingRoomArea"]); 
            sap2001energydataintermediateTemp.PoundSignMainsDistributionType = ConvertAdapter.ToString(myRow["£MainsDistributionType"]); 
            sap2001energydataintermediateTemp.PoundSignNoOfFanAssisted = ConvertAdapter.ToInt16(myRow["£NoOfFanAssisted"]); 
            sap2001energydataintermediateTemp.PoundSignNoOfFansVents = ConvertAdapter.ToInt16(myRow["£NoOfFansVents"]); 
            sap2001energydataintermediateTemp.PoundSignNoOfOpenFlues = ConvertAdapter.ToInt16(myRow["£NoOfOpenFlues"]); 
            sap2001energydataintermediateTemp.PoundSignNoOfPumpsHeated = ConvertAdapter.ToInt16(myRow["£NoOfPumpsHeated"]); 
            sap2001energydataintermediateTemp.PoundSignNoOfPumpsUnheated = ConvertAdapter.ToInt16(myRow["£NoOfPumpsUnheated"]); 
            sap2001energydataintermediateTemp.PoundSignNoOfWarmAir = ConvertAdapter.ToInt16(myRow["£NoOfWarmAir"]); 
            sap2001energydataintermediateTemp.PoundSignOilPumpPresent = ConvertAdapter.ToBoolean(myRow["£OilPumpPresent"]); 
            sap2001energydataintermediateTemp.PoundSignPressureTestLeakageRate = ConvertAdapter.ToBoolean(myRow["£PressureTestLeakageRate"]); 
            sap2001energydataintermediateTemp.PoundSignPressureTestPresent = ConvertAdapter.ToBoolean(myRow["£PressureTestPresent"]); 
            sap2001energydataintermediateTemp.PoundSignRoofArea = ConvertAdapter.ToDouble(myRow["£RoofArea"]); 
            sap2001energydataintermediateTemp.PoundSignSolarHeatingArea = ConvertAdapter.ToDouble(myRow["£SolarHeatingArea"]); 
            sap2001energydataintermediateTemp.PoundSignSolarHeatingPresent = ConvertAdapter.ToBoolean(myRow["£SolarHeatingPresent"]); 
            sap2001energydataintermediateTemp.PoundSignStorageCombinationBoiler = ConvertAdapter.ToString(myRow["£StorageCombinationBoiler"]); 
            sap2001energydataintermediateTemp.PoundSignStorageCombinationBoilerAge = ConvertAdapter.ToString(myRow["£StorageCombinationBoilerAge"]); 
            sap2001energydataintermediateTemp.PoundSignStructure = ConvertAdapter.ToString(myRow["£Structure"]); 
            sap2001energydataintermediateTemp.PoundSignThermalStoreCPSUairingCupboard = ConvertAdapter.ToBoolean(myRow["£ThermalStoreCPSUairingCupboard"]); 
            sap2001energydataintermediateTemp.PoundSignUnderFloorHeatingType = ConvertAdapter.ToString(myRow["£UnderFloorHeatingType"]); 
            sap2001energydataintermediateTemp.PoundSignVentilationType = ConvertAdapter.ToString(myRow["£VentilationType"]); 
            sap2001energydataintermediateTemp.PoundSignWallArea = ConvertAdapter.ToDouble(myRow["£WallArea"]); 
            sap2001energydataintermediateTemp.PoundSignWindowType1AirGap = ConvertAdapter.ToString(myRow["£WindowType1AirGap"]); 
            sap2001energydataintermediateTemp.PoundSignWindowType1Area = ConvertAdapter.ToDouble(myRow["£WindowType1Area"]); 
            sap2001energydataintermediateTemp.PoundSignWindowType1Construction = ConvertAdapter.ToString(myRow["£WindowType1Construction"]); 
            sap2001energydataintermediateTemp.PoundSignWindowType1Frame = ConvertAdapter.ToString(myRow["£WindowType1Frame"]); 
            sap2001energydataintermediateTemp.PoundSignWindowType1Orientation = ConvertAdapter.ToString(myRow["£WindowType1Orientation"]); 
            sap2001energydataintermediateTemp.PoundSignWindowType2AirGap = ConvertAdapter.ToString(myRow["£WindowType2AirGap"]); 
            sap2001energydataintermediateTemp.PoundSignWindowType2Area = ConvertAdapter.ToDouble(myRow["£WindowType2Area"]); 
            sap2001energydataintermediateTemp.PoundSignWindowType2Construction = ConvertAdapter.ToString(myRow["£WindowType2Construction"]); 
            sap2001energydataintermediateTemp.PoundSignWindowType2Frame = ConvertAdapter.ToString(myRow["£WindowType2Frame"]); 
            sap2001energydataintermediateTemp.PoundSignWindowType2Orientation = ConvertAdapter.ToString(myRow["£WindowType2Orientation"]); 
            sap2001energydataintermediateTemp.PoundSignWinterOperatingTemperature = ConvertAdapter.ToString(myRow["£WinterOperatingTemperature"]); 
            // The unprefixed columns follow, each mapped to the property of the same name.
            sap2001energydataintermediateTemp.AgeBand = ConvertAdapter.ToString(myRow["AgeBand"]);
            sap2001energydataintermediateTemp.CarbonIndex = ConvertAdapter.ToDouble(myRow["CarbonIndex"]); 
            sap2001energydataintermediateTemp.CarbonValue = ConvertAdapter.ToDouble(myRow["CarbonValue"]); 
            sap2001energydataintermediateTemp.CO2Emissions = ConvertAdapter.ToDouble(myRow["CO2Emissions"]); 
            sap2001energydataintermediateTemp.ConsultantName = ConvertAdapter.ToString(myRow["ConsultantName"]); 
            sap2001energydataintermediateTemp.CylinderInsulationThickness = ConvertAdapter.ToString(myRow["CylinderInsulationThickness"]); 
            sap2001energydataintermediateTemp.CylinderInsulationType = ConvertAdapter.ToString(myRow["CylinderInsulationType"]); 
            sap2001energydataintermediateTemp.CylinderPresent = ConvertAdapter.ToBoolean(myRow["CylinderPresent"]); 
            sap2001energydataintermediateTemp.CylinderStatPresent = ConvertAdapter.ToBoolean(myRow["CylinderStatPresent"]); 
            sap2001energydataintermediateTemp.DoubleGlazingPercentage = ConvertAdapter.ToInt16(myRow["DoubleGlazingPercentage"]); 
            sap2001energydataintermediateTemp.ElementalCompliance = ConvertAdapter.ToBoolean(myRow["ElementalCompliance"]); 
            // EnergyCode is copied from the row, so an object built here can be passed to
            // CreateSAP2001EnergyDataIntermediateCopy to insert it under the same key.
            sap2001energydataintermediateTemp.EnergyCode = ConvertAdapter.ToInt32(myRow["EnergyCode"]); 
            sap2001energydataintermediateTemp.EnergyCost = ConvertAdapter.ToDouble(myRow["EnergyCost"]); 
            sap2001energydataintermediateTemp.FirstFloorArea = ConvertAdapter.ToDouble(myRow["FirstFloorArea"]); 
            sap2001energydataintermediateTemp.FirstFloorHeight = ConvertAdapter.ToDouble(myRow["FirstFloorHeight"]); 
            sap2001energydataintermediateTemp.GroundFloorArea = ConvertAdapter.ToDouble(myRow["GroundFloorArea"]); 
            sap2001energydataintermediateTemp.GroundFloorHeight = ConvertAdapter.ToDouble(myRow["GroundFloorHeight"]); 
            sap2001energydataintermediateTemp.GroundFloorPerimeter = ConvertAdapter.ToDouble(myRow["GroundFloorPerimeter"]); 
            sap2001energydataintermediateTemp.GroundFloorType = ConvertAdapter.ToString(myRow["GroundFloorType"]); 
            sap2001energydataintermediateTemp.NoOfExternalDoors = ConvertAdapter.ToInt16(myRow["NoOfExternalDoors"]); 
            sap2001energydataintermediateTemp.NoOfOpenChimneys = ConvertAdapter.ToInt16(myRow["NoOfOpenChimneys"]); 
            sap2001energydataintermediateTemp.NoOfShelteredSides = ConvertAdapter.ToInt16(myRow["NoOfShelteredSides"]); 
            sap2001energydataintermediateTemp.NoOfStoreys = ConvertAdapter.ToInt16(myRow["NoOfStoreys"]); 
            sap2001energydataintermediateTemp.PercentDraughtStripped = ConvertAdapter.ToInt16(myRow["PercentDraughtStripped"]); 
            sap2001energydataintermediateTemp.PrimaryHeatingControlType = ConvertAdapter.ToString(myRow["PrimaryHeatingControlType"]); 
            sap2001energydataintermediateTemp.PrimaryHeatingType1 = ConvertAdapter.ToString(myRow["PrimaryHeatingType1"]); 
            sap2001energydataintermediateTemp.PrimaryHeatingType2 = ConvertAdapter.ToString(myRow["PrimaryHeatingType2"]); 
            sap2001energydataintermediateTemp.PrimaryHeatingType3 = ConvertAdapter.ToString(myRow["PrimaryHeatingType3"]); 
            sap2001energydataintermediateTemp.PrimaryHeatingType4 = ConvertAdapter.ToString(myRow["PrimaryHeatingType4"]); 
            // PropertyCode is taken as Int32 here, the same type the list query compares against
            // its sanitized int codes.
            sap2001energydataintermediateTemp.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]); 
            sap2001energydataintermediateTemp.PropertyType = ConvertAdapter.ToString(myRow["PropertyType"]); 
            sap2001energydataintermediateTemp.RoofInsulationThickness = ConvertAdapter.ToString(myRow["RoofInsulationThickness"]); 
            sap2001energydataintermediateTemp.SAPrating = ConvertAdapter.ToInt16(myRow["SAPrating"]); 
            sap2001energydataintermediateTemp.SAPsystem = ConvertAdapter.ToString(myRow["SAPsystem"]); 
            sap2001energydataintermediateTemp.SAPvalue = ConvertAdapter.ToDouble(myRow["SAPvalue"]); 
            sap2001energydataintermediateTemp.SAPversion = ConvertAdapter.ToString(myRow["SAPversion"]); 
            sap2001energydataintermediateTemp.SecondaryHeatingType1 = ConvertAdapter.ToString(myRow["SecondaryHeatingType1"]); 
            sap2001energydataintermediateTemp.SecondaryHeatingType2 = ConvertAdapter.ToString(myRow["SecondaryHeatingType2"]); 
            sap2001energydataintermediateTemp.SecondFloorArea = ConvertAdapter.ToDouble(myRow["SecondFloorArea"]); 
            sap2001energydataintermediateTemp.SecondFloorHeight = ConvertAdapter.ToDouble(myRow["SecondFloorHeight"]); 
            sap2001energydataintermediateTemp.Shading = ConvertAdapter.ToString(myRow["Shading"]); 
            // The nullable read here is matched by ConvertDateSqlString in all three write
            // statements.
            sap2001energydataintermediateTemp.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]); 
            sap2001energydataintermediateTemp.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]); 
            sap2001energydataintermediateTemp.ThirdFloorArea = ConvertAdapter.ToDouble(myRow["ThirdFloorArea"]); 
            sap2001energydataintermediateTemp.ThirdFloorHeight = ConvertAdapter.ToDouble(myRow["ThirdFloorHeight"]); 
            sap2001energydataintermediateTemp.Updated = ConvertAdapter.ToBoolean(myRow["Updated"]); 
            sap2001energydataintermediateTemp.WallType1 = ConvertAdapter.ToString(myRow["WallType1"]); 
            sap2001energydataintermediateTemp.WallType1Percentage = ConvertAdapter.ToInt16(myRow["WallType1Percentage"]); 
            sap2001energydataintermediateTemp.WallType2 = ConvertAdapter.ToString(myRow["WallType2"]); 
            sap2001energydataintermediateTemp.WaterHeatingType = ConvertAdapter.ToString(myRow["WaterHeatingType"]); 
            // The object is not linked to the row after it is returned; later changes to either
            // one do not affect the other.
            return sap2001energydataintermediateTemp;
        }


        /// <summary>
        /// Fetches the single row with the given EnergyCode on the caller's server and maps it to
        /// an object, or returns null when the server reports no row. The key is an int, so it goes
        /// straight into the SQL text: with 42, the statement ends in where [EnergyCode] = 42;.
        /// </summary>
        public SAP2001EnergyDataIntermediate SelectSAP2001EnergyDataIntermediate(int EnergyCode, SQLServer server)
		{
            // Uses the same column list as the list query, and only the where clause differs, so a
            // column added to one select must also be added to the other.
            string sqlText = @"select [£AutoFanAssisted],[£BoilerEfficiency],[£CHPelectricalEfficiency],[£CHPfraction],[£CHPheatefficiency],[£CompensatorPresent],[£CylinderVolume],[£DoorArea],[£DoorConstruction],[£DoorFrame],[£DraughtLobbyPresent],[£FanAssistedPresent],[£GroundFloorInsulationThickness],[£HotWaterSystemType],[£HotWaterThermalStorePresent],[£IntegratedThermalStorePresent],[£KeepHotElectric],[£KeepHotFacility],[£LivingRoomArea],[£MainsDistributionType],[£NoOfFanAssisted],[£NoOfFansVents],[£NoOfOpenFlues],[£NoOfPumpsHeated],[£NoOfPumpsUnheated],[£NoOfWarmAir],[£OilPumpPresent],[£PressureTestLeakageRate],[£PressureTestPresent],[£RoofArea],[£SolarHeatingArea],[£SolarHeatingPresent],[£StorageCombinationBoiler],[£StorageCombinationBoilerAge],[£Structure],[£ThermalStoreCPSUairingCupboard],[£UnderFloorHeatingType],[£VentilationType],[£WallArea],[£WindowType1AirGap],[£WindowType1Area],[£WindowType1Construction],[£WindowType1Frame],[£WindowType1Orientation],[£WindowType2AirGap],[£WindowType2Area],[£WindowType2Construction],[£WindowType2Frame],[£WindowType2Orientation],[£WinterOperatingTemperature],[AgeBand],[CarbonIndex],[CarbonValue],[CO2Emissions],[ConsultantName],[CylinderInsulationThickness],[CylinderInsulationType],[CylinderPresent],[CylinderStatPresent],[DoubleGlazingPercentage],[ElementalCompliance],[EnergyCode],[EnergyCost],[FirstFloorArea],[FirstFloorHeight],[GroundFloorArea],[GroundFloorHeight],[GroundFloorPerimeter],[GroundFloorType],[NoOfExternalDoors],[NoOfOpenChimneys],[NoOfShelteredSides],[NoOfStoreys],[PercentDraughtStripped],[PrimaryHeatingControlType],[PrimaryHeatingType1],[PrimaryHeatingType2],[PrimaryHeatingType3],[PrimaryHeatingType4],[PropertyCode],[PropertyType],[RoofInsulationThickness],[SAPrating],[SAPsystem],[SAPvalue],[SAPversion],[SecondaryHeatingType1],[SecondaryHeatingType2],[SecondFloorArea],[SecondFloorHeight],[Shading],[SurveyDate],[SurveyorName],[ThirdFloorArea],[ThirdFloorHeight],[Updated],[WallType1],[WallType1Percentage],[WallType2],[WaterHeatingType] from [Surveys - Energy Survey - Data Intermediate] where [EnergyCode] = " + EnergyCode + ";";			
			
			// The query and the mapping share one try block, so both kinds of failure reach the
			// caller as DataAccessException.
			try
			{
				// GetDataRow hands back one row or null, and this method relies on the null to
				// signal that no row matched.
				DataRow myRow = server.GetDataRow(sqlText);

				// Null is returned inside the try, so a missing row is not an error; callers must
				// check for null before using the result.
				if (myRow == null)
					return null;

				// From here the mapping repeats the one in DataRowToSAP2001EnergyDataIntermediate
				// line for line, so the two blocks must change together.
				SAP2001EnergyDataIntermediate sap2001energydataintermediateTemp = new Lifespan.Transfer_Objects.SAP2001EnergyDataIntermediate();

                sap2001energydataintermediateTemp.PoundSignAutoFanAssisted = ConvertAdapter.ToBoolean(myRow["£AutoFanAssisted"]); 
                sap2001energydataintermediateTemp.PoundSignBoilerEfficiency = ConvertAdapter.ToDouble(myRow["£BoilerEfficiency"]); 
                sap2001energydataintermediateTemp.PoundSignCHPelectricalEfficiency = ConvertAdapter.ToDouble(myRow["£CHPelectricalEfficiency"]); 
                sap2001energydataintermediateTemp.PoundSignCHPfraction = ConvertAdapter.ToDouble(myRow["£CHPfraction"]); 
                sap2001energydataintermediateTemp.PoundSignCHPheatefficiency = ConvertAdapter.ToDouble(myRow["£CHPheatefficiency"]); 
                sap2001energydataintermediateTemp.PoundSignCompensatorPresent = ConvertAdapter.ToBoolean(myRow["£CompensatorPresent"]); 
                sap2001energydataintermediateTemp.PoundSignCylinderVolume = ConvertAdapter.ToString(myRow["£CylinderVolume"]); 
                sap2001energydataintermediateTemp.PoundSignDoorArea = ConvertAdapter.ToDouble(myRow["£DoorArea"]); 
                sap2001energydataintermediateTemp.PoundSignDoorConstruction = ConvertAdapter.ToString(myRow["£DoorConstruction"]); 
                sap2001energydataintermediateTemp.PoundSignDoorFrame = ConvertAdapter.ToString(myRow["£DoorFrame"]); 
                sap2001energydataintermediateTemp.PoundSignDraughtLobbyPresent = ConvertAdapter.ToBoolean(myRow["£DraughtLobbyPresent"]); 
                sap2001energydataintermediateTemp.PoundSignFanAssistedPresent = ConvertAdapter.ToBoolean(myRow["£FanAssistedPresent"]); 
                sap2001energydataintermediateTemp.PoundSignGroundFloorInsulationThickness = ConvertAdapter.ToString(myRow["£GroundFloorInsulationThickness"]); 
                sap2001energydataintermediateTemp.PoundSignHotWaterSystemType = ConvertAdapter.ToString(myRow["£HotWaterSystemType"]); 
                sap2001energydataintermediateTemp.PoundSignHotWaterThermalStorePresent = ConvertAdapter.ToBoolean(myRow["£HotWaterThermalStorePresent"]); 
                sap2001energydataintermediateTemp.PoundSignIntegratedThermalStorePresent = ConvertAdapter.ToBoolean(myRow["£IntegratedThermalStorePresent"]); 
                // The same Int32 read for £KeepHotElectric as in the other two mapping blocks.
                sap2001energydataintermediateTemp.PoundSignKeepHotElectric = ConvertAdapter.ToInt32(myRow["£KeepHotElectric"]); 
                sap2001energydataintermediateTemp.PoundSignKeepHotFacility = ConvertAdapter.ToString(myRow["£KeepHotFacility"]); 
                sap2001energydataintermediateTemp.PoundSignLivingRoomArea = ConvertAdapter.ToDouble(myRow["£LivingRoomArea"]); 
                sap2001energydataintermediateTemp.PoundSignMainsDistributionType = ConvertAdapter.ToString(myRow["£MainsDistributionType"]); 
                sap2001energydataintermediateTemp.PoundSignNoOfFanAssisted = ConvertAdapter.ToInt16(myRow["£NoOfFanAssisted"]); 
                sap2001energydataintermediateTemp.PoundSignNoOfFansVents = ConvertAdapter.ToInt16(myRow["£NoOfFansVents"]); 
                sap2001energydataintermediateTemp.PoundSignNoOfOpenFlues = ConvertAdapter.ToInt16(myRow["£NoOfOpenFlues"]); 
                sap2001energydataintermediateTemp.PoundSignNoOfPumpsHeated = ConvertAdapter.ToInt16(myRow["£NoOfPumpsHeated"]); 
                sap2001energydataintermediateTemp.PoundSignNoOfPumpsUnheated = ConvertAdapter.ToInt16(myRow["£NoOfPumpsUnheated"]); 
                sap2001energydataintermediateTemp.PoundSignNoOfWarmAir = ConvertAdapter.ToInt16(myRow["£NoOfWarmAir"]); 
                sap2001energydataintermediateTemp.PoundSignOilPumpPresent = ConvertAdapter.ToBoolean(myRow["£OilPumpPresent"]); 
                sap2001energydataintermediateTemp.PoundSignPressureTestLeakageRate = ConvertAdapter.ToBoolean(myRow["£PressureTestLeakageRate"]); 
                sap2001energydataintermediateTemp.PoundSignPressureTestPresent = ConvertAdapter.ToBoolean(myRow["£PressureTestPresent"]); 
                sap2001energydataintermediateTemp.PoundSignRoofArea = ConvertAdapter.ToDouble(myRow["£RoofArea"]); 
                sap2001energydataintermediateTemp.PoundSignSolarHeatingArea = ConvertAdapter.ToDouble(myRow["£SolarHeatingArea"]); 
                sap2001energydataintermediateTemp.PoundSignSolarHeatingPresent = ConvertAdapter.ToBoolean(myRow["£SolarHeatingPresent"]); 
                sap2001energydataintermediateTemp.PoundSignStorageCombinationBoiler = ConvertAdapter.ToString(myRow["£StorageCombinationBoiler"]); 
                sap2001energydataintermediateTemp.PoundSignStorageCombinationBoilerAge = ConvertAdapter.ToString(myRow["£StorageCombinationBoilerAge"]); 
                sap2001energydataintermediateTemp.PoundSignStructure = ConvertAdapter.ToString(myRow["£Structure"]); 
                sap2001energydataintermediateTemp.PoundSignThermalStoreCPSUairingCupboard = ConvertAdapter.ToBoolean(myRow["£ThermalStoreCPSUairingCupboard"]); 
                sap2001energydataintermediateTemp.PoundSignUnderFloorHeatingType = ConvertAdapter.ToString(myRow["£UnderFloorHeatingType"]); 
                sap2001energydataintermediateTemp.PoundSignVentilationType = ConvertAdapter.ToString(myRow["£VentilationType"]); 
                sap2001energydataintermediateTemp.PoundSignWallArea = ConvertAdapter.ToDouble(myRow["£WallArea"]); 
                sap2001energydataintermediateTemp.PoundSignWindowType1AirGap = ConvertAdapter.ToString(myRow["£WindowType1AirGap"]); 
                sap2001energydataintermediateTemp.PoundSignWindowType1Area = ConvertAdapter.ToDouble(myRow["£WindowType1Area"]); 
                sap2001energydataintermediateTemp.PoundSignWindowType1Construction = ConvertAdapter.ToString(myRow["£WindowType1Construction"]); 
                sap2001energydataintermediateTemp.PoundSignWindowType1Frame = ConvertAdapter.ToString(myRow["£WindowType1Frame"]); 
                sap2001energydataintermediateTemp.PoundSignWindowType1Orientation = ConvertAdapter.ToString(myRow["£WindowType1Orientation"]); 
                sap2001energydataintermediateTemp.PoundSignWindowType2AirGap = ConvertAdapter.ToString(myRow["£WindowType2AirGap"]); 
                sap2001energydataintermediateTemp.PoundSignWindowType2Area = ConvertAdapter.ToDouble(myRow["£WindowType2Area"]); 
                sap2001energydataintermediateTemp.PoundSignWindowType2Construction = ConvertAdapter.ToString(myRow["£WindowType2Construction"]); 
                sap2001energydataintermediateTemp.PoundSignWindowType2Frame = ConvertAdapter.ToString(myRow["£WindowType2Frame"]); 
                sap2001energydataintermediateTemp.PoundSignWindowType2Orientation = ConvertAdapter.ToString(myRow["£WindowType2Orientation"]); 
                sap2001energydataintermediateTemp.PoundSignWinterOperatingTemperature = ConvertAdapter.ToString(myRow["£WinterOperatingTemperature"]); 
                sap2001energydataintermediateTemp.AgeBand = ConvertAdapter.ToString(myRow["AgeBand"]);
                sap2001energydataintermediateTemp.CarbonIndex = ConvertAdapter.ToDouble(myRow["CarbonIndex"]); 
                sap2001energydataintermediateTemp.CarbonValue = ConvertAdapter.ToDouble(myRow["CarbonValue"]); 
                sap2001energydataintermediateTemp.CO2Emissions = ConvertAdapter.ToDouble(myRow["CO2Emissions"]); 
                sap2001energydataintermediateTemp.ConsultantName = ConvertAdapter.ToString(myRow["ConsultantName"]); 
                sap2001energydataintermediateTemp.CylinderInsulationThickness = ConvertAdapter.ToString(myRow["CylinderInsulationThickness"]); 
                sap2001energydataintermediateTemp.CylinderInsulationType = ConvertAdapter.ToString(myRow["CylinderInsulationType"]); 
                sap2001energydataintermediateTemp.CylinderPresent = ConvertAdapter.ToBoolean(myRow["CylinderPresent"]); 
                sap2001energydataintermediateTemp.CylinderStatPresent = ConvertAdapter.ToBoolean(myRow["CylinderStatPresent"]); 
                sap2001energydataintermediateTemp.DoubleGlazingPercentage = ConvertAdapter.ToInt16(myRow["DoubleGlazingPercentage"]); 
                sap2001energydataintermediateTemp.ElementalCompliance = ConvertAdapter.ToBoolean(myRow["ElementalCompliance"]); 
                // Given the where clause, the EnergyCode read back equals the code that was asked
                // for.
                sap2001energydataintermediateTemp.EnergyCode = ConvertAdapter.ToInt32(myRow["EnergyCode"]); 
                sap2001energydataintermediateTemp.EnergyCost = ConvertAdapter.ToDouble(myRow["EnergyCost"]); 
                sap2001energydataintermediateTemp.FirstFloorArea = ConvertAdapter.ToDouble(myRow["FirstFloorArea"]); 
                sap2001energydataintermediateTemp.FirstFloorHeight = ConvertAdapter.ToDouble(myRow["FirstFloorHeight"]); 
                sap2001energydataintermediateTemp.GroundFloorArea = ConvertAdapter.ToDouble(myRow["GroundFloorArea"]); 
                sap2001energydataintermediateTemp.GroundFloorHeight = ConvertAdapter.ToDouble(myRow["GroundFloorHeight"]); 
                sap2001energydataintermediateTemp.GroundFloorPerimeter = ConvertAdapter.ToDouble(myRow["GroundFloorPerimeter"]); 
                sap2001energydataintermediateTemp.GroundFloorType = ConvertAdapter.ToString(myRow["GroundFloorType"]); 
                sap2001energydataintermediateTemp.NoOfExternalDoors = ConvertAdapter.ToInt16(myRow["NoOfExternalDoors"]); 
                sap2001energydataintermediateTemp.NoOfOpenChimneys = ConvertAdapter.ToInt16(myRow["NoOfOpenChimneys"]); 
                sap2001energydataintermediateTemp.NoOfShelteredSides = ConvertAdapter.ToInt16(myRow["NoOfShelteredSides"]); 
                sap2001energydataintermediateTemp.NoOfStoreys = ConvertAdapter.ToInt16(myRow["NoOfStoreys"]); 
                sap2001energydataintermediateTemp.PercentDraughtStripped = ConvertAdapter.ToInt16(myRow["PercentDraughtStripped"]); 
                sap2001energydataintermediateTemp.PrimaryHeatingControlType = ConvertAdapter.ToString(myRow["PrimaryHeatingControlType"]); 
                sap2001energydataintermediateTemp.PrimaryHeatingType1 = ConvertAdapter.ToString(myRow["PrimaryHeatingType1"]); 
                sap2001energydataintermediateTemp.PrimaryHeatingType2 = ConvertAdapter.ToString(myRow["PrimaryHeatingType2"]); 
                sap2001energydataintermediateTemp.PrimaryHeatingType3 = ConvertAdapter.ToString(myRow["PrimaryHeatingType3"]); 
                sap2001energydataintermediateTemp.PrimaryHeatingType4 = ConvertAdapter.ToString(myRow["PrimaryHeatingType4"]); 
                // PropertyCode is read as Int32, the same type as in the other mapping blocks.
                sap2001energydataintermediateTemp.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]); 
                sap2001energydataintermediateTemp.PropertyType = ConvertAdapter.ToString(myRow["PropertyType"]); 
                sap2001energydataintermediateTemp.RoofInsulationThickness = ConvertAdapter.ToString(myRow["RoofInsulationThickness"]); 
                sap2001energydataintermediateTemp.SAPrating = ConvertAdapter.ToInt16(myRow["SAPrating"]); 
                sap2001energydataintermediateTemp.SAPsystem = ConvertAdapter.ToString(myRow["SAPsystem"]); 
                sap2001energydataintermediateTemp.SAPvalue = ConvertAdapter.ToDouble(myRow["SAPvalue"]); 
                sap2001energydataintermediateTemp.SAPversion = ConvertAdapter.ToString(myRow["SAPversion"]); 
                sap2001energydataintermediateTemp.SecondaryHeatingType1 = ConvertAdapter.ToString(myRow["SecondaryHeatingType1"]); 
                sap2001energydataintermediateTemp.SecondaryHeatingType2 = ConvertAdapter.ToString(myRow["SecondaryHeatingType2"]); 
                sap2001energydataintermediateTemp.SecondFloorArea = ConvertAdapter.ToDouble(myRow["SecondFloorArea"]); 
                sap2001energydataintermediateTemp.SecondFloorHeight = ConvertAdapter.ToDouble(myRow["SecondFloorHeight"]); 
                sap2001energydataintermediateTemp.Shading = ConvertAdapter.ToString(myRow["Shading"]); 
                // A survey date can be absent, since the property is filled through
                // ToNullableDateTime.
                sap2001energydataintermediateTemp.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]); 
                sap2001energydataintermediateTemp.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]); 
                sap2001energydataintermediateTemp.ThirdFloorArea = ConvertAdapter.ToDouble(myRow["ThirdFloorArea"]); 
                sap2001energydataintermediateTemp.ThirdFloorHeight = ConvertAdapter.ToDouble(myRow["ThirdFloorHeight"]); 
                sap2001energydataintermediateTemp.Updated = ConvertAdapter.ToBoolean(myRow["Updated"]); 
                sap2001energydataintermediateTemp.WallType1 = ConvertAdapter.ToString(myRow["WallType1"]); 
                sap2001energydataintermediateTemp.WallType1Percentage = ConvertAdapter.ToInt16(myRow["WallType1Percentage"]); 
                sap2001energydataintermediateTemp.WallType2 = ConvertAdapter.ToString(myRow["WallType2"]); 
                sap2001energydataintermediateTemp.WaterHeatingType = ConvertAdapter.ToString(myRow["WaterHeatingType"]); 
		        // Reached only after every column has converted; a conversion failure goes to the
		        // catch below instead.
		        return sap2001energydataintermediateTemp;
	        }
            catch (Exception ex)
            {
                // Wraps both query and mapping failures, so callers see DataAccessException
                // whether the database or a column conversion failed, with the select text
                // attached.
                throw new DataAccessException(sqlText, ex);
            }
		}

		/// <summary>
		/// Inserts one new row built from every property except EnergyCode, which is left out of
		/// both the column list and the values. The stored key is therefore whatever the table
		/// supplies, and the object's EnergyCode is neither written nor updated afterwards.
		/// </summary>
		public void CreateSAP2001EnergyDataIntermediate(SAP2001EnergyDataIntermediate sap2001energydataintermediateIn, SQLServer server)
		{
            // The values are positional: the nth value fills the nth named column, so a column
            // added, removed or moved in one list must be matched in the other. Strings go through
            // SqlHelpers.SafeSqlLiteral and are wrapped in single quotes. Booleans go through
            // ConvertBooleanToBit and numbers are added as plain text, both unquoted, and
            // SurveyDate uses ConvertDateSqlString and is also unquoted. For example, a
            // NoOfStoreys of 2 appears as 2 and a PropertyType of x appears as 'x'.
            string sqlText = @"insert into [Surveys - Energy Survey - Data Intermediate] ([£AutoFanAssisted],[£BoilerEfficiency],[£CHPelectricalEfficiency],[£CHPfraction],[£CHPheatefficiency],[£CompensatorPresent],[£CylinderVolume],[£DoorArea],[£DoorConstruction],[£DoorFrame],[£DraughtLobbyPresent],[£FanAssistedPresent],[£GroundFloorInsulationThickness],[£HotWaterSystemType],[£HotWaterThermalStorePresent],[£IntegratedThermalStorePresent],[£KeepHotElectric],[£KeepHotFacility],[£LivingRoomArea],[£MainsDistributionType],[£NoOfFanAssisted],[£NoOfFansVents],[£NoOfOpenFlues],[£NoOfPumpsHeated],[£NoOfPumpsUnheated],[£NoOfWarmAir],[£OilPumpPresent],[£PressureTestLeakageRate],[£PressureTestPresent],[£RoofArea],[£SolarHeatingArea],[£SolarHeatingPresent],[£StorageCombinationBoiler],[£StorageCombinationBoilerAge],[£Structure],[£ThermalStoreCPSUairingCupboard],[£UnderFloorHeatingType],[£VentilationType],[£WallArea],[£WindowType1AirGap],[£WindowType1Area],[£WindowType1Construction],[£WindowType1Frame],[£WindowType1Orientation],[£WindowType2AirGap],[£WindowType2Area],[£WindowType2Construction],[£WindowType2Frame],[£WindowType2Orientation],[£WinterOperatingTemperature],[AgeBand],[CarbonIndex],[CarbonValue],[CO2Emissions],[ConsultantName],[CylinderInsulationThickness],[CylinderInsulationType],[CylinderPresent],[CylinderStatPresent],[DoubleGlazingPercentage],[ElementalCompliance],[EnergyCost],[FirstFloorArea],[FirstFloorHeight],[GroundFloorArea],[GroundFloorHeight],[GroundFloorPerimeter],[GroundFloorType],[NoOfExternalDoors],[NoOfOpenChimneys],[NoOfShelteredSides],[NoOfStoreys],[PercentDraughtStripped],[PrimaryHeatingControlType],[PrimaryHeatingType1],[PrimaryHeatingType2],[PrimaryHeatingType3],[PrimaryHeatingType4],[PropertyCode],[PropertyType],[RoofInsulationThickness],[SAPrating],[SAPsystem],[SAPvalue],[SAPversion],[SecondaryHeatingType1],[SecondaryHeatingType2],[SecondFloorArea],[SecondFloorHeight],[Shading],[SurveyDate],[SurveyorName],[ThirdFloorArea],[ThirdFloorHeight],[Updated],[WallType1],[WallType1Percentage],[WallType2],[WaterHeatingType]) values (" + 
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignAutoFanAssisted) + ", " +
			sap2001energydataintermediateIn.PoundSignBoilerEfficiency + ", " +
			sap2001energydataintermediateIn.PoundSignCHPelectricalEfficiency + ", " +
			sap2001energydataintermediateIn.PoundSignCHPfraction + ", " +
			sap2001energydataintermediateIn.PoundSignCHPheatefficiency + ", " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignCompensatorPresent) + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignCylinderVolume) + "' , " +
			sap2001energydataintermediateIn.PoundSignDoorArea + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignDoorConstruction) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignDoorFrame) + "' , " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignDraughtLobbyPresent) + ", " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignFanAssistedPresent) + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignGroundFloorInsulationThickness) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignHotWaterSystemType) + "' , " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignHotWaterThermalStorePresent) + ", " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignIntegratedThermalStorePresent) + ", " +
			sap2001energydataintermediateIn.PoundSignKeepHotElectric + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignKeepHotFacility) + "' , " +
			sap2001energydataintermediateIn.PoundSignLivingRoomArea + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignMainsDistributionType) + "' , " +
			sap2001energydataintermediateIn.PoundSignNoOfFanAssisted + ", " +
			sap2001energydataintermediateIn.PoundSignNoOfFansVents + ", " +
			sap2001energydataintermediateIn.PoundSignNoOfOpenFlues + ", " +
			sap2001energydataintermediateIn.PoundSignNoOfPumpsHeated + ", " +
			sap2001energydataintermediateIn.PoundSignNoOfPumpsUnheated + ", " +
			sap2001energydataintermediateIn.PoundSignNoOfWarmAir + ", " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignOilPumpPresent) + ", " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignPressureTestLeakageRate) + ", " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignPressureTestPresent) + ", " +
			sap2001energydataintermediateIn.PoundSignRoofArea + ", " +
			sap2001energydataintermediateIn.PoundSignSolarHeatingArea + ", " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignSolarHeatingPresent) + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignStorageCombinationBoiler) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignStorageCombinationBoilerAge) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignStructure) + "' , " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignThermalStoreCPSUairingCupboard) + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignUnderFloorHeatingType) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignVentilationType) + "' , " +
			sap2001energydataintermediateIn.PoundSignWallArea + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType1AirGap) + "' , " +
			sap2001energydataintermediateIn.PoundSignWindowType1Area + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType1Construction) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType1Frame) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType1Orientation) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType2AirGap) + "' , " +
			sap2001energydataintermediateIn.PoundSignWindowType2Area + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType2Construction) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType2Frame) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType2Orientation) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWinterOperatingTemperature) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.AgeBand) + "' , " +
			sap2001energydataintermediateIn.CarbonIndex + ", " +
			sap2001energydataintermediateIn.CarbonValue + ", " +
			sap2001energydataintermediateIn.CO2Emissions + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.ConsultantName) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.CylinderInsulationThickness) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.CylinderInsulationType) + "' , " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.CylinderPresent) + ", " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.CylinderStatPresent) + ", " +
			sap2001energydataintermediateIn.DoubleGlazingPercentage + ", " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.ElementalCompliance) + ", " +
			sap2001energydataintermediateIn.EnergyCost + ", " +
			sap2001energydataintermediateIn.FirstFloorArea + ", " +
			sap2001energydataintermediateIn.FirstFloorHeight + ", " +
			sap2001energydataintermediateIn.GroundFloorArea + ", " +
			sap2001energydataintermediateIn.GroundFloorHeight + ", " +
			sap2001energydataintermediateIn.GroundFloorPerimeter + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.GroundFloorType) + "' , " +
			sap2001energydataintermediateIn.NoOfExternalDoors + ", " +
			sap2001energydataintermediateIn.NoOfOpenChimneys + ", " +
			sap2001energydataintermediateIn.NoOfShelteredSides + ", " +
			sap2001energydataintermediateIn.NoOfStoreys + ", " +
			sap2001energydataintermediateIn.PercentDraughtStripped + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingControlType) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingType1) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingType2) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingType3) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingType4) + "' , " +
			sap2001energydataintermediateIn.PropertyCode + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PropertyType) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.RoofInsulationThickness) + "' , " +
			sap2001energydataintermediateIn.SAPrating + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SAPsystem) + "' , " +
			sap2001energydataintermediateIn.SAPvalue + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SAPversion) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SecondaryHeatingType1) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SecondaryHeatingType2) + "' , " +
			sap2001energydataintermediateIn.SecondFloorArea + ", " +
			sap2001energydataintermediateIn.SecondFloorHeight + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.Shading) + "' , " +
			SqlHelpers.ConvertDateSqlString(sap2001energydataintermediateIn.SurveyDate) + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SurveyorName) + "' , " +
			sap2001energydataintermediateIn.ThirdFloorArea + ", " +
			sap2001energydataintermediateIn.ThirdFloorHeight + ", " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.Updated) + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.WallType1) + "' , " +
			sap2001energydataintermediateIn.WallType1Percentage + ", '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.WallType2) + "' , '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.WaterHeatingType) + "' )";
			
			// Only the execution is inside the try; building the text above happens before it and
			// is not wrapped.
			try
			{
				// The text runs as one statement and nothing is read back, so the new row's key is
				// not returned to the caller.
				server.Execute(sqlText);
			}
            catch (Exception ex)
            {
                // Any failure comes back as DataAccessException with the full insert text
                // attached, which shows exactly which values were sent.
                throw new DataAccessException(sqlText, ex);
            }

		}

        /// <summary>
        /// Inserts the object as a new row including its EnergyCode, so the row is stored under the
        /// key the object already holds rather than one the table would supply. Apart from that
        /// first column, the column list and values match CreateSAP2001EnergyDataIntermediate.
        /// </summary>
        public void CreateSAP2001EnergyDataIntermediateCopy(SAP2001EnergyDataIntermediate sap2001energydataintermediateIn, SQLServer server)
        {
            // EnergyCode is the first column and the first value, and the remaining pairs follow
            // the same positional order as the plain insert, so changes to one insert must be made
            // in the other too. Whether a row with this EnergyCode may already exist depends on
            // the table's constraints, and any rejection is reported through the catch below.
            string sqlText = @"insert into [Surveys - Energy Survey - Data Intermediate] ([EnergyCode], [£AutoFanAssisted],[£BoilerEfficiency],[£CHPelectricalEfficiency],[£CHPfraction],[£CHPheatefficiency],[£CompensatorPresent],[£CylinderVolume],[£DoorArea],[£DoorConstruction],[£DoorFrame],[£DraughtLobbyPresent],[£FanAssistedPresent],[£GroundFloorInsulationThickness],[£HotWaterSystemType],[£HotWaterThermalStorePresent],[£IntegratedThermalStorePresent],[£KeepHotElectric],[£KeepHotFacility],[£LivingRoomArea],[£MainsDistributionType],[£NoOfFanAssisted],[£NoOfFansVents],[£NoOfOpenFlues],[£NoOfPumpsHeated],[£NoOfPumpsUnheated],[£NoOfWarmAir],[£OilPumpPresent],[£PressureTestLeakageRate],[£PressureTestPresent],[£RoofArea],[£SolarHeatingArea],[£SolarHeatingPresent],[£StorageCombinationBoiler],[£StorageCombinationBoilerAge],[£Structure],[£ThermalStoreCPSUairingCupboard],[£UnderFloorHeatingType],[£VentilationType],[£WallArea],[£WindowType1AirGap],[£WindowType1Area],[£WindowType1Construction],[£WindowType1Frame],[£WindowType1Orientation],[£WindowType2AirGap],[£WindowType2Area],[£WindowType2Construction],[£WindowType2Frame],[£WindowType2Orientation],[£WinterOperatingTemperature],[AgeBand],[CarbonIndex],[CarbonValue],[CO2Emissions],[ConsultantName],[CylinderInsulationThickness],[CylinderInsulationType],[CylinderPresent],[CylinderStatPresent],[DoubleGlazingPercentage],[ElementalCompliance],[EnergyCost],[FirstFloorArea],[FirstFloorHeight],[GroundFloorArea],[GroundFloorHeight],[GroundFloorPerimeter],[GroundFloorType],[NoOfExternalDoors],[NoOfOpenChimneys],[NoOfShelteredSides],[NoOfStoreys],[PercentDraughtStripped],[PrimaryHeatingControlType],[PrimaryHeatingType1],[PrimaryHeatingType2],[PrimaryHeatingType3],[PrimaryHeatingType4],[PropertyCode],[PropertyType],[RoofInsulationThickness],[SAPrating],[SAPsystem],[SAPvalue],[SAPversion],[SecondaryHeatingType1],[SecondaryHeatingType2],[SecondFloorArea],[SecondFloorHeight],[Shading],[SurveyDate],[SurveyorName],[ThirdFloorArea],[ThirdFloorHeight],[Updated],[WallType1],[WallType1Percentage],[WallType2],[WaterHeatingType]) values (" +
            sap2001energydataintermediateIn.EnergyCode + ", " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignAutoFanAssisted) + ", " +
            sap2001energydataintermediateIn.PoundSignBoilerEfficiency + ", " +
            sap2001energydataintermediateIn.PoundSignCHPelectricalEfficiency + ", " +
            sap2001energydataintermediateIn.PoundSignCHPfraction + ", " +
            sap2001energydataintermediateIn.PoundSignCHPheatefficiency + ", " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignCompensatorPresent) + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignCylinderVolume) + "' , " +
            sap2001energydataintermediateIn.PoundSignDoorArea + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignDoorConstruction) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignDoorFrame) + "' , " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignDraughtLobbyPresent) + ", " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignFanAssistedPresent) + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignGroundFloorInsulationThickness) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignHotWaterSystemType) + "' , " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignHotWaterThermalStorePresent) + ", " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignIntegratedThermalStorePresent) + ", " +
            sap2001energydataintermediateIn.PoundSignKeepHotElectric + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignKeepHotFacility) + "' , " +
            sap2001energydataintermediateIn.PoundSignLivingRoomArea + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignMainsDistributionType) + "' , " +
            sap2001energydataintermediateIn.PoundSignNoOfFanAssisted + ", " +
            sap2001energydataintermediateIn.PoundSignNoOfFansVents + ", " +
            sap2001energydataintermediateIn.PoundSignNoOfOpenFlues + ", " +
            sap2001energydataintermediateIn.PoundSignNoOfPumpsHeated + ", " +
            sap2001energydataintermediateIn.PoundSignNoOfPumpsUnheated + ", " +
            sap2001energydataintermediateIn.PoundSignNoOfWarmAir + ", " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignOilPumpPresent) + ", " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignPressureTestLeakageRate) + ", " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignPressureTestPresent) + ", " +
            sap2001energydataintermediateIn.PoundSignRoofArea + ", " +
            sap2001energydataintermediateIn.PoundSignSolarHeatingArea + ", " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignSolarHeatingPresent) + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignStorageCombinationBoiler) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignStorageCombinationBoilerAge) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignStructure) + "' , " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignThermalStoreCPSUairingCupboard) + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignUnderFloorHeatingType) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignVentilationType) + "' , " +
            sap2001energydataintermediateIn.PoundSignWallArea + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType1AirGap) + "' , " +
            sap2001energydataintermediateIn.PoundSignWindowType1Area + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType1Construction) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType1Frame) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType1Orientation) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType2AirGap) + "' , " +
            sap2001energydataintermediateIn.PoundSignWindowType2Area + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType2Construction) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType2Frame) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType2Orientation) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWinterOperatingTemperature) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.AgeBand) + "' , " +
            sap2001energydataintermediateIn.CarbonIndex + ", " +
            sap2001energydataintermediateIn.CarbonValue + ", " +
            sap2001energydataintermediateIn.CO2Emissions + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.ConsultantName) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.CylinderInsulationThickness) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.CylinderInsulationType) + "' , " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.CylinderPresent) + ", " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.CylinderStatPresent) + ", " +
            sap2001energydataintermediateIn.DoubleGlazingPercentage + ", " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.ElementalCompliance) + ", " +
            sap2001energydataintermediateIn.EnergyCost + ", " +
            sap2001energydataintermediateIn.FirstFloorArea + ", " +
            sap2001energydataintermediateIn.FirstFloorHeight + ", " +
            sap2001energydataintermediateIn.GroundFloorArea + ", " +
            sap2001energydataintermediateIn.GroundFloorHeight + ", " +
            sap2001energydataintermediateIn.GroundFloorPerimeter + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.GroundFloorType) + "' , " +
            sap2001energydataintermediateIn.NoOfExternalDoors + ", " +
            sap2001energydataintermediateIn.NoOfOpenChimneys + ", " +
            sap2001energydataintermediateIn.NoOfShelteredSides + ", " +
            sap2001energydataintermediateIn.NoOfStoreys + ", " +
            sap2001energydataintermediateIn.PercentDraughtStripped + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingControlType) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingType1) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingType2) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingType3) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingType4) + "' , " +
            sap2001energydataintermediateIn.PropertyCode + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PropertyType) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.RoofInsulationThickness) + "' , " +
            sap2001energydataintermediateIn.SAPrating + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SAPsystem) + "' , " +
            sap2001energydataintermediateIn.SAPvalue + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SAPversion) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SecondaryHeatingType1) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SecondaryHeatingType2) + "' , " +
            sap2001energydataintermediateIn.SecondFloorArea + ", " +
            sap2001energydataintermediateIn.SecondFloorHeight + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.Shading) + "' , " +
            SqlHelpers.ConvertDateSqlString(sap2001energydataintermediateIn.SurveyDate) + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SurveyorName) + "' , " +
            sap2001energydataintermediateIn.ThirdFloorArea + ", " +
            sap2001energydataintermediateIn.ThirdFloorHeight + ", " +
            SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.Updated) + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.WallType1) + "' , " +
            sap2001energydataintermediateIn.WallType1Percentage + ", '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.WallType2) + "' , '" +
            SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.WaterHeatingType) + "' )";

            // As in the plain insert, only execution is guarded; the text is built before the try.
            try
            {
                // Nothing is returned, because the caller already knows the key it supplied.
                server.Execute(sqlText);
            }
            catch (Exception ex)
            {
                // The attached text includes the EnergyCode that was sent, which helps identify
                // the row that was rejected.
                throw new DataAccessException(sqlText, ex);
            }

        }


		/// <summary>
		/// Overwrites every column except EnergyCode on the row whose EnergyCode equals the
		/// object's, using the caller's server. Every column is written from the object's current
		/// values, including any the caller never set, so the whole object should be loaded first,
		/// for example through SelectSAP2001EnergyDataIntermediate.
		/// </summary>
		public void UpdateSAP2001EnergyDataIntermediate(SAP2001EnergyDataIntermediate sap2001energydataintermediateIn, SQLServer server)
		{
            // Each pair is column = value, formatted as in the inserts: strings are quoted after
            // SafeSqlLiteral, booleans and numbers are unquoted, and SurveyDate goes through
            // ConvertDateSqlString. The where clause uses the object's EnergyCode, so with
            // EnergyCode 42 only the row with key 42 changes. PropertyCode is among the columns
            // written, so an update can change which property code the row carries.
            string sqlText = @"update [Surveys - Energy Survey - Data Intermediate] set [£AutoFanAssisted] = " + 
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignAutoFanAssisted) + ", [£BoilerEfficiency] = " +
			sap2001energydataintermediateIn.PoundSignBoilerEfficiency + ", [£CHPelectricalEfficiency] = " +
			sap2001energydataintermediateIn.PoundSignCHPelectricalEfficiency + ", [£CHPfraction] = " +
			sap2001energydataintermediateIn.PoundSignCHPfraction + ", [£CHPheatefficiency] = " +
			sap2001energydataintermediateIn.PoundSignCHPheatefficiency + ", [£CompensatorPresent] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignCompensatorPresent) + ", [£CylinderVolume] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignCylinderVolume) + "' , [£DoorArea] = " +
			sap2001energydataintermediateIn.PoundSignDoorArea + ", [£DoorConstruction] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignDoorConstruction) + "' , [£DoorFrame] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignDoorFrame) + "' , [£DraughtLobbyPresent] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignDraughtLobbyPresent) + ", [£FanAssistedPresent] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignFanAssistedPresent) + ", [£GroundFloorInsulationThickness] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignGroundFloorInsulationThickness) + "' , [£HotWaterSystemType] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignHotWaterSystemType) + "' , [£HotWaterThermalStorePresent] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignHotWaterThermalStorePresent) + ", [£IntegratedThermalStorePresent] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignIntegratedThermalStorePresent) + ", [£KeepHotElectric] = " +
			sap2001energydataintermediateIn.PoundSignKeepHotElectric + ", [£KeepHotFacility] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignKeepHotFacility) + "' , [£LivingRoomArea] = " +
			sap2001energydataintermediateIn.PoundSignLivingRoomArea + ", [£MainsDistributionType] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignMainsDistributionType) + "' , [£NoOfFanAssisted] = " +
			sap2001energydataintermediateIn.PoundSignNoOfFanAssisted + ", [£NoOfFansVents] = " +
			sap2001energydataintermediateIn.PoundSignNoOfFansVents + ", [£NoOfOpenFlues] = " +
			sap2001energydataintermediateIn.PoundSignNoOfOpenFlues + ", [£NoOfPumpsHeated] = " +
			sap2001energydataintermediateIn.PoundSignNoOfPumpsHeated + ", [£NoOfPumpsUnheated] = " +
			sap2001energydataintermediateIn.PoundSignNoOfPumpsUnheated + ", [£NoOfWarmAir] = " +
			sap2001energydataintermediateIn.PoundSignNoOfWarmAir + ", [£OilPumpPresent] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignOilPumpPresent) + ", [£PressureTestLeakageRate] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignPressureTestLeakageRate) + ", [£PressureTestPresent] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignPressureTestPresent) + ", [£RoofArea] = " +
			sap2001energydataintermediateIn.PoundSignRoofArea + ", [£SolarHeatingArea] = " +
			sap2001energydataintermediateIn.PoundSignSolarHeatingArea + ", [£SolarHeatingPresent] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignSolarHeatingPresent) + ", [£StorageCombinationBoiler] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignStorageCombinationBoiler) + "' , [£StorageCombinationBoilerAge] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignStorageCombinationBoilerAge) + "' , [£Structure] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignStructure) + "' , [£ThermalStoreCPSUairingCupboard] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.PoundSignThermalStoreCPSUairingCupboard) + ", [£UnderFloorHeatingType] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignUnderFloorHeatingType) + "' , [£VentilationType] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignVentilationType) + "' , [£WallArea] = " +
			sap2001energydataintermediateIn.PoundSignWallArea + ", [£WindowType1AirGap] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType1AirGap) + "' , [£WindowType1Area] = " +
			sap2001energydataintermediateIn.PoundSignWindowType1Area + ", [£WindowType1Construction] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType1Construction) + "' , [£WindowType1Frame] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType1Frame) + "' , [£WindowType1Orientation] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType1Orientation) + "' , [£WindowType2AirGap] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType2AirGap) + "' , [£WindowType2Area] = " +
			sap2001energydataintermediateIn.PoundSignWindowType2Area + ", [£WindowType2Construction] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType2Construction) + "' , [£WindowType2Frame] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType2Frame) + "' , [£WindowType2Orientation] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWindowType2Orientation) + "' , [£WinterOperatingTemperature] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PoundSignWinterOperatingTemperature) + "' , [AgeBand] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.AgeBand) + "' , [CarbonIndex] = " +
			sap2001energydataintermediateIn.CarbonIndex + ", [CarbonValue] = " +
			sap2001energydataintermediateIn.CarbonValue + ", [CO2Emissions] = " +
			sap2001energydataintermediateIn.CO2Emissions + ", [ConsultantName] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.ConsultantName) + "' , [CylinderInsulationThickness] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.CylinderInsulationThickness) + "' , [CylinderInsulationType] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.CylinderInsulationType) + "' , [CylinderPresent] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.CylinderPresent) + ", [CylinderStatPresent] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.CylinderStatPresent) + ", [DoubleGlazingPercentage] = " +
			sap2001energydataintermediateIn.DoubleGlazingPercentage + ", [ElementalCompliance] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.ElementalCompliance) + ", [EnergyCost] = " +
			sap2001energydataintermediateIn.EnergyCost + ", [FirstFloorArea] = " +
			sap2001energydataintermediateIn.FirstFloorArea + ", [FirstFloorHeight] = " +
			sap2001energydataintermediateIn.FirstFloorHeight + ", [GroundFloorArea] = " +
			sap2001energydataintermediateIn.GroundFloorArea + ", [GroundFloorHeight] = " +
			sap2001energydataintermediateIn.GroundFloorHeight + ", [GroundFloorPerimeter] = " +
			sap2001energydataintermediateIn.GroundFloorPerimeter + ", [GroundFloorType] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.GroundFloorType) + "' , [NoOfExternalDoors] = " +
			sap2001energydataintermediateIn.NoOfExternalDoors + ", [NoOfOpenChimneys] = " +
			sap2001energydataintermediateIn.NoOfOpenChimneys + ", [NoOfShelteredSides] = " +
			sap2001energydataintermediateIn.NoOfShelteredSides + ", [NoOfStoreys] = " +
			sap2001energydataintermediateIn.NoOfStoreys + ", [PercentDraughtStripped] = " +
			sap2001energydataintermediateIn.PercentDraughtStripped + ", [PrimaryHeatingControlType] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingControlType) + "' , [PrimaryHeatingType1] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingType1) + "' , [PrimaryHeatingType2] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingType2) + "' , [PrimaryHeatingType3] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingType3) + "' , [PrimaryHeatingType4] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PrimaryHeatingType4) + "' , [PropertyCode] = " +
			sap2001energydataintermediateIn.PropertyCode + ", [PropertyType] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.PropertyType) + "' , [RoofInsulationThickness] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.RoofInsulationThickness) + "' , [SAPrating] = " +
			sap2001energydataintermediateIn.SAPrating + ", [SAPsystem] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SAPsystem) + "' , [SAPvalue] = " +
			sap2001energydataintermediateIn.SAPvalue + ", [SAPversion] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SAPversion) + "' , [SecondaryHeatingType1] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SecondaryHeatingType1) + "' , [SecondaryHeatingType2] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SecondaryHeatingType2) + "' , [SecondFloorArea] = " +
			sap2001energydataintermediateIn.SecondFloorArea + ", [SecondFloorHeight] = " +
			sap2001energydataintermediateIn.SecondFloorHeight + ", [Shading] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.Shading) + "' , [SurveyDate] = " +
			SqlHelpers.ConvertDateSqlString(sap2001energydataintermediateIn.SurveyDate) + ", [SurveyorName] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.SurveyorName) + "' , [ThirdFloorArea] = " +
			sap2001energydataintermediateIn.ThirdFloorArea + ", [ThirdFloorHeight] = " +
			sap2001energydataintermediateIn.ThirdFloorHeight + ", [Updated] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energydataintermediateIn.Updated) + ", [WallType1] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.WallType1) + "' , [WallType1Percentage] = " +
			sap2001energydataintermediateIn.WallType1Percentage + ", [WallType2] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.WallType2) + "' , [WaterHeatingType] = '" +
			SqlHelpers.SafeSqlLiteral(sap2001energydataintermediateIn.WaterHeatingType) + "'  where [EnergyCode] = " +
			sap2001energydataintermediateIn.EnergyCode + ";";
			
			// Only running the statement is guarded; building the text happens first and outside
			// the try.
			try
			{
				// This method does not look at how many rows changed, so an EnergyCode that
				// matches no row is not reported here.
				server.Execute(sqlText);
			}
            catch (Exception ex)
            {
                // The full update text, including the where clause, travels with the
                // DataAccessException.
                throw new DataAccessException(sqlText, ex);
            }
		}		

        /// <summary>
        /// Deletes by EnergyCode on the caller's server. With 42, the text is delete from [Surveys
        /// - Energy Survey - Data Intermediate] where [EnergyCode] = 42;.
        /// </summary>
        public void DeleteSAP2001EnergyDataIntermediate(int EnergyCode, SQLServer server)
		{
			// The key is an int, so only its digits and an optional minus sign are added to the
			// SQL text.
			string sqlText = @"delete from [Surveys - Energy Survey - Data Intermediate] where [EnergyCode] = " + EnergyCode + ";";
			
			try
			{
				// The statement is sent as it is, and the number of rows removed is not checked.
				server.Execute(sqlText);
			}
			catch (Exception ex)
            {
                // Failures are rethrown as DataAccessException with the delete text attached, in
                // the same way as the other operations.
                throw new DataAccessException(sqlText, ex);
            }
        }

    }
}
