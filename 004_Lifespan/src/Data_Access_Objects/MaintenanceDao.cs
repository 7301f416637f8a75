/*
 * Moves maintenance survey records between the database and MaintenanceHeader and MaintenanceData
 * objects, through a SQLServer wrapper passed into almost every call. Each method builds one SQL
 * statement as a string, runs it through GetDataTable, GetDataRow or Execute, and copies columns
 * into transfer objects with ConvertAdapter. Any failure is rethrown as a DataAccessException that
 * carries the statement text. Headers are joined to the maintenance group and rates lookup tables
 * for display text. Data rows point back to their header by MaintenanceHeaderCode and also carry
 * PropertyCode, and the delete methods for each table run separately, so removing a header leaves
 * its data rows in place. The class holds no state, and the copy inserts take explicit keys, for
 * which SelectNextAvaliableIdentity reports the next free values.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Data;
using System.Data.SqlServerCe;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
    public partial class MaintenanceDao
    {
        /// <summary>
        /// Pairs the two next-key values that SelectNextAvaliableIdentity reads in one query. A
        /// caller gets the header counter and the data counter together from a single round trip
        /// instead of running two separate MAX lookups.
        /// </summary>
        public struct DataCounter
        {
            /// <summary>
            /// Holds the next MaintenanceHeaderCode: the largest code in the header table plus one.
            /// If the highest stored code is 41, this field holds 42.
            /// </summary>
            public int HeaderCode;
            /// <summary>
            /// Holds the next MaintenanceDataCode, worked out the same way over the data table. If
            /// the highest stored code is 310, this field holds 311.
            /// </summary>
            public int DataCode;
        }

        /// <summary>
        /// The constructor does nothing because the class declares no instance fields. Every query
        /// method receives the SQLServer it should use, or builds one through
        /// Utilities.CreateSqlServer in the convenience overloads, so a single instance can be
        /// shared between callers.
        /// </summary>
        public MaintenanceDao()
        {
        }
        # region Maintenance Header Methods
        /// <summary>
        /// Rebuilds a comma-separated list of codes, keeping only the pieces that parse as 32-bit
        /// integers. Each kept piece is written back from the parsed value, not from the caller's
        /// text. For example " 12, 7,abc,,+5" becomes "12,7,5": "abc" and the empty piece are
        /// dropped, and "+5" loses its sign. A null input returns null, and input with no numeric
        /// pieces returns an empty string. SelectMaintenanceHeaderIn treats both results as "no
        /// codes".
        /// </summary>
        private static string SanitizeCodeList(string codes)
        {
            // Null is returned as it is instead of being split, because calling Split on null
            // would throw before the caller's emptiness check could run.
            if (codes == null) return null;
            // Collects the integers already turned back into text, so that string.Join below can
            // build the final list in one step.
            List<string> safeCodes = new List<string>();
            // Splits on commas only. Spaces around each piece are removed by Trim below, so "1, 2"
            // and "1,2" give the same result. Repeated codes are kept, so "3,3" stays "3,3"; an IN
            // list accepts repeats without changing which rows match.
            foreach (string code in codes.Split(','))
            {
                int value;
                // A value outside the Int32 range, such as "99999999999", fails TryParse and is
                // skipped without any error, just like non-numeric text. Writing value.ToString()
                // instead of the trimmed text makes the output depend only on the parsed number.
                if (int.TryParse(code.Trim(), out value)) safeCodes.Add(value.ToString());
            }
            // Joining an empty list gives an empty string, not null. string.IsNullOrEmpty in the
            // caller catches both cases.
            return string.Join(",", safeCodes.ToArray());
        }
        /// <summary>
        /// Returns every header whose PropertyCode is in the given comma-separated list, joined to
        /// the maintenance group, rates group, rates type, rates item and rates header lookups for
        /// display text. The inner joins drop any header that has no match in one of those lookups.
        /// Rows are ordered by rates type menu order, then group name, item, material and action
        /// type, and the ArrayList keeps that order. A list with no usable codes returns an empty
        /// ArrayList.
        /// </summary>
        public ArrayList SelectMaintenanceHeaderIn(string PropertyCodes, SQLServer server)
        {
            // The list is created before the check below so the early return hands back an empty
            // list, not null. Callers can loop over the result without a null test.
            ArrayList maintenanceheaderin = new ArrayList();
            // Only the rebuilt list of integers is concatenated into the IN clause below. The raw
            // PropertyCodes argument never appears in the SQL text.
            string safePropertyCodes = SanitizeCodeList(PropertyCodes);
            // With nothing usable the method returns without touching the database, because "in
            // ()" with an empty list is not valid SQL.
            if (string.IsNullOrEmpty(safePropertyCodes))
                return maintenanceheaderin;
            // Both the header table and the maintenance group lookup supply a column named
            // MaintenanceGroupCode, and the join condition makes their values equal on every
            // returned row. InstallationDate is not among the selected columns and is not assigned
            // in the loop below. RatesTypeCode and RatesGroupCode are selected here, which the two
            // single-header queries do not do.
            string sqlString = "select "
                          + "[Surveys - Maintenance - Header].[ActionType],"
                          + "[Surveys - Maintenance - Header].[MaintenanceGroupCode],"
                          + "[Surveys - Maintenance - Header].[MaintenanceHeaderCode],"
                          + "[Surveys - Maintenance - Header].[PropertyCode],"
                          + "[Surveys - Maintenance - Header].[RatesHeaderCode],"
                          + "[Surveys - Maintenance - Header].[RatesItemCode],"
                          + "[Surveys - Maintenance - Header].[RatesHeaderCodeCurrent],"
                          + "[Surveys - Maintenance - Header].[RatesHeaderCodeReplacement], "
                          + "[Surveys - Maintenance - Header].[Updated], "
                          + "[Surveys - Maintenance - Header].[SurveyorName], "
                          + "[Surveys - Maintenance - Header].[SurveyDate], "
                          + "[Surveys - Maintenance - Header].[Status], "
                          + "[Surveys - Maintenance - Header].[StatusComments], "
              // foreign fields
                          + "[Lookup - Rates Types].[Type],"
                          + "[Lookup - Rates Types].[RatesTypeCode],"
                          + "[Lookup - Rates Groups].[RatesGroupCode], "
                          + "[Lookup - Maintenance Groups].[MaintenanceGroup],"
                          + "[Lookup - Maintenance Groups].[MaintenanceGroupCode],"
                          + "[Lookup - Rates Items].[Item],"
                          + "[Lookup - Rates Header].[Material] "
                          + "FROM [Surveys - Maintenance - Header] "
                          + "INNER JOIN [Lookup - Maintenance Groups] "
                          + "ON [Surveys - Maintenance - Header].MaintenanceGroupCode = "
                          + "[Lookup - Maintenance Groups].MaintenanceGroupCode "
                          + "INNER JOIN [Lookup - Rates Groups] "
                          + "ON [Lookup - Maintenance Groups].RatesGroupCode = [Lookup - Rates Groups].RatesGroupCode "
                          + "INNER JOIN [Lookup - Rates Types] "
                          + "ON [Lookup - Rates Groups].RatesTypeCode = [Lookup - Rates Types].RatesTypeCode "
                          + "INNER JOIN [Lookup - Rates Items] "
                          + "ON [Surveys - Maintenance - Header].RatesItemCode = [Lookup - Rates Items].RatesItemCode "
                          + "INNER JOIN [Lookup - Rates Header] "
                          + "ON [Surveys - Maintenance - Header].RatesHeaderCode = [Lookup - Rates Header].RatesHeaderCode "
                          + "where [Surveys - Maintenance - Header].[PropertyCode] in ("+safePropertyCodes+") "
                          + "ORDER BY [Lookup - Rates Types].MenuOrder, [Lookup - Maintenance Groups].MaintenanceGroup, [Lookup - Rates Items].Item, [Lookup - Rates Header].Material , [Surveys - Maintenance - Header].ActionType";
            // Any exception from the query or from a column conversion is wrapped with the SQL
            // text. A failure partway through the loop therefore throws away the rows already
            // built, and the caller gets no partial list.
            try
            {
                // GetDataTable loads the whole result set at once; the loop then walks it by index
                // in the order set by the ORDER BY clause.
                DataTable myTable = server.GetDataTable(sqlString);
                // Each row becomes one new MaintenanceHeader. Nothing is merged or removed, so a
                // property code listed twice in the argument still yields each header only once,
                // because the IN clause matches each stored row once.
                for (int rowPtr = 0; rowPtr < myTable.Rows.Count; rowPtr++)
                {
                    DataRow myRow = myTable.Rows[rowPtr];
                    MaintenanceHeader myMaintenanceheader = new MaintenanceHeader();
                    // Every column read here must appear in the SELECT list above. Indexing a
                    // DataRow by a missing name throws, and the catch turns that into a
                    // DataAccessException.
                    myMaintenanceheader.ActionType = ConvertAdapter.ToString(myRow["ActionType"]);
                    myMaintenanceheader.MaintenanceGroupCode = ConvertAdapter.ToInt32(myRow["MaintenanceGroupCode"]);
                    myMaintenanceheader.MaintenanceHeaderCode = ConvertAdapter.ToInt32(myRow["MaintenanceHeaderCode"]);
                    myMaintenanceheader.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
                    myMaintenanceheader.RatesHeaderCode = ConvertAdapter.ToInt32(myRow["RatesHeaderCode"]);
                    myMaintenanceheader.RatesItemCode = ConvertAdapter.ToInt32(myRow["RatesItemCode"]);
                    myMaintenanceheader.RatesHeaderCodeCurrent = ConvertAdapter.ToInt32(myRow["RatesHeaderCodeCurrent"]);
                    myMaintenanceheader.RatesHeaderCodeReplacement = ConvertAdapter.ToInt32(myRow["RatesHeaderCodeReplacement"]);
                    // RatesGroupCode and RatesTypeCode come from the lookup joins, not from the
                    // header table. They follow the chain header, then maintenance group, then
                    // rates group, then rates type.
                    myMaintenanceheader.RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]);
                    myMaintenanceheader.RatesTypeCode = ConvertAdapter.ToInt32(myRow["RatesTypeCode"]);
                    myMaintenanceheader.MaintenanceGroupCode = ConvertAdapter.ToInt32(myRow["MaintenanceGroupCode"]);
                    myMaintenanceheader.Status = ConvertAdapter.ToString(myRow["Status"]);
                    myMaintenanceheader.StatusComments = ConvertAdapter.ToString(myRow["StatusComments"]);
                    // Updated is stored as a bit column and is read back as a bool. The insert and
                    // update methods write it through ConvertBooleanToBit.
                    myMaintenanceheader.Updated = ConvertAdapter.ToBoolean(myRow["Updated"]);
                    myMaintenanceheader.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]);
                    myMaintenanceheader.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]);
                    // Type, MaintenanceGroup, Item and Material are display text from the lookups.
                    // They are not stored on the header row, and the insert and update methods
                    // never write them back.
                    myMaintenanceheader.Type = ConvertAdapter.ToString(myRow["Type"]);
                    myMaintenanceheader.MaintenanceGroup = ConvertAdapter.ToString(myRow["MaintenanceGroup"]);
                    myMaintenanceheader.Item = ConvertAdapter.ToString(myRow["Item"]);
                    myMaintenanceheader.Material = ConvertAdapter.ToString(myRow["Material"]); 
                    // The header is added only after all columns have converted, so a row whose
                    // conversion fails never enters the list.
                    maintenanceheaderin.Add(myMaintenanceheader);
                }
                return maintenanceheaderin;
            }
            catch (Exception exc)
            {
                // The SQL string travels inside the exception, so whoever handles it can see the
                // exact failing statement, including the property list it was built from.
                throw new DataAccessException(sqlString, exc);
            }
        }
        // Use when the table returned has ample fields (from the Select Query above)
        public MaintenanceHeader DataRowToMaintenanceHeader(DataRow myRow)
        {
            // Builds a header from a row produced by some other query. The header-table columns,
            // including InstallationDate, are read outside any try block, so a row missing one of
            // them throws straight out of this method. The lookup-derived columns are optional:
            // they are read inside two guarded blocks that ignore any failure.
            MaintenanceHeader mymaintenanceheader = new MaintenanceHeader();
            mymaintenanceheader.ActionType = ConvertAdapter.ToString(myRow["ActionType"]);
            mymaintenanceheader.MaintenanceGroupCode = ConvertAdapter.ToInt32(myRow["MaintenanceGroupCode"]);
            mymaintenanceheader.MaintenanceHeaderCode = ConvertAdapter.ToInt32(myRow["MaintenanceHeaderCode"]);
            mymaintenanceheader.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
            mymaintenanceheader.RatesHeaderCode = ConvertAdapter.ToInt32(myRow["RatesHeaderCode"]);
            mymaintenanceheader.RatesItemCode = ConvertAdapter.ToInt32(myRow["RatesItemCode"]);
            mymaintenanceheader.RatesHeaderCodeCurrent = ConvertAdapter.ToInt32(myRow["RatesHeaderCodeCurrent"]);
            mymaintenanceheader.RatesHeaderCodeReplacement = ConvertAdapter.ToInt32(myRow["RatesHeaderCodeReplacement"]);
            mymaintenanceheader.InstallationDate = ConvertAdapter.ToNullableDateTime(myRow["InstallationDate"]);
            mymaintenanceheader.Status = ConvertAdapter.ToString(myRow["Status"]);
            mymaintenanceheader.StatusComments = ConvertAdapter.ToString(myRow["StatusComments"]);
            mymaintenanceheader.Updated = ConvertAdapter.ToBoolean(myRow["Updated"]);
            mymaintenanceheader.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]);
            mymaintenanceheader.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]);
            // RatesTypeCode and RatesGroupCode are read as a pair. If the row lacks RatesTypeCode,
            // the exception also skips RatesGroupCode, even when that column exists, and both keep
            // whatever value a new MaintenanceHeader starts with.
            try
            {
                mymaintenanceheader.RatesTypeCode = ConvertAdapter.ToInt32(myRow["RatesTypeCode"]);
                mymaintenanceheader.RatesGroupCode = ConvertAdapter.ToInt32(myRow["RatesGroupCode"]);
            }
            catch { }
            // The four display strings follow the same pattern. A missing Type column leaves
            // MaintenanceGroup, Item and Material unset as well, because the first failing read
            // abandons the rest of the block. A row that has Material but not Type therefore still
            // ends with no Material.
            try
            {
                mymaintenanceheader.Type = ConvertAdapter.ToString(myRow["Type"]);
                mymaintenanceheader.MaintenanceGroup = ConvertAdapter.ToString(myRow["MaintenanceGroup"]);
                mymaintenanceheader.Item = ConvertAdapter.ToString(myRow["Item"]);
                mymaintenanceheader.Material = ConvertAdapter.ToString(myRow["Material"]); 
            }
            catch { }
            // The header is returned whether or not the guarded reads succeeded. The caller cannot
            // tell from the result which optional fields were actually filled.
            return mymaintenanceheader;
        }
        /// <summary>
        /// Returns the headers of one property, each with the cost and year of its earliest
        /// outstanding action. The lookup joins and the ordering match SelectMaintenanceHeaderIn,
        /// and this query also selects InstallationDate. The extra Year and Cost columns come from
        /// a LEFT JOIN to at most one chosen data row per header.
        /// </summary>
        public ArrayList SelectMultipleMaintenanceHeader(int PropertyCode, SQLServer server)
        {
            // Stays empty when the property has no headers, or when every header is dropped by the
            // inner joins; in that case an empty list is returned, not null.
            ArrayList maintenanceheaderin = new ArrayList();
            // For each header, the correlated subquery picks the data row with the lowest
            // ActionYear among rows that are not completed and whose condition letter is neither X
            // nor L. For example, a header with a completed 2024 row, an X-condition 2025 row and
            // an open 2026 row costing 100 with scaffold cost 20 gets Year 2026 and Cost 120. If
            // no row qualifies, the LEFT JOIN keeps the header and both columns are NULL. In SQL,
            // adding NULL gives NULL, so if either cost on the chosen row is NULL, Cost is NULL
            // too.
            string sqlString = "SELECT SurveysMaintenanceHeader.[ActionType],\r\n" +
                    "SurveysMaintenanceHeader.[MaintenanceGroupCode],\r\n" +
                    "SurveysMaintenanceHeader.[MaintenanceHeaderCode],\r\n" +
                    "SurveysMaintenanceHeader.[PropertyCode],\r\n" +
                    "SurveysMaintenanceHeader.[RatesHeaderCode],\r\n" +
                    "SurveysMaintenanceHeader.[RatesItemCode],\r\n" +
                    "SurveysMaintenanceHeader.[RatesHeaderCodeCurrent],\r\n" +
                    "SurveysMaintenanceHeader.[RatesHeaderCodeReplacement],\r\n" +
                    "SurveysMaintenanceHeader.[InstallationDate],\r\n" +
                    "SurveysMaintenanceHeader.[Updated],\r\n" +
                    "SurveysMaintenanceHeader.[SurveyorName],\r\n" +
                    "SurveysMaintenanceHeader.[SurveyDate],\r\n" +
                    "SurveysMaintenanceHeader.[Status],\r\n" +
                    "SurveysMaintenanceHeader.[StatusComments],\r\n" +
              // foreign fields
                    "LookupRatesTypes.[Type],\r\n" +
                    "LookupMaintenanceGroups.[MaintenanceGroup],\r\n" +
                    "LookupRatesItems.[Item],\r\n" +
                    "LookupRatesHeader.[Material],\r\n" +
                    "SurveysMaintenanceData.[Cost] + SurveysMaintenanceData.[ScaffoldCost] AS 'Cost',\r\n" +
                    "SurveysMaintenanceData.[ActionYear] AS 'Year'\r\n" +
                    "FROM [Surveys - Maintenance - Header] AS SurveysMaintenanceHeader\r\n" +
              // Retrieve first action year with a non-completed cost
                    "LEFT JOIN [Surveys - Maintenance - Data] AS SurveysMaintenanceData\r\n" +
                        "ON SurveysMaintenanceData.[MaintenanceDataCode] = \r\n" +
                        "(SELECT TOP 1 InnerSurveysMaintenanceData.[MaintenanceDataCode]\r\n" +
                        "FROM [Surveys - Maintenance - Data] AS InnerSurveysMaintenanceData\r\n" +
                        "INNER JOIN [Lookup - Condition Codes] AS LookupConditionCodes\r\n" +
                            "ON InnerSurveysMaintenanceData.[ConditionCode] = LookupConditionCodes.[ConditionCode]\r\n" +
                        "WHERE InnerSurveysMaintenanceData.[MaintenanceHeaderCode] = SurveysMaintenanceHeader.[MaintenanceHeaderCode]\r\n" +
                        "AND InnerSurveysMaintenanceData.[Completed] = 0\r\n" +
                        "AND LookupConditionCodes.[Condition] != 'X'\r\n" +
                        "AND LookupConditionCodes.[Condition] != 'L'\r\n" +
                        "ORDER BY InnerSurveysMaintenanceData.[ActionYear] ASC)\r\n" +
              // Join maintenance headers and maintenance groups
                    "INNER JOIN [Lookup - Maintenance Groups] AS LookupMaintenanceGroups\r\n" +
                        "ON SurveysMaintenanceHeader.MaintenanceGroupCode = LookupMaintenanceGroups.MaintenanceGroupCode\r\n" +
			  // Join maintenance groups with rates groups
                    "INNER JOIN [Lookup - Rates Groups] AS LookupRatesGroups\r\n" +
                        "ON LookupMaintenanceGroups.RatesGroupCode = LookupRatesGroups.RatesGroupCode\r\n" +
              // Join rates groups with rates types
                    "INNER JOIN [Lookup - Rates Types] AS LookupRatesTypes\r\n" +
                        "ON LookupRatesGroups.RatesTypeCode = LookupRatesTypes.RatesTypeCode\r\n" +
			  // Join maintenance headers with rates items
                    "INNER JOIN [Lookup - Rates Items] AS LookupRatesItems\r\n" +
                        "ON SurveysMaintenanceHeader.RatesItemCode = LookupRatesItems.RatesItemCode\r\n" +
			  // Join maintenance headers with rates header
                    "INNER JOIN [Lookup - Rates Header] AS LookupRatesHeader\r\n" +
                        "ON SurveysMaintenanceHeader.RatesHeaderCode = LookupRatesHeader.RatesHeaderCode\r\n" +
                                                                    
                    "WHERE SurveysMaintenanceHeader.[PropertyCode] = " + PropertyCode + "\r\n" +
                                                                    
                    "ORDER BY LookupRatesTypes.MenuOrder,\r\n" +
                    "LookupMaintenanceGroups.MaintenanceGroup,\r\n" +
                    "LookupRatesItems.Item,\r\n" +
                    "LookupRatesHeader.Material,\r\n" +
                    "SurveysMaintenanceHeader.ActionType";
            // As in the other readers, any failure while querying or converting is rethrown with
            // the statement text, and no partial list is returned.
            try
            {
                // PropertyCode is an int, so the WHERE clause holds only its decimal digits, plus
                // a minus sign for negative values.
                DataTable myTable = server.GetDataTable(sqlString);
                for (int rowPtr = 0; rowPtr < myTable.Rows.Count; rowPtr++)
                {
                    DataRow myRow = myTable.Rows[rowPtr];
                    MaintenanceHeader myMaintenanceheader = new MaintenanceHeader();
                    myMaintenanceheader.ActionType = ConvertAdapter.ToString(myRow["ActionType"]);
                    myMaintenanceheader.MaintenanceGroupCode = ConvertAdapter.ToInt32(myRow["MaintenanceGroupCode"]);
                    myMaintenanceheader.MaintenanceHeaderCode = ConvertAdapter.ToInt32(myRow["MaintenanceHeaderCode"]);
                    myMaintenanceheader.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
                    myMaintenanceheader.RatesHeaderCode = ConvertAdapter.ToInt32(myRow["RatesHeaderCode"]);
                    myMaintenanceheader.RatesItemCode = ConvertAdapter.ToInt32(myRow["RatesItemCode"]);
                    myMaintenanceheader.RatesHeaderCodeCurrent = ConvertAdapter.ToInt32(myRow["RatesHeaderCodeCurrent"]);
                    myMaintenanceheader.RatesHeaderCodeReplacement = ConvertAdapter.ToInt32(myRow["RatesHeaderCodeReplacement"]);
                    // InstallationDate is read here because this query selects it, unlike
                    // SelectMaintenanceHeaderIn.
                    myMaintenanceheader.InstallationDate = ConvertAdapter.ToNullableDateTime(myRow["InstallationDate"]);
                    myMaintenanceheader.Status = ConvertAdapter.ToString(myRow["Status"]);
                    myMaintenanceheader.StatusComments = ConvertAdapter.ToString(myRow["StatusComments"]);
                    myMaintenanceheader.Updated = ConvertAdapter.ToBoolean(myRow["Updated"]);
                    myMaintenanceheader.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]);
                    myMaintenanceheader.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]);
                    myMaintenanceheader.Type = ConvertAdapter.ToString(myRow["Type"]);
                    myMaintenanceheader.MaintenanceGroup = ConvertAdapter.ToString(myRow["MaintenanceGroup"]);
                    myMaintenanceheader.Item = ConvertAdapter.ToString(myRow["Item"]);
                    myMaintenanceheader.Material = ConvertAdapter.ToString(myRow["Material"]);
                    // Year and Cost exist only in this query's result. For a header with no
                    // outstanding action they arrive as DBNull, and what they become depends on
                    // how ConvertAdapter handles DBNull. The other readers in this class never set
                    // them.
                    myMaintenanceheader.Year = ConvertAdapter.ToInt32(myRow["Year"]);
                    myMaintenanceheader.Cost = ConvertAdapter.ToDouble(myRow["Cost"]);
                    maintenanceheaderin.Add(myMaintenanceheader);
                }
                return maintenanceheaderin;
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Loads one header by its key, with the same lookup joins and display strings. It returns
        /// null when GetDataRow finds no row. A header whose lookup rows are missing also returns
        /// null, because the inner joins remove it before GetDataRow sees it.
        /// </summary>
        public MaintenanceHeader SelectMaintenanceHeader(int MaintenanceHeaderCode, SQLServer server)
        {
            // RatesTypeCode and RatesGroupCode are not in this SELECT list, so headers loaded here
            // leave those two properties unset, unlike SelectMaintenanceHeaderIn. Updated,
            // SurveyorName and SurveyDate are written without a table prefix.
            string sqlString = "select "
                          + "[Surveys - Maintenance - Header].[ActionType],"
                          + "[Surveys - Maintenance - Header].[MaintenanceGroupCode],"
                          + "[Surveys - Maintenance - Header].[MaintenanceHeaderCode],"
                          + "[Surveys - Maintenance - Header].[PropertyCode],"
                          + "[Surveys - Maintenance - Header].[RatesHeaderCode],"
                          + "[Surveys - Maintenance - Header].[RatesItemCode],"
                          + "[Surveys - Maintenance - Header].[RatesHeaderCodeCurrent],"
                          + "[Surveys - Maintenance - Header].[RatesHeaderCodeReplacement], "
                          + "[Surveys - Maintenance - Header].[InstallationDate], "
                          + "[Surveys - Maintenance - Header].[Status], "
                          + "[Surveys - Maintenance - Header].[StatusComments], "
                          + "[Updated], "
                          + "[SurveyorName], "
                          + "[SurveyDate], "
              // foreign fields
                          + "[Lookup - Rates Types].[Type],"
                          + "[Lookup - Maintenance Groups].[MaintenanceGroup],"
                          + "[Lookup - Rates Items].[Item],"
                          + "[Lookup - Rates Header].[Material] "
                          + "FROM [Surveys - Maintenance - Header] "
                          + "INNER JOIN [Lookup - Maintenance Groups] "
                          + "ON [Surveys - Maintenance - Header].MaintenanceGroupCode = "
                          + "[Lookup - Maintenance Groups].MaintenanceGroupCode "
                          + "INNER JOIN [Lookup - Rates Groups] "
                          + "ON [Lookup - Maintenance Groups].RatesGroupCode = [Lookup - Rates Groups].RatesGroupCode "
                          + "INNER JOIN [Lookup - Rates Types] "
                          + "ON [Lookup - Rates Groups].RatesTypeCode = [Lookup - Rates Types].RatesTypeCode "
                          + "INNER JOIN [Lookup - Rates Items] "
                          + "ON [Surveys - Maintenance - Header].RatesItemCode = [Lookup - Rates Items].RatesItemCode "
                          + "INNER JOIN [Lookup - Rates Header] "
                          + "ON [Surveys - Maintenance - Header].RatesHeaderCode = [Lookup - Rates Header].RatesHeaderCode "
                          + "where [Surveys - Maintenance - Header].[MaintenanceHeaderCode] = " + MaintenanceHeaderCode.ToString() + ";";
            try
            {
                // GetDataRow is used instead of GetDataTable because MaintenanceHeaderCode
                // identifies a single header.
                DataRow myRow = server.GetDataRow(sqlString);
                // A missing header is reported as null, not as an exception, so callers must check
                // the result before using it.
                if (myRow == null) return null;
                MaintenanceHeader mymaintenanceheader = new MaintenanceHeader();
                mymaintenanceheader.ActionType = ConvertAdapter.ToString(myRow["ActionType"]);
                mymaintenanceheader.MaintenanceGroupCode = ConvertAdapter.ToInt32(myRow["MaintenanceGroupCode"]);
                mymaintenanceheader.MaintenanceHeaderCode = ConvertAdapter.ToInt32(myRow["MaintenanceHeaderCode"]);
                mymaintenanceheader.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
                mymaintenanceheader.RatesHeaderCode = ConvertAdapter.ToInt32(myRow["RatesHeaderCode"]);
                mymaintenanceheader.RatesItemCode = ConvertAdapter.ToInt32(myRow["RatesItemCode"]);
                mymaintenanceheader.RatesHeaderCodeCurrent = ConvertAdapter.ToInt32(myRow["RatesHeaderCodeCurrent"]);
                mymaintenanceheader.RatesHeaderCodeReplacement = ConvertAdapter.ToInt32(myRow["RatesHeaderCodeReplacement"]);
                mymaintenanceheader.InstallationDate = ConvertAdapter.ToNullableDateTime(myRow["InstallationDate"]);
                mymaintenanceheader.Status = ConvertAdapter.ToString(myRow["Status"]);
                mymaintenanceheader.StatusComments = ConvertAdapter.ToString(myRow["StatusComments"]);
                mymaintenanceheader.Updated = ConvertAdapter.ToBoolean(myRow["Updated"]);
                mymaintenanceheader.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]);
                mymaintenanceheader.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]);
                mymaintenanceheader.Type = ConvertAdapter.ToString(myRow["Type"]);
                mymaintenanceheader.MaintenanceGroup = ConvertAdapter.ToString(myRow["MaintenanceGroup"]);
                mymaintenanceheader.Item = ConvertAdapter.ToString(myRow["Item"]);
                mymaintenanceheader.Material = ConvertAdapter.ToString(myRow["Material"]);
                // The returned object holds a copy of the values read from the row. Changing it
                // does not affect the database until UpdateMaintenanceHeader is called with it.
                return mymaintenanceheader;
            }
            catch (Exception exc)
            {
                // Conversion failures inside the mapping, not just query failures, end up here and
                // are rethrown with the statement text.
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Finds the header for one combination of property, maintenance group and rates item. It
        /// uses the same joins and projection as the overload that looks up by key. It returns null
        /// when nothing matches; if several headers match, which one comes back is up to
        /// GetDataRow.
        /// </summary>
        public MaintenanceHeader SelectMaintenanceHeader(int PropertyCode, int MaintenanceGroupCode, int RatesItemCode, SQLServer server)
        {
            // The three integer arguments are concatenated directly, so each appears as plain
            // digits, with a minus sign for negative values. Unlike the key lookup, this statement
            // does not end with a semicolon.
            string sqlString = "select "
                          + "[Surveys - Maintenance - Header].[ActionType],"
                          + "[Surveys - Maintenance - Header].[MaintenanceGroupCode],"
                          + "[Surveys - Maintenance - Header].[MaintenanceHeaderCode],"
                          + "[Surveys - Maintenance - Header].[PropertyCode],"
                          + "[Surveys - Maintenance - Header].[RatesHeaderCode],"
                          + "[Surveys - Maintenance - Header].[RatesItemCode],"
                          + "[Surveys - Maintenance - Header].[RatesHeaderCodeCurrent],"
                          + "[Surveys - Maintenance - Header].[RatesHeaderCodeReplacement], "
                          + "[Surveys - Maintenance - Header].[InstallationDate], "
                          + "[Surveys - Maintenance - Header].[Status], "
                          + "[Surveys - Maintenance - Header].[StatusComments], "
                          + "[Updated], "
                          + "[SurveyorName], "
                          + "[SurveyDate], "
              // foreign fields
                          + "[Lookup - Rates Types].[Type],"
                          + "[Lookup - Maintenance Groups].[MaintenanceGroup],"
                          + "[Lookup - Rates Items].[Item],"
                          + "[Lookup - Rates Header].[Material] "
                          + "FROM [Surveys - Maintenance - Header] "
                          + "INNER JOIN [Lookup - Maintenance Groups] "
                          + "ON [Surveys - Maintenance - Header].MaintenanceGroupCode = "
                          + "[Lookup - Maintenance Groups].MaintenanceGroupCode "
                          + "INNER JOIN [Lookup - Rates Groups] "
                          + "ON [Lookup - Maintenance Groups].RatesGroupCode = [Lookup - Rates Groups].RatesGroupCode "
                          + "INNER JOIN [Lookup - Rates Types] "
                          + "ON [Lookup - Rates Groups].RatesTypeCode = [Lookup - Rates Types].RatesTypeCode "
                          + "INNER JOIN [Lookup - Rates Items] "
                          + "ON [Surveys - Maintenance - Header].RatesItemCode = [Lookup - Rates Items].RatesItemCode "
                          + "INNER JOIN [Lookup - Rates Header] "
                          + "ON [Surveys - Maintenance - Header].RatesHeaderCode = [Lookup - Rates Header].RatesHeaderCode "
                          + "where [Surveys - Maintenance - Header].[PropertyCode] = " + PropertyCode
                          + " and [Surveys - Maintenance - Header].[MaintenanceGroupCode] = " + MaintenanceGroupCode
                          + " and [Surveys - Maintenance - Header].[RatesItemCode] = " + RatesItemCode;
            try
            {
                DataRow myRow = server.GetDataRow(sqlString);
                // As in the key-based overload, a missing combination, or one whose lookups are
                // absent, gives null.
                if (myRow == null) return null;
                MaintenanceHeader mymaintenanceheader = new MaintenanceHeader();
                mymaintenanceheader.ActionType = ConvertAdapter.ToString(myRow["ActionType"]);
                mymaintenanceheader.MaintenanceGroupCode = ConvertAdapter.ToInt32(myRow["MaintenanceGroupCode"]);
                mymaintenanceheader.MaintenanceHeaderCode = ConvertAdapter.ToInt32(myRow["MaintenanceHeaderCode"]);
                mymaintenanceheader.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
                mymaintenanceheader.RatesHeaderCode = ConvertAdapter.ToInt32(myRow["RatesHeaderCode"]);
                mymaintenanceheader.RatesItemCode = ConvertAdapter.ToInt32(myRow["RatesItemCode"]);
                mymaintenanceheader.RatesHeaderCodeCurrent = ConvertAdapter.ToInt32(myRow["RatesHeaderCodeCurrent"]);
                mymaintenanceheader.RatesHeaderCodeReplacement = ConvertAdapter.ToInt32(myRow["RatesHeaderCodeReplacement"]);
                mymaintenanceheader.InstallationDate = ConvertAdapter.ToNullableDateTime(myRow["InstallationDate"]);
                mymaintenanceheader.Status = ConvertAdapter.ToString(myRow["Status"]);
                mymaintenanceheader.StatusComments = ConvertAdapter.ToString(myRow["StatusComments"]);
                mymaintenanceheader.Updated = ConvertAdapter.ToBoolean(myRow["Updated"]);
                mymaintenanceheader.SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"]);
                mymaintenanceheader.SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]);
                mymaintenanceheader.Type = ConvertAdapter.ToString(myRow["Type"]);
                mymaintenanceheader.MaintenanceGroup = ConvertAdapter.ToString(myRow["MaintenanceGroup"]);
                mymaintenanceheader.Item = ConvertAdapter.ToString(myRow["Item"]);
                mymaintenanceheader.Material = ConvertAdapter.ToString(myRow["Material"]);
                return mymaintenanceheader;
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Inserts a new header row. MaintenanceHeaderCode is left out of both the column list and
        /// the values, so the table supplies it. The caller's object is not updated with the new
        /// key; GetMaintenanceHeaderCode can find it afterwards by property, group and item.
        /// </summary>
        public void CreateMaintenanceHeader(MaintenanceHeader maintenanceheaderIn, SQLServer server)
        {
            // Text fields go through SafeSqlLiteral inside single quotes, and booleans go through
            // ConvertBooleanToBit. Dates are inserted with no quotes around them, so the output of
            // ConvertDateSqlString must already be a complete SQL value. Column names and values
            // must stay in the same positions: adding a column means adding its value at the
            // matching place in the values list.
            string sqlString = "insert into [Surveys - Maintenance - Header] ("
                                    + "[ActionType]" + ","
                                    + "[MaintenanceGroupCode]" + ","
                                    + "[PropertyCode]" + ","
                                    + "[RatesHeaderCode]" + ","
                                    + "[RatesItemCode]" + ","
                                    + "[RatesHeaderCodeCurrent]" + ","
                                    + "[RatesHeaderCodeReplacement]" + ", "
                                    + "[InstallationDate]" + ", "
                                    + "[Status]" + ", "
                                    + "[StatusComments]" + ", "
                                    + "[Updated]" + ", "
                                    + "[SurveyorName]" + ", "
                                    + "[SurveyDate]"
                              + " ) values ('"
                                    + SqlHelpers.SafeSqlLiteral(maintenanceheaderIn.ActionType) + "'" + " , "
                                    + maintenanceheaderIn.MaintenanceGroupCode + ", "
                                    + maintenanceheaderIn.PropertyCode + ", "
                                    + maintenanceheaderIn.RatesHeaderCode + ", "
                                    + maintenanceheaderIn.RatesItemCode + ", "
                                    + maintenanceheaderIn.RatesHeaderCodeCurrent + ", "
                                    + maintenanceheaderIn.RatesHeaderCodeReplacement + ", "
                                    + SqlHelpers.ConvertDateSqlString(maintenanceheaderIn.InstallationDate) + ", '"
                                    + SqlHelpers.SafeSqlLiteral(maintenanceheaderIn.Status) + "'" + " , '"
                                    + SqlHelpers.SafeSqlLiteral(maintenanceheaderIn.StatusComments) + "'" + " , "
                                    + SqlHelpers.ConvertBooleanToBit(maintenanceheaderIn.Updated) + ", "
                                    + "'" + SqlHelpers.SafeSqlLiteral(maintenanceheaderIn.SurveyorName) + "', "
                                    + SqlHelpers.ConvertDateSqlString(maintenanceheaderIn.SurveyDate)
                              + ")";
            try
            {
                // The result of Execute is not used. A failing insert shows up only as the
                // DataAccessException below.
                server.Execute(sqlString);
            }
            catch (Exception exc)
            {
                // The wrapped statement includes the literal values of the header, which helps
                // match a failure to the record being saved.
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Performs the same insert as CreateMaintenanceHeader, but writes the caller's
        /// MaintenanceHeaderCode explicitly, so the caller chooses the key. The caller must pick a
        /// code not already in use; SelectNextAvaliableIdentity supplies the current maximum plus
        /// one.
        /// </summary>
        public void CreateMaintenanceHeaderCopy(MaintenanceHeader maintenanceheaderIn, SQLServer server)
        {
            // MaintenanceHeaderCode is fifth in both the column list and the values list; any
            // reordering has to be applied to both lists together.
            string sqlString = "insert into [Surveys - Maintenance - Header] ("
                                    + "[ActionType]" + ","
                                    + "[MaintenanceGroupCode]" + ","
                                    + "[PropertyCode]" + ","
                                    + "[RatesHeaderCode]" + ","
                                    + "[MaintenanceHeaderCode]" + ","
                                    + "[RatesItemCode]" + ","
                                    + "[RatesHeaderCodeCurrent]" + ","
                                    + "[RatesHeaderCodeReplacement]" + ", "
                                    + "[InstallationDate]" + ", "
                                    + "[Status]" + ", "
                                    + "[StatusComments]" + ", "
                                    + "[Updated]" + ", "
                                    + "[SurveyorName]" + ", "
                                    + "[SurveyDate]"
                              + " ) values ('"
                                    + SqlHelpers.SafeSqlLiteral(maintenanceheaderIn.ActionType) + "'" + " , "
                                    + maintenanceheaderIn.MaintenanceGroupCode + ", "
                                    + maintenanceheaderIn.PropertyCode + ", "
                                    + maintenanceheaderIn.RatesHeaderCode + ", "
                                    + maintenanceheaderIn.MaintenanceHeaderCode + ", "
                                    + maintenanceheaderIn.RatesItemCode + ", "
                                    + maintenanceheaderIn.RatesHeaderCodeCurrent + ", "
                                    + maintenanceheaderIn.RatesHeaderCodeReplacement + ", "
                                    + SqlHelpers.ConvertDateSqlString(maintenanceheaderIn.InstallationDate) + ", '"
                                    + SqlHelpers.SafeSqlLiteral(maintenanceheaderIn.Status) + "'" + " , '"
                                    + SqlHelpers.SafeSqlLiteral(maintenanceheaderIn.StatusComments) + "'" + " , "
                                    + SqlHelpers.ConvertBooleanToBit(maintenanceheaderIn.Updated) + ", "
                                    + "'" + SqlHelpers.SafeSqlLiteral(maintenanceheaderIn.SurveyorName) + "', "
                                    + SqlHelpers.ConvertDateSqlString(maintenanceheaderIn.SurveyDate)
                              + ")";
            // Like the plain insert, the only failure signal is the rethrown DataAccessException.
            try
            {
                server.Execute(sqlString);
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Overwrites every stored column of the header identified by MaintenanceHeaderCode with
        /// the object's values. The object must therefore be fully filled in: a field left at its
        /// default is written as that default. A code that matches no row changes nothing, and no
        /// error is raised here.
        /// </summary>
        public void UpdateMaintenanceHeader(MaintenanceHeader maintenanceheaderIn, SQLServer server)
        {
            // The key also appears in the SET list and is given its own value, so the row keeps
            // its key. The lookup display strings are not stored columns and are not written.
            string sqlString = "update [Surveys - Maintenance - Header] set "
                              + " [ActionType] = '" + SqlHelpers.SafeSqlLiteral(maintenanceheaderIn.ActionType) + "'" + " , "
                              + " [MaintenanceGroupCode] = " + maintenanceheaderIn.MaintenanceGroupCode + ", "
                              + " [MaintenanceHeaderCode] = " + maintenanceheaderIn.MaintenanceHeaderCode + ", "
                              + " [PropertyCode] = " + maintenanceheaderIn.PropertyCode + ", "
                              + " [RatesHeaderCode] = " + maintenanceheaderIn.RatesHeaderCode + ", "
                              + " [RatesItemCode] = " + maintenanceheaderIn.RatesItemCode + ", "
                              + " [RatesHeaderCodeCurrent] = " + maintenanceheaderIn.RatesHeaderCodeCurrent + ", "
                              + " [RatesHeaderCodeReplacement] = " + maintenanceheaderIn.RatesHeaderCodeReplacement + ", "
                              + " [InstallationDate] = " + SqlHelpers.ConvertDateSqlString(maintenanceheaderIn.InstallationDate) + ", "
                              + " [Status] = '" + SqlHelpers.SafeSqlLiteral(maintenanceheaderIn.Status) + "'" + " , "
                              + " [StatusComments] = '" + SqlHelpers.SafeSqlLiteral(maintenanceheaderIn.StatusComments) + "'" + " , "
                              + " [Updated] = " + SqlHelpers.ConvertBooleanToBit(maintenanceheaderIn.Updated) + ", "
                              + " [SurveyorName] = '" + SqlHelpers.SafeSqlLiteral(maintenanceheaderIn.SurveyorName) + "', "
                              + " [SurveyDate] = " + SqlHelpers.ConvertDateSqlString(maintenanceheaderIn.SurveyDate)
                              + " where [MaintenanceHeaderCode] = " + maintenanceheaderIn.MaintenanceHeaderCode + ";";
            try
            {
                // The statement affects at most the row or rows whose MaintenanceHeaderCode equals
                // the object's key.
                server.Execute(sqlString);
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Removes one header row by its key. Data rows that refer to it are not touched here; they
        /// are removed with DeleteMultipleMaintenanceData using the same code.
        /// </summary>
        public void DeleteMaintenanceHeader(int MaintenanceHeaderCode, SQLServer server)
        {
            // A code that matches no row deletes nothing and raises no error from this method.
            string sqlString = "delete from [Surveys - Maintenance - Header] where [MaintenanceHeaderCode] = " + MaintenanceHeaderCode + ";";
            try
            {
                server.Execute(sqlString);
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Removes every header of a property in one statement. The data rows for that property are
        /// removed separately with DeletePropertyMaintenanceData.
        /// </summary>
        public void DeleteMultipleMaintenanceHeader(int PropertyCode, SQLServer server)
        {
            string sqlString = "delete from [Surveys - Maintenance - Header] where [PropertyCode] = " + PropertyCode + ";";
            try
            {
                server.Execute(sqlString);
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Convenience overload that creates its own SQLServer through Utilities.CreateSqlServer
        /// and delegates to the four-argument version.
        /// </summary>
        public int GetMaintenanceHeaderCode(int PropertyCode, int MaintenanceGroupCode, int RatesItemCode)
        {
            return GetMaintenanceHeaderCode(PropertyCode, MaintenanceGroupCode, RatesItemCode, Utilities.CreateSqlServer());
        }
        /// <summary>
        /// Returns the key of the header for a given property, group and item. It uses no lookup
        /// joins, so it finds a header even when its lookup rows are missing, where
        /// SelectMaintenanceHeader with the same arguments would return null.
        /// </summary>
        public int GetMaintenanceHeaderCode(int PropertyCode, int MaintenanceGroupCode, int RatesItemCode, SQLServer server)
        {
            string sqlString = "select [Surveys - Maintenance - Header].[MaintenanceHeaderCode] FROM [Surveys - Maintenance - Header] "
                                + "where [PropertyCode] = " + PropertyCode
                                + " and [MaintenanceGroupCode] = " + MaintenanceGroupCode
                                + " and [RatesItemCode] = " + RatesItemCode;
            try
            {
                // If several headers share the same combination of values, which key is returned
                // depends on the row GetDataRow hands back.
                DataRow myRow = server.GetDataRow(sqlString);
                // GetDataRow returns null when nothing matches, as the null checks elsewhere in
                // this class expect. Indexing that null row throws, and the catch turns it into a
                // DataAccessException. A missing header is therefore an exception here, never
                // zero.
                return Convert.ToInt32(myRow[0]);
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        # endregion
        
        #region Generic SQL methods
        /// <summary>
        /// Returns the distinct Status values already stored in headers, sorted, for use as a list
        /// of choices. A NULL status becomes an empty string, because DBNull.ToString returns an
        /// empty string. In SQL Server ordering NULL sorts first, so that empty entry comes first.
        /// </summary>
        public string[] GetStatusOptions(SQLServer server)
        {
            string sqlString = "select distinct [Status] from [Surveys - Maintenance - Header] order by [Status]";
            try
            {
                // Only the first column is used; the query returns nothing else.
                DataTable myTable = server.GetDataTable(sqlString);

                // The array is sized from the row count, so each index matches its row. An empty
                // header table gives an empty array, not null.
                string[] myLinkArray = new string[myTable.Rows.Count];
                for (int rowPtr = 0; rowPtr < myTable.Rows.Count; rowPtr++)
                {
                    myLinkArray[rowPtr] = myTable.Rows[rowPtr][0].ToString();
                }
                return myLinkArray;
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        #endregion
        # region Maintenance Data Methods
        // Use when the table returned has ample fields (from the Select Query above)
        public MaintenanceData DataRowToMaintenanceData(DataRow myRow)
        {
            // The base columns are read by SurveysMaintenanceData_set outside the try block, so a
            // row missing any of them throws out of this method. Only the four lookup strings
            // below are optional.
            MaintenanceData mymaintenancedata = SurveysMaintenanceData_set(myRow);
            try
            {
                // Each lookup column is checked with Columns.Contains before it is read, so rows
                // from queries that leave some lookups out still convert, and one missing column
                // does not stop the others. Default is not read here even when the row has it.
                if (myRow.Table.Columns.Contains("Condition")) mymaintenancedata.Condition = ConvertAdapter.ToString(myRow["Condition"]);
                if (myRow.Table.Columns.Contains("Priority")) mymaintenancedata.Priority = ConvertAdapter.ToString(myRow["Priority"]);
                if (myRow.Table.Columns.Contains("Description")) mymaintenancedata.Description = ConvertAdapter.ToString(myRow["Description"]);
                if (myRow.Table.Columns.Contains("Material")) mymaintenancedata.Material = ConvertAdapter.ToString(myRow["Material"]); 
            }
            catch { }
            // The object is returned with whatever lookup fields were present. Absent ones keep
            // the values a new MaintenanceData starts with.
            return mymaintenancedata;
        }
        /// <summary>
        /// Returns every data row of a property across all its headers, with lookup text, ordered
        /// by ActionType and then ActionYear. The inner joins drop any row whose condition,
        /// priority, rates header or rates data code has no lookup match. An empty list means no
        /// matching rows.
        /// </summary>
        public ArrayList SelectMultipleMaintenanceDataForProperty(int PropertyCode, SQLServer server)
        {
            ArrayList maintenancedatain = new ArrayList();
            // This projection is the base data columns plus Condition, Priority, Description and
            // Material. It matches SelectMaintenanceData and lacks the Default column that
            // SelectMultipleMaintenanceData adds.
            string sqlString = "select "
                                + "[Surveys - Maintenance - Data].[ActionType],"
                                + "[Surveys - Maintenance - Data].[ActionYear],"
                                + "[Surveys - Maintenance - Data].[Category1Code],"
                                + "[Surveys - Maintenance - Data].[Category2Code],"
                                + "[Surveys - Maintenance - Data].[Category3Code],"
                                + "[Surveys - Maintenance - Data].[Category4Code],"
                                + "[Surveys - Maintenance - Data].[Completed],"
                                + "[Surveys - Maintenance - Data].[ConditionCode],"
                                + "[Surveys - Maintenance - Data].[Cost],"
                                + "[Surveys - Maintenance - Data].[CostOverride],"
                                + "[Surveys - Maintenance - Data].[ElementCode],"
                                + "[Surveys - Maintenance - Data].[MaintenanceDataCode],"
                                + "[Surveys - Maintenance - Data].[MaintenanceGroupCode],"
                                + "[Surveys - Maintenance - Data].[MaintenanceHeaderCode],"
                                + "[Surveys - Maintenance - Data].[OriginalActionYear],"
                                + "[Surveys - Maintenance - Data].[OriginalCompleted],"
                                + "[Surveys - Maintenance - Data].[OriginalCost],"
                                + "[Surveys - Maintenance - Data].[OriginalScaffoldCost],"
                                + "[Surveys - Maintenance - Data].[PriorityCode],"
                                + "[Surveys - Maintenance - Data].[PropertyCode],"
                                + "[Surveys - Maintenance - Data].[Quantity],"
                                + "[Surveys - Maintenance - Data].[RatesDataCode],"
                                + "[Surveys - Maintenance - Data].[RatesHeaderCode],"
                                + "[Surveys - Maintenance - Data].[RatesItemCode],"
                                + "[Surveys - Maintenance - Data].[RemainingLife],"
                                + "[Surveys - Maintenance - Data].[ScaffoldCode],"
                                + "[Surveys - Maintenance - Data].[ScaffoldCost],"
                                + "[Surveys - Maintenance - Data].[ScaffoldQuantity],"
                                + "[Surveys - Maintenance - Data].[SubelementCode], "
                                + "[Lookup - Condition Codes].[Condition],"
                                + "[Lookup - Priority Codes].[Priority],"
                                + "[Lookup - Rates Data].[Description],"
                                + "[Lookup - Rates Header].[Material] "
                                + "from [Surveys - Maintenance - Data] "
                                + "inner join [Lookup - Condition Codes] ON [Surveys - Maintenance - Data].[ConditionCode] = "
                                + "[Lookup - Condition Codes].[ConditionCode] "
                                + "INNER JOIN [Lookup - Priority Codes] ON [Surveys - Maintenance - Data].[PriorityCode] = "
                                + "[Lookup - Priority Codes].[PriorityCode] "
                                + "INNER JOIN [Lookup - Rates Header] ON [Surveys - Maintenance - Data].[RatesHeaderCode] = "
                                + "[Lookup - Rates Header].[RatesHeaderCode] "
                                + "INNER JOIN [Lookup - Rates Data] ON [Surveys - Maintenance - Data].[RatesDataCode] = "
                                + "[Lookup - Rates Data].[RatesDataCode] "
                                + "where [Surveys - Maintenance - Data].[PropertyCode] = "
                                + PropertyCode
                                + " order by [Surveys - Maintenance - Data].ActionType, [Surveys - Maintenance - Data].ActionYear";
            try
            {
                // The whole result set is loaded at once, and the loop keeps its order.
                DataTable myTable = server.GetDataTable(sqlString);
                for (int rowPtr = 0; rowPtr < myTable.Rows.Count; rowPtr++)
                {
                    DataRow myRow = myTable.Rows[rowPtr];
                    MaintenanceData mymaintenancedata = new MaintenanceData();
                    mymaintenancedata.ActionType = ConvertAdapter.ToString(myRow["ActionType"]);
                    // ActionYear, OriginalActionYear, RemainingLife and ScaffoldQuantity are read
                    // as 16-bit integers, so their stored values must fit in the Int16 range for
                    // the conversion to succeed.
                    mymaintenancedata.ActionYear = ConvertAdapter.ToInt16(myRow["ActionYear"]);
                    mymaintenancedata.Category1Code = ConvertAdapter.ToInt32(myRow["Category1Code"]);
                    mymaintenancedata.Category2Code = ConvertAdapter.ToInt32(myRow["Category2Code"]);
                    mymaintenancedata.Category3Code = ConvertAdapter.ToInt32(myRow["Category3Code"]);
                    mymaintenancedata.Category4Code = ConvertAdapter.ToInt32(myRow["Category4Code"]);
                    mymaintenancedata.Completed = ConvertAdapter.ToBoolean(myRow["Completed"]);
                    mymaintenancedata.ConditionCode = ConvertAdapter.ToInt32(myRow["ConditionCode"]);
                    // Cost and ScaffoldCost are kept as separate fields.
                    // SelectMultipleMaintenanceHeader adds them together for the cost it reports
                    // on a header.
                    mymaintenancedata.Cost = ConvertAdapter.ToDouble(myRow["Cost"]);
                    mymaintenancedata.CostOverride = ConvertAdapter.ToBoolean(myRow["CostOverride"]);
                    mymaintenancedata.ElementCode = ConvertAdapter.ToInt32(myRow["ElementCode"]);
                    mymaintenancedata.MaintenanceDataCode = ConvertAdapter.ToInt32(myRow["MaintenanceDataCode"]);
                    mymaintenancedata.MaintenanceGroupCode = ConvertAdapter.ToInt32(myRow["MaintenanceGroupCode"]);
                    mymaintenancedata.MaintenanceHeaderCode = ConvertAdapter.ToInt32(myRow["MaintenanceHeaderCode"]);
                    // The Original fields are read next to their current counterparts. The insert
                    // and update methods write both sets back, so each pair keeps whatever values
                    // the caller set.
                    mymaintenancedata.OriginalActionYear = ConvertAdapter.ToInt16(myRow["OriginalActionYear"]);
                    mymaintenancedata.OriginalCompleted = ConvertAdapter.ToBoolean(myRow["OriginalCompleted"]);
                    mymaintenancedata.OriginalCost = ConvertAdapter.ToDouble(myRow["OriginalCost"]);
                    mymaintenancedata.OriginalScaffoldCost = ConvertAdapter.ToDouble(myRow["OriginalScaffoldCost"]);
                    mymaintenancedata.PriorityCode = ConvertAdapter.ToInt32(myRow["PriorityCode"]);
                    mymaintenancedata.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
                    mymaintenancedata.Quantity = ConvertAdapter.ToDouble(myRow["Quantity"]);
                    mymaintenancedata.RatesDataCode = ConvertAdapter.ToInt32(myRow["RatesDataCode"]);
                    mymaintenancedata.RatesHeaderCode = ConvertAdapter.ToInt32(myRow["RatesHeaderCode"]);
                    mymaintenancedata.RatesItemCode = ConvertAdapter.ToInt32(myRow["RatesItemCode"]);
                    mymaintenancedata.RemainingLife = ConvertAdapter.ToInt16(myRow["RemainingLife"]);
                    mymaintenancedata.ScaffoldCode = ConvertAdapter.ToString(myRow["ScaffoldCode"]);
                    mymaintenancedata.ScaffoldCost = ConvertAdapter.ToDouble(myRow["ScaffoldCost"]);
                    mymaintenancedata.ScaffoldQuantity = ConvertAdapter.ToInt16(myRow["ScaffoldQuantity"]);
                    mymaintenancedata.SubelementCode = ConvertAdapter.ToInt32(myRow["SubelementCode"]);
                    // These four strings come from the joined lookup tables and are never written
                    // back by the insert or update methods.
                    mymaintenancedata.Condition = ConvertAdapter.ToString(myRow["Condition"]);
                    mymaintenancedata.Priority = ConvertAdapter.ToString(myRow["Priority"]);
                    mymaintenancedata.Description = ConvertAdapter.ToString(myRow["Description"]);
                    mymaintenancedata.Material = ConvertAdapter.ToString(myRow["Material"]);
                    maintenancedatain.Add(mymaintenancedata);
                }
                return maintenancedatain;
            }
            catch (Exception exc)
            {
                // A conversion failure on any row ends the whole call, and the rows built so far
                // are thrown away.
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Uses the same projection as the property query but filters by a single header. It also
        /// reads the condition lookup's Default flag, which no other reader in this class does.
        /// </summary>
        public ArrayList SelectMultipleMaintenanceData(int MaintenanceHeaderCode, SQLServer server)
        {
            ArrayList maintenancedatain = new ArrayList();
            // Default is the only column beyond the property query's projection. The rest of the
            // column-to-field mapping is repeated line for line, so a new column must be added to
            // each of these readers.
            string sqlString = "select "
                                + "[Surveys - Maintenance - Data].[ActionType],"
                                + "[Surveys - Maintenance - Data].[ActionYear],"
                                + "[Surveys - Maintenance - Data].[Category1Code],"
                                + "[Surveys - Maintenance - Data].[Category2Code],"
                                + "[Surveys - Maintenance - Data].[Category3Code],"
                                + "[Surveys - Maintenance - Data].[Category4Code],"
                                + "[Surveys - Maintenance - Data].[Completed],"
                                + "[Surveys - Maintenance - Data].[ConditionCode],"
                                + "[Surveys - Maintenance - Data].[Cost],"
                                + "[Surveys - Maintenance - Data].[CostOverride],"
                                + "[Surveys - Maintenance - Data].[ElementCode],"
                                + "[Surveys - Maintenance - Data].[MaintenanceDataCode],"
                                + "[Surveys - Maintenance - Data].[MaintenanceGroupCode],"
                                + "[Surveys - Maintenance - Data].[MaintenanceHeaderCode],"
                                + "[Surveys - Maintenance - Data].[OriginalActionYear],"
                                + "[Surveys - Maintenance - Data].[OriginalCompleted],"
                                + "[Surveys - Maintenance - Data].[OriginalCost],"
                                + "[Surveys - Maintenance - Data].[OriginalScaffoldCost],"
                                + "[Surveys - Maintenance - Data].[PriorityCode],"
                                + "[Surveys - Maintenance - Data].[PropertyCode],"
                                + "[Surveys - Maintenance - Data].[Quantity],"
                                + "[Surveys - Maintenance - Data].[RatesDataCode],"
                                + "[Surveys - Maintenance - Data].[RatesHeaderCode],"
                                + "[Surveys - Maintenance - Data].[RatesItemCode],"
                                + "[Surveys - Maintenance - Data].[RemainingLife],"
                                + "[Surveys - Maintenance - Data].[ScaffoldCode],"
                                + "[Surveys - Maintenance - Data].[ScaffoldCost],"
                                + "[Surveys - Maintenance - Data].[ScaffoldQuantity],"
                                + "[Surveys - Maintenance - Data].[SubelementCode], "
                                + "[Lookup - Condition Codes].[Condition],"
                                + "[Lookup - Condition Codes].[Default],"
                                + "[Lookup - Priority Codes].[Priority],"
                                + "[Lookup - Rates Data].[Description],"
                                + "[Lookup - Rates Header].[Material] "
                                + "from [Surveys - Maintenance - Data] "
                                + "inner join [Lookup - Condition Codes] ON [Surveys - Maintenance - Data].[ConditionCode] = "
                                + "[Lookup - Condition Codes].[ConditionCode] "
                                + "INNER JOIN [Lookup - Priority Codes] ON [Surveys - Maintenance - Data].[PriorityCode] = "
                                + "[Lookup - Priority Codes].[PriorityCode] "
                                + "INNER JOIN [Lookup - Rates Header] ON [Surveys - Maintenance - Data].[RatesHeaderCode] = "
                                + "[Lookup - Rates Header].[RatesHeaderCode] "
                                + "INNER JOIN [Lookup - Rates Data] ON [Surveys - Maintenance - Data].[RatesDataCode] = "
                                + "[Lookup - Rates Data].[RatesDataCode] "
                                + "where [Surveys - Maintenance - Data].[MaintenanceHeaderCode] = "
                                + MaintenanceHeaderCode
                                + " order by [Surveys - Maintenance - Data].ActionType, [Surveys - Maintenance - Data].ActionYear";
            // Failures are wrapped with the statement text in the same way as the other readers.
            try
            {
                DataTable myTable = server.GetDataTable(sqlString);
                for (int rowPtr = 0; rowPtr < myTable.Rows.Count; rowPtr++)
                {
                    DataRow myRow = myTable.Rows[rowPtr];
                    MaintenanceData mymaintenancedata = new MaintenanceData();
                    mymaintenancedata.ActionType = ConvertAdapter.ToString(myRow["ActionType"]);
                    mymaintenancedata.ActionYear = ConvertAdapter.ToInt16(myRow["ActionYear"]);
                    mymaintenancedata.Category1Code = ConvertAdapter.ToInt32(myRow["Category1Code"]);
                    mymaintenancedata.Category2Code = ConvertAdapter.ToInt32(myRow["Category2Code"]);
                    mymaintenancedata.Category3Code = ConvertAdapter.ToInt32(myRow["Category3Code"]);
                    mymaintenancedata.Category4Code = ConvertAdapter.ToInt32(myRow["Category4Code"]);
                    mymaintenancedata.Completed = ConvertAdapter.ToBoolean(myRow["Completed"]);
                    mymaintenancedata.ConditionCode = ConvertAdapter.ToInt32(myRow["ConditionCode"]);
                    mymaintenancedata.Cost = ConvertAdapter.ToDouble(myRow["Cost"]);
                    mymaintenancedata.CostOverride = ConvertAdapter.ToBoolean(myRow["CostOverride"]);
                    mymaintenancedata.ElementCode = ConvertAdapter.ToInt32(myRow["ElementCode"]);
                    mymaintenancedata.MaintenanceDataCode = ConvertAdapter.ToInt32(myRow["MaintenanceDataCode"]);
                    mymaintenancedata.MaintenanceGroupCode = ConvertAdapter.ToInt32(myRow["MaintenanceGroupCode"]);
                    mymaintenancedata.MaintenanceHeaderCode = ConvertAdapter.ToInt32(myRow["MaintenanceHeaderCode"]);
                    mymaintenancedata.OriginalActionYear = ConvertAdapter.ToInt16(myRow["OriginalActionYear"]);
                    mymaintenancedata.OriginalCompleted = ConvertAdapter.ToBoolean(myRow["OriginalCompleted"]);
                    mymaintenancedata.OriginalCost = ConvertAdapter.ToDouble(myRow["OriginalCost"]);
                    mymaintenancedata.OriginalScaffoldCost = ConvertAdapter.ToDouble(myRow["OriginalScaffoldCost"]);
                    mymaintenancedata.PriorityCode = ConvertAdapter.ToInt32(myRow["PriorityCode"]);
                    mymaintenancedata.PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]);
                    mymaintenancedata.Quantity = ConvertAdapter.ToDouble(myRow["Quantity"]);
                    mymaintenancedata.RatesDataCode = ConvertAdapter.ToInt32(myRow["RatesDataCode"]);
                    mymaintenancedata.RatesHeaderCode = ConvertAdapter.ToInt32(myRow["RatesHeaderCode"]);
                    mymaintenancedata.RatesItemCode = ConvertAdapter.ToInt32(myRow["RatesItemCode"]);
                    mymaintenancedata.RemainingLife = ConvertAdapter.ToInt16(myRow["RemainingLife"]);
                    mymaintenancedata.ScaffoldCode = ConvertAdapter.ToString(myRow["ScaffoldCode"]);
                    mymaintenancedata.ScaffoldCost = ConvertAdapter.ToDouble(myRow["ScaffoldCost"]);
                    mymaintenancedata.ScaffoldQuantity = ConvertAdapter.ToInt16(myRow["ScaffoldQuantity"]);
                    mymaintenancedata.SubelementCode = ConvertAdapter.ToInt32(myRow["SubelementCode"]);
                    mymaintenancedata.Condition = ConvertAdapter.ToString(myRow["Condition"]);
                    // Default is read as a bool from the condition lookup; it describes the row's
                    // condition code, not the data row itself.
                    mymaintenancedata.Default = ConvertAdapter.ToBoolean(myRow["Default"]);
                    mymaintenancedata.Priority = ConvertAdapter.ToString(myRow["Priority"]);
                    mymaintenancedata.Description = ConvertAdapter.ToString(myRow["Description"]);
                    mymaintenancedata.Material = ConvertAdapter.ToString(myRow["Material"]);
                    maintenancedatain.Add(mymaintenancedata);
                }
                return maintenancedatain;
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Loads one data row by its key. The base columns are mapped through
        /// SurveysMaintenanceData_set and the four lookup strings are set afterwards. It returns
        /// null when no row matches, including when a lookup match is missing and the inner joins
        /// remove the row.
        /// </summary>
        public MaintenanceData SelectMaintenanceData(int MaintenanceDataCode, SQLServer server)
        {
            string sqlString = "select "
                                + "[Surveys - Maintenance - Data].[ActionType],"
                                + "[Surveys - Maintenance - Data].[ActionYear],"
                                + "[Surveys - Maintenance - Data].[Category1Code],"
                                + "[Surveys - Maintenance - Data].[Category2Code],"
                                + "[Surveys - Maintenance - Data].[Category3Code],"
                                + "[Surveys - Maintenance - Data].[Category4Code],"
                                + "[Surveys - Maintenance - Data].[Completed],"
                                + "[Surveys - Maintenance - Data].[ConditionCode],"
                                + "[Surveys - Maintenance - Data].[Cost],"
                                + "[Surveys - Maintenance - Data].[CostOverride],"
                                + "[Surveys - Maintenance - Data].[ElementCode],"
                                + "[Surveys - Maintenance - Data].[MaintenanceDataCode],"
                                + "[Surveys - Maintenance - Data].[MaintenanceGroupCode],"
                                + "[Surveys - Maintenance - Data].[MaintenanceHeaderCode],"
                                + "[Surveys - Maintenance - Data].[OriginalActionYear],"
                                + "[Surveys - Maintenance - Data].[OriginalCompleted],"
                                + "[Surveys - Maintenance - Data].[OriginalCost],"
                                + "[Surveys - Maintenance - Data].[OriginalScaffoldCost],"
                                + "[Surveys - Maintenance - Data].[PriorityCode],"
                                + "[Surveys - Maintenance - Data].[PropertyCode],"
                                + "[Surveys - Maintenance - Data].[Quantity],"
                                + "[Surveys - Maintenance - Data].[RatesDataCode],"
                                + "[Surveys - Maintenance - Data].[RatesHeaderCode],"
                                + "[Surveys - Maintenance - Data].[RatesItemCode],"
                                + "[Surveys - Maintenance - Data].[RemainingLife],"
                                + "[Surveys - Maintenance - Data].[ScaffoldCode],"
                                + "[Surveys - Maintenance - Data].[ScaffoldCost],"
                                + "[Surveys - Maintenance - Data].[ScaffoldQuantity],"
                                + "[Surveys - Maintenance - Data].[SubelementCode], "
                                + "[Lookup - Condition Codes].[Condition],"
                                + "[Lookup - Priority Codes].[Priority],"
                                + "[Lookup - Rates Data].[Description],"
                                + "[Lookup - Rates Header].[Material] "
                                + "from [Surveys - Maintenance - Data] "
                                + "inner join [Lookup - Condition Codes] ON [Surveys - Maintenance - Data].[ConditionCode] = "
                                + "[Lookup - Condition Codes].[ConditionCode] "
                                + "INNER JOIN [Lookup - Priority Codes] ON [Surveys - Maintenance - Data].[PriorityCode] = "
                                + "[Lookup - Priority Codes].[PriorityCode] "
                                + "INNER JOIN [Lookup - Rates Header] ON [Surveys - Maintenance - Data].[RatesHeaderCode] = "
                                + "[Lookup - Rates Header].[RatesHeaderCode] "
                                + "INNER JOIN [Lookup - Rates Data] ON [Surveys - Maintenance - Data].[RatesDataCode] = "
                                + "[Lookup - Rates Data].[RatesDataCode] "
                                + "where [Surveys - Maintenance - Data].[MaintenanceDataCode] = "
                                + MaintenanceDataCode + ";";
            try
            {
                // The semicolon-terminated statement is expected to yield at most one row, since
                // MaintenanceDataCode selects a single record.
                DataRow myRow = server.GetDataRow(sqlString);
                if (myRow == null) return null;
                // Reusing SurveysMaintenanceData_set keeps the base mapping in one place for this
                // method. The lookup columns are always present here, so they are read without the
                // Columns.Contains checks used in DataRowToMaintenanceData.
                MaintenanceData mymaintenancedata = SurveysMaintenanceData_set(myRow);
                mymaintenancedata.Condition = ConvertAdapter.ToString(myRow["Condition"]);
                mymaintenancedata.Priority = ConvertAdapter.ToString(myRow["Priority"]);
                mymaintenancedata.Description = ConvertAdapter.ToString(myRow["Description"]);
                mymaintenancedata.Material = ConvertAdapter.ToString(myRow["Material"]);
                return mymaintenancedata;
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Inserts a data row and leaves MaintenanceDataCode for the table to supply, as
        /// CreateMaintenanceHeader does for headers. The row should carry the MaintenanceHeaderCode
        /// and PropertyCode of its header, because the select and delete methods find data rows by
        /// those two columns.
        /// </summary>
        public void CreateMaintenanceData(MaintenanceData maintenancedataIn, SQLServer server)
        {
            // ActionType and ScaffoldCode are the only quoted text values. The bit fields go
            // through ConvertBooleanToBit, and every other value is a number concatenated as it
            // is. Names and values must stay in matching positions, 28 of each.
            string sqlString = "insert into [Surveys - Maintenance - Data] ("
                                    + "[ActionType]" + ","
                                    + "[ActionYear]" + ","
                                    + "[Category1Code]" + ","
                                    + "[Category2Code]" + ","
                                    + "[Category3Code]" + ","
                                    + "[Category4Code]" + ","
                                    + "[Completed]" + ","
                                    + "[ConditionCode]" + ","
                                    + "[Cost]" + ","
                                    + "[CostOverride]" + ","
                                    + "[ElementCode]" + ","
                                    + "[MaintenanceGroupCode]" + ","
                                    + "[MaintenanceHeaderCode]" + ","
                                    + "[OriginalActionYear]" + ","
                                    + "[OriginalCompleted]" + ","
                                    + "[OriginalCost]" + ","
                                    + "[OriginalScaffoldCost]" + ","
                                    + "[PriorityCode]" + ","
                                    + "[PropertyCode]" + ","
                                    + "[Quantity]" + ","
                                    + "[RatesDataCode]" + ","
                                    + "[RatesHeaderCode]" + ","
                                    + "[RatesItemCode]" + ","
                                    + "[RemainingLife]" + ","
                                    + "[ScaffoldCode]" + ","
                                    + "[ScaffoldCost]" + ","
                                    + "[ScaffoldQuantity]" + ","
                                    + "[SubelementCode]"
                              + ") values ('"
                                    + SqlHelpers.SafeSqlLiteral(maintenancedataIn.ActionType) + "'" + " , "
                                    + maintenancedataIn.ActionYear + ", "
                                    + maintenancedataIn.Category1Code + ", "
                                    + maintenancedataIn.Category2Code + ", "
                                    + maintenancedataIn.Category3Code + ", "
                                    + maintenancedataIn.Category4Code + ", "
                                    + SqlHelpers.ConvertBooleanToBit(maintenancedataIn.Completed) + ", "
                                    + maintenancedataIn.ConditionCode + ", "
                                    + maintenancedataIn.Cost + ", "
                                    + SqlHelpers.ConvertBooleanToBit(maintenancedataIn.CostOverride) + ", "
                                    + maintenancedataIn.ElementCode + ", "
                                    + maintenancedataIn.MaintenanceGroupCode + ", "
                                    + maintenancedataIn.MaintenanceHeaderCode + ", "
                                    + maintenancedataIn.OriginalActionYear + ", "
                                    + SqlHelpers.ConvertBooleanToBit(maintenancedataIn.OriginalCompleted) + ", "
                                    + maintenancedataIn.OriginalCost + ", "
                                    + maintenancedataIn.OriginalScaffoldCost + ", "
                                    + maintenancedataIn.PriorityCode + ", "
                                    + maintenancedataIn.PropertyCode + ", "
                                    + maintenancedataIn.Quantity + ", "
                                    + maintenancedataIn.RatesDataCode + ", "
                                    + maintenancedataIn.RatesHeaderCode + ", "
                                    + maintenancedataIn.RatesItemCode + ", "
                                    + maintenancedataIn.RemainingLife + ", '"
                                    + SqlHelpers.SafeSqlLiteral(maintenancedataIn.ScaffoldCode) + "'" + " , "
                                    + maintenancedataIn.ScaffoldCost + ", "
                                    + maintenancedataIn.ScaffoldQuantity + ", "
                                    + maintenancedataIn.SubelementCode
                              + ")";
            try
            {
                // A failing insert shows up only as the DataAccessException below; nothing about
                // the new key is returned.
                server.Execute(sqlString);
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Performs the same insert with an explicit MaintenanceDataCode, so the caller chooses the
        /// key. The caller must pick a code not already in use, for example the DataCode from
        /// SelectNextAvaliableIdentity.
        /// </summary>
        public void CreateMaintenanceDataCopy(MaintenanceData maintenancedataIn, SQLServer server)
        {
            // MaintenanceDataCode comes right after MaintenanceHeaderCode in both lists. Keep the
            // two lists aligned if either one changes.
            string sqlString = "insert into [Surveys - Maintenance - Data] ("
                                    + "[ActionType]" + ","
                                    + "[ActionYear]" + ","
                                    + "[Category1Code]" + ","
                                    + "[Category2Code]" + ","
                                    + "[Category3Code]" + ","
                                    + "[Category4Code]" + ","
                                    + "[Completed]" + ","
                                    + "[ConditionCode]" + ","
                                    + "[Cost]" + ","
                                    + "[CostOverride]" + ","
                                    + "[ElementCode]" + ","
                                    + "[MaintenanceGroupCode]" + ","
                                    + "[MaintenanceHeaderCode]" + ","
                                    + "[MaintenanceDataCode]" + ","
                                    + "[OriginalActionYear]" + ","
                                    + "[OriginalCompleted]" + ","
                                    + "[OriginalCost]" + ","
                                    + "[OriginalScaffoldCost]" + ","
                                    + "[PriorityCode]" + ","
                                    + "[PropertyCode]" + ","
                                    + "[Quantity]" + ","
                                    + "[RatesDataCode]" + ","
                                    + "[RatesHeaderCode]" + ","
                                    + "[RatesItemCode]" + ","
                                    + "[RemainingLife]" + ","
                                    + "[ScaffoldCode]" + ","
                                    + "[ScaffoldCost]" + ","
                                    + "[ScaffoldQuantity]" + ","
                                    + "[SubelementCode]"
                              + ") values ('"
                                    + SqlHelpers.SafeSqlLiteral(maintenancedataIn.ActionType) + "'" + " , "
                                    + maintenancedataIn.ActionYear + ", "
                                    + maintenancedataIn.Category1Code + ", "
                                    + maintenancedataIn.Category2Code + ", "
                                    + maintenancedataIn.Category3Code + ", "
                                    + maintenancedataIn.Category4Code + ", "
                                    + SqlHelpers.ConvertBooleanToBit(maintenancedataIn.Completed) + ", "
                                    + maintenancedataIn.ConditionCode + ", "
                                    + maintenancedataIn.Cost + ", "
                                    + SqlHelpers.ConvertBooleanToBit(maintenancedataIn.CostOverride) + ", "
                                    + maintenancedataIn.ElementCode + ", "
                                    + maintenancedataIn.MaintenanceGroupCode + ", "
                                    + maintenancedataIn.MaintenanceHeaderCode + ", "
                                    + maintenancedataIn.MaintenanceDataCode + ", "
                                    + maintenancedataIn.OriginalActionYear + ", "
                                    + SqlHelpers.ConvertBooleanToBit(maintenancedataIn.OriginalCompleted) + ", "
                                    + maintenancedataIn.OriginalCost + ", "
                                    + maintenancedataIn.OriginalScaffoldCost + ", "
                                    + maintenancedataIn.PriorityCode + ", "
                                    + maintenancedataIn.PropertyCode + ", "
                                    + maintenancedataIn.Quantity + ", "
                                    + maintenancedataIn.RatesDataCode + ", "
                                    + maintenancedataIn.RatesHeaderCode + ", "
                                    + maintenancedataIn.RatesItemCode + ", "
                                    + maintenancedataIn.RemainingLife + ", '"
                                    + SqlHelpers.SafeSqlLiteral(maintenancedataIn.ScaffoldCode) + "'" + " , "
                                    + maintenancedataIn.ScaffoldCost + ", "
                                    + maintenancedataIn.ScaffoldQuantity + ", "
                                    + maintenancedataIn.SubelementCode
                              + ")";
            try
            {
                server.Execute(sqlString);
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Overwrites every stored column of the data row identified by MaintenanceDataCode.
        /// MaintenanceHeaderCode and PropertyCode are included, so an update can move a row to
        /// another header or property. A field left at its default is written as that default.
        /// </summary>
        public void UpdateMaintenanceData(MaintenanceData maintenancedataIn, SQLServer server)
        {
            // The key is assigned its own value in the SET list and is also used in WHERE, so the
            // row keeps its identity.
            string sqlString = "update [Surveys - Maintenance - Data] set "
                              + " [ActionType] = '" + SqlHelpers.SafeSqlLiteral(maintenancedataIn.ActionType) + "'" + " , "
                              + " [ActionYear] = " + maintenancedataIn.ActionYear + ", "
                              + " [Category1Code] = " + maintenancedataIn.Category1Code + ", "
                              + " [Category2Code] = " + maintenancedataIn.Category2Code + ", "
                              + " [Category3Code] = " + maintenancedataIn.Category3Code + ", "
                              + " [Category4Code] = " + maintenancedataIn.Category4Code + ", "
                              + " [Completed] = " + SqlHelpers.ConvertBooleanToBit(maintenancedataIn.Completed) + ", "
                              + " [ConditionCode] = " + maintenancedataIn.ConditionCode + ", "
                              + " [Cost] = " + maintenancedataIn.Cost + ", "
                              + " [CostOverride] = " + SqlHelpers.ConvertBooleanToBit(maintenancedataIn.CostOverride) + ", "
                              + " [ElementCode] = " + maintenancedataIn.ElementCode + ", "
                              + " [MaintenanceGroupCode] = " + maintenancedataIn.MaintenanceGroupCode + ", "
                              + " [MaintenanceHeaderCode] = " + maintenancedataIn.MaintenanceHeaderCode + ", "
                              + " [MaintenanceDataCode] = " + maintenancedataIn.MaintenanceDataCode + ", "
                              + " [OriginalActionYear] = " + maintenancedataIn.OriginalActionYear + ", "
                              + " [OriginalCompleted] = " + SqlHelpers.ConvertBooleanToBit(maintenancedataIn.OriginalCompleted) + ", "
                              + " [OriginalCost] = " + maintenancedataIn.OriginalCost + ", "
                              + " [OriginalScaffoldCost] = " + maintenancedataIn.OriginalScaffoldCost + ", "
                              + " [PriorityCode] = " + maintenancedataIn.PriorityCode + ", "
                              + " [PropertyCode] = " + maintenancedataIn.PropertyCode + ", "
                              + " [Quantity] = " + maintenancedataIn.Quantity + ", "
                              + " [RatesDataCode] = " + maintenancedataIn.RatesDataCode + ", "
                              + " [RatesHeaderCode] = " + maintenancedataIn.RatesHeaderCode + ", "
                              + " [RatesItemCode] = " + maintenancedataIn.RatesItemCode + ", "
                              + " [RemainingLife] = " + maintenancedataIn.RemainingLife + ", "
                              + " [ScaffoldCode] = '" + SqlHelpers.SafeSqlLiteral(maintenancedataIn.ScaffoldCode) + "'" + " , "
                              + " [ScaffoldCost] = " + maintenancedataIn.ScaffoldCost + ", "
                              + " [ScaffoldQuantity] = " + maintenancedataIn.ScaffoldQuantity + ", "
                              + " [SubelementCode] = " + maintenancedataIn.SubelementCode
                              + " where [MaintenanceDataCode] = " + maintenancedataIn.MaintenanceDataCode + ";";
            try
            {
                server.Execute(sqlString);
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Removes one data row by its key. A key that matches no row deletes nothing.
        /// </summary>
        public void DeleteMaintenanceData(int MaintenanceDataCode, SQLServer server)
        {
            // The header is not affected; it keeps existing even after all its data rows are gone.
            string sqlString = "delete from [Surveys - Maintenance - Data] where [MaintenanceDataCode] = " + MaintenanceDataCode + ";";
            try
            {
                server.Execute(sqlString);
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Removes all data rows of one header, completed or not. DeleteFutureWorks removes only
        /// the outstanding ones.
        /// </summary>
        public void DeleteMultipleMaintenanceData(int MaintenanceHeaderCode, SQLServer server)
        {
            string sqlString = "delete from [Surveys - Maintenance - Data] where [MaintenanceHeaderCode] = " + MaintenanceHeaderCode + ";";
            try
            {
                server.Execute(sqlString);
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Removes every data row of a property across all its headers, using the PropertyCode
        /// stored on each data row.
        /// </summary>
        public void DeletePropertyMaintenanceData(int PropertyCode, SQLServer server)
        {
            string sqlString = "delete from [Surveys - Maintenance - Data] where [PropertyCode] = " + PropertyCode + ";";
            try
            {
                server.Execute(sqlString);
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Convenience overload that creates its own SQLServer through Utilities.CreateSqlServer
        /// and delegates.
        /// </summary>
        public void DeleteFutureWorks(int MaintenanceHeaderCode)
        {
            DeleteFutureWorks(MaintenanceHeaderCode, Utilities.CreateSqlServer());
        }
        /// <summary>
        /// Removes only the outstanding actions of a header and keeps the completed ones.
        /// </summary>
        public void DeleteFutureWorks(int MaintenanceHeaderCode, SQLServer server)
        {
            // The Completed = 0 filter keeps finished rows. For a header with a completed 2020 row
            // and open rows for 2026 and 2031, only the 2020 row remains. Afterwards
            // SelectMultipleMaintenanceHeader finds no qualifying row for that header and returns
            // NULL Year and Cost.
            string sqlString = "delete from [Surveys - Maintenance - Data] where [MaintenanceHeaderCode] = " + MaintenanceHeaderCode + " and [Completed] = 0;";
            try
            {
                server.Execute(sqlString);
            }
            catch (Exception exc)
            {
                throw new DataAccessException(sqlString, exc);
            }
        }
        /// <summary>
        /// Maps the base data-table columns into a new MaintenanceData and reads no lookup columns.
        /// Every one of those columns must be present in the row, or the indexer throws.
        /// DataRowToMaintenanceData and SelectMaintenanceData both start from this mapping and add
        /// lookup text afterwards.
        /// </summary>
        public MaintenanceData SurveysMaintenanceData_set(DataRow myRow)
        {
            // The object initializer assigns every field before the object is returned, so a
            // conversion failure on any column means no object is returned at all.
            return new MaintenanceData
                      {
                          ActionType = ConvertAdapter.ToString(myRow["ActionType"]),
                          ActionYear = ConvertAdapter.ToInt16(myRow["ActionYear"]),
                          Category1Code = ConvertAdapter.ToInt32(myRow["Category1Code"]),
                          Category2Code = ConvertAdapter.ToInt32(myRow["Category2Code"]),
                          Category3Code = ConvertAdapter.ToInt32(myRow["Category3Code"]),
                          Category4Code = ConvertAdapter.ToInt32(myRow["Category4Code"]),
                          Completed = ConvertAdapter.ToBoolean(myRow["Completed"]),
                          ConditionCode = ConvertAdapter.ToInt32(myRow["ConditionCode"]),
                          Cost = ConvertAdapter.ToDouble(myRow["Cost"]),
                          CostOverride = ConvertAdapter.ToBoolean(myRow["CostOverride"]),
                          ElementCode = ConvertAdapter.ToInt32(myRow["ElementCode"]),
                          MaintenanceDataCode = ConvertAdapter.ToInt32(myRow["MaintenanceDataCode"]),
                          MaintenanceGroupCode = ConvertAdapter.ToInt32(myRow["MaintenanceGroupCode"]),
                          MaintenanceHeaderCode = ConvertAdapter.ToInt32(myRow["MaintenanceHeaderCode"]),
                          OriginalActionYear = ConvertAdapter.ToInt16(myRow["OriginalActionYear"]),
                          OriginalCompleted = ConvertAdapter.ToBoolean(myRow["OriginalCompleted"]),
                          OriginalCost = ConvertAdapter.ToDouble(myRow["OriginalCost"]),
                          OriginalScaffoldCost = ConvertAdapter.ToDouble(myRow["OriginalScaffoldCost"]),
                          PriorityCode = ConvertAdapter.ToInt32(myRow["PriorityCode"]),
                          PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]),
                          Quantity = ConvertAdapter.ToDouble(myRow["Quantity"]),
                          RatesDataCode = ConvertAdapter.ToInt32(myRow["RatesDataCode"]),
                          RatesHeaderCode = ConvertAdapter.ToInt32(myRow["RatesHeaderCode"]),
                          RatesItemCode = ConvertAdapter.ToInt32(myRow["RatesItemCode"]),
                          RemainingLife = ConvertAdapter.ToInt16(myRow["RemainingLife"]),
                          ScaffoldCode = ConvertAdapter.ToString(myRow["ScaffoldCode"]),
                          ScaffoldCost = ConvertAdapter.ToDouble(myRow["ScaffoldCost"]),
                          ScaffoldQuantity = ConvertAdapter.ToInt16(myRow["ScaffoldQuantity"]),
                          SubelementCode = ConvertAdapter.ToInt32(myRow["SubelementCode"])
                      };
        } 

        /// <summary>
        /// Reads the next free header and data keys, each as the current maximum plus one, for use
        /// with the copy inserts that take explicit codes. It only reads the maxima and reserves
        /// nothing in the database.
        /// </summary>
        public DataCounter SelectNextAvaliableIdentity(SQLServer server)
        {
            // The outer MAX runs over the header table and a scalar subquery supplies the
            // data-table maximum, so both values come back in one row. On an empty table MAX gives
            // NULL, and NULL plus one is still NULL.
            var sqlString = "select MAX([MaintenanceHeaderCode]) + 1 As HeaderTotal, (select MAX([MaintenanceDataCode]) + 1 FROM [Surveys - Maintenance - Data]) As DataTotal FROM [Surveys - Maintenance - Header]";
            try
            {
                // The query always yields one aggregate row, so a null result means GetDataRow
                // itself returned nothing.
                var myRow = server.GetDataRow(sqlString);
                // This exception is thrown inside the try block, so the catch below wraps it in a
                // DataAccessException together with the statement.
                if (myRow == null) throw new Exception("Unable to get maintenance maximum identities");
                // For stored maxima of 41 and 310 this returns HeaderCode 42 and DataCode 311. How
                // NULL maxima from empty tables are converted depends on ConvertAdapter.
                return new DataCounter
                {
                    HeaderCode = ConvertAdapter.ToInt32(myRow["HeaderTotal"]),
                    DataCode = ConvertAdapter.ToInt32(myRow["DataTotal"])
                };
            }
            catch (Exception exc)
            {
                // All failures, including the missing-row case above, reach callers as
                // DataAccessException carrying this statement.
                throw new DataAccessException(sqlString, exc);
            }
        }

       #endregion 
    }
}
