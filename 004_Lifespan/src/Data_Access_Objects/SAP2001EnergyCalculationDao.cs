/*
 * Moves energy-survey calculation records between the [Surveys - Energy Survey - Calculations]
 * table and SAP2001EnergyCalculation objects, with one table row per object. Reads fetch rows
 * through a SQLServer and turn their columns into properties with ConvertAdapter. Writes turn the
 * properties back into literal text inside insert, update and delete statements that the server
 * executes. Each database call sits in a try whose catch rethrows as DataAccessException, built
 * from the SQL text and the caught exception. The overloads without a server argument create one
 * with Core.Utilities.CreateSqlServer and hand it to the overloads that take it. The class holds
 * no fields, so nothing carries over from one call to the next.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using Lifespan.Common;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
	/// <summary>
	/// Works against one table, in which [EnergyCode] is the key that the single-row read, the
	/// update and the delete match on. [PropertyCode] serves as a filter only in the multi-row
	/// read, and is otherwise written and read like any other column. A caller that already holds a
	/// SQLServer can pass it to the two-argument overloads and run several statements on the same
	/// server object. The one-argument overloads create a fresh server for each call instead.
	/// </summary>
	public class SAP2001EnergyCalculationDao
	{
		/// <summary>
		/// There is nothing to initialise, because the class declares no fields and each method
		/// takes what it needs through its parameters. One instance can therefore be shared, or a
		/// new one made for each call, and the results are the same either way.
		/// </summary>
		public SAP2001EnergyCalculationDao() {}
		/// <summary>
		/// Looks up one calculation by EnergyCode on a server created just for this call. It
		/// returns whatever the two-argument overload returns, which is null when no row has that
		/// code. A failed lookup reaches the caller as DataAccessException, because the wrapping is
		/// done in the overload this one forwards to, not here.
		/// </summary>
		public SAP2001EnergyCalculation SelectSAP2001EnergyCalculation(int EnergyCode) 
		{
			// Core.Utilities.CreateSqlServer runs on every invocation, so two calls to this
			// overload in a row use two separate server objects. A caller that wants one server
			// across several reads and writes can use the overloads that take a SQLServer.
			return SelectSAP2001EnergyCalculation(EnergyCode, Core.Utilities.CreateSqlServer());
		}
		/// <summary>
		/// Inserts a new row built from the object's properties, on a freshly created server. The
		/// object's EnergyCode is neither sent nor set afterwards, so the object keeps whatever
		/// code it held before the call. To read the stored row back, a caller has to find its key
		/// another way, for example through SelectSAP2001EnergyCalculationsIn by PropertyCode.
		/// </summary>
		public void CreateSAP2001EnergyCalculation(SAP2001EnergyCalculation sap2001energycalculationIn) 
		{
			// The statement text and the error wrapping live only in the two-argument overload.
			// This overload adds nothing but the server creation, so a change to the insert is
			// made in the other method alone.
			CreateSAP2001EnergyCalculation(sap2001energycalculationIn, Core.Utilities.CreateSqlServer());
		}
		/// <summary>
		/// Rewrites the stored row whose [EnergyCode] equals the object's EnergyCode, using a
		/// server created for this single update. Every property is written, including ones the
		/// caller never set, so they are stored at their default values. Changing one figure
		/// therefore means loading the full object first, changing it, and passing it back.
		/// </summary>
		public void UpdateSAP2001EnergyCalculation(SAP2001EnergyCalculation sap2001energycalculationIn) 
		{
			// A read made through the one-argument select and a later update through this overload
			// run on two different server objects. A read-modify-write sequence that needs a
			// single server goes through the two-argument overloads instead.
			UpdateSAP2001EnergyCalculation(sap2001energycalculationIn, Core.Utilities.CreateSqlServer());
		}
		/// <summary>
		/// Removes the row with the given EnergyCode, using a server created for this call. A code
		/// that matches no row leaves the table unchanged, because a SQL delete whose where clause
		/// matches nothing affects no rows.
		/// </summary>
		public void DeleteSAP2001EnergyCalculation(int EnergyCode) 
		{
			// The created server is passed straight on and is not stored anywhere in this class,
			// so it is not reused by any later call.
			DeleteSAP2001EnergyCalculation(EnergyCode, Core.Utilities.CreateSqlServer());
		}
        /// <summary>
        /// Returns the calculations for a comma-separated list of property codes, as an ArrayList
        /// of SAP2001EnergyCalculation objects. The objects come in the order the database returns
        /// the rows. The text is reduced to its parsable integers before any of it reaches the SQL,
        /// and input with no such integers yields an empty list without running a query. Unlike the
        /// other reads, there is no overload that creates its own server, so the caller always
        /// supplies one.
        /// </summary>
        public ArrayList SelectSAP2001EnergyCalculationsIn(string PropertyCodes, SQLServer server)
        {
            // The list is created before any parsing, so the early return for input without usable
            // codes hands back an empty list rather than null. Callers can iterate the result
            // without a null check. Because it is an ArrayList, its items come out typed as object
            // and need a cast to SAP2001EnergyCalculation.
            ArrayList sap2001energycalculations = new ArrayList();

            // Holds each accepted code as text produced by int.ToString. The later join therefore
            // builds the in-list only from strings this method produced itself, never from the
            // caller's raw pieces.
            List<string> codeList = new List<string>();
            // A null argument skips parsing, so codeList stays empty and the method returns the
            // empty list created above. Null and an empty string behave the same way.
            if (PropertyCodes != null)
            {
                // Splits on commas only. For example, "12, 7,,abc" gives the pieces "12", " 7", ""
                // and "abc". Other separators such as semicolons or spaces between numbers are not
                // boundaries, so "12 7" stays one piece and then fails to parse.
                foreach (string code in PropertyCodes.Split(','))
                {
                    int codeValue;
                    // Trim strips surrounding whitespace before parsing, so " 7" is accepted.
                    // TryParse returns false for an empty piece, non-numeric text, a decimal like
                    // "1.5", or a number outside the Int32 range like "99999999999". Those pieces
                    // are dropped silently and no error reaches the caller. Signed values such as
                    // "-3" parse and are kept.
                    if (int.TryParse(code.Trim(), out codeValue))
                    {
                        // What is stored is the parsed number turned back into text, not the
                        // trimmed input, which puts every code in one form: "007" becomes "7" and
                        // "+5" becomes "5". Duplicates are not removed, so "5,5" stays "5,5" in
                        // the in-list. A SQL in-list still matches each table row once, so
                        // duplicates do not repeat rows in the result.
                        codeList.Add(codeValue.ToString());
                    }
                }
            }
            // Rebuilds the list with plain commas and no spaces. Tracing "12, 7,,abc": codeList
            // holds "12" and "7", so this string becomes "12,7" and the query's filter becomes
            // [PropertyCode] in (12,7).
            string safePropertyCodes = string.Join(",", codeList.ToArray());
            // An in-list with nothing inside, "in ()", is not valid SQL, so the method returns
            // before building the query when no code was accepted. This return lies outside the
            // try block, so the empty case never raises DataAccessException and never touches the
            // server.
            if (codeList.Count == 0)
                return sap2001energycalculations;

            // The select list and the assignments below use the same column names. If a column is
            // removed here while its assignment stays, the row indexer throws, and the catch wraps
            // that as DataAccessException. A column added here does nothing until an assignment
            // reads it. The names run in case-insensitive character order, and the assignments
            // follow the same order, so the two can be compared side by side.
            string sql = @"select " +
                "[CarbonIndex],[CarbonValue],[CO2Emissions],[CommunityBoilerPrice],[CommunityBoilerWaterPrice],[CommunityCHPprice],[CommunityCHPwaterPrice],[CommunityField100],[CommunityField100adjusted],[CommunityField82],[CommunityField83],[CommunityField84],[CommunityField85],[CommunityField86],[CommunityField87],[CommunityField88],[CommunityField89],[CommunityField90],[CommunityField91],[CommunityField92],[CommunityField93],[CommunityField93a],[CommunityField94],[CommunityField94a],[CommunityField95],[CommunityField96],[CommunityField97],[CommunityField98],[CommunityField99],[CommunityOffPeakPrice],[CommunityOnPeakPrice],[CommunityPumpFanPrice],[ConventionalField100],[ConventionalField100adjusted],[ConventionalField82],[ConventionalField83],[ConventionalField84],[ConventionalField85],[ConventionalField86],[ConventionalField87],[ConventionalField87a],[ConventionalField87b],[ConventionalField87c],[ConventionalField87d],[ConventionalField87e],[ConventionalField88],[ConventionalField89],[ConventionalField90],[ConventionalField91],[ConventionalField92],[ConventionalField93],[ConventionalField94],[ConventionalField95],[ConventionalField96],[ConventionalField97],[ConventionalField98],[ConventionalField99],[ConventionalFuelPrice],[ConventionalOffPeakPrice],[ConventionalOnPeakPrice],[ConventionalPumpFanPrice],[ConventionalSecondaryPrice],[ConventionalWaterPrice],[DoorsAverageUValue],[ElementalCompliance],[EnergyCode], [EnergyCost],[Field10],[Field101],[Field101CHP],[Field101Energy],[Field101Factor],[Field102],[Field102CHP],[Field102Energy],[Field102Factor],[Field103],[Field103CHP],[Field103Energy],[Field103Factor],[Field104],[Field104CHP],[Field104Energy],[Field104Factor],[Field105],[Field105CHP],[Field106],[Field106CHP],[Field107],[Field107Adjusted],[Field107CHP],[Field108],[Field108Energy],[Field108Factor],[Field109],[Field109Energy],[Field109Factor],[Field10a],[Field11],[Field110],[Field110Energy],[Field110Factor],[Field111],[Field111Energy],[Field111Factor],[Field112],[Field112Energy],[Field112Factor],[Field113],[Field113Energy],[Field113Factor],[Field114],[Field115],[Field116],[Field116Adjusted],[Field12],[Field13],[Field14],[Field15],[Field16],[Field17],[Field18],[Field19],[Field1a],[Field1b],[Field20],[Field21],[Field22],[Field23],[Field24],[Field25],[Field26],[Field27],[Field28],[Field29],[Field2a],[Field2b],[Field30],[Field31],[Field32],[Field33],[Field34],[Field35],[Field36],[Field37],[Field38],[Field39],[Field3a],[Field3b],[Field40],[Field41],[Field41a],[Field42],[Field43],[Field44],[Field45],[Field46],[Field47],[Field48],[Field49],[Field4a],[Field4b],[Field5],[Field50],[Field51],[Field52],[Field53],[Field53a],[Field54],[Field55],[Field56],[Field56Area],[Field56Factor],[Field56Flux],[Field57],[Field57Area],[Field57Factor],[Field57Flux],[Field58],[Field58Area],[Field58Factor],[Field58Flux],[Field59],[Field59Area],[Field59Factor],[Field59Flux],[Field6],[Field60],[Field60Area],[Field60Factor],[Field60Flux],[Field61],[Field61Area],[Field61Factor],[Field61Flux],[Field62],[Field62Area],[Field62Factor],[Field62Flux],[Field63],[Field63Area],[Field63Factor],[Field63Flux],[Field64],[Field64a],[Field64Area],[Field64Factor],[Field64Flux],[Field65],[Field66],[Field67],[Field68],[Field69],[Field7],[Field70],[Field71],[Field71a],[Field72],[Field73],[Field74],[Field75],[Field76],[Field77],[Field78],[Field79],[Field8],[Field80],[Field81],[Field9],[Field9a],[PropertyCode],[RoofsAverageUValue],[SAPrating],[SAPvalue],[WallsAverageUValue],[WindowsAverageUValue] from [Surveys - Energy Survey - Calculations] where [PropertyCode] in (" + safePropertyCodes + ");";
            // The try covers the query, the conversions and the list building. A failed query, a
            // column name the result lacks, or a value ConvertAdapter cannot convert all end up as
            // DataAccessException with this SQL text attached.
            try
            {
                // All matching rows are fetched into one DataTable before any conversion starts.
                // Memory use therefore grows with the number of calculations stored for the listed
                // properties.
                DataTable myDataTable = server.GetDataTable(sql);
                // Walks the rows by index in table order. If there are no rows, for example when
                // none of the listed properties has a calculation, the loop is skipped and the
                // empty list is returned.
                for (int row = 0; row < myDataTable.Rows.Count; row++)
                {
                    // The row is held in a local variable, so every column lookup for this object
                    // reads the same DataRow.
                    DataRow myRow = myDataTable.Rows[row];
                    // A fresh object is made per row, so the list never holds two references to
                    // the same instance. Each object is filled before it is added.
                    SAP2001EnergyCalculation sap2001energycalculation = new SAP2001EnergyCalculation();
                    // These assignments repeat, column for column, the mapping in
                    // DataRowToSAP2001EnergyCalculation and in the single-row select. A change to
                    // a column's name or type has to be made in all three readers, and in the
                    // insert, copy and update statements, or readers and writers stop agreeing.
                    // Every value goes through ConvertAdapter, so that class decides how a
                    // database null becomes a number or false.
                    sap2001energycalculation.CarbonIndex = ConvertAdapter.ToDouble(myRow["CarbonIndex"]);
                    sap2001energycalculation.CarbonValue = ConvertAdapter.ToDouble(myRow["CarbonValue"]);
                    sap2001energycalculation.CO2Emissions = ConvertAdapter.ToDouble(myRow["CO2Emissions"]);
                    sap2001energycalculation.CommunityBoilerPrice = ConvertAdapter.ToDouble(myRow["CommunityBoilerPrice"]);
                    sap2001energycalculation.CommunityBoilerWaterPrice = ConvertAdapter.ToDouble(myRow["CommunityBoilerWaterPrice"]);
                    sap2001energycalculation.CommunityCHPprice = ConvertAdapter.ToDouble(myRow["CommunityCHPprice"]);
                    sap2001energycalculation.CommunityCHPwaterPrice = ConvertAdapter.ToDouble(myRow["CommunityCHPwaterPrice"]);
                    sap2001energycalculation.CommunityField100 = ConvertAdapter.ToDouble(myRow["CommunityField100"]);
                    // The two ...adjusted columns on the community and conventional sides are read
                    // as Int16. Their unadjusted counterparts, CommunityField100 and
                    // ConventionalField100, are read as Double. Each ConvertAdapter call has to
                    // stay in step with the property's type, and an Int16 can hold only whole
                    // numbers from -32768 to 32767.
                    sap2001energycalculation.CommunityField100adjusted = ConvertAdapter.ToInt16(myRow["CommunityField100adjusted"]);
                    sap2001energycalculation.CommunityField82 = ConvertAdapter.ToDouble(myRow["CommunityField82"]);
                    sap2001energycalculation.CommunityField83 = ConvertAdapter.ToDouble(myRow["CommunityField83"]);
                    sap2001energycalculation.CommunityField84 = ConvertAdapter.ToDouble(myRow["CommunityField84"]);
                    sap2001energycalculation.CommunityField85 = ConvertAdapter.ToDouble(myRow["CommunityField85"]);
                    sap2001energycalculation.CommunityField86 = ConvertAdapter.ToDouble(myRow["CommunityField86"]);
                    sap2001energycalculation.CommunityField87 = ConvertAdapter.ToDouble(myRow["CommunityField87"]);
                    sap2001energycalculation.CommunityField88 = ConvertAdapter.ToDouble(myRow["CommunityField88"]);
                    sap2001energycalculation.CommunityField89 = ConvertAdapter.ToDouble(myRow["CommunityField89"]);
                    sap2001energycalculation.CommunityField90 = ConvertAdapter.ToDouble(myRow["CommunityField90"]);
                    sap2001energycalculation.CommunityField91 = ConvertAdapter.ToDouble(myRow["CommunityField91"]);
                    sap2001energycalculation.CommunityField92 = ConvertAdapter.ToDouble(myRow["CommunityField92"]);
                    sap2001energycalculation.CommunityField93 = ConvertAdapter.ToDouble(myRow["CommunityField93"]);
                    sap2001energycalculation.CommunityField93a = ConvertAdapter.ToDouble(myRow["CommunityField93a"]);
                    sap2001energycalculation.CommunityField94 = ConvertAdapter.ToDouble(myRow["CommunityField94"]);
                    sap2001energycalculation.CommunityField94a = ConvertAdapter.ToDouble(myRow["CommunityField94a"]);
                    sap2001energycalculation.CommunityField95 = ConvertAdapter.ToDouble(myRow["CommunityField95"]);
                    sap2001energycalculation.CommunityField96 = ConvertAdapter.ToDouble(myRow["CommunityField96"]);
                    sap2001energycalculation.CommunityField97 = ConvertAdapter.ToDouble(myRow["CommunityField97"]);
                    sap2001energycalculation.CommunityField98 = ConvertAdapter.ToDouble(myRow["CommunityField98"]);
                    sap2001energycalculation.CommunityField99 = ConvertAdapter.ToDouble(myRow["CommunityField99"]);
                    sap2001energycalculation.CommunityOffPeakPrice = ConvertAdapter.ToDouble(myRow["CommunityOffPeakPrice"]);
                    sap2001energycalculation.CommunityOnPeakPrice = ConvertAdapter.ToDouble(myRow["CommunityOnPeakPrice"]);
                    sap2001energycalculation.CommunityPumpFanPrice = ConvertAdapter.ToDouble(myRow["CommunityPumpFanPrice"]);
                    sap2001energycalculation.ConventionalField100 = ConvertAdapter.ToDouble(myRow["ConventionalField100"]);
                    sap2001energycalculation.ConventionalField100adjusted = ConvertAdapter.ToInt16(myRow["ConventionalField100adjusted"]);
                    sap2001energycalculation.ConventionalField82 = ConvertAdapter.ToDouble(myRow["ConventionalField82"]);
                    sap2001energycalculation.ConventionalField83 = ConvertAdapter.ToDouble(myRow["ConventionalField83"]);
                    // ConventionalField84 is the one Int16 among the conventional 82 to 99 values,
                    // while CommunityField84 on the community side is read as Double. The two
                    // sides do not share one type per field number, so check the property type
                    // before copying a line from one block to the other.
                    sap2001energycalculation.ConventionalField84 = ConvertAdapter.ToInt16(myRow["ConventionalField84"]);
                    sap2001energycalculation.ConventionalField85 = ConvertAdapter.ToDouble(myRow["ConventionalField85"]);
                    sap2001energycalculation.ConventionalField86 = ConvertAdapter.ToDouble(myRow["ConventionalField86"]);
                    sap2001energycalculation.ConventionalField87 = ConvertAdapter.ToDouble(myRow["ConventionalField87"]);
                    sap2001energycalculation.ConventionalField87a = ConvertAdapter.ToDouble(myRow["ConventionalField87a"]);
                    sap2001energycalculation.ConventionalField87b = ConvertAdapter.ToDouble(myRow["ConventionalField87b"]);
                    sap2001energycalculation.ConventionalField87c = ConvertAdapter.ToDouble(myRow["ConventionalField87c"]);
                    sap2001energycalculation.ConventionalField87d = ConvertAdapter.ToDouble(myRow["ConventionalField87d"]);
                    sap2001energycalculation.ConventionalField87e = ConvertAdapter.ToDouble(myRow["ConventionalField87e"]);
                    sap2001energycalculation.ConventionalField88 = ConvertAdapter.ToDouble(myRow["ConventionalField88"]);
                    sap2001energycalculation.ConventionalField89 = ConvertAdapter.ToDouble(myRow["ConventionalField89"]);
                    sap2001energycalculation.ConventionalField90 = ConvertAdapter.ToDouble(myRow["ConventionalField90"]);
                    sap2001energycalculation.ConventionalField91 = ConvertAdapter.ToDouble(myRow["ConventionalField91"]);
                    sap2001energycalculation.ConventionalField92 = ConvertAdapter.ToDouble(myRow["ConventionalField92"]);
                    sap2001energycalculation.ConventionalField93 = ConvertAdapter.ToDouble(myRow["ConventionalField93"]);
                    sap2001energycalculation.ConventionalField94 = ConvertAdapter.ToDouble(myRow["ConventionalField94"]);
                    sap2001energycalculation.ConventionalField95 = ConvertAdapter.ToDouble(myRow["ConventionalField95"]);
                    sap2001energycalculation.ConventionalField96 = ConvertAdapter.ToDouble(myRow["ConventionalField96"]);
                    sap2001energycalculation.ConventionalField97 = ConvertAdapter.ToDouble(myRow["ConventionalField97"]);
                    sap2001energycalculation.ConventionalField98 = ConvertAdapter.ToDouble(myRow["ConventionalField98"]);
                    sap2001energycalculation.ConventionalField99 = ConvertAdapter.ToDouble(myRow["ConventionalField99"]);
                    sap2001energycalculation.ConventionalFuelPrice = ConvertAdapter.ToDouble(myRow["ConventionalFuelPrice"]);
                    sap2001energycalculation.ConventionalOffPeakPrice = ConvertAdapter.ToDouble(myRow["ConventionalOffPeakPrice"]);
                    sap2001energycalculation.ConventionalOnPeakPrice = ConvertAdapter.ToDouble(myRow["ConventionalOnPeakPrice"]);
                    sap2001energycalculation.ConventionalPumpFanPrice = ConvertAdapter.ToDouble(myRow["ConventionalPumpFanPrice"]);
                    sap2001energycalculation.ConventionalSecondaryPrice = ConvertAdapter.ToDouble(myRow["ConventionalSecondaryPrice"]);
                    sap2001energycalculation.ConventionalWaterPrice = ConvertAdapter.ToDouble(myRow["ConventionalWaterPrice"]);
                    sap2001energycalculation.DoorsAverageUValue = ConvertAdapter.ToDouble(myRow["DoorsAverageUValue"]);
                    // ElementalCompliance is the only value read with ConvertAdapter.ToBoolean. It
                    // is written back through SqlHelpers.ConvertBooleanToBit in the insert and
                    // update statements, so these two helpers together decide how the stored value
                    // and the bool property correspond.
                    sap2001energycalculation.ElementalCompliance = ConvertAdapter.ToBoolean(myRow["ElementalCompliance"]);
                    // EnergyCode is read as Int32, like PropertyCode. It is the key that the
                    // single-row select, the update and the delete match on, so the value read
                    // here is the one to pass back to those methods.
                    sap2001energycalculation.EnergyCode = ConvertAdapter.ToInt32(myRow["EnergyCode"]);
                    sap2001energycalculation.EnergyCost = ConvertAdapter.ToDouble(myRow["EnergyCost"]);
                    sap2001energycalculation.Field10 = ConvertAdapter.ToDouble(myRow["Field10"]);
                    sap2001energycalculation.Field101 = ConvertAdapter.ToDouble(myRow["Field101"]);
                    sap2001energycalculation.Field101CHP = ConvertAdapter.ToDouble(myRow["Field101CHP"]);
                    sap2001energycalculation.Field101Energy = ConvertAdapter.ToDouble(myRow["Field101Energy"]);
                    // The Factor columns for 101 to 104 are read as Int16, whereas Field108Factor
                    // and Field111Factor further down are read as Double. The types follow the
                    // individual properties, not the naming pattern, so any new Factor column
                    // needs its type checked on its own.
                    sap2001energycalculation.Field101Factor = ConvertAdapter.ToInt16(myRow["Field101Factor"]);
                    sap2001energycalculation.Field102 = ConvertAdapter.ToDouble(myRow["Field102"]);
                    sap2001energycalculation.Field102CHP = ConvertAdapter.ToDouble(myRow["Field102CHP"]);
                    sap2001energycalculation.Field102Energy = ConvertAdapter.ToDouble(myRow["Field102Energy"]);
                    sap2001energycalculation.Field102Factor = ConvertAdapter.ToInt16(myRow["Field102Factor"]);
                    sap2001energycalculation.Field103 = ConvertAdapter.ToDouble(myRow["Field103"]);
                    sap2001energycalculation.Field103CHP = ConvertAdapter.ToDouble(myRow["Field103CHP"]);
                    sap2001energycalculation.Field103Energy = ConvertAdapter.ToDouble(myRow["Field103Energy"]);
                    sap2001energycalculation.Field103Factor = ConvertAdapter.ToInt16(myRow["Field103Factor"]);
                    sap2001energycalculation.Field104 = ConvertAdapter.ToDouble(myRow["Field104"]);
                    sap2001energycalculation.Field104CHP = ConvertAdapter.ToDouble(myRow["Field104CHP"]);
                    sap2001energycalculation.Field104Energy = ConvertAdapter.ToDouble(myRow["Field104Energy"]);
                    sap2001energycalculation.Field104Factor = ConvertAdapter.ToInt16(myRow["Field104Factor"]);
                    sap2001energycalculation.Field105 = ConvertAdapter.ToDouble(myRow["Field105"]);
                    sap2001energycalculation.Field105CHP = ConvertAdapter.ToDouble(myRow["Field105CHP"]);
                    sap2001energycalculation.Field106 = ConvertAdapter.ToDouble(myRow["Field106"]);
                    sap2001energycalculation.Field106CHP = ConvertAdapter.ToDouble(myRow["Field106CHP"]);
                    sap2001energycalculation.Field107 = ConvertAdapter.ToDouble(myRow["Field107"]);
                    sap2001energycalculation.Field107Adjusted = ConvertAdapter.ToDouble(myRow["Field107Adjusted"]);
                    sap2001energycalculation.Field107CHP = ConvertAdapter.ToDouble(myRow["Field107CHP"]);
                    sap2001energycalculation.Field108 = ConvertAdapter.ToDouble(myRow["Field108"]);
                    sap2001energycalculation.Field108Energy = ConvertAdapter.ToDouble(myRow["Field108Energy"]);
                    // Field108Factor is read as Double, unlike Field109Factor just below, which is
                    // Int16. A fractional value stored in this column survives the read, while the
                    // neighbouring factor can only carry whole numbers.
                    sap2001energycalculation.Field108Factor = ConvertAdapter.ToDouble(myRow["Field108Factor"]);
                    sap2001energycalculation.Field109 = ConvertAdapter.ToDouble(myRow["Field109"]);
                    sap2001energycalculation.Field109Energy = ConvertAdapter.ToDouble(myRow["Field109Energy"]);
                    sap2001energycalculation.Field109Factor = ConvertAdapter.ToInt16(myRow["Field109Factor"]);
                    sap2001energycalculation.Field10a = ConvertAdapter.ToDouble(myRow["Field10a"]);
                    // Field11 is read as Int16, while its neighbours Field10, Field10a and Field12
                    // are Doubles. The property cannot hold a stored value with a fractional part
                    // or outside -32768 to 32767, and ConvertAdapter.ToInt16 decides what happens
                    // in that case.
                    sap2001energycalculation.Field11 = ConvertAdapter.ToInt16(myRow["Field11"]);
                    sap2001energycalculation.Field110 = ConvertAdapter.ToDouble(myRow["Field110"]);
                    sap2001energycalculation.Field110Energy = ConvertAdapter.ToDouble(myRow["Field110Energy"]);
                    sap2001energycalculation.Field110Factor = ConvertAdapter.ToInt16(myRow["Field110Factor"]);
                    sap2001energycalculation.Field111 = ConvertAdapter.ToDouble(myRow["Field111"]);
                    sap2001energycalculation.Field111Energy = ConvertAdapter.ToDouble(myRow["Field111Energy"]);
                    // Field111Factor is a Double, while Field110Factor just above and
                    // Field112Factor just below are Int16. Reading and writing both use the
                    // property's own type, so the difference carries through to what is stored.
                    sap2001energycalculation.Field111Factor = ConvertAdapter.ToDouble(myRow["Field111Factor"]);
                    sap2001energycalculation.Field112 = ConvertAdapter.ToDouble(myRow["Field112"]);
                    sap2001energycalculation.Field112Energy = ConvertAdapter.ToDouble(myRow["Field112Energy"]);
                    sap2001energycalculation.Field112Factor = ConvertAdapter.ToInt16(myRow["Field112Factor"]);
                    sap2001energycalculation.Field113 = ConvertAdapter.ToDouble(myRow["Field113"]);
                    sap2001energycalculation.Field113Energy = ConvertAdapter.ToDouble(myRow["Field113Energy"]);
                    sap2001energycalculation.Field113Factor = ConvertAdapter.ToInt16(myRow["Field113Factor"]);
                    sap2001energycalculation.Field114 = ConvertAdapter.ToDouble(myRow["Field114"]);
                    sap2001energycalculation.Field115 = ConvertAdapter.ToDouble(myRow["Field115"]);
                    sap2001energycalculation.Field116 = ConvertAdapter.ToDouble(myRow["Field116"]);
                    // Field116Adjusted and Field107Adjusted are read as Double, unlike the Int16
                    // CommunityField100adjusted and ConventionalField100adjusted above. The
                    // "adjusted" suffix alone does not tell which type a property has.
                    sap2001energycalculation.Field116Adjusted = ConvertAdapter.ToDouble(myRow["Field116Adjusted"]);
                    sap2001energycalculation.Field12 = ConvertAdapter.ToDouble(myRow["Field12"]);
                    sap2001energycalculation.Field13 = ConvertAdapter.ToDouble(myRow["Field13"]);
                    sap2001energycalculation.Field14 = ConvertAdapter.ToDouble(myRow["Field14"]);
                    sap2001energycalculation.Field15 = ConvertAdapter.ToDouble(myRow["Field15"]);
                    // Field16 is an Int16 inside a run of Doubles from Field12 to Field19. Copying
                    // a value into it from a Double neighbour needs an explicit cast in C#, and
                    // the cast drops any fraction.
                    sap2001energycalculation.Field16 = ConvertAdapter.ToInt16(myRow["Field16"]);
                    sap2001energycalculation.Field17 = ConvertAdapter.ToDouble(myRow["Field17"]);
                    sap2001energycalculation.Field18 = ConvertAdapter.ToDouble(myRow["Field18"]);
                    sap2001energycalculation.Field19 = ConvertAdapter.ToDouble(myRow["Field19"]);
                    // Field1a and Field1b come after Field19 because the list is in character
                    // order, where digits sort before letters. The same rule puts Field2a after
                    // Field29 and Field10a after Field109Factor.
                    sap2001energycalculation.Field1a = ConvertAdapter.ToDouble(myRow["Field1a"]);
                    sap2001energycalculation.Field1b = ConvertAdapter.ToDouble(myRow["Field1b"]);
                    sap2001energycalculation.Field20 = ConvertAdapter.ToDouble(myRow["Field20"]);
                    sap2001energycalculation.Field21 = ConvertAdapter.ToDouble(myRow["Field21"]);
                    sap2001energycalculation.Field22 = ConvertAdapter.ToDouble(myRow["Field22"]);
                    sap2001energycalculation.Field23 = ConvertAdapter.ToDouble(myRow["Field23"]);
                    sap2001energycalculation.Field24 = ConvertAdapter.ToDouble(myRow["Field24"]);
                    sap2001energycalculation.Field25 = ConvertAdapter.ToDouble(myRow["Field25"]);
                    sap2001energycalculation.Field26 = ConvertAdapter.ToDouble(myRow["Field26"]);
                    sap2001energycalculation.Field27 = ConvertAdapter.ToDouble(myRow["Field27"]);
                    sap2001energycalculation.Field28 = ConvertAdapter.ToDouble(myRow["Field28"]);
                    sap2001energycalculation.Field29 = ConvertAdapter.ToDouble(myRow["Field29"]);
                    sap2001energycalculation.Field2a = ConvertAdapter.ToDouble(myRow["Field2a"]);
                    sap2001energycalculation.Field2b = ConvertAdapter.ToDouble(myRow["Field2b"]);
                    sap2001energycalculation.Field30 = ConvertAdapter.ToDouble(myRow["Field30"]);
                    sap2001energycalculation.Field31 = ConvertAdapter.ToDouble(myRow["Field31"]);
                    sap2001energycalculation.Field32 = ConvertAdapter.ToDouble(myRow["Field32"]);
                    sap2001energycalculation.Field33 = ConvertAdapter.ToDouble(myRow["Field33"]);
                    sap2001energycalculation.Field34 = ConvertAdapter.ToDouble(myRow["Field34"]);
                    sap2001energycalculation.Field35 = ConvertAdapter.ToDouble(myRow["Field35"]);
                    sap2001energycalculation.Field36 = ConvertAdapter.ToDouble(myRow["Field36"]);
                    sap2001energycalculation.Field37 = ConvertAdapter.ToDouble(myRow["Field37"]);
                    sap2001energycalculation.Field38 = ConvertAdapter.ToDouble(myRow["Field38"]);
                    sap2001energycalculation.Field39 = ConvertAdapter.ToDouble(myRow["Field39"]);
                    sap2001energycalculation.Field3a = ConvertAdapter.ToDouble(myRow["Field3a"]);
                    sap2001energycalculation.Field3b = ConvertAdapter.ToDouble(myRow["Field3b"]);
                    sap2001energycalculation.Field40 = ConvertAdapter.ToDouble(myRow["Field40"]);
                    sap2001energycalculation.Field41 = ConvertAdapter.ToDouble(myRow["Field41"]);
                    sap2001energycalculation.Field41a = ConvertAdapter.ToDouble(myRow["Field41a"]);
                    sap2001energycalculation.Field42 = ConvertAdapter.ToDouble(myRow["Field42"]);
                    sap2001energycalculation.Field43 = ConvertAdapter.ToDouble(myRow["Field43"]);
                    sap2001energycalculation.Field44 = ConvertAdapter.ToDouble(myRow["Field44"]);
                    sap2001energycalculation.Field45 = ConvertAdapter.ToDouble(myRow["Field45"]);
                    sap2001energycalculation.Field46 = ConvertAdapter.ToDouble(myRow["Field46"]);
                    sap2001energycalculation.Field47 = ConvertAdapter.ToDouble(myRow["Field47"]);
                    sap2001energycalculation.Field48 = ConvertAdapter.ToDouble(myRow["Field48"]);
                    sap2001energycalculation.Field49 = ConvertAdapter.ToDouble(myRow["Field49"]);
                    sap2001energycalculation.Field4a = ConvertAdapter.ToDouble(myRow["Field4a"]);
                    sap2001energycalculation.Field4b = ConvertAdapter.ToDouble(myRow["Field4b"]);
                    sap2001energycalculation.Field5 = ConvertAdapter.ToDouble(myRow["Field5"]);
                    sap2001energycalculation.Field50 = ConvertAdapter.ToDouble(myRow["Field50"]);
                    sap2001energycalculation.Field51 = ConvertAdapter.ToDouble(myRow["Field51"]);
                    sap2001energycalculation.Field52 = ConvertAdapter.ToDouble(myRow["Field52"]);
                    sap2001energycalculation.Field53 = ConvertAdapter.ToDouble(myRow["Field53"]);
                    // Field53a is an Int16, while other lettered variants such as Field41a,
                    // Field71a and Field64a are Doubles. A letter suffix does not predict the type
                    // either.
                    sap2001energycalculation.Field53a = ConvertAdapter.ToInt16(myRow["Field53a"]);
                    sap2001energycalculation.Field54 = ConvertAdapter.ToDouble(myRow["Field54"]);
                    sap2001energycalculation.Field55 = ConvertAdapter.ToDouble(myRow["Field55"]);
                    sap2001energycalculation.Field56 = ConvertAdapter.ToDouble(myRow["Field56"]);
                    sap2001energycalculation.Field56Area = ConvertAdapter.ToDouble(myRow["Field56Area"]);
                    sap2001energycalculation.Field56Factor = ConvertAdapter.ToDouble(myRow["Field56Factor"]);
                    // In each group from 56 to 64, the base value, Area and Factor are read as
                    // Double and Flux as Int16. A Flux value with a fraction cannot be held by its
                    // property.
                    sap2001energycalculation.Field56Flux = ConvertAdapter.ToInt16(myRow["Field56Flux"]);
                    sap2001energycalculation.Field57 = ConvertAdapter.ToDouble(myRow["Field57"]);
                    sap2001energycalculation.Field57Area = ConvertAdapter.ToDouble(myRow["Field57Area"]);
                    sap2001energycalculation.Field57Factor = ConvertAdapter.ToDouble(myRow["Field57Factor"]);
                    sap2001energycalculation.Field57Flux = ConvertAdapter.ToInt16(myRow["Field57Flux"]);
                    sap2001energycalculation.Field58 = ConvertAdapter.ToDouble(myRow["Field58"]);
                    sap2001energycalculation.Field58Area = ConvertAdapter.ToDouble(myRow["Field58Area"]);
                    sap2001energycalculation.Field58Factor = ConvertAdapter.ToDouble(myRow["Field58Factor"]);
                    sap2001energycalculation.Field58Flux = ConvertAdapter.ToInt16(myRow["Field58Flux"]);
                    sap2001energycalculation.Field59 = ConvertAdapter.ToDouble(myRow["Field59"]);
                    sap2001energycalculation.Field59Area = ConvertAdapter.ToDouble(myRow["Field59Area"]);
                    sap2001energycalculation.Field59Factor = ConvertAdapter.ToDouble(myRow["Field59Factor"]);
                    sap2001energycalculation.Field59Flux = ConvertAdapter.ToInt16(myRow["Field59Flux"]);
                    sap2001energycalculation.Field6 = ConvertAdapter.ToDouble(myRow["Field6"]);
                    sap2001energycalculation.Field60 = ConvertAdapter.ToDouble(myRow["Field60"]);
                    sap2001energycalculation.Field60Area = ConvertAdapter.ToDouble(myRow["Field60Area"]);
                    sap2001energycalculation.Field60Factor = ConvertAdapter.ToDouble(myRow["Field60Factor"]);
                    sap2001energycalculation.Field60Flux = ConvertAdapter.ToInt16(myRow["Field60Flux"]);
                    sap2001energycalculation.Field61 = ConvertAdapter.ToDouble(myRow["Field61"]);
                    sap2001energycalculation.Field61Area = ConvertAdapter.ToDouble(myRow["Field61Area"]);
                    sap2001energycalculation.Field61Factor = ConvertAdapter.ToDouble(myRow["Field61Factor"]);
                    sap2001energycalculation.Field61Flux = ConvertAdapter.ToInt16(myRow["Field61Flux"]);
                    sap2001energycalculation.Field62 = ConvertAdapter.ToDouble(myRow["Field62"]);
                    sap2001energycalculation.Field62Area = ConvertAdapter.ToDouble(myRow["Field62Area"]);
                    sap2001energycalculation.Field62Factor = ConvertAdapter.ToDouble(myRow["Field62Factor"]);
                    sap2001energycalculation.Field62Flux = ConvertAdapter.ToInt16(myRow["Field62Flux"]);
                    sap2001energycalculation.Field63 = ConvertAdapter.ToDouble(myRow["Field63"]);
                    sap2001energycalculation.Field63Area = ConvertAdapter.ToDouble(myRow["Field63Area"]);
                    sap2001energycalculation.Field63Factor = ConvertAdapter.ToDouble(myRow["Field63Factor"]);
                    sap2001energycalculation.Field63Flux = ConvertAdapter.ToInt16(myRow["Field63Flux"]);
                    sap2001energycalculation.Field64 = ConvertAdapter.ToDouble(myRow["Field64"]);
                    // Field64a sorts before Field64Area because "a" is a prefix of "Area" in a
                    // case-insensitive comparison. Group 64 therefore has an extra Double between
                    // its base value and its Area.
                    sap2001energycalculation.Field64a = ConvertAdapter.ToDouble(myRow["Field64a"]);
                    sap2001energycalculation.Field64Area = ConvertAdapter.ToDouble(myRow["Field64Area"]);
                    sap2001energycalculation.Field64Factor = ConvertAdapter.ToDouble(myRow["Field64Factor"]);
                    sap2001energycalculation.Field64Flux = ConvertAdapter.ToInt16(myRow["Field64Flux"]);
                    sap2001energycalculation.Field65 = ConvertAdapter.ToDouble(myRow["Field65"]);
                    sap2001energycalculation.Field66 = ConvertAdapter.ToDouble(myRow["Field66"]);
                    sap2001energycalculation.Field67 = ConvertAdapter.ToDouble(myRow["Field67"]);
                    sap2001energycalculation.Field68 = ConvertAdapter.ToDouble(myRow["Field68"]);
                    sap2001energycalculation.Field69 = ConvertAdapter.ToDouble(myRow["Field69"]);
                    // Field7, Field8, Field9 and Field9a are read as Int16, while Field5, Field6,
                    // Field10 and Field10a are Doubles. Character order places Field7 between
                    // Field69 and Field70, which is why it appears here rather than next to
                    // Field6.
                    sap2001energycalculation.Field7 = ConvertAdapter.ToInt16(myRow["Field7"]);
                    sap2001energycalculation.Field70 = ConvertAdapter.ToDouble(myRow["Field70"]);
                    sap2001energycalculation.Field71 = ConvertAdapter.ToDouble(myRow["Field71"]);
                    sap2001energycalculation.Field71a = ConvertAdapter.ToDouble(myRow["Field71a"]);
                    sap2001energycalculation.Field72 = ConvertAdapter.ToDouble(myRow["Field72"]);
                    sap2001energycalculation.Field73 = ConvertAdapter.ToDouble(myRow["Field73"]);
                    sap2001energycalculation.Field74 = ConvertAdapter.ToDouble(myRow["Field74"]);
                    sap2001energycalculation.Field75 = ConvertAdapter.ToDouble(myRow["Field75"]);
                    sap2001energycalculation.Field76 = ConvertAdapter.ToDouble(myRow["Field76"]);
                    sap2001energycalculation.Field77 = ConvertAdapter.ToDouble(myRow["Field77"]);
                    sap2001energycalculation.Field78 = ConvertAdapter.ToDouble(myRow["Field78"]);
                    sap2001energycalculation.Field79 = ConvertAdapter.ToDouble(myRow["Field79"]);
                    sap2001energycalculation.Field8 = ConvertAdapter.ToInt16(myRow["Field8"]);
                    // Field80 is read as Int16, while Field79 and Field81 on either side of it are
                    // Doubles.
                    sap2001energycalculation.Field80 = ConvertAdapter.ToInt16(myRow["Field80"]);
                    sap2001energycalculation.Field81 = ConvertAdapter.ToDouble(myRow["Field81"]);
                    sap2001energycalculation.Field9 = ConvertAdapter.ToInt16(myRow["Field9"]);
                    sap2001energycalculation.Field9a = ConvertAdapter.ToInt16(myRow["Field9a"]);
                    // PropertyCode is the column this method filters on. Reading it back lets a
                    // caller group the returned objects by property when several codes were
                    // requested, because the method neither groups nor sorts the list.
                    sap2001energycalculation.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
                    sap2001energycalculation.RoofsAverageUValue = ConvertAdapter.ToDouble(myRow["RoofsAverageUValue"]);
                    // SAPrating is read as Int16 and SAPvalue as Double, so the rating holds whole
                    // numbers only while the value keeps any fraction stored in the table.
                    sap2001energycalculation.SAPrating = ConvertAdapter.ToInt16(myRow["SAPrating"]);
                    sap2001energycalculation.SAPvalue = ConvertAdapter.ToDouble(myRow["SAPvalue"]);
                    sap2001energycalculation.WallsAverageUValue = ConvertAdapter.ToDouble(myRow["WallsAverageUValue"]);
                    sap2001energycalculation.WindowsAverageUValue = ConvertAdapter.ToDouble(myRow["WindowsAverageUValue"]);
                    // An object is added only after all its assignments have run. If a conversion
                    // throws for any row, the catch turns it into DataAccessException and the
                    // partly built list is dropped, so a caller never receives a result with some
                    // rows left out.
                    sap2001energycalculations.Add(sap2001energycalculation);
                }
                // The list order follows the DataTable's row order, and the query has no order by
                // clause to fix it. Code that needs a particular order sorts the result itself.
                return sap2001energycalculations;
            }
            catch (Exception e)
            {
                // Every failure inside the try, from the server or from a conversion, is rethrown
                // as DataAccessException built from this SQL text and the caught exception. The
                // handler therefore receives the exact statement, including the in-list of
                // property codes that were requested.
                throw new DataAccessException(sql, e);
            }
        }

        /// <summary>
        /// Builds one object from a DataRow that the caller has already fetched. The row needs
        /// every column named below, because an absent column makes the indexer throw, and a null
        /// row throws NullReferenceException. There is no try here, so these errors and any
        /// conversion failure reach the caller unwrapped rather than as DataAccessException, unlike
        /// the select methods in this class.
        /// </summary>
        public SAP2001EnergyCalculation DataRowToSAP2001EnergyCalculation(System.Data.DataRow myRow)
        {
            // A new object is made on each call. The row is only read and never changed, so the
            // same DataRow can be passed again or used elsewhere afterwards.
            SAP2001EnergyCalculation sap2001energycalculation = new SAP2001EnergyCalculation();
            // Uses the same column order and the same conversions as the loop in
            // SelectSAP2001EnergyCalculationsIn. An object built here and one returned by that
            // method for the same row therefore hold the same values. Keep the two in step when a
            // column changes.
            sap2001energycalculation.CarbonIndex = ConvertAdapter.ToDouble(myRow["CarbonIndex"]);
            sap2001energycalculation.CarbonValue = ConvertAdapter.ToDouble(myRow["CarbonValue"]);
            sap2001energycalculation.CO2Emissions = ConvertAdapter.ToDouble(myRow["CO2Emissions"]);
            sap2001energycalculation.CommunityBoilerPrice = ConvertAdapter.ToDouble(myRow["CommunityBoilerPrice"]);
            sap2001energycalculation.CommunityBoilerWaterPrice = ConvertAdapter.ToDouble(myRow["CommunityBoilerWaterPrice"]);
            sap2001energycalculation.CommunityCHPprice = ConvertAdapter.ToDouble(myRow["CommunityCHPprice"]);
            sap2001energycalculation.CommunityCHPwaterPrice = ConvertAdapter.ToDouble(myRow["CommunityCHPwaterPrice"]);
            sap2001energycalculation.CommunityField100 = ConvertAdapter.ToDouble(myRow["CommunityField100"]);
            // CommunityField100adjusted stays Int16 here as in the other two readers, so all
            // readers and the writers agree on its whole-number form.
            sap2001energycalculation.CommunityField100adjusted = ConvertAdapter.ToInt16(myRow["CommunityField100adjusted"]);
            sap2001energycalculation.CommunityField82 = ConvertAdapter.ToDouble(myRow["CommunityField82"]);
            sap2001energycalculation.CommunityField83 = ConvertAdapter.ToDouble(myRow["CommunityField83"]);
            sap2001energycalculation.CommunityField84 = ConvertAdapter.ToDouble(myRow["CommunityField84"]);
            sap2001energycalculation.CommunityField85 = ConvertAdapter.ToDouble(myRow["CommunityField85"]);
            sap2001energycalculation.CommunityField86 = ConvertAdapter.ToDouble(myRow["CommunityField86"]);
            sap2001energycalculation.CommunityField87 = ConvertAdapter.ToDouble(myRow["CommunityField87"]);
            sap2001energycalculation.CommunityField88 = ConvertAdapter.ToDouble(myRow["CommunityField88"]);
            sap2001energycalculation.CommunityField89 = ConvertAdapter.ToDouble(myRow["CommunityField89"]);
            sap2001energycalculation.CommunityField90 = ConvertAdapter.ToDouble(myRow["CommunityField90"]);
            sap2001energycalculation.CommunityField91 = ConvertAdapter.ToDouble(myRow["CommunityField91"]);
            sap2001energycalculation.CommunityField92 = ConvertAdapter.ToDouble(myRow["CommunityField92"]);
            sap2001energycalculation.CommunityField93 = ConvertAdapter.ToDouble(myRow["CommunityField93"]);
            sap2001energycalculation.CommunityField93a = ConvertAdapter.ToDouble(myRow["CommunityField93a"]);
            sap2001energycalculation.CommunityField94 = ConvertAdapter.ToDouble(myRow["CommunityField94"]);
            sap2001energycalculation.CommunityField94a = ConvertAdapter.ToDouble(myRow["CommunityField94a"]);
            sap2001energycalculation.CommunityField95 = ConvertAdapter.ToDouble(myRow["CommunityField95"]);
            sap2001energycalculation.CommunityField96 = ConvertAdapter.ToDouble(myRow["CommunityField96"]);
            sap2001energycalculation.CommunityField97 = ConvertAdapter.ToDouble(myRow["CommunityField97"]);
            sap2001energycalculation.CommunityField98 = ConvertAdapter.ToDouble(myRow["CommunityField98"]);
            sap2001energycalculation.CommunityField99 = ConvertAdapter.ToDouble(myRow["CommunityField99"]);
            sap2001energycalculation.CommunityOffPeakPrice = ConvertAdapter.ToDouble(myRow["CommunityOffPeakPrice"]);
            sap2001energycalculation.CommunityOnPeakPrice = ConvertAdapter.ToDouble(myRow["CommunityOnPeakPrice"]);
            sap2001energycalculation.CommunityPumpFanPrice = ConvertAdapter.ToDouble(myRow["CommunityPumpFanPrice"]);
            sap2001energycalculation.ConventionalField100 = ConvertAdapter.ToDouble(myRow["ConventionalField100"]);
            sap2001energycalculation.ConventionalField100adjusted = ConvertAdapter.ToInt16(myRow["ConventionalField100adjusted"]);
            sap2001energycalculation.ConventionalField82 = ConvertAdapter.ToDouble(myRow["ConventionalField82"]);
            sap2001energycalculation.ConventionalField83 = ConvertAdapter.ToDouble(myRow["ConventionalField83"]);
            // ConventionalField84 is again the one Int16 in the conventional run. Changing its
            // type here alone would make objects from this method differ from those the selects
            // produce.
            sap2001energycalculation.ConventionalField84 = ConvertAdapter.ToInt16(myRow["ConventionalField84"]);
            sap2001energycalculation.ConventionalField85 = ConvertAdapter.ToDouble(myRow["ConventionalField85"]);
            sap2001energycalculation.ConventionalField86 = ConvertAdapter.ToDouble(myRow["ConventionalField86"]);
            sap2001energycalculation.ConventionalField87 = ConvertAdapter.ToDouble(myRow["ConventionalField87"]);
            sap2001energycalculation.ConventionalField87a = ConvertAdapter.ToDouble(myRow["ConventionalField87a"]);
            sap2001energycalculation.ConventionalField87b = ConvertAdapter.ToDouble(myRow["ConventionalField87b"]);
            sap2001energycalculation.ConventionalField87c = ConvertAdapter.ToDouble(myRow["ConventionalField87c"]);
            sap2001energycalculation.ConventionalField87d = ConvertAdapter.ToDouble(myRow["ConventionalField87d"]);
            sap2001energycalculation.ConventionalField87e = ConvertAdapter.ToDouble(myRow["ConventionalField87e"]);
            sap2001energycalculation.ConventionalField88 = ConvertAdapter.ToDouble(myRow["ConventionalField88"]);
            sap2001energycalculation.ConventionalField89 = ConvertAdapter.ToDouble(myRow["ConventionalField89"]);
            sap2001energycalculation.ConventionalField90 = ConvertAdapter.ToDouble(myRow["ConventionalField90"]);
            sap2001energycalculation.ConventionalField91 = ConvertAdapter.ToDouble(myRow["ConventionalField91"]);
            sap2001energycalculation.ConventionalField92 = ConvertAdapter.ToDouble(myRow["ConventionalField92"]);
            sap2001energycalculation.ConventionalField93 = ConvertAdapter.ToDouble(myRow["ConventionalField93"]);
            sap2001energycalculation.ConventionalField94 = ConvertAdapter.ToDouble(myRow["ConventionalField94"]);
            sap2001energycalculation.ConventionalField95 = ConvertAdapter.ToDouble(myRow["ConventionalField95"]);
            sap2001energycalculation.ConventionalField96 = ConvertAdapter.ToDouble(myRow["ConventionalField96"]);
            sap2001energycalculation.ConventionalField97 = ConvertAdapter.ToDouble(myRow["ConventionalField97"]);
            sap2001energycalculation.ConventionalField98 = ConvertAdapter.ToDouble(myRow["ConventionalField98"]);
            sap2001energycalculation.ConventionalField99 = ConvertAdapter.ToDouble(myRow["ConventionalField99"]);
            sap2001energycalculation.ConventionalFuelPrice = ConvertAdapter.ToDouble(myRow["ConventionalFuelPrice"]);
            sap2001energycalculation.ConventionalOffPeakPrice = ConvertAdapter.ToDouble(myRow["ConventionalOffPeakPrice"]);
            sap2001energycalculation.ConventionalOnPeakPrice = ConvertAdapter.ToDouble(myRow["ConventionalOnPeakPrice"]);
            sap2001energycalculation.ConventionalPumpFanPrice = ConvertAdapter.ToDouble(myRow["ConventionalPumpFanPrice"]);
            sap2001energycalculation.ConventionalSecondaryPrice = ConvertAdapter.ToDouble(myRow["ConventionalSecondaryPrice"]);
            sap2001energycalculation.ConventionalWaterPrice = ConvertAdapter.ToDouble(myRow["ConventionalWaterPrice"]);
            sap2001energycalculation.DoorsAverageUValue = ConvertAdapter.ToDouble(myRow["DoorsAverageUValue"]);
            // The row's stored form of ElementalCompliance is turned into a bool by
            // ConvertAdapter.ToBoolean, so callers only ever see true or false on the object,
            // whatever the column holds.
            sap2001energycalculation.ElementalCompliance = ConvertAdapter.ToBoolean(myRow["ElementalCompliance"]);
            // EnergyCode is taken from the row, so a row from a query that did not select
            // [EnergyCode] cannot be converted here. The returned object carries the key that
            // later updates and deletes need.
            sap2001energycalculation.EnergyCode = ConvertAdapter.ToInt32(myRow["EnergyCode"]);
            sap2001energycalculation.EnergyCost = ConvertAdapter.ToDouble(myRow["EnergyCost"]);
            sap2001energycalculation.Field10 = ConvertAdapter.ToDouble(myRow["Field10"]);
            sap2001energycalculation.Field101 = ConvertAdapter.ToDouble(myRow["Field101"]);
            sap2001energycalculation.Field101CHP = ConvertAdapter.ToDouble(myRow["Field101CHP"]);
            sap2001energycalculation.Field101Energy = ConvertAdapter.ToDouble(myRow["Field101Energy"]);
            sap2001energycalculation.Field101Factor = ConvertAdapter.ToInt16(myRow["Field101Factor"]);
            sap2001energycalculation.Field102 = ConvertAdapter.ToDouble(myRow["Field102"]);
            sap2001energycalculation.Field102CHP = ConvertAdapter.ToDouble(myRow["Field102CHP"]);
            sap2001energycalculation.Field102Energy = ConvertAdapter.ToDouble(myRow["Field102Energy"]);
            sap2001energycalculation.Field102Factor = ConvertAdapter.ToInt16(myRow["Field102Factor"]);
            sap2001energycalculation.Field103 = ConvertAdapter.ToDouble(myRow["Field103"]);
            sap2001energycalculation.Field103CHP = ConvertAdapter.ToDouble(myRow["Field103CHP"]);
            sap2001energycalculation.Field103Energy = ConvertAdapter.ToDouble(myRow["Field103Energy"]);
            sap2001energycalculation.Field103Factor = ConvertAdapter.ToInt16(myRow["Field103Factor"]);
            sap2001energycalculation.Field104 = ConvertAdapter.ToDouble(myRow["Field104"]);
            sap2001energycalculation.Field104CHP = ConvertAdapter.ToDouble(myRow["Field104CHP"]);
            sap2001energycalculation.Field104Energy = ConvertAdapter.ToDouble(myRow["Field104Energy"]);
            sap2001energycalculation.Field104Factor = ConvertAdapter.ToInt16(myRow["Field104Factor"]);
            sap2001energycalculation.Field105 = ConvertAdapter.ToDouble(myRow["Field105"]);
            sap2001energycalculation.Field105CHP = ConvertAdapter.ToDouble(myRow["Field105CHP"]);
            sap2001energycalculation.Field106 = ConvertAdapter.ToDouble(myRow["Field106"]);
            sap2001energycalculation.Field106CHP = ConvertAdapter.ToDouble(myRow["Field106CHP"]);
            sap2001energycalculation.Field107 = ConvertAdapter.ToDouble(myRow["Field107"]);
            sap2001energycalculation.Field107Adjusted = ConvertAdapter.ToDouble(myRow["Field107Adjusted"]);
            sap2001energycalculation.Field107CHP = ConvertAdapter.ToDouble(myRow["Field107CHP"]);
            sap2001energycalculation.Field108 = ConvertAdapter.ToDouble(myRow["Field108"]);
            sap2001energycalculation.Field108Energy = ConvertAdapter.ToDouble(myRow["Field108Energy"]);
            // Field108Factor is again a Double. Comparing it with the Int16 Factor properties
            // means comparing two numeric types, which C# allows through implicit widening of the
            // Int16 side.
            sap2001energycalculation.Field108Factor = ConvertAdapter.ToDouble(myRow["Field108Factor"]);
            sap2001energycalculation.Field109 = ConvertAdapter.ToDouble(myRow["Field109"]);
            sap2001energycalculation.Field109Energy = ConvertAdapter.ToDouble(myRow["Field109Energy"]);
            sap2001energycalculation.Field109Factor = ConvertAdapter.ToInt16(myRow["Field109Factor"]);
            sap2001energycalculation.Field10a = ConvertAdapter.ToDouble(myRow["Field10a"]);
            sap2001energycalculation.Field11 = ConvertAdapter.ToInt16(myRow["Field11"]);
            sap2001energycalculation.Field110 = ConvertAdapter.ToDouble(myRow["Field110"]);
            sap2001energycalculation.Field110Energy = ConvertAdapter.ToDouble(myRow["Field110Energy"]);
            sap2001energycalculation.Field110Factor = ConvertAdapter.ToInt16(myRow["Field110Factor"]);
            sap2001energycalculation.Field111 = ConvertAdapter.ToDouble(myRow["Field111"]);
            sap2001energycalculation.Field111Energy = ConvertAdapter.ToDouble(myRow["Field111Energy"]);
            sap2001energycalculation.Field111Factor = ConvertAdapter.ToDouble(myRow["Field111Factor"]);
            sap2001energycalculation.Field112 = ConvertAdapter.ToDouble(myRow["Field112"]);
            sap2001energycalculation.Field112Energy = ConvertAdapter.ToDouble(myRow["Field112Energy"]);
            sap2001energycalculation.Field112Factor = ConvertAdapter.ToInt16(myRow["Field112Factor"]);
            sap2001energycalculation.Field113 = ConvertAdapter.ToDouble(myRow["Field113"]);
            sap2001energycalculation.Field113Energy = ConvertAdapter.ToDouble(myRow["Field113Energy"]);
            sap2001energycalculation.Field113Factor = ConvertAdapter.ToInt16(myRow["Field113Factor"]);
            sap2001energycalculation.Field114 = ConvertAdapter.ToDouble(myRow["Field114"]);
            sap2001energycalculation.Field115 = ConvertAdapter.ToDouble(myRow["Field115"]);
            sap2001energycalculation.Field116 = ConvertAdapter.ToDouble(myRow["Field116"]);
            sap2001energycalculation.Field116Adjusted = ConvertAdapter.ToDouble(myRow["Field116Adjusted"]);
            sap2001energycalculation.Field12 = ConvertAdapter.ToDouble(myRow["Field12"]);
            sap2001energycalculation.Field13 = ConvertAdapter.ToDouble(myRow["Field13"]);
            sap2001energycalculation.Field14 = ConvertAdapter.ToDouble(myRow["Field14"]);
            sap2001energycalculation.Field15 = ConvertAdapter.ToDouble(myRow["Field15"]);
            sap2001energycalculation.Field16 = ConvertAdapter.ToInt16(myRow["Field16"]);
            sap2001energycalculation.Field17 = ConvertAdapter.ToDouble(myRow["Field17"]);
            sap2001energycalculation.Field18 = ConvertAdapter.ToDouble(myRow["Field18"]);
            sap2001energycalculation.Field19 = ConvertAdapter.ToDouble(myRow["Field19"]);
            sap2001energycalculation.Field1a = ConvertAdapter.ToDouble(myRow["Field1a"]);
            sap2001energycalculation.Field1b = ConvertAdapter.ToDouble(myRow["Field1b"]);
            sap2001energycalculation.Field20 = ConvertAdapter.ToDouble(myRow["Field20"]);
            sap2001energycalculation.Field21 = ConvertAdapter.ToDouble(myRow["Field21"]);
            sap2001energycalculation.Field22 = ConvertAdapter.ToDouble(myRow["Field22"]);
            sap2001energycalculation.Field23 = ConvertAdapter.ToDouble(myRow["Field23"]);
            sap2001energycalculation.Field24 = ConvertAdapter.ToDouble(myRow["Field24"]);
            sap2001energycalculation.Field25 = ConvertAdapter.ToDouble(myRow["Field25"]);
            sap2001energycalculation.Field26 = ConvertAdapter.ToDouble(myRow["Field26"]);
            sap2001energycalculation.Field27 = ConvertAdapter.ToDouble(myRow["Field27"]);
            sap2001energycalculation.Field28 = ConvertAdapter.ToDouble(myRow["Field28"]);
            sap2001energycalculation.Field29 = ConvertAdapter.ToDouble(myRow["Field29"]);
            sap2001energycalculation.Field2a = ConvertAdapter.ToDouble(myRow["Field2a"]);
            sap2001energycalculation.Field2b = ConvertAdapter.ToDouble(myRow["Field2b"]);
            sap2001energycalculation.Field30 = ConvertAdapter.ToDouble(myRow["Field30"]);
            sap2001energycalculation.Field31 = ConvertAdapter.ToDouble(myRow["Field31"]);
            sap2001energycalculation.Field32 = ConvertAdapter.ToDouble(myRow["Field32"]);
            sap2001energycalculation.Field33 = ConvertAdapter.ToDouble(myRow["Field33"]);
            sap2001energycalculation.Field34 = ConvertAdapter.ToDouble(myRow["Field34"]);
            sap2001energycalculation.Field35 = ConvertAdapter.ToDouble(myRow["Field35"]);
            sap2001energycalculation.Field36 = ConvertAdapter.ToDouble(myRow["Field36"]);
            sap2001energycalculation.Field37 = ConvertAdapter.ToDouble(myRow["Field37"]);
            sap2001energycalculation.Field38 = ConvertAdapter.ToDouble(myRow["Field38"]);
            sap2001energycalculation.Field39 = ConvertAdapter.ToDouble(myRow["Field39"]);
            sap2001energycalculation.Field3a = ConvertAdapter.ToDouble(myRow["Field3a"]);
            sap2001energycalculation.Field3b = ConvertAdapter.ToDouble(myRow["Field3b"]);
            sap2001energycalculation.Field40 = ConvertAdapter.ToDouble(myRow["Field40"]);
            sap2001energycalculation.Field41 = ConvertAdapter.ToDouble(myRow["Field41"]);
            sap2001energycalculation.Field41a = ConvertAdapter.ToDouble(myRow["Field41a"]);
            sap2001energycalculation.Field42 = ConvertAdapter.ToDouble(myRow["Field42"]);
            sap2001energycalculation.Field43 = ConvertAdapter.ToDouble(myRow["Field43"]);
            sap2001energycalculation.Field44 = ConvertAdapter.ToDouble(myRow["Field44"]);
            sap2001energycalculation.Field45 = ConvertAdapter.ToDouble(myRow["Field45"]);
            sap2001energycalculation.Field46 = ConvertAdapter.ToDouble(myRow["Field46"]);
            sap2001energycalculation.Field47 = ConvertAdapter.ToDouble(myRow["Field47"]);
            sap2001energycalculation.Field48 = ConvertAdapter.ToDouble(myRow["Field48"]);
            sap2001energycalculation.Field49 = ConvertAdapter.ToDouble(myRow["Field49"]);
            sap2001energycalculation.Field4a = ConvertAdapter.ToDouble(myRow["Field4a"]);
            sap2001energycalculation.Field4b = ConvertAdapter.ToDouble(myRow["Field4b"]);
            sap2001energycalculation.Field5 = ConvertAdapter.ToDouble(myRow["Field5"]);
            sap2001energycalculation.Field50 = ConvertAdapter.ToDouble(myRow["Field50"]);
            sap2001energycalculation.Field51 = ConvertAdapter.ToDouble(myRow["Field51"]);
            sap2001energycalculation.Field52 = ConvertAdapter.ToDouble(myRow["Field52"]);
            sap2001energycalculation.Field53 = ConvertAdapter.ToDouble(myRow["Field53"]);
            sap2001energycalculation.Field53a = ConvertAdapter.ToInt16(myRow["Field53a"]);
            sap2001energycalculation.Field54 = ConvertAdapter.ToDouble(myRow["Field54"]);
            sap2001energycalculation.Field55 = ConvertAdapter.ToDouble(myRow["Field55"]);
            sap2001energycalculation.Field56 = ConvertAdapter.ToDouble(myRow["Field56"]);
            sap2001energycalculation.Field56Area = ConvertAdapter.ToDouble(myRow["Field56Area"]);
            sap2001energycalculation.Field56Factor = ConvertAdapter.ToDouble(myRow["Field56Factor"]);
            // The Flux values stay Int16 in this reader too. Whether a row from some other query
            // that holds fractional Flux values converts, and how, is decided by
            // ConvertAdapter.ToInt16.
            sap2001energycalculation.Field56Flux = ConvertAdapter.ToInt16(myRow["Field56Flux"]);
            sap2001energycalculation.Field57 = ConvertAdapter.ToDouble(myRow["Field57"]);
            sap2001energycalculation.Field57Area = ConvertAdapter.ToDouble(myRow["Field57Area"]);
            sap2001energycalculation.Field57Factor = ConvertAdapter.ToDouble(myRow["Field57Factor"]);
            sap2001energycalculation.Field57Flux = ConvertAdapter.ToInt16(myRow["Field57Flux"]);
            sap2001energycalculation.Field58 = ConvertAdapter.ToDouble(myRow["Field58"]);
            sap2001energycalculation.Field58Area = ConvertAdapter.ToDouble(myRow["Field58Area"]);
            sap2001energycalculation.Field58Factor = ConvertAdapter.ToDouble(myRow["Field58Factor"]);
            sap2001energycalculation.Field58Flux = ConvertAdapter.ToInt16(myRow["Field58Flux"]);
            sap2001energycalculation.Field59 = ConvertAdapter.ToDouble(myRow["Field59"]);
            sap2001energycalculation.Field59Area = ConvertAdapter.ToDouble(myRow["Field59Area"]);
            sap2001energycalculation.Field59Factor = ConvertAdapter.ToDouble(myRow["Field59Factor"]);
            sap2001energycalculation.Field59Flux = ConvertAdapter.ToInt16(myRow["Field59Flux"]);
            sap2001energycalculation.Field6 = ConvertAdapter.ToDouble(myRow["Field6"]);
            sap2001energycalculation.Field60 = ConvertAdapter.ToDouble(myRow["Field60"]);
            sap2001energycalculation.Field60Area = ConvertAdapter.ToDouble(myRow["Field60Area"]);
            sap2001energycalculation.Field60Factor = ConvertAdapter.ToDouble(myRow["Field60Factor"]);
            sap2001energycalculation.Field60Flux = ConvertAdapter.ToInt16(myRow["Field60Flux"]);
            sap2001energycalculation.Field61 = ConvertAdapter.ToDouble(myRow["Field61"]);
            sap2001energycalculation.Field61Area = ConvertAdapter.ToDouble(myRow["Field61Area"]);
            sap2001energycalculation.Field61Factor = ConvertAdapter.ToDouble(myRow["Field61Factor"]);
            sap2001energycalculation.Field61Flux = ConvertAdapter.ToInt16(myRow["Field61Flux"]);
            sap2001energycalculation.Field62 = ConvertAdapter.ToDouble(myRow["Field62"]);
            sap2001energycalculation.Field62Area = ConvertAdapter.ToDouble(myRow["Field62Area"]);
            sap2001energycalculation.Field62Factor = ConvertAdapter.ToDouble(myRow["Field62Factor"]);
            sap2001energycalculation.Field62Flux = ConvertAdapter.ToInt16(myRow["Field62Flux"]);
            sap2001energycalculation.Field63 = ConvertAdapter.ToDouble(myRow["Field63"]);
            sap2001energycalculation.Field63Area = ConvertAdapter.ToDouble(myRow["Field63Area"]);
            sap2001energycalculation.Field63Factor = ConvertAdapter.ToDouble(myRow["Field63Factor"]);
            sap2001energycalculation.Field63Flux = ConvertAdapter.ToInt16(myRow["Field63Flux"]);
            sap2001energycalculation.Field64 = ConvertAdapter.ToDouble(myRow["Field64"]);
            sap2001energycalculation.Field64a = ConvertAdapter.ToDouble(myRow["Field64a"]);
            sap2001energycalculation.Field64Area = ConvertAdapter.ToDouble(myRow["Field64Area"]);
            sap2001energycalculation.Field64Factor = ConvertAdapter.ToDouble(myRow["Field64Factor"]);
            sap2001energycalculation.Field64Flux = ConvertAdapter.ToInt16(myRow["Field64Flux"]);
            sap2001energycalculation.Field65 = ConvertAdapter.ToDouble(myRow["Field65"]);
            sap2001energycalculation.Field66 = ConvertAdapter.ToDouble(myRow["Field66"]);
            sap2001energycalculation.Field67 = ConvertAdapter.ToDouble(myRow["Field67"]);
            sap2001energycalculation.Field68 = ConvertAdapter.ToDouble(myRow["Field68"]);
            sap2001energycalculation.Field69 = ConvertAdapter.ToDouble(myRow["Field69"]);
            sap2001energycalculation.Field7 = ConvertAdapter.ToInt16(myRow["Field7"]);
            sap2001energycalculation.Field70 = ConvertAdapter.ToDouble(myRow["Field70"]);
            sap2001energycalculation.Field71 = ConvertAdapter.ToDouble(myRow["Field71"]);
            sap2001energycalculation.Field71a = ConvertAdapter.ToDouble(myRow["Field71a"]);
            sap2001energycalculation.Field72 = ConvertAdapter.ToDouble(myRow["Field72"]);
            sap2001energycalculation.Field73 = ConvertAdapter.ToDouble(myRow["Field73"]);
            sap2001energycalculation.Field74 = ConvertAdapter.ToDouble(myRow["Field74"]);
            sap2001energycalculation.Field75 = ConvertAdapter.ToDouble(myRow["Field75"]);
            sap2001energycalculation.Field76 = ConvertAdapter.ToDouble(myRow["Field76"]);
            sap2001energycalculation.Field77 = ConvertAdapter.ToDouble(myRow["Field77"]);
            sap2001energycalculation.Field78 = ConvertAdapter.ToDouble(myRow["Field78"]);
            sap2001energycalculation.Field79 = ConvertAdapter.ToDouble(myRow["Field79"]);
            sap2001energycalculation.Field8 = ConvertAdapter.ToInt16(myRow["Field8"]);
            sap2001energycalculation.Field80 = ConvertAdapter.ToInt16(myRow["Field80"]);
            sap2001energycalculation.Field81 = ConvertAdapter.ToDouble(myRow["Field81"]);
            sap2001energycalculation.Field9 = ConvertAdapter.ToInt16(myRow["Field9"]);
            sap2001energycalculation.Field9a = ConvertAdapter.ToInt16(myRow["Field9a"]);
            // PropertyCode and EnergyCode are the two Int32 properties. Together they tie the
            // object to its property and to its own table row.
            sap2001energycalculation.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
            sap2001energycalculation.RoofsAverageUValue = ConvertAdapter.ToDouble(myRow["RoofsAverageUValue"]);
            sap2001energycalculation.SAPrating = ConvertAdapter.ToInt16(myRow["SAPrating"]);
            sap2001energycalculation.SAPvalue = ConvertAdapter.ToDouble(myRow["SAPvalue"]);
            sap2001energycalculation.WallsAverageUValue = ConvertAdapter.ToDouble(myRow["WallsAverageUValue"]);
            sap2001energycalculation.WindowsAverageUValue = ConvertAdapter.ToDouble(myRow["WindowsAverageUValue"]);
            // This method never returns null. It either runs every assignment and returns the
            // object, or throws part way through.
            return sap2001energycalculation;
        }

        /// <summary>
        /// Reads one calculation by EnergyCode on the server the caller supplies. The result is
        /// null when no row matches and a filled object otherwise. Any other outcome, from a failed
        /// query to a value ConvertAdapter cannot convert, is thrown as DataAccessException. It
        /// repeats the column mapping inline as an object initializer rather than calling
        /// DataRowToSAP2001EnergyCalculation.
        /// </summary>
        public SAP2001EnergyCalculation SelectSAP2001EnergyCalculation(int EnergyCode, SQLServer server) 
		{
			// The select list is the same as in the multi-row read, but the filter is a single
			// key. The int parameter is appended as its decimal text, so EnergyCode 17 gives where
			// [EnergyCode] = 17;. A negative code such as -5 gives = -5, which is still valid SQL
			// and matches nothing unless such a key is stored.
			string sql = @"select " +
				"[CarbonIndex],[CarbonValue],[CO2Emissions],[CommunityBoilerPrice],[CommunityBoilerWaterPrice],[CommunityCHPprice],[CommunityCHPwaterPrice],[CommunityField100],[CommunityField100adjusted],[CommunityField82],[CommunityField83],[CommunityField84],[CommunityField85],[CommunityField86],[CommunityField87],[CommunityField88],[CommunityField89],[CommunityField90],[CommunityField91],[CommunityField92],[CommunityField93],[CommunityField93a],[CommunityField94],[CommunityField94a],[CommunityField95],[CommunityField96],[CommunityField97],[CommunityField98],[CommunityField99],[CommunityOffPeakPrice],[CommunityOnPeakPrice],[CommunityPumpFanPrice],[ConventionalField100],[ConventionalField100adjusted],[ConventionalField82],[ConventionalField83],[ConventionalField84],[ConventionalField85],[ConventionalField86],[ConventionalField87],[ConventionalField87a],[ConventionalField87b],[ConventionalField87c],[ConventionalField87d],[ConventionalField87e],[ConventionalField88],[ConventionalField89],[ConventionalField90],[ConventionalField91],[ConventionalField92],[ConventionalField93],[ConventionalField94],[ConventionalField95],[ConventionalField96],[ConventionalField97],[ConventionalField98],[ConventionalField99],[ConventionalFuelPrice],[ConventionalOffPeakPrice],[ConventionalOnPeakPrice],[ConventionalPumpFanPrice],[ConventionalSecondaryPrice],[ConventionalWaterPrice],[DoorsAverageUValue],[ElementalCompliance],[EnergyCode],[EnergyCost],[Field10],[Field101],[Field101CHP],[Field101Energy],[Field101Factor],[Field102],[Field102CHP],[Field102Energy],[Field102Factor],[Field103],[Field103CHP],[Field103Energy],[Field103Factor],[Field104],[Field104CHP],[Field104Energy],[Field104Factor],[Field105],[Field105CHP],[Field106],[Field106CHP],[Field107],[Field107Adjusted],[Field107CHP],[Field108],[Field108Energy],[Field108Factor],[Field109],[Field109Energy],[Field109Factor],[Field10a],[Field11],[Field110],[Field110Energy],[Field110Factor],[Field111],[Field111Energy],[Field111Factor],[Field112],[Field112Energy],[Field112Factor],[Field113],[Field113Energy],[Field113Factor],[Field114],[Field115],[Field116],[Field116Adjusted],[Field12],[Field13],[Field14],[Field15],[Field16],[Field17],[Field18],[Field19],[Field1a],[Field1b],[Field20],[Field21],[Field22],[Field23],[Field24],[Field25],[Field26],[Field27],[Field28],[Field29],[Field2a],[Field2b],[Field30],[Field31],[Field32],[Field33],[Field34],[Field35],[Field36],[Field37],[Field38],[Field39],[Field3a],[Field3b],[Field40],[Field41],[Field41a],[Field42],[Field43],[Field44],[Field45],[Field46],[Field47],[Field48],[Field49],[Field4a],[Field4b],[Field5],[Field50],[Field51],[Field52],[Field53],[Field53a],[Field54],[Field55],[Field56],[Field56Area],[Field56Factor],[Field56Flux],[Field57],[Field57Area],[Field57Factor],[Field57Flux],[Field58],[Field58Area],[Field58Factor],[Field58Flux],[Field59],[Field59Area],[Field59Factor],[Field59Flux],[Field6],[Field60],[Field60Area],[Field60Factor],[Field60Flux],[Field61],[Field61Area],[Field61Factor],[Field61Flux],[Field62],[Field62Area],[Field62Factor],[Field62Flux],[Field63],[Field63Area],[Field63Factor],[Field63Flux],[Field64],[Field64a],[Field64Area],[Field64Factor],[Field64Flux],[Field65],[Field66],[Field67],[Field68],[Field69],[Field7],[Field70],[Field71],[Field71a],[Field72],[Field73],[Field74],[Field75],[Field76],[Field77],[Field78],[Field79],[Field8],[Field80],[Field81],[Field9],[Field9a],[PropertyCode],[RoofsAverageUValue],[SAPrating],[SAPvalue],[WallsAverageUValue],[WindowsAverageUValue] from [Surveys - Energy Survey - Calculations] where [EnergyCode] = " + EnergyCode + ";";
			// The try spans both the row fetch and the object initializer, so a conversion error
			// on any column surfaces as DataAccessException carrying this statement.
			try 
			{
				// Asks the server for a single row. The null check below is how this method learns
				// that no row has the requested code.
				DataRow myRow = server.GetDataRow(sql);
				// The check comes before the initializer reads any column, because indexing a null
				// row would throw NullReferenceException. The catch would then report a plain
				// not-found as a data access failure.
				if (myRow == null) 
				{
					// Null is the not-found signal, so callers have to check the result before
					// using it. The multi-row read signals an empty result with an empty list
					// instead.
					return null;
				}
				else 
				{
					// The initializer sets the same properties with the same conversions as the
					// other two readers. If any ConvertAdapter call throws, no object is returned
					// and the caller gets the wrapped exception. Because all properties are set
					// inside one expression, no partly filled object is ever visible to the
					// caller.
					return
					new SAP2001EnergyCalculation()
					{
						CarbonIndex = ConvertAdapter.ToDouble(myRow["CarbonIndex"]),
						CarbonValue = ConvertAdapter.ToDouble(myRow["CarbonValue"]),
						CO2Emissions = ConvertAdapter.ToDouble(myRow["CO2Emissions"]),
						CommunityBoilerPrice = ConvertAdapter.ToDouble(myRow["CommunityBoilerPrice"]),
						CommunityBoilerWaterPrice = ConvertAdapter.ToDouble(myRow["CommunityBoilerWaterPrice"]),
						CommunityCHPprice = ConvertAdapter.ToDouble(myRow["CommunityCHPprice"]),
						CommunityCHPwaterPrice = ConvertAdapter.ToDouble(myRow["CommunityCHPwaterPrice"]),
						CommunityField100 = ConvertAdapter.ToDouble(myRow["CommunityField100"]),
						CommunityField100adjusted = ConvertAdapter.ToInt16(myRow["CommunityField100adjusted"]),
						CommunityField82 = ConvertAdapter.ToDouble(myRow["CommunityField82"]),
						CommunityField83 = ConvertAdapter.ToDouble(myRow["CommunityField83"]),
						CommunityField84 = ConvertAdapter.ToDouble(myRow["CommunityField84"]),
						CommunityField85 = ConvertAdapter.ToDouble(myRow["CommunityField85"]),
						CommunityField86 = ConvertAdapter.ToDouble(myRow["CommunityField86"]),
						CommunityField87 = ConvertAdapter.ToDouble(myRow["CommunityField87"]),
						CommunityField88 = ConvertAdapter.ToDouble(myRow["CommunityField88"]),
						CommunityField89 = ConvertAdapter.ToDouble(myRow["CommunityField89"]),
						CommunityField90 = ConvertAdapter.ToDouble(myRow["CommunityField90"]),
						CommunityField91 = ConvertAdapter.ToDouble(myRow["CommunityField91"]),
						CommunityField92 = ConvertAdapter.ToDouble(myRow["CommunityField92"]),
						CommunityField93 = ConvertAdapter.ToDouble(myRow["CommunityField93"]),
						CommunityField93a = ConvertAdapter.ToDouble(myRow["CommunityField93a"]),
						CommunityField94 = ConvertAdapter.ToDouble(myRow["CommunityField94"]),
						CommunityField94a = ConvertAdapter.ToDouble(myRow["CommunityField94a"]),
						CommunityField95 = ConvertAdapter.ToDouble(myRow["CommunityField95"]),
						CommunityField96 = ConvertAdapter.ToDouble(myRow["CommunityField96"]),
						CommunityField97 = ConvertAdapter.ToDouble(myRow["CommunityField97"]),
						CommunityField98 = ConvertAdapter.ToDouble(myRow["CommunityField98"]),
						CommunityField99 = ConvertAdapter.ToDouble(myRow["CommunityField99"]),
						CommunityOffPeakPrice = ConvertAdapter.ToDouble(myRow["CommunityOffPeakPrice"]),
						CommunityOnPeakPrice = ConvertAdapter.ToDouble(myRow["CommunityOnPeakPrice"]),
						CommunityPumpFanPrice = ConvertAdapter.ToDouble(myRow["CommunityPumpFanPrice"]),
						ConventionalField100 = ConvertAdapter.ToDouble(myRow["ConventionalField100"]),
						ConventionalField100adjusted = ConvertAdapter.ToInt16(myRow["ConventionalField100adjusted"]),
						ConventionalField82 = ConvertAdapter.ToDouble(myRow["ConventionalField82"]),
						ConventionalField83 = ConvertAdapter.ToDouble(myRow["ConventionalField83"]),
						ConventionalField84 = ConvertAdapter.ToInt16(myRow["ConventionalField84"]),
						ConventionalField85 = ConvertAdapter.ToDouble(myRow["ConventionalField85"]),
						ConventionalField86 = ConvertAdapter.ToDouble(myRow["ConventionalField86"]),
						ConventionalField87 = ConvertAdapter.ToDouble(myRow["ConventionalField87"]),
						ConventionalField87a = ConvertAdapter.ToDouble(myRow["ConventionalField87a"]),
						ConventionalField87b = ConvertAdapter.ToDouble(myRow["ConventionalField87b"]),
						ConventionalField87c = ConvertAdapter.ToDouble(myRow["ConventionalField87c"]),
						ConventionalField87d = ConvertAdapter.ToDouble(myRow["ConventionalField87d"]),
						ConventionalField87e = ConvertAdapter.ToDouble(myRow["ConventionalField87e"]),
						ConventionalField88 = ConvertAdapter.ToDouble(myRow["ConventionalField88"]),
						ConventionalField89 = ConvertAdapter.ToDouble(myRow["ConventionalField89"]),
						ConventionalField90 = ConvertAdapter.ToDouble(myRow["ConventionalField90"]),
						ConventionalField91 = ConvertAdapter.ToDouble(myRow["ConventionalField91"]),
						ConventionalField92 = ConvertAdapter.ToDouble(myRow["ConventionalField92"]),
						ConventionalField93 = ConvertAdapter.ToDouble(myRow["ConventionalField93"]),
						ConventionalField94 = ConvertAdapter.ToDouble(myRow["ConventionalField94"]),
						ConventionalField95 = ConvertAdapter.ToDouble(myRow["ConventionalField95"]),
						ConventionalField96 = ConvertAdapter.ToDouble(myRow["ConventionalField96"]),
						ConventionalField97 = ConvertAdapter.ToDouble(myRow["ConventionalField97"]),
						ConventionalField98 = ConvertAdapter.ToDouble(myRow["ConventionalField98"]),
						ConventionalField99 = ConvertAdapter.ToDouble(myRow["ConventionalField99"]),
						ConventionalFuelPrice = ConvertAdapter.ToDouble(myRow["ConventionalFuelPrice"]),
						ConventionalOffPeakPrice = ConvertAdapter.ToDouble(myRow["ConventionalOffPeakPrice"]),
						ConventionalOnPeakPrice = ConvertAdapter.ToDouble(myRow["ConventionalOnPeakPrice"]),
						ConventionalPumpFanPrice = ConvertAdapter.ToDouble(myRow["ConventionalPumpFanPrice"]),
						ConventionalSecondaryPrice = ConvertAdapter.ToDouble(myRow["ConventionalSecondaryPrice"]),
						ConventionalWaterPrice = ConvertAdapter.ToDouble(myRow["ConventionalWaterPrice"]),
						DoorsAverageUValue = ConvertAdapter.ToDouble(myRow["DoorsAverageUValue"]),
						ElementalCompliance = ConvertAdapter.ToBoolean(myRow["ElementalCompliance"]),
						EnergyCode = ConvertAdapter.ToInt32(myRow["EnergyCode"]),
						EnergyCost = ConvertAdapter.ToDouble(myRow["EnergyCost"]),
						Field10 = ConvertAdapter.ToDouble(myRow["Field10"]),
						Field101 = ConvertAdapter.ToDouble(myRow["Field101"]),
						Field101CHP = ConvertAdapter.ToDouble(myRow["Field101CHP"]),
						Field101Energy = ConvertAdapter.ToDouble(myRow["Field101Energy"]),
						Field101Factor = ConvertAdapter.ToInt16(myRow["Field101Factor"]),
						Field102 = ConvertAdapter.ToDouble(myRow["Field102"]),
						Field102CHP = ConvertAdapter.ToDouble(myRow["Field102CHP"]),
						Field102Energy = ConvertAdapter.ToDouble(myRow["Field102Energy"]),
						Field102Factor = ConvertAdapter.ToInt16(myRow["Field102Factor"]),
						Field103 = ConvertAdapter.ToDouble(myRow["Field103"]),
						Field103CHP = ConvertAdapter.ToDouble(myRow["Field103CHP"]),
						Field103Energy = ConvertAdapter.ToDouble(myRow["Field103Energy"]),
						Field103Factor = ConvertAdapter.ToInt16(myRow["Field103Factor"]),
						Field104 = ConvertAdapter.ToDouble(myRow["Field104"]),
						Field104CHP = ConvertAdapter.ToDouble(myRow["Field104CHP"]),
						Field104Energy = ConvertAdapter.ToDouble(myRow["Field104Energy"]),
						Field104Factor = ConvertAdapter.ToInt16(myRow["Field104Factor"]),
						Field105 = ConvertAdapter.ToDouble(myRow["Field105"]),
						Field105CHP = ConvertAdapter.ToDouble(myRow["Field105CHP"]),
						Field106 = ConvertAdapter.ToDouble(myRow["Field106"]),
						Field106CHP = ConvertAdapter.ToDouble(myRow["Field106CHP"]),
						Field107 = ConvertAdapter.ToDouble(myRow["Field107"]),
						Field107Adjusted = ConvertAdapter.ToDouble(myRow["Field107Adjusted"]),
						Field107CHP = ConvertAdapter.ToDouble(myRow["Field107CHP"]),
						Field108 = ConvertAdapter.ToDouble(myRow["Field108"]),
						Field108Energy = ConvertAdapter.ToDouble(myRow["Field108Energy"]),
						Field108Factor = ConvertAdapter.ToDouble(myRow["Field108Factor"]),
						Field109 = ConvertAdapter.ToDouble(myRow["Field109"]),
						Field109Energy = ConvertAdapter.ToDouble(myRow["Field109Energy"]),
						Field109Factor = ConvertAdapter.ToInt16(myRow["Field109Factor"]),
						Field10a = ConvertAdapter.ToDouble(myRow["Field10a"]),
						Field11 = ConvertAdapter.ToInt16(myRow["Field11"]),
						Field110 = ConvertAdapter.ToDouble(myRow["Field110"]),
						Field110Energy = ConvertAdapter.ToDouble(myRow["Field110Energy"]),
						Field110Factor = ConvertAdapter.ToInt16(myRow["Field110Factor"]),
						Field111 = ConvertAdapter.ToDouble(myRow["Field111"]),
						Field111Energy = ConvertAdapter.ToDouble(myRow["Field111Energy"]),
						Field111Factor = ConvertAdapter.ToDouble(myRow["Field111Factor"]),
						Field112 = ConvertAdapter.ToDouble(myRow["Field112"]),
						Field112Energy = ConvertAdapter.ToDouble(myRow["Field112Energy"]),
						Field112Factor = ConvertAdapter.ToInt16(myRow["Field112Factor"]),
						Field113 = ConvertAdapter.ToDouble(myRow["Field113"]),
						Field113Energy = ConvertAdapter.ToDouble(myRow["Field113Energy"]),
						Field113Factor = ConvertAdapter.ToInt16(myRow["Field113Factor"]),
						Field114 = ConvertAdapter.ToDouble(myRow["Field114"]),
						Field115 = ConvertAdapter.ToDouble(myRow["Field115"]),
						Field116 = ConvertAdapter.ToDouble(myRow["Field116"]),
						Field116Adjusted = ConvertAdapter.ToDouble(myRow["Field116Adjusted"]),
						Field12 = ConvertAdapter.ToDouble(myRow["Field12"]),
						Field13 = ConvertAdapter.ToDouble(myRow["Field13"]),
						Field14 = ConvertAdapter.ToDouble(myRow["Field14"]),
						Field15 = ConvertAdapter.ToDouble(myRow["Field15"]),
						Field16 = ConvertAdapter.ToInt16(myRow["Field16"]),
						Field17 = ConvertAdapter.ToDouble(myRow["Field17"]),
						Field18 = ConvertAdapter.ToDouble(myRow["Field18"]),
						Field19 = ConvertAdapter.ToDouble(myRow["Field19"]),
						Field1a = ConvertAdapter.ToDouble(myRow["Field1a"]),
						Field1b = ConvertAdapter.ToDouble(myRow["Field1b"]),
						Field20 = ConvertAdapter.ToDouble(myRow["Field20"]),
						Field21 = ConvertAdapter.ToDouble(myRow["Field21"]),
						Field22 = ConvertAdapter.ToDouble(myRow["Field22"]),
						Field23 = ConvertAdapter.ToDouble(myRow["Field23"]),
						Field24 = ConvertAdapter.ToDouble(myRow["Field24"]),
						Field25 = ConvertAdapter.ToDouble(myRow["Field25"]),
						Field26 = ConvertAdapter.ToDouble(myRow["Field26"]),
						Field27 = ConvertAdapter.ToDouble(myRow["Field27"]),
						Field28 = ConvertAdapter.ToDouble(myRow["Field28"]),
						Field29 = ConvertAdapter.ToDouble(myRow["Field29"]),
						Field2a = ConvertAdapter.ToDouble(myRow["Field2a"]),
						Field2b = ConvertAdapter.ToDouble(myRow["Field2b"]),
						Field30 = ConvertAdapter.ToDouble(myRow["Field30"]),
						Field31 = ConvertAdapter.ToDouble(myRow["Field31"]),
						Field32 = ConvertAdapter.ToDouble(myRow["Field32"]),
						Field33 = ConvertAdapter.ToDouble(myRow["Field33"]),
						Field34 = ConvertAdapter.ToDouble(myRow["Field34"]),
						Field35 = ConvertAdapter.ToDouble(myRow["Field35"]),
						Field36 = ConvertAdapter.ToDouble(myRow["Field36"]),
						Field37 = ConvertAdapter.ToDouble(myRow["Field37"]),
						Field38 = ConvertAdapter.ToDouble(myRow["Field38"]),
						Field39 = ConvertAdapter.ToDouble(myRow["Field39"]),
						Field3a = ConvertAdapter.ToDouble(myRow["Field3a"]),
						Field3b = ConvertAdapter.ToDouble(myRow["Field3b"]),
						Field40 = ConvertAdapter.ToDouble(myRow["Field40"]),
						Field41 = ConvertAdapter.ToDouble(myRow["Field41"]),
						Field41a = ConvertAdapter.ToDouble(myRow["Field41a"]),
						Field42 = ConvertAdapter.ToDouble(myRow["Field42"]),
						Field43 = ConvertAdapter.ToDouble(myRow["Field43"]),
						Field44 = ConvertAdapter.ToDouble(myRow["Field44"]),
						Field45 = ConvertAdapter.ToDouble(myRow["Field45"]),
						Field46 = ConvertAdapter.ToDouble(myRow["Field46"]),
						Field47 = ConvertAdapter.ToDouble(myRow["Field47"]),
						Field48 = ConvertAdapter.ToDouble(myRow["Field48"]),
						Field49 = ConvertAdapter.ToDouble(myRow["Field49"]),
						Field4a = ConvertAdapter.ToDouble(myRow["Field4a"]),
						Field4b = ConvertAdapter.ToDouble(myRow["Field4b"]),
						Field5 = ConvertAdapter.ToDouble(myRow["Field5"]),
						Field50 = ConvertAdapter.ToDouble(myRow["Field50"]),
						Field51 = ConvertAdapter.ToDouble(myRow["Field51"]),
						Field52 = ConvertAdapter.ToDouble(myRow["Field52"]),
						Field53 = ConvertAdapter.ToDouble(myRow["Field53"]),
						Field53a = ConvertAdapter.ToInt16(myRow["Field53a"]),
						Field54 = ConvertAdapter.ToDouble(myRow["Field54"]),
						Field55 = ConvertAdapter.ToDouble(myRow["Field55"]),
						Field56 = ConvertAdapter.ToDouble(myRow["Field56"]),
						Field56Area = ConvertAdapter.ToDouble(myRow["Field56Area"]),
						Field56Factor = ConvertAdapter.ToDouble(myRow["Field56Factor"]),
						Field56Flux = ConvertAdapter.ToInt16(myRow["Field56Flux"]),
						Field57 = ConvertAdapter.ToDouble(myRow["Field57"]),
						Field57Area = ConvertAdapter.ToDouble(myRow["Field57Area"]),
						Field57Factor = ConvertAdapter.ToDouble(myRow["Field57Factor"]),
						Field57Flux = ConvertAdapter.ToInt16(myRow["Field57Flux"]),
						Field58 = ConvertAdapter.ToDouble(myRow["Field58"]),
						Field58Area = ConvertAdapter.ToDouble(myRow["Field58Area"]),
						Field58Factor = ConvertAdapter.ToDouble(myRow["Field58Factor"]),
						Field58Flux = ConvertAdapter.ToInt16(myRow["Field58Flux"]),
						Field59 = ConvertAdapter.ToDouble(myRow["Field59"]),
						Field59Area = ConvertAdapter.ToDouble(myRow["Field59Area"]),
						Field59Factor = ConvertAdapter.ToDouble(myRow["Field59Factor"]),
						Field59Flux = ConvertAdapter.ToInt16(myRow["Field59Flux"]),
						Field6 = ConvertAdapter.ToDouble(myRow["Field6"]),
						Field60 = ConvertAdapter.ToDouble(myRow["Field60"]),
						Field60Area = ConvertAdapter.ToDouble(myRow["Field60Area"]),
						Field60Factor = ConvertAdapter.ToDouble(myRow["Field60Factor"]),
						Field60Flux = ConvertAdapter.ToInt16(myRow["Field60Flux"]),
						Field61 = ConvertAdapter.ToDouble(myRow["Field61"]),
						Field61Area = ConvertAdapter.ToDouble(myRow["Field61Area"]),
						Field61Factor = ConvertAdapter.ToDouble(myRow["Field61Factor"]),
						Field61Flux = ConvertAdapter.ToInt16(myRow["Field61Flux"]),
						Field62 = ConvertAdapter.ToDouble(myRow["Field62"]),
						Field62Area = ConvertAdapter.ToDouble(myRow["Field62Area"]),
						Field62Factor = ConvertAdapter.ToDouble(myRow["Field62Factor"]),
						Field62Flux = ConvertAdapter.ToInt16(myRow["Field62Flux"]),
						Field63 = ConvertAdapter.ToDouble(myRow["Field63"]),
						Field63Area = ConvertAdapter.ToDouble(myRow["Field63Area"]),
						Field63Factor = ConvertAdapter.ToDouble(myRow["Field63Factor"]),
						Field63Flux = ConvertAdapter.ToInt16(myRow["Field63Flux"]),
						Field64 = ConvertAdapter.ToDouble(myRow["Field64"]),
						Field64a = ConvertAdapter.ToDouble(myRow["Field64a"]),
						Field64Area = ConvertAdapter.ToDouble(myRow["Field64Area"]),
						Field64Factor = ConvertAdapter.ToDouble(myRow["Field64Factor"]),
						Field64Flux = ConvertAdapter.ToInt16(myRow["Field64Flux"]),
						Field65 = ConvertAdapter.ToDouble(myRow["Field65"]),
						Field66 = ConvertAdapter.ToDouble(myRow["Field66"]),
						Field67 = ConvertAdapter.ToDouble(myRow["Field67"]),
						Field68 = ConvertAdapter.ToDouble(myRow["Field68"]),
						Field69 = ConvertAdapter.ToDouble(myRow["Field69"]),
						Field7 = ConvertAdapter.ToInt16(myRow["Field7"]),
						Field70 = ConvertAdapter.ToDouble(myRow["Field70"]),
						Field71 = ConvertAdapter.ToDouble(myRow["Field71"]),
						Field71a = ConvertAdapter.ToDouble(myRow["Field71a"]),
						Field72 = ConvertAdapter.ToDouble(myRow["Field72"]),
						Field73 = ConvertAdapter.ToDouble(myRow["Field73"]),
						Field74 = ConvertAdapter.ToDouble(myRow["Field74"]),
						Field75 = ConvertAdapter.ToDouble(myRow["Field75"]),
						Field76 = ConvertAdapter.ToDouble(myRow["Field76"]),
						Field77 = ConvertAdapter.ToDouble(myRow["Field77"]),
						Field78 = ConvertAdapter.ToDouble(myRow["Field78"]),
						Field79 = ConvertAdapter.ToDouble(myRow["Field79"]),
						Field8 = ConvertAdapter.ToInt16(myRow["Field8"]),
						Field80 = ConvertAdapter.ToInt16(myRow["Field80"]),
						Field81 = ConvertAdapter.ToDouble(myRow["Field81"]),
						Field9 = ConvertAdapter.ToInt16(myRow["Field9"]),
						Field9a = ConvertAdapter.ToInt16(myRow["Field9a"]),
						PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]),
						RoofsAverageUValue = ConvertAdapter.ToDouble(myRow["RoofsAverageUValue"]),
						SAPrating = ConvertAdapter.ToInt16(myRow["SAPrating"]),
						SAPvalue = ConvertAdapter.ToDouble(myRow["SAPvalue"]),
						WallsAverageUValue = ConvertAdapter.ToDouble(myRow["WallsAverageUValue"]),
						WindowsAverageUValue = ConvertAdapter.ToDouble(myRow["WindowsAverageUValue"])
					
					};
				}
			} 
			catch (Exception e) 
			{
				// The rethrown exception carries the full select text, so whoever handles it can
				// read which EnergyCode was being looked up.
				throw new DataAccessException(sql, e);
			}
		}
		/// <summary>
		/// Inserts one row from the object's properties on the caller's server. The column list
		/// leaves out [EnergyCode], so the object's EnergyCode is never sent and the stored key
		/// depends on how the table is defined. This method neither reads that key back nor writes
		/// it into the object, and calling it twice with the same object sends two inserts.
		/// </summary>
		public void CreateSAP2001EnergyCalculation(SAP2001EnergyCalculation sap2001energycalculationIn, SQLServer server) 
		{
			// Values are matched to columns by position, so the appended values must follow the
			// column list exactly. Adding a column in one list but not at the same place in the
			// other shifts every later value, or makes the counts differ so the insert fails.
			// Numbers go in through their own text form: an object with CarbonIndex 1 and
			// CarbonValue 2 starts the values part with (1, 2,. Only ElementalCompliance goes
			// through SqlHelpers.ConvertBooleanToBit instead.
			string sql = @"insert into [Surveys - Energy Survey - Calculations] ([CarbonIndex],[CarbonValue],[CO2Emissions],[CommunityBoilerPrice],[CommunityBoilerWaterPrice],[CommunityCHPprice],[CommunityCHPwaterPrice],[CommunityField100],[CommunityField100adjusted],[CommunityField82],[CommunityField83],[CommunityField84],[CommunityField85],[CommunityField86],[CommunityField87],[CommunityField88],[CommunityField89],[CommunityField90],[CommunityField91],[CommunityField92],[CommunityField93],[CommunityField93a],[CommunityField94],[CommunityField94a],[CommunityField95],[CommunityField96],[CommunityField97],[CommunityField98],[CommunityField99],[CommunityOffPeakPrice],[CommunityOnPeakPrice],[CommunityPumpFanPrice],[ConventionalField100],[ConventionalField100adjusted],[ConventionalField82],[ConventionalField83],[ConventionalField84],[ConventionalField85],[ConventionalField86],[ConventionalField87],[ConventionalField87a],[ConventionalField87b],[ConventionalField87c],[ConventionalField87d],[ConventionalField87e],[ConventionalField88],[ConventionalField89],[ConventionalField90],[ConventionalField91],[ConventionalField92],[ConventionalField93],[ConventionalField94],[ConventionalField95],[ConventionalField96],[ConventionalField97],[ConventionalField98],[ConventionalField99],[ConventionalFuelPrice],[ConventionalOffPeakPrice],[ConventionalOnPeakPrice],[ConventionalPumpFanPrice],[ConventionalSecondaryPrice],[ConventionalWaterPrice],[DoorsAverageUValue],[ElementalCompliance],[EnergyCost],[Field10],[Field101],[Field101CHP],[Field101Energy],[Field101Factor],[Field102],[Field102CHP],[Field102Energy],[Field102Factor],[Field103],[Field103CHP],[Field103Energy],[Field103Factor],[Field104],[Field104CHP],[Field104Energy],[Field104Factor],[Field105],[Field105CHP],[Field106],[Field106CHP],[Field107],[Field107Adjusted],[Field107CHP],[Field108],[Field108Energy],[Field108Factor],[Field109],[Field109Energy],[Field109Factor],[Field10a],[Field11],[Field110],[Field110Energy],[Field110Factor],[Field111],[Field111Energy],[Field111Factor],[Field112],[Field112Energy],[Field112Factor],[Field113],[Field113Energy],[Field113Factor],[Field114],[Field115],[Field116],[Field116Adjusted],[Field12],[Field13],[Field14],[Field15],[Field16],[Field17],[Field18],[Field19],[Field1a],[Field1b],[Field20],[Field21],[Field22],[Field23],[Field24],[Field25],[Field26],[Field27],[Field28],[Field29],[Field2a],[Field2b],[Field30],[Field31],[Field32],[Field33],[Field34],[Field35],[Field36],[Field37],[Field38],[Field39],[Field3a],[Field3b],[Field40],[Field41],[Field41a],[Field42],[Field43],[Field44],[Field45],[Field46],[Field47],[Field48],[Field49],[Field4a],[Field4b],[Field5],[Field50],[Field51],[Field52],[Field53],[Field53a],[Field54],[Field55],[Field56],[Field56Area],[Field56Factor],[Field56Flux],[Field57],[Field57Area],[Field57Factor],[Field57Flux],[Field58],[Field58Area],[Field58Factor],[Field58Flux],[Field59],[Field59Area],[Field59Factor],[Field59Flux],[Field6],[Field60],[Field60Area],[Field60Factor],[Field60Flux],[Field61],[Field61Area],[Field61Factor],[Field61Flux],[Field62],[Field62Area],[Field62Factor],[Field62Flux],[Field63],[Field63Area],[Field63Factor],[Field63Flux],[Field64],[Field64a],[Field64Area],[Field64Factor],[Field64Flux],[Field65],[Field66],[Field67],[Field68],[Field69],[Field7],[Field70],[Field71],[Field71a],[Field72],[Field73],[Field74],[Field75],[Field76],[Field77],[Field78],[Field79],[Field8],[Field80],[Field81],[Field9],[Field9a],[PropertyCode],[RoofsAverageUValue],[SAPrating],[SAPvalue],[WallsAverageUValue],[WindowsAverageUValue]) values (" +
			sap2001energycalculationIn.CarbonIndex + @", " +
			sap2001energycalculationIn.CarbonValue + @", " +
			sap2001energycalculationIn.CO2Emissions + @", " +
			sap2001energycalculationIn.CommunityBoilerPrice + @", " +
			sap2001energycalculationIn.CommunityBoilerWaterPrice + @", " +
			sap2001energycalculationIn.CommunityCHPprice + @", " +
			sap2001energycalculationIn.CommunityCHPwaterPrice + @", " +
			sap2001energycalculationIn.CommunityField100 + @", " +
			sap2001energycalculationIn.CommunityField100adjusted + @", " +
			sap2001energycalculationIn.CommunityField82 + @", " +
			sap2001energycalculationIn.CommunityField83 + @", " +
			sap2001energycalculationIn.CommunityField84 + @", " +
			sap2001energycalculationIn.CommunityField85 + @", " +
			sap2001energycalculationIn.CommunityField86 + @", " +
			sap2001energycalculationIn.CommunityField87 + @", " +
			sap2001energycalculationIn.CommunityField88 + @", " +
			sap2001energycalculationIn.CommunityField89 + @", " +
			sap2001energycalculationIn.CommunityField90 + @", " +
			sap2001energycalculationIn.CommunityField91 + @", " +
			sap2001energycalculationIn.CommunityField92 + @", " +
			sap2001energycalculationIn.CommunityField93 + @", " +
			sap2001energycalculationIn.CommunityField93a + @", " +
			sap2001energycalculationIn.CommunityField94 + @", " +
			sap2001energycalculationIn.CommunityField94a + @", " +
			sap2001energycalculationIn.CommunityField95 + @", " +
			sap2001energycalculationIn.CommunityField96 + @", " +
			sap2001energycalculationIn.CommunityField97 + @", " +
			sap2001energycalculationIn.CommunityField98 + @", " +
			sap2001energycalculationIn.CommunityField99 + @", " +
			sap2001energycalculationIn.CommunityOffPeakPrice + @", " +
			sap2001energycalculationIn.CommunityOnPeakPrice + @", " +
			sap2001energycalculationIn.CommunityPumpFanPrice + @", " +
			sap2001energycalculationIn.ConventionalField100 + @", " +
			sap2001energycalculationIn.ConventionalField100adjusted + @", " +
			sap2001energycalculationIn.ConventionalField82 + @", " +
			sap2001energycalculationIn.ConventionalField83 + @", " +
			sap2001energycalculationIn.ConventionalField84 + @", " +
			sap2001energycalculationIn.ConventionalField85 + @", " +
			sap2001energycalculationIn.ConventionalField86 + @", " +
			sap2001energycalculationIn.ConventionalField87 + @", " +
			sap2001energycalculationIn.ConventionalField87a + @", " +
			sap2001energycalculationIn.ConventionalField87b + @", " +
			sap2001energycalculationIn.ConventionalField87c + @", " +
			sap2001energycalculationIn.ConventionalField87d + @", " +
			sap2001energycalculationIn.ConventionalField87e + @", " +
			sap2001energycalculationIn.ConventionalField88 + @", " +
			sap2001energycalculationIn.ConventionalField89 + @", " +
			sap2001energycalculationIn.ConventionalField90 + @", " +
			sap2001energycalculationIn.ConventionalField91 + @", " +
			sap2001energycalculationIn.ConventionalField92 + @", " +
			sap2001energycalculationIn.ConventionalField93 + @", " +
			sap2001energycalculationIn.ConventionalField94 + @", " +
			sap2001energycalculationIn.ConventionalField95 + @", " +
			sap2001energycalculationIn.ConventionalField96 + @", " +
			sap2001energycalculationIn.ConventionalField97 + @", " +
			sap2001energycalculationIn.ConventionalField98 + @", " +
			sap2001energycalculationIn.ConventionalField99 + @", " +
			sap2001energycalculationIn.ConventionalFuelPrice + @", " +
			sap2001energycalculationIn.ConventionalOffPeakPrice + @", " +
			sap2001energycalculationIn.ConventionalOnPeakPrice + @", " +
			sap2001energycalculationIn.ConventionalPumpFanPrice + @", " +
			sap2001energycalculationIn.ConventionalSecondaryPrice + @", " +
			sap2001energycalculationIn.ConventionalWaterPrice + @", " +
			sap2001energycalculationIn.DoorsAverageUValue + @", " +
			SqlHelpers.ConvertBooleanToBit(sap2001energycalculationIn.ElementalCompliance) + @", " +
			sap2001energycalculationIn.EnergyCost + @", " +
			sap2001energycalculationIn.Field10 + @", " +
			sap2001energycalculationIn.Field101 + @", " +
			sap2001energycalculationIn.Field101CHP + @", " +
			sap2001energycalculationIn.Field101Energy + @", " +
			sap2001energycalculationIn.Field101Factor + @", " +
			sap2001energycalculationIn.Field102 + @", " +
			sap2001energycalculationIn.Field102CHP + @", " +
			sap2001energycalculationIn.Field102Energy + @", " +
			sap2001energycalculationIn.Field102Factor + @", " +
			sap2001energycalculationIn.Field103 + @", " +
			sap2001energycalculationIn.Field103CHP + @", " +
			sap2001energycalculationIn.Field103Energy + @", " +
			sap2001energycalculationIn.Field103Factor + @", " +
			sap2001energycalculationIn.Field104 + @", " +
			sap2001energycalculationIn.Field104CHP + @", " +
			sap2001energycalculationIn.Field104Energy + @", " +
			sap2001energycalculationIn.Field104Factor + @", " +
			sap2001energycalculationIn.Field105 + @", " +
			sap2001energycalculationIn.Field105CHP + @", " +
			sap2001energycalculationIn.Field106 + @", " +
			sap2001energycalculationIn.Field106CHP + @", " +
			sap2001energycalculationIn.Field107 + @", " +
			sap2001energycalculationIn.Field107Adjusted + @", " +
			sap2001energycalculationIn.Field107CHP + @", " +
			sap2001energycalculationIn.Field108 + @", " +
			sap2001energycalculationIn.Field108Energy + @", " +
			sap2001energycalculationIn.Field108Factor + @", " +
			sap2001energycalculationIn.Field109 + @", " +
			sap2001energycalculationIn.Field109Energy + @", " +
			sap2001energycalculationIn.Field109Factor + @", " +
			sap2001energycalculationIn.Field10a + @", " +
			sap2001energycalculationIn.Field11 + @", " +
			sap2001energycalculationIn.Field110 + @", " +
			sap2001energycalculationIn.Field110Energy + @", " +
			sap2001energycalculationIn.Field110Factor + @", " +
			sap2001energycalculationIn.Field111 + @", " +
			sap2001energycalculationIn.Field111Energy + @", " +
			sap2001energycalculationIn.Field111Factor + @", " +
			sap2001energycalculationIn.Field112 + @", " +
			sap2001energycalculationIn.Field112Energy + @", " +
			sap2001energycalculationIn.Field112Factor + @", " +
			sap2001energycalculationIn.Field113 + @", " +
			sap2001energycalculationIn.Field113Energy + @", " +
			sap2001energycalculationIn.Field113Factor + @", " +
			sap2001energycalculationIn.Field114 + @", " +
			sap2001energycalculationIn.Field115 + @", " +
			sap2001energycalculationIn.Field116 + @", " +
			sap2001energycalculationIn.Field116Adjusted + @", " +
			sap2001energycalculationIn.Field12 + @", " +
			sap2001energycalculationIn.Field13 + @", " +
			sap2001energycalculationIn.Field14 + @", " +
			sap2001energycalculationIn.Field15 + @", " +
			sap2001energycalculationIn.Field16 + @", " +
			sap2001energycalculationIn.Field17 + @", " +
			sap2001energycalculationIn.Field18 + @", " +
			sap2001energycalculationIn.Field19 + @", " +
			sap2001energycalculationIn.Field1a + @", " +
			sap2001energycalculationIn.Field1b + @", " +
			sap2001energycalculationIn.Field20 + @", " +
			sap2001energycalculationIn.Field21 + @", " +
			sap2001energycalculationIn.Field22 + @", " +
			sap2001energycalculationIn.Field23 + @", " +
			sap2001energycalculationIn.Field24 + @", " +
			sap2001energycalculationIn.Field25 + @", " +
			sap2001energycalculationIn.Field26 + @", " +
			sap2001energycalculationIn.Field27 + @", " +
			sap2001energycalculationIn.Field28 + @", " +
			sap2001energycalculationIn.Field29 + @", " +
			sap2001energycalculationIn.Field2a + @", " +
			sap2001energycalculationIn.Field2b + @", " +
			sap2001energycalculationIn.Field30 + @", " +
			sap2001energycalculationIn.Field31 + @", " +
			sap2001energycalculationIn.Field32 + @", " +
			sap2001energycalculationIn.Field33 + @", " +
			sap2001energycalculationIn.Field34 + @", " +
			sap2001energycalculationIn.Field35 + @", " +
			sap2001energycalculationIn.Field36 + @", " +
			sap2001energycalculationIn.Field37 + @", " +
			sap2001energycalculationIn.Field38 + @", " +
			sap2001energycalculationIn.Field39 + @", " +
			sap2001energycalculationIn.Field3a + @", " +
			sap2001energycalculationIn.Field3b + @", " +
			sap2001energycalculationIn.Field40 + @", " +
			sap2001energycalculationIn.Field41 + @", " +
			sap2001energycalculationIn.Field41a + @", " +
			sap2001energycalculationIn.Field42 + @", " +
			sap2001energycalculationIn.Field43 + @", " +
			sap2001energycalculationIn.Field44 + @", " +
			sap2001energycalculationIn.Field45 + @", " +
			sap2001energycalculationIn.Field46 + @", " +
			sap2001energycalculationIn.Field47 + @", " +
			sap2001energycalculationIn.Field48 + @", " +
			sap2001energycalculationIn.Field49 + @", " +
			sap2001energycalculationIn.Field4a + @", " +
			sap2001energycalculationIn.Field4b + @", " +
			sap2001energycalculationIn.Field5 + @", " +
			sap2001energycalculationIn.Field50 + @", " +
			sap2001energycalculationIn.Field51 + @", " +
			sap2001energycalculationIn.Field52 + @", " +
			sap2001energycalculationIn.Field53 + @", " +
			sap2001energycalculationIn.Field53a + @", " +
			sap2001energycalculationIn.Field54 + @", " +
			sap2001energycalculationIn.Field55 + @", " +
			sap2001energycalculationIn.Field56 + @", " +
			sap2001energycalculationIn.Field56Area + @", " +
			sap2001energycalculationIn.Field56Factor + @", " +
			sap2001energycalculationIn.Field56Flux + @", " +
			sap2001energycalculationIn.Field57 + @", " +
			sap2001energycalculationIn.Field57Area + @", " +
			sap2001energycalculationIn.Field57Factor + @", " +
			sap2001energycalculationIn.Field57Flux + @", " +
			sap2001energycalculationIn.Field58 + @", " +
			sap2001energycalculationIn.Field58Area + @", " +
			sap2001energycalculationIn.Field58Factor + @", " +
			sap2001energycalculationIn.Field58Flux + @", " +
			sap2001energycalculationIn.Field59 + @", " +
			sap2001energycalculationIn.Field59Area + @", " +
			sap2001energycalculationIn.Field59Factor + @", " +
			sap2001energycalculationIn.Field59Flux + @", " +
			sap2001energycalculationIn.Field6 + @", " +
			sap2001energycalculationIn.Field60 + @", " +
			sap2001energycalculationIn.Field60Area + @", " +
			sap2001energycalculationIn.Field60Factor + @", " +
			sap2001energycalculationIn.Field60Flux + @", " +
			sap2001energycalculationIn.Field61 + @", " +
			sap2001energycalculationIn.Field61Area + @", " +
			sap2001energycalculationIn.Field61Factor + @", " +
			sap2001energycalculationIn.Field61Flux + @", " +
			sap2001energycalculationIn.Field62 + @", " +
			sap2001energycalculationIn.Field62Area + @", " +
			sap2001energycalculationIn.Field62Factor + @", " +
			sap2001energycalculationIn.Field62Flux + @", " +
			sap2001energycalculationIn.Field63 + @", " +
			sap2001energycalculationIn.Field63Area + @", " +
			sap2001energycalculationIn.Field63Factor + @", " +
			sap2001energycalculationIn.Field63Flux + @", " +
			sap2001energycalculationIn.Field64 + @", " +
			sap2001energycalculationIn.Field64a + @", " +
			sap2001energycalculationIn.Field64Area + @", " +
			sap2001energycalculationIn.Field64Factor + @", " +
			sap2001energycalculationIn.Field64Flux + @", " +
			sap2001energycalculationIn.Field65 + @", " +
			sap2001energycalculationIn.Field66 + @", " +
			sap2001energycalculationIn.Field67 + @", " +
			sap2001energycalculationIn.Field68 + @", " +
			sap2001energycalculationIn.Field69 + @", " +
			sap2001energycalculationIn.Field7 + @", " +
			sap2001energycalculationIn.Field70 + @", " +
			sap2001energycalculationIn.Field71 + @", " +
			sap2001energycalculationIn.Field71a + @", " +
			sap2001energycalculationIn.Field72 + @", " +
			sap2001energycalculationIn.Field73 + @", " +
			sap2001energycalculationIn.Field74 + @", " +
			sap2001energycalculationIn.Field75 + @", " +
			sap2001energycalculationIn.Field76 + @", " +
			sap2001energycalculationIn.Field77 + @", " +
			sap2001energycalculationIn.Field78 + @", " +
			sap2001energycalculationIn.Field79 + @", " +
			sap2001energycalculationIn.Field8 + @", " +
			sap2001energycalculationIn.Field80 + @", " +
			sap2001energycalculationIn.Field81 + @", " +
			sap2001energycalculationIn.Field9 + @", " +
			sap2001energycalculationIn.Field9a + @", " +
			sap2001energycalculationIn.PropertyCode + @", " +
			sap2001energycalculationIn.RoofsAverageUValue + @", " +
			sap2001energycalculationIn.SAPrating + @", " +
			sap2001energycalculationIn.SAPvalue + @", " +
			sap2001energycalculationIn.WallsAverageUValue + @", " +
			sap2001energycalculationIn.WindowsAverageUValue + @")";
			// The statement is built before the try, so a null object throws
			// NullReferenceException while the string is assembled, and that exception is not
			// wrapped. Only the execution below is inside the try.
			try 
			{
				// Executes the insert as one statement. Nothing is returned, so success shows only
				// as the absence of an exception.
				server.Execute(sql);
			} 
			catch (Exception e) 
			{
				// Rethrows with the full insert text, which includes every value that was sent, so
				// the figures in the rejected statement can be read from the exception.
				throw new DataAccessException(sql, e);
			}
		}
		/// <summary>
		/// Inserts a row that keeps the object's own EnergyCode, so the stored key is the one
		/// already on the object. Whether the table accepts an explicit key, or one that is already
		/// stored, depends on the table's definition. Any refusal comes back as
		/// DataAccessException. There is no overload that creates its own server, so the caller
		/// always passes one.
		/// </summary>
		public void CreateSAP2001EnergyCalculationCopy(SAP2001EnergyCalculation sap2001energycalculationIn, SQLServer server)
		{
			// The statement matches the one in CreateSAP2001EnergyCalculation, except that
			// [EnergyCode] is the first column and the object's EnergyCode the first value. An
			// object with EnergyCode 17 and CarbonIndex 1 therefore begins with values (17, 1,,
			// and the remaining values keep the plain insert's order.
			string sql = @"insert into [Surveys - Energy Survey - Calculations] ([EnergyCode], [CarbonIndex],[CarbonValue],[CO2Emissions],[CommunityBoilerPrice],[CommunityBoilerWaterPrice],[CommunityCHPprice],[CommunityCHPwaterPrice],[CommunityField100],[CommunityField100adjusted],[CommunityField82],[CommunityField83],[CommunityField84],[CommunityField85],[CommunityField86],[CommunityField87],[CommunityField88],[CommunityField89],[CommunityField90],[CommunityField91],[CommunityField92],[CommunityField93],[CommunityField93a],[CommunityField94],[CommunityField94a],[CommunityField95],[CommunityField96],[CommunityField97],[CommunityField98],[CommunityField99],[CommunityOffPeakPrice],[CommunityOnPeakPrice],[CommunityPumpFanPrice],[ConventionalField100],[ConventionalField100adjusted],[ConventionalField82],[ConventionalField83],[ConventionalField84],[ConventionalField85],[ConventionalField86],[ConventionalField87],[ConventionalField87a],[ConventionalField87b],[ConventionalField87c],[ConventionalField87d],[ConventionalField87e],[ConventionalField88],[ConventionalField89],[ConventionalField90],[ConventionalField91],[ConventionalField92],[ConventionalField93],[ConventionalField94],[ConventionalField95],[ConventionalField96],[ConventionalField97],[ConventionalField98],[ConventionalField99],[ConventionalFuelPrice],[ConventionalOffPeakPrice],[ConventionalOnPeakPrice],[ConventionalPumpFanPrice],[ConventionalSecondaryPrice],[ConventionalWaterPrice],[DoorsAverageUValue],[ElementalCompliance],[EnergyCost],[Field10],[Field101],[Field101CHP],[Field101Energy],[Field101Factor],[Field102],[Field102CHP],[Field102Energy],[Field102Factor],[Field103],[Field103CHP],[Field103Energy],[Field103Factor],[Field104],[Field104CHP],[Field104Energy],[Field104Factor],[Field105],[Field105CHP],[Field106],[Field106CHP],[Field107],[Field107Adjusted],[Field107CHP],[Field108],[Field108Energy],[Field108Factor],[Field109],[Field109Energy],[Field109Factor],[Field10a],[Field11],[Field110],[Field110Energy],[Field110Factor],[Field111],[Field111Energy],[Field111Factor],[Field112],[Field112Energy],[Field112Factor],[Field113],[Field113Energy],[Field113Factor],[Field114],[Field115],[Field116],[Field116Adjusted],[Field12],[Field13],[Field14],[Field15],[Field16],[Field17],[Field18],[Field19],[Field1a],[Field1b],[Field20],[Field21],[Field22],[Field23],[Field24],[Field25],[Field26],[Field27],[Field28],[Field29],[Field2a],[Field2b],[Field30],[Field31],[Field32],[Field33],[Field34],[Field35],[Field36],[Field37],[Field38],[Field39],[Field3a],[Field3b],[Field40],[Field41],[Field41a],[Field42],[Field43],[Field44],[Field45],[Field46],[Field47],[Field48],[Field49],[Field4a],[Field4b],[Field5],[Field50],[Field51],[Field52],[Field53],[Field53a],[Field54],[Field55],[Field56],[Field56Area],[Field56Factor],[Field56Flux],[Field57],[Field57Area],[Field57Factor],[Field57Flux],[Field58],[Field58Area],[Field58Factor],[Field58Flux],[Field59],[Field59Area],[Field59Factor],[Field59Flux],[Field6],[Field60],[Field60Area],[Field60Factor],[Field60Flux],[Field61],[Field61Area],[Field61Factor],[Field61Flux],[Field62],[Field62Area],[Field62Factor],[Field62Flux],[Field63],[Field63Area],[Field63Factor],[Field63Flux],[Field64],[Field64a],[Field64Area],[Field64Factor],[Field64Flux],[Field65],[Field66],[Field67],[Field68],[Field69],[Field7],[Field70],[Field71],[Field71a],[Field72],[Field73],[Field74],[Field75],[Field76],[Field77],[Field78],[Field79],[Field8],[Field80],[Field81],[Field9],[Field9a],[PropertyCode],[RoofsAverageUValue],[SAPrating],[SAPvalue],[WallsAverageUValue],[WindowsAverageUValue]) values (" +
			sap2001energycalculationIn.EnergyCode + @", " +
			sap2001energycalculationIn.CarbonIndex + @", " +
			sap2001energycalculationIn.CarbonValue + @", " +
			sap2001energycalculationIn.CO2Emissions + @", " +
			sap2001energycalculationIn.CommunityBoilerPrice + @", " +
			sap2001energycalculationIn.CommunityBoilerWaterPrice + @", " +
			sap2001energycalculationIn.CommunityCHPprice + @", " +
			sap2001energycalculationIn.CommunityCHPwaterPrice + @", " +
			sap2001energycalculationIn.CommunityField100 + @", " +
			sap2001energycalculationIn.CommunityField100adjusted + @", " +
			sap2001energycalculationIn.CommunityField82 + @", " +
			sap2001energycalculationIn.CommunityField83 + @", " +
			sap2001energycalculationIn.CommunityField84 + @", " +
			sap2001energycalculationIn.CommunityField85 + @", " +
			sap2001energycalculationIn.CommunityField86 + @", " +
			sap2001energycalculationIn.CommunityField87 + @", " +
			sap2001energycalculationIn.CommunityField88 + @", " +
			sap2001energycalculationIn.CommunityField89 + @", " +
			sap2001energycalculationIn.CommunityField90 + @", " +
			sap2001energycalculationIn.CommunityField91 + @", " +
			sap2001energycalculationIn.CommunityField92 + @", " +
			sap2001energycalculationIn.CommunityField93 + @", " +
			sap2001energycalculationIn.CommunityField93a + @", " +
			sap2001energycalculationIn.CommunityField94 + @", " +
			sap2001energycalculationIn.CommunityField94a + @", " +
			sap2001energycalculationIn.CommunityField95 + @", " +
			sap2001energycalculationIn.CommunityField96 + @", " +
			sap2001energycalculationIn.CommunityField97 + @", " +
			sap2001energycalculationIn.CommunityField98 + @", " +
			sap2001energycalculationIn.CommunityField99 + @", " +
			sap2001energycalculationIn.CommunityOffPeakPrice + @", " +
			sap2001energycalculationIn.CommunityOnPeakPrice + @", " +
			sap2001energycalculationIn.CommunityPumpFanPrice + @", " +
			sap2001energycalculationIn.ConventionalField100 + @", " +
			sap2001energycalculationIn.ConventionalField100adjusted + @", " +
			sap2001energycalculationIn.ConventionalField82 + @", " +
			sap2001energycalculationIn.ConventionalField83 + @", " +
			sap2001energycalculationIn.ConventionalField84 + @", " +
			sap2001energycalculationIn.ConventionalField85 + @", " +
			sap2001energycalculationIn.ConventionalField86 + @", " +
			sap2001energycalculationIn.ConventionalField87 + @", " +
			sap2001energycalculationIn.ConventionalField87a + @", " +
			sap2001energycalculationIn.ConventionalField87b + @", " +
			sap2001energycalculationIn.ConventionalField87c + @", " +
			sap2001energycalculationIn.ConventionalField87d + @", " +
			sap2001energycalculationIn.ConventionalField87e + @", " +
			sap2001energycalculationIn.ConventionalField88 + @", " +
			sap2001energycalculationIn.ConventionalField89 + @", " +
			sap2001energycalculationIn.ConventionalField90 + @", " +
			sap2001energycalculationIn.ConventionalField91 + @", " +
			sap2001energycalculationIn.ConventionalField92 + @", " +
			sap2001energycalculationIn.ConventionalField93 + @", " +
			sap2001energycalculationIn.ConventionalField94 + @", " +
			sap2001energycalculationIn.ConventionalField95 + @", " +
			sap2001energycalculationIn.ConventionalField96 + @", " +
			sap2001energycalculationIn.ConventionalField97 + @", " +
			sap2001energycalculationIn.ConventionalField98 + @", " +
			sap2001energycalculationIn.ConventionalField99 + @", " +
			sap2001energycalculationIn.ConventionalFuelPrice + @", " +
			sap2001energycalculationIn.ConventionalOffPeakPrice + @", " +
			sap2001energycalculationIn.ConventionalOnPeakPrice + @", " +
			sap2001energycalculationIn.ConventionalPumpFanPrice + @", " +
			sap2001energycalculationIn.ConventionalSecondaryPrice + @", " +
			sap2001energycalculationIn.ConventionalWaterPrice + @", " +
			sap2001energycalculationIn.DoorsAverageUValue + @", " +
			SqlHelpers.ConvertBooleanToBit(sap2001energycalculationIn.ElementalCompliance) + @", " +
			sap2001energycalculationIn.EnergyCost + @", " +
			sap2001energycalculationIn.Field10 + @", " +
			sap2001energycalculationIn.Field101 + @", " +
			sap2001energycalculationIn.Field101CHP + @", " +
			sap2001energycalculationIn.Field101Energy + @", " +
			sap2001energycalculationIn.Field101Factor + @", " +
			sap2001energycalculationIn.Field102 + @", " +
			sap2001energycalculationIn.Field102CHP + @", " +
			sap2001energycalculationIn.Field102Energy + @", " +
			sap2001energycalculationIn.Field102Factor + @", " +
			sap2001energycalculationIn.Field103 + @", " +
			sap2001energycalculationIn.Field103CHP + @", " +
			sap2001energycalculationIn.Field103Energy + @", " +
			sap2001energycalculationIn.Field103Factor + @", " +
			sap2001energycalculationIn.Field104 + @", " +
			sap2001energycalculationIn.Field104CHP + @", " +
			sap2001energycalculationIn.Field104Energy + @", " +
			sap2001energycalculationIn.Field104Factor + @", " +
			sap2001energycalculationIn.Field105 + @", " +
			sap2001energycalculationIn.Field105CHP + @", " +
			sap2001energycalculationIn.Field106 + @", " +
			sap2001energycalculationIn.Field106CHP + @", " +
			sap2001energycalculationIn.Field107 + @", " +
			sap2001energycalculationIn.Field107Adjusted + @", " +
			sap2001energycalculationIn.Field107CHP + @", " +
			sap2001energycalculationIn.Field108 + @", " +
			sap2001energycalculationIn.Field108Energy + @", " +
			sap2001energycalculationIn.Field108Factor + @", " +
			sap2001energycalculationIn.Field109 + @", " +
			sap2001energycalculationIn.Field109Energy + @", " +
			sap2001energycalculationIn.Field109Factor + @", " +
			sap2001energycalculationIn.Field10a + @", " +
			sap2001energycalculationIn.Field11 + @", " +
			sap2001energycalculationIn.Field110 + @", " +
			sap2001energycalculationIn.Field110Energy + @", " +
			sap2001energycalculationIn.Field110Factor + @", " +
			sap2001energycalculationIn.Field111 + @", " +
			sap2001energycalculationIn.Field111Energy + @", " +
			sap2001energycalculationIn.Field111Factor + @", " +
			sap2001energycalculationIn.Field112 + @", " +
			sap2001energycalculationIn.Field112Energy + @", " +
			sap2001energycalculationIn.Field112Factor + @", " +
			sap2001energycalculationIn.Field113 + @", " +
			sap2001energycalculationIn.Field113Energy + @", " +
			sap2001energycalculationIn.Field113Factor + @", " +
			sap2001energycalculationIn.Field114 + @", " +
			sap2001energycalculationIn.Field115 + @", " +
			sap2001energycalculationIn.Field116 + @", " +
			sap2001energycalculationIn.Field116Adjusted + @", " +
			sap2001energycalculationIn.Field12 + @", " +
			sap2001energycalculationIn.Field13 + @", " +
			sap2001energycalculationIn.Field14 + @", " +
			sap2001energycalculationIn.Field15 + @", " +
			sap2001energycalculationIn.Field16 + @", " +
			sap2001energycalculationIn.Field17 + @", " +
			sap2001energycalculationIn.Field18 + @", " +
			sap2001energycalculationIn.Field19 + @", " +
			sap2001energycalculationIn.Field1a + @", " +
			sap2001energycalculationIn.Field1b + @", " +
			sap2001energycalculationIn.Field20 + @", " +
			sap2001energycalculationIn.Field21 + @", " +
			sap2001energycalculationIn.Field22 + @", " +
			sap2001energycalculationIn.Field23 + @", " +
			sap2001energycalculationIn.Field24 + @", " +
			sap2001energycalculationIn.Field25 + @", " +
			sap2001energycalculationIn.Field26 + @", " +
			sap2001energycalculationIn.Field27 + @", " +
			sap2001energycalculationIn.Field28 + @", " +
			sap2001energycalculationIn.Field29 + @", " +
			sap2001energycalculationIn.Field2a + @", " +
			sap2001energycalculationIn.Field2b + @", " +
			sap2001energycalculationIn.Field30 + @", " +
			sap2001energycalculationIn.Field31 + @", " +
			sap2001energycalculationIn.Field32 + @", " +
			sap2001energycalculationIn.Field33 + @", " +
			sap2001energycalculationIn.Field34 + @", " +
			sap2001energycalculationIn.Field35 + @", " +
			sap2001energycalculationIn.Field36 + @", " +
			sap2001energycalculationIn.Field37 + @", " +
			sap2001energycalculationIn.Field38 + @", " +
			sap2001energycalculationIn.Field39 + @", " +
			sap2001energycalculationIn.Field3a + @", " +
			sap2001energycalculationIn.Field3b + @", " +
			sap2001energycalculationIn.Field40 + @", " +
			sap2001energycalculationIn.Field41 + @", " +
			sap2001energycalculationIn.Field41a + @", " +
			sap2001energycalculationIn.Field42 + @", " +
			sap2001energycalculationIn.Field43 + @", " +
			sap2001energycalculationIn.Field44 + @", " +
			sap2001energycalculationIn.Field45 + @", " +
			sap2001energycalculationIn.Field46 + @", " +
			sap2001energycalculationIn.Field47 + @", " +
			sap2001energycalculationIn.Field48 + @", " +
			sap2001energycalculationIn.Field49 + @", " +
			sap2001energycalculationIn.Field4a + @", " +
			sap2001energycalculationIn.Field4b + @", " +
			sap2001energycalculationIn.Field5 + @", " +
			sap2001energycalculationIn.Field50 + @", " +
			sap2001energycalculationIn.Field51 + @", " +
			sap2001energycalculationIn.Field52 + @", " +
			sap2001energycalculationIn.Field53 + @", " +
			sap2001energycalculationIn.Field53a + @", " +
			sap2001energycalculationIn.Field54 + @", " +
			sap2001energycalculationIn.Field55 + @", " +
			sap2001energycalculationIn.Field56 + @", " +
			sap2001energycalculationIn.Field56Area + @", " +
			sap2001energycalculationIn.Field56Factor + @", " +
			sap2001energycalculationIn.Field56Flux + @", " +
			sap2001energycalculationIn.Field57 + @", " +
			sap2001energycalculationIn.Field57Area + @", " +
			sap2001energycalculationIn.Field57Factor + @", " +
			sap2001energycalculationIn.Field57Flux + @", " +
			sap2001energycalculationIn.Field58 + @", " +
			sap2001energycalculationIn.Field58Area + @", " +
			sap2001energycalculationIn.Field58Factor + @", " +
			sap2001energycalculationIn.Field58Flux + @", " +
			sap2001energycalculationIn.Field59 + @", " +
			sap2001energycalculationIn.Field59Area + @", " +
			sap2001energycalculationIn.Field59Factor + @", " +
			sap2001energycalculationIn.Field59Flux + @", " +
			sap2001energycalculationIn.Field6 + @", " +
			sap2001energycalculationIn.Field60 + @", " +
			sap2001energycalculationIn.Field60Area + @", " +
			sap2001energycalculationIn.Field60Factor + @", " +
			sap2001energycalculationIn.Field60Flux + @", " +
			sap2001energycalculationIn.Field61 + @", " +
			sap2001energycalculationIn.Field61Area + @", " +
			sap2001energycalculationIn.Field61Factor + @", " +
			sap2001energycalculationIn.Field61Flux + @", " +
			sap2001energycalculationIn.Field62 + @", " +
			sap2001energycalculationIn.Field62Area + @", " +
			sap2001energycalculationIn.Field62Factor + @", " +
			sap2001energycalculationIn.Field62Flux + @", " +
			sap2001energycalculationIn.Field63 + @", " +
			sap2001energycalculationIn.Field63Area + @", " +
			sap2001energycalculationIn.Field63Factor + @", " +
			sap2001energycalculationIn.Field63Flux + @", " +
			sap2001energycalculationIn.Field64 + @", " +
			sap2001energycalculationIn.Field64a + @", " +
			sap2001energycalculationIn.Field64Area + @", " +
			sap2001energycalculationIn.Field64Factor + @", " +
			sap2001energycalculationIn.Field64Flux + @", " +
			sap2001energycalculationIn.Field65 + @", " +
			sap2001energycalculationIn.Field66 + @", " +
			sap2001energycalculationIn.Field67 + @", " +
			sap2001energycalculationIn.Field68 + @", " +
			sap2001energycalculationIn.Field69 + @", " +
			sap2001energycalculationIn.Field7 + @", " +
			sap2001energycalculationIn.Field70 + @", " +
			sap2001energycalculationIn.Field71 + @", " +
			sap2001energycalculationIn.Field71a + @", " +
			sap2001energycalculationIn.Field72 + @", " +
			sap2001energycalculationIn.Field73 + @", " +
			sap2001energycalculationIn.Field74 + @", " +
			sap2001energycalculationIn.Field75 + @", " +
			sap2001energycalculationIn.Field76 + @", " +
			sap2001energycalculationIn.Field77 + @", " +
			sap2001energycalculationIn.Field78 + @", " +
			sap2001energycalculationIn.Field79 + @", " +
			sap2001energycalculationIn.Field8 + @", " +
			sap2001energycalculationIn.Field80 + @", " +
			sap2001energycalculationIn.Field81 + @", " +
			sap2001energycalculationIn.Field9 + @", " +
			sap2001energycalculationIn.Field9a + @", " +
			sap2001energycalculationIn.PropertyCode + @", " +
			sap2001energycalculationIn.RoofsAverageUValue + @", " +
			sap2001energycalculationIn.SAPrating + @", " +
			sap2001energycalculationIn.SAPvalue + @", " +
			sap2001energycalculationIn.WallsAverageUValue + @", " +
			sap2001energycalculationIn.WindowsAverageUValue + @")";
			// As with the plain insert, a null object fails while the string is built above,
			// before this try, and only the execution is wrapped.
			try 
			{
				// Executes the copy insert on the supplied server. Once it succeeds, the row can
				// be read back with SelectSAP2001EnergyCalculation using the same EnergyCode. The
				// plain insert cannot offer this, because it never learns its key.
				server.Execute(sql);
			} 
			catch (Exception e) 
			{
				// The rethrown text starts with the EnergyCode that was sent, so a rejected copy
				// can be traced to the object's key.
				throw new DataAccessException(sql, e);
			}
		}
		/// <summary>
		/// Overwrites one row, found by the object's EnergyCode, with the object's current values
		/// on the supplied server. [EnergyCode] itself is never set, so this method cannot change a
		/// row's key. [PropertyCode] is written like any other column, so an update can move a
		/// calculation to a different property. An EnergyCode that matches no row changes nothing,
		/// because the where clause selects no rows.
		/// </summary>
		public void UpdateSAP2001EnergyCalculation(SAP2001EnergyCalculation sap2001energycalculationIn, SQLServer server) 
		{
			// Each value follows its column name, so unlike in the inserts the order does not
			// decide which column a value lands in; a name and its value only have to stay paired.
			// Tracing an object with CarbonIndex 1, CarbonValue 2 and EnergyCode 17 gives set
			// [CarbonIndex] = 1, [CarbonValue] = 2, … and ends with where [EnergyCode] = 17;.
			string sql = @"update [Surveys - Energy Survey - Calculations] set [CarbonIndex] = " +
			sap2001energycalculationIn.CarbonIndex + @", [CarbonValue] = " +
			sap2001energycalculationIn.CarbonValue + @", [CO2Emissions] = " +
			sap2001energycalculationIn.CO2Emissions + @", [CommunityBoilerPrice] = " +
			sap2001energycalculationIn.CommunityBoilerPrice + @", [CommunityBoilerWaterPrice] = " +
			sap2001energycalculationIn.CommunityBoilerWaterPrice + @", [CommunityCHPprice] = " +
			sap2001energycalculationIn.CommunityCHPprice + @", [CommunityCHPwaterPrice] = " +
			sap2001energycalculationIn.CommunityCHPwaterPrice + @", [CommunityField100] = " +
			sap2001energycalculationIn.CommunityField100 + @", [CommunityField100adjusted] = " +
			sap2001energycalculationIn.CommunityField100adjusted + @", [CommunityField82] = " +
			sap2001energycalculationIn.CommunityField82 + @", [CommunityField83] = " +
			sap2001energycalculationIn.CommunityField83 + @", [CommunityField84] = " +
			sap2001energycalculationIn.CommunityField84 + @", [CommunityField85] = " +
			sap2001energycalculationIn.CommunityField85 + @", [CommunityField86] = " +
			sap2001energycalculationIn.CommunityField86 + @", [CommunityField87] = " +
			sap2001energycalculationIn.CommunityField87 + @", [CommunityField88] = " +
			sap2001energycalculationIn.CommunityField88 + @", [CommunityField89] = " +
			sap2001energycalculationIn.CommunityField89 + @", [CommunityField90] = " +
			sap2001energycalculationIn.CommunityField90 + @", [CommunityField91] = " +
			sap2001energycalculationIn.CommunityField91 + @", [CommunityField92] = " +
			sap2001energycalculationIn.CommunityField92 + @", [CommunityField93] = " +
			sap2001energycalculationIn.CommunityField93 + @", [CommunityField93a] = " +
			sap2001energycalculationIn.CommunityField93a + @", [CommunityField94] = " +
			sap2001energycalculationIn.CommunityField94 + @", [CommunityField94a] = " +
			sap2001energycalculationIn.CommunityField94a + @", [CommunityField95] = " +
			sap2001energycalculationIn.CommunityField95 + @", [CommunityField96] = " +
			sap2001energycalculationIn.CommunityField96 + @", [CommunityField97] = " +
			sap2001energycalculationIn.CommunityField97 + @", [CommunityField98] = " +
			sap2001energycalculationIn.CommunityField98 + @", [CommunityField99] = " +
			sap2001energycalculationIn.CommunityField99 + @", [CommunityOffPeakPrice] = " +
			sap2001energycalculationIn.CommunityOffPeakPrice + @", [CommunityOnPeakPrice] = " +
			sap2001energycalculationIn.CommunityOnPeakPrice + @", [CommunityPumpFanPrice] = " +
			sap2001energycalculationIn.CommunityPumpFanPrice + @", [ConventionalField100] = " +
			sap2001energycalculationIn.ConventionalField100 + @", [ConventionalField100adjusted] = " +
			sap2001energycalculationIn.ConventionalField100adjusted + @", [ConventionalField82] = " +
			sap2001energycalculationIn.ConventionalField82 + @", [ConventionalField83] = " +
			sap2001energycalculationIn.ConventionalField83 + @", [ConventionalField84] = " +
			sap2001energycalculationIn.ConventionalField84 + @", [ConventionalField85] = " +
			sap2001energycalculationIn.ConventionalField85 + @", [ConventionalField86] = " +
			sap2001energycalculationIn.ConventionalField86 + @", [ConventionalField87] = " +
			sap2001energycalculationIn.ConventionalField87 + @", [ConventionalField87a] = " +
			sap2001energycalculationIn.ConventionalField87a + @", [ConventionalField87b] = " +
			sap2001energycalculationIn.ConventionalField87b + @", [ConventionalField87c] = " +
			sap2001energycalculationIn.ConventionalField87c + @", [ConventionalField87d] = " +
			sap2001energycalculationIn.ConventionalField87d + @", [ConventionalField87e] = " +
			sap2001energycalculationIn.ConventionalField87e + @", [ConventionalField88] = " +
			sap2001energycalculationIn.ConventionalField88 + @", [ConventionalField89] = " +
			sap2001energycalculationIn.ConventionalField89 + @", [ConventionalField90] = " +
			sap2001energycalculationIn.ConventionalField90 + @", [ConventionalField91] = " +
			sap2001energycalculationIn.ConventionalField91 + @", [ConventionalField92] = " +
			sap2001energycalculationIn.ConventionalField92 + @", [ConventionalField93] = " +
			sap2001energycalculationIn.ConventionalField93 + @", [ConventionalField94] = " +
			sap2001energycalculationIn.ConventionalField94 + @", [ConventionalField95] = " +
			sap2001energycalculationIn.ConventionalField95 + @", [ConventionalField96] = " +
			sap2001energycalculationIn.ConventionalField96 + @", [ConventionalField97] = " +
			sap2001energycalculationIn.ConventionalField97 + @", [ConventionalField98] = " +
			sap2001energycalculationIn.ConventionalField98 + @", [ConventionalField99] = " +
			sap2001energycalculationIn.ConventionalField99 + @", [ConventionalFuelPrice] = " +
			sap2001energycalculationIn.ConventionalFuelPrice + @", [ConventionalOffPeakPrice] = " +
			sap2001energycalculationIn.ConventionalOffPeakPrice + @", [ConventionalOnPeakPrice] = " +
			sap2001energycalculationIn.ConventionalOnPeakPrice + @", [ConventionalPumpFanPrice] = " +
			sap2001energycalculationIn.ConventionalPumpFanPrice + @", [ConventionalSecondaryPrice] = " +
			sap2001energycalculationIn.ConventionalSecondaryPrice + @", [ConventionalWaterPrice] = " +
			sap2001energycalculationIn.ConventionalWaterPrice + @", [DoorsAverageUValue] = " +
			sap2001energycalculationIn.DoorsAverageUValue + @", [ElementalCompliance] = " +
			SqlHelpers.ConvertBooleanToBit(sap2001energycalculationIn.ElementalCompliance) + @", [EnergyCost] = " +
			sap2001energycalculationIn.EnergyCost + @", [Field10] = " +
			sap2001energycalculationIn.Field10 + @", [Field101] = " +
			sap2001energycalculationIn.Field101 + @", [Field101CHP] = " +
			sap2001energycalculationIn.Field101CHP + @", [Field101Energy] = " +
			sap2001energycalculationIn.Field101Energy + @", [Field101Factor] = " +
			sap2001energycalculationIn.Field101Factor + @", [Field102] = " +
			sap2001energycalculationIn.Field102 + @", [Field102CHP] = " +
			sap2001energycalculationIn.Field102CHP + @", [Field102Energy] = " +
			sap2001energycalculationIn.Field102Energy + @", [Field102Factor] = " +
			sap2001energycalculationIn.Field102Factor + @", [Field103] = " +
			sap2001energycalculationIn.Field103 + @", [Field103CHP] = " +
			sap2001energycalculationIn.Field103CHP + @", [Field103Energy] = " +
			sap2001energycalculationIn.Field103Energy + @", [Field103Factor] = " +
			sap2001energycalculationIn.Field103Factor + @", [Field104] = " +
			sap2001energycalculationIn.Field104 + @", [Field104CHP] = " +
			sap2001energycalculationIn.Field104CHP + @", [Field104Energy] = " +
			sap2001energycalculationIn.Field104Energy + @", [Field104Factor] = " +
			sap2001energycalculationIn.Field104Factor + @", [Field105] = " +
			sap2001energycalculationIn.Field105 + @", [Field105CHP] = " +
			sap2001energycalculationIn.Field105CHP + @", [Field106] = " +
			sap2001energycalculationIn.Field106 + @", [Field106CHP] = " +
			sap2001energycalculationIn.Field106CHP + @", [Field107] = " +
			sap2001energycalculationIn.Field107 + @", [Field107Adjusted] = " +
			sap2001energycalculationIn.Field107Adjusted + @", [Field107CHP] = " +
			sap2001energycalculationIn.Field107CHP + @", [Field108] = " +
			sap2001energycalculationIn.Field108 + @", [Field108Energy] = " +
			sap2001energycalculationIn.Field108Energy + @", [Field108Factor] = " +
			sap2001energycalculationIn.Field108Factor + @", [Field109] = " +
			sap2001energycalculationIn.Field109 + @", [Field109Energy] = " +
			sap2001energycalculationIn.Field109Energy + @", [Field109Factor] = " +
			sap2001energycalculationIn.Field109Factor + @", [Field10a] = " +
			sap2001energycalculationIn.Field10a + @", [Field11] = " +
			sap2001energycalculationIn.Field11 + @", [Field110] = " +
			sap2001energycalculationIn.Field110 + @", [Field110Energy] = " +
			sap2001energycalculationIn.Field110Energy + @", [Field110Factor] = " +
			sap2001energycalculationIn.Field110Factor + @", [Field111] = " +
			sap2001energycalculationIn.Field111 + @", [Field111Energy] = " +
			sap2001energycalculationIn.Field111Energy + @", [Field111Factor] = " +
			sap2001energycalculationIn.Field111Factor + @", [Field112] = " +
			sap2001energycalculationIn.Field112 + @", [Field112Energy] = " +
			sap2001energycalculationIn.Field112Energy + @", [Field112Factor] = " +
			sap2001energycalculationIn.Field112Factor + @", [Field113] = " +
			sap2001energycalculationIn.Field113 + @", [Field113Energy] = " +
			sap2001energycalculationIn.Field113Energy + @", [Field113Factor] = " +
			sap2001energycalculationIn.Field113Factor + @", [Field114] = " +
			sap2001energycalculationIn.Field114 + @", [Field115] = " +
			sap2001energycalculationIn.Field115 + @", [Field116] = " +
			sap2001energycalculationIn.Field116 + @", [Field116Adjusted] = " +
			sap2001energycalculationIn.Field116Adjusted + @", [Field12] = " +
			sap2001energycalculationIn.Field12 + @", [Field13] = " +
			sap2001energycalculationIn.Field13 + @", [Field14] = " +
			sap2001energycalculationIn.Field14 + @", [Field15] = " +
			sap2001energycalculationIn.Field15 + @", [Field16] = " +
			sap2001energycalculationIn.Field16 + @", [Field17] = " +
			sap2001energycalculationIn.Field17 + @", [Field18] = " +
			sap2001energycalculationIn.Field18 + @", [Field19] = " +
			sap2001energycalculationIn.Field19 + @", [Field1a] = " +
			sap2001energycalculationIn.Field1a + @", [Field1b] = " +
			sap2001energycalculationIn.Field1b + @", [Field20] = " +
			sap2001energycalculationIn.Field20 + @", [Field21] = " +
			sap2001energycalculationIn.Field21 + @", [Field22] = " +
			sap2001energycalculationIn.Field22 + @", [Field23] = " +
			sap2001energycalculationIn.Field23 + @", [Field24] = " +
			sap2001energycalculationIn.Field24 + @", [Field25] = " +
			sap2001energycalculationIn.Field25 + @", [Field26] = " +
			sap2001energycalculationIn.Field26 + @", [Field27] = " +
			sap2001energycalculationIn.Field27 + @", [Field28] = " +
			sap2001energycalculationIn.Field28 + @", [Field29] = " +
			sap2001energycalculationIn.Field29 + @", [Field2a] = " +
			sap2001energycalculationIn.Field2a + @", [Field2b] = " +
			sap2001energycalculationIn.Field2b + @", [Field30] = " +
			sap2001energycalculationIn.Field30 + @", [Field31] = " +
			sap2001energycalculationIn.Field31 + @", [Field32] = " +
			sap2001energycalculationIn.Field32 + @", [Field33] = " +
			sap2001energycalculationIn.Field33 + @", [Field34] = " +
			sap2001energycalculationIn.Field34 + @", [Field35] = " +
			sap2001energycalculationIn.Field35 + @", [Field36] = " +
			sap2001energycalculationIn.Field36 + @", [Field37] = " +
			sap2001energycalculationIn.Field37 + @", [Field38] = " +
			sap2001energycalculationIn.Field38 + @", [Field39] = " +
			sap2001energycalculationIn.Field39 + @", [Field3a] = " +
			sap2001energycalculationIn.Field3a + @", [Field3b] = " +
			sap2001energycalculationIn.Field3b + @", [Field40] = " +
			sap2001energycalculationIn.Field40 + @", [Field41] = " +
			sap2001energycalculationIn.Field41 + @", [Field41a] = " +
			sap2001energycalculationIn.Field41a + @", [Field42] = " +
			sap2001energycalculationIn.Field42 + @", [Field43] = " +
			sap2001energycalculationIn.Field43 + @", [Field44] = " +
			sap2001energycalculationIn.Field44 + @", [Field45] = " +
			sap2001energycalculationIn.Field45 + @", [Field46] = " +
			sap2001energycalculationIn.Field46 + @", [Field47] = " +
			sap2001energycalculationIn.Field47 + @", [Field48] = " +
			sap2001energycalculationIn.Field48 + @", [Field49] = " +
			sap2001energycalculationIn.Field49 + @", [Field4a] = " +
			sap2001energycalculationIn.Field4a + @", [Field4b] = " +
			sap2001energycalculationIn.Field4b + @", [Field5] = " +
			sap2001energycalculationIn.Field5 + @", [Field50] = " +
			sap2001energycalculationIn.Field50 + @", [Field51] = " +
			sap2001energycalculationIn.Field51 + @", [Field52] = " +
			sap2001energycalculationIn.Field52 + @", [Field53] = " +
			sap2001energycalculationIn.Field53 + @", [Field53a] = " +
			sap2001energycalculationIn.Field53a + @", [Field54] = " +
			sap2001energycalculationIn.Field54 + @", [Field55] = " +
			sap2001energycalculationIn.Field55 + @", [Field56] = " +
			sap2001energycalculationIn.Field56 + @", [Field56Area] = " +
			sap2001energycalculationIn.Field56Area + @", [Field56Factor] = " +
			sap2001energycalculationIn.Field56Factor + @", [Field56Flux] = " +
			sap2001energycalculationIn.Field56Flux + @", [Field57] = " +
			sap2001energycalculationIn.Field57 + @", [Field57Area] = " +
			sap2001energycalculationIn.Field57Area + @", [Field57Factor] = " +
			sap2001energycalculationIn.Field57Factor + @", [Field57Flux] = " +
			sap2001energycalculationIn.Field57Flux + @", [Field58] = " +
			sap2001energycalculationIn.Field58 + @", [Field58Area] = " +
			sap2001energycalculationIn.Field58Area + @", [Field58Factor] = " +
			sap2001energycalculationIn.Field58Factor + @", [Field58Flux] = " +
			sap2001energycalculationIn.Field58Flux + @", [Field59] = " +
			sap2001energycalculationIn.Field59 + @", [Field59Area] = " +
			sap2001energycalculationIn.Field59Area + @", [Field59Factor] = " +
			sap2001energycalculationIn.Field59Factor + @", [Field59Flux] = " +
			sap2001energycalculationIn.Field59Flux + @", [Field6] = " +
			sap2001energycalculationIn.Field6 + @", [Field60] = " +
			sap2001energycalculationIn.Field60 + @", [Field60Area] = " +
			sap2001energycalculationIn.Field60Area + @", [Field60Factor] = " +
			sap2001energycalculationIn.Field60Factor + @", [Field60Flux] = " +
			sap2001energycalculationIn.Field60Flux + @", [Field61] = " +
			sap2001energycalculationIn.Field61 + @", [Field61Area] = " +
			sap2001energycalculationIn.Field61Area + @", [Field61Factor] = " +
			sap2001energycalculationIn.Field61Factor + @", [Field61Flux] = " +
			sap2001energycalculationIn.Field61Flux + @", [Field62] = " +
			sap2001energycalculationIn.Field62 + @", [Field62Area] = " +
			sap2001energycalculationIn.Field62Area + @", [Field62Factor] = " +
			sap2001energycalculationIn.Field62Factor + @", [Field62Flux] = " +
			sap2001energycalculationIn.Field62Flux + @", [Field63] = " +
			sap2001energycalculationIn.Field63 + @", [Field63Area] = " +
			sap2001energycalculationIn.Field63Area + @", [Field63Factor] = " +
			sap2001energycalculationIn.Field63Factor + @", [Field63Flux] = " +
			sap2001energycalculationIn.Field63Flux + @", [Field64] = " +
			sap2001energycalculationIn.Field64 + @", [Field64a] = " +
			sap2001energycalculationIn.Field64a + @", [Field64Area] = " +
			sap2001energycalculationIn.Field64Area + @", [Field64Factor] = " +
			sap2001energycalculationIn.Field64Factor + @", [Field64Flux] = " +
			sap2001energycalculationIn.Field64Flux + @", [Field65] = " +
			sap2001energycalculationIn.Field65 + @", [Field66] = " +
			sap2001energycalculationIn.Field66 + @", [Field67] = " +
			sap2001energycalculationIn.Field67 + @", [Field68] = " +
			sap2001energycalculationIn.Field68 + @", [Field69] = " +
			sap2001energycalculationIn.Field69 + @", [Field7] = " +
			sap2001energycalculationIn.Field7 + @", [Field70] = " +
			sap2001energycalculationIn.Field70 + @", [Field71] = " +
			sap2001energycalculationIn.Field71 + @", [Field71a] = " +
			sap2001energycalculationIn.Field71a + @", [Field72] = " +
			sap2001energycalculationIn.Field72 + @", [Field73] = " +
			sap2001energycalculationIn.Field73 + @", [Field74] = " +
			sap2001energycalculationIn.Field74 + @", [Field75] = " +
			sap2001energycalculationIn.Field75 + @", [Field76] = " +
			sap2001energycalculationIn.Field76 + @", [Field77] = " +
			sap2001energycalculationIn.Field77 + @", [Field78] = " +
			sap2001energycalculationIn.Field78 + @", [Field79] = " +
			sap2001energycalculationIn.Field79 + @", [Field8] = " +
			sap2001energycalculationIn.Field8 + @", [Field80] = " +
			sap2001energycalculationIn.Field80 + @", [Field81] = " +
			sap2001energycalculationIn.Field81 + @", [Field9] = " +
			sap2001energycalculationIn.Field9 + @", [Field9a] = " +
			sap2001energycalculationIn.Field9a + @", [PropertyCode] = " +
			sap2001energycalculationIn.PropertyCode + @", [RoofsAverageUValue] = " +
			sap2001energycalculationIn.RoofsAverageUValue + @", [SAPrating] = " +
			sap2001energycalculationIn.SAPrating + @", [SAPvalue] = " +
			sap2001energycalculationIn.SAPvalue + @", [WallsAverageUValue] = " +
			sap2001energycalculationIn.WallsAverageUValue + @", [WindowsAverageUValue] = " +
			sap2001energycalculationIn.WindowsAverageUValue + @" where [EnergyCode] = " +
			sap2001energycalculationIn.EnergyCode + @";";
			// The statement is built before the try, so a null object throws
			// NullReferenceException unwrapped. Any failure of the statement itself is wrapped
			// below.
			try 
			{
				// Runs the update on the supplied server. No row count is read, so a caller cannot
				// tell from this method whether any row changed.
				server.Execute(sql);
			} 
			catch (Exception e) 
			{
				// The rethrown exception carries the full update text, which ends with the where
				// clause, so the EnergyCode being updated can be read from it.
				throw new DataAccessException(sql, e);
			}
		}
		/// <summary>
		/// Deletes by key on the supplied server. The key is an int, so the statement can only ever
		/// hold a number after the equals sign, and building it cannot throw.
		/// </summary>
		public void DeleteSAP2001EnergyCalculation(int EnergyCode, SQLServer server) 
		{
			// EnergyCode 17 produces delete from [Surveys - Energy Survey - Calculations] where
			// [EnergyCode] = 17; and removes every row whose key is 17. A code with no row deletes
			// nothing, and SQL raises no error for that.
			string sql = "delete from [Surveys - Energy Survey - Calculations] where [EnergyCode] = " + EnergyCode + ";"; ;
			// Unlike in the insert and update, nothing before this try can throw, because the
			// statement is built from an int. Every failure of the delete is therefore wrapped.
			try 
			{
				// Executes the delete without reading the number of rows removed. Deleting an
				// absent code and deleting a stored one look the same to the caller.
				server.Execute(sql);
			} 
			catch (Exception e) 
			{
				// The rethrown exception carries the delete text, so the handler sees which
				// EnergyCode was being removed.
				throw new DataAccessException(sql, e);
			}
		}
	}
}
