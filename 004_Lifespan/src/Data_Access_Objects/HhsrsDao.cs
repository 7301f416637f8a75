/*
 * Reads and writes rows of the [Surveys - HHSRS] table by PropertyCode and maps them to and from
 * Hhsrs objects. Each operation builds a SQL string by concatenation and runs it through a
 * SQLServer object. The overloads without a server create one with Utilities.CreateSqlServer and
 * hand it to the overloads that take one. Both full-record reads pass their rows to
 * DataRowToHhsrs, so their column lists must supply every column it indexes. Three severe-risk
 * helpers scan one survey row for hazards rated "5 - Severe", derive each hazard's Score and Cost
 * column names from its Risk column name, and rethrow any failure with a composed message.
 */
#region Imports

using System;
using System.Collections;
using System.Data;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Transfer_Objects;

#endregion

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// Represents the [HHSRS] table in the database.
    /// </summary>
    public class HhsrsDao
    {
        #region Contructors and Destructors

        /// <summary>
        /// Represents the [HHSRS] table in the database.
        /// </summary>
        public HhsrsDao()
        {
        }

        #endregion

        /// <summary>
        /// Retrieves a single Hhsrs record from the database.
        /// </summary>
        public Hhsrs SelectHhsrs(int PropertyCode)
        {
            // A fresh SQLServer is created for this single call. Callers that want several
            // operations to share one server instance use the overload that takes it.
            return SelectHhsrs(PropertyCode, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Creates a new Hhsrs record in the database.
        /// </summary>
        public void CreateHhsrs(Hhsrs hhsrsIn)
        {
            // Delegates with a newly created server. The HHSRSCode of hhsrsIn is not stored,
            // because the two-argument overload leaves that column out of its insert.
            CreateHhsrs(hhsrsIn, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Updates a single Hhsrs record in the database.
        /// </summary>
        public void UpdateHhsrs(Hhsrs hhsrsIn)
        {
            // Delegates with a new server. The update matches on hhsrsIn.PropertyCode, so a survey
            // row for that property must already exist for anything to change.
            UpdateHhsrs(hhsrsIn, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Deletes a single Hhsrs record in the database.
        /// </summary>
        public void DeleteHhsrs(int PropertyCode)
        {
            // Delegates with a new server. The delete removes every survey row whose PropertyCode
            // equals the argument, not just one of them.
            DeleteHhsrs(PropertyCode, Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Returns one HhsrsCriteriaItem for each hazard rated "5 - Severe" in the property's
        /// survey, carrying its group, hazard name, score and field key. An empty list comes back
        /// when the property has no survey row or no severe hazard. Items appear in column order,
        /// R1_1 to R1_10 and then the R2, R3 and R4 hazards, because the loop walks the selected
        /// columns from left to right.
        /// </summary>
        public ArrayList SelectSevereRisks(int PropertyCode, SQLServer server)
        {
            // Filled only inside the severe-risk branch and returned as it is, so it may be empty.
            ArrayList returnList = new ArrayList();
            // Holds the field prefix of the current hazard, such as R1_3. Both the attribute
            // lookup and the Score column lookup use this value.
            string key = string.Empty;

            // Selects only the Risk and Score columns. A Score column is found later by name from
            // its Risk column, so leaving a Score column out here would make that lookup fail for
            // the matching hazard.
            string strSql =
                "select [R1_1Risk],[R1_2Risk],[R1_3Risk],[R1_4Risk],[R1_5Risk],[R1_6Risk],[R1_7Risk],[R1_8Risk],[R1_9Risk],[R1_10Risk],[R1_1Score],[R1_2Score],[R1_3Score],[R1_4Score],[R1_5Score],[R1_6Score],[R1_7Score],[R1_8Score],[R1_9Score],[R1_10Score],[R2_1Risk],[R2_2Risk],[R2_3Risk],[R2_4Risk],[R2_1Score],[R2_2Score],[R2_3Score],[R2_4Score],[R3_1Risk],[R3_2Risk],[R3_3Risk],[R3_4Risk],[R3_1Score],[R3_2Score],[R3_3Score],[R3_4Score],[R4_1Risk],[R4_2Risk],[R4_3Risk],[R4_4Risk],[R4_5Risk],[R4_6Risk],[R4_7Risk],[R4_8Risk],[R4_9Risk],[R4_10Risk],[R4_11Risk],[R4_1Score],[R4_2Score],[R4_3Score],[R4_4Score],[R4_5Score],[R4_6Score],[R4_7Score],[R4_8Score],[R4_9Score],[R4_10Score],[R4_11Score] from [Surveys - Hhsrs] where [PropertyCode] = "
                + PropertyCode + ";";

            // Any failure inside this block is caught and rethrown with the property code in the
            // message. This includes the missing-attribute exception raised below.
            try
            {
                // Every row for the property comes back, but only the first one is examined below.
                DataTable results = server.GetDataTable(strSql);

                // With no survey row the loop is skipped and the empty list is returned, so a
                // missing survey is not treated as an error.
                if (results.Rows.Count != 0)
                {
                    // Walks every selected column. Score columns fail the name test below because
                    // their names do not contain Risk, so only the 29 Risk columns can add items.
                    for (int i = 0; i < results.Columns.Count; i++)
                    {
                        // A hazard counts only when its Risk text, after ConvertAdapter.ToString,
                        // equals "5 - Severe" exactly under the case-sensitive == comparison, so
                        // "5 - severe" does not match. The key is then the column name with Risk
                        // removed: R4_11Risk becomes R4_11, and that key is looked up in [Hhsrs -
                        // Attributes].
                        if (results.Columns[i].ColumnName.Contains("Risk")
                            && ConvertAdapter.ToString(results.Rows[0].ItemArray.GetValue(i)) == "5 - Severe")
                        {
                            // get hhsrs attribute name from [Surveys - Hhsrs table
                            key = results.Columns[i].ColumnName.Replace("Risk", string.Empty);

                            // get hhsrs attribute group and attribute from [Hhsrs - Attributes] table
                            DataRow hhsrsAttr = server.GetDataRow("select [Group2], [Attribute] from [Hhsrs - Attributes] where [AttributeFieldName] = '" + SqlHelpers.SafeSqlLiteral(key) + "'");
                            // A missing attribute row stops the whole method instead of skipping
                            // that hazard. Every selected Risk field that can be rated severe
                            // therefore needs an [AttributeFieldName] entry.
                            if (hhsrsAttr == null)
                            {
                                // This method's own catch block catches this exception, so callers
                                // receive it wrapped in the "were not retrieved successfully"
                                // message.
                                throw new Exception("Unexpected Error -- Hhsrs Attribute with name '" + key + "' was not returned.");
                            }
                            // Column 0 of the attribute row is [Group2] and column 1 is
                            // [Attribute], matching the order of the lookup select. The score is
                            // found by name: key R1_3 gives column R1_3Score, and that column's
                            // ordinal indexes the first survey row's values.
                            returnList.Add(new HhsrsCriteriaItem(ConvertAdapter.ToString(hhsrsAttr[0]), ConvertAdapter.ToString(hhsrsAttr[1]),
                                ConvertAdapter.ToInt32(results.Rows[0].ItemArray.GetValue(results.Columns[key + "Score"].Ordinal)),
                                key));
                        }
                    }
                }
                // Reached both when severe hazards were found and when the property had no survey
                // row.
                return returnList;
            }
            catch (Exception ex)
            {
                // Only the original exception's message text is carried over, appended after two
                // line breaks. Callers see the combined text rather than the original exception
                // object.
                throw new Exception("Hhsrs Criteria 1 Severe Risks for PropertyCode '"
                    + PropertyCode + "' were not retrieved successfully:"
                    + Environment.NewLine
                    + Environment.NewLine
                    + ex.Message);
            }
        }

        /// <summary>
        /// Selects the same severe hazards as SelectSevereRisks but returns them as a DataTable,
        /// one row per severe hazard, with an extra Cost value read from the hazard's Cost column.
        /// The six columns are added before the query runs, so a returned table has this schema
        /// even when it has no rows.
        /// </summary>
        public DataTable SelectSevereRisksTable(int PropertyCode, SQLServer server)
        {
            // Field prefix of the current severe hazard, such as R2_4, used to find its attribute
            // row and its Score and Cost columns.
            string key = string.Empty;
            // Starts empty and is filled row by row. The column types declared below set the type
            // each assignment must convert to.
            DataTable returnTable = new DataTable();
            // Set from the method's PropertyCode argument on every row, not read from the survey.
            returnTable.Columns.Add(new DataColumn("PropertyCode", typeof(int)));
            // Receives [Group2] from [Hhsrs - Attributes].
            returnTable.Columns.Add(new DataColumn("HazardGroup", typeof(string)));
            // Receives [Attribute] from [Hhsrs - Attributes].
            returnTable.Columns.Add(new DataColumn("Hazard", typeof(string)));
            // Receives the integer from the hazard's Score column.
            returnTable.Columns.Add(new DataColumn("Score", typeof(int)));
            // Receives the double from the hazard's Cost column.
            returnTable.Columns.Add(new DataColumn("Cost", typeof(double)));
            // Receives the stripped key itself, such as R4_11, which names the survey columns the
            // row came from.
            returnTable.Columns.Add(new DataColumn("FieldName", typeof(string)));

            // Selects the Cost columns in addition to the Risk and Score columns. Each severe
            // hazard needs both its Score and Cost columns in this list, otherwise the by-name
            // lookups below fail for that hazard.
            string strSql =
                "select [R1_1Risk],[R1_2Risk],[R1_3Risk],[R1_4Risk],[R1_5Risk],[R1_6Risk],[R1_7Risk],[R1_8Risk],[R1_9Risk],[R1_10Risk], "
                + "[R1_1Score],[R1_2Score],[R1_3Score],[R1_4Score],[R1_5Score],[R1_6Score],[R1_7Score],[R1_8Score],[R1_9Score],[R1_10Score], "
                + "[R2_1Risk],[R2_2Risk],[R2_3Risk],[R2_4Risk], "
                + "[R2_1Score],[R2_2Score],[R2_3Score],[R2_4Score], "
                + "[R3_1Risk],[R3_2Risk],[R3_3Risk],[R3_4Risk], "
                + "[R3_1Score],[R3_2Score],[R3_3Score],[R3_4Score], "
                + "[R4_1Risk],[R4_2Risk],[R4_3Risk],[R4_4Risk],[R4_5Risk],[R4_6Risk],[R4_7Risk],[R4_8Risk],[R4_9Risk],[R4_10Risk],[R4_11Risk], "
                + "[R4_1Score],[R4_2Score],[R4_3Score],[R4_4Score],[R4_5Score],[R4_6Score],[R4_7Score],[R4_8Score],[R4_9Score],[R4_10Score],[R4_11Score], "
                + "[R1_1Cost],[R1_2Cost],[R1_3Cost],[R1_4Cost],[R1_5Cost],[R1_6Cost],[R1_7Cost],[R1_8Cost],[R1_9Cost],[R1_10Cost], "
                + "[R2_1Cost],[R2_2Cost],[R2_3Cost],[R2_4Cost],[R3_1Cost],[R3_2Cost],[R3_3Cost],[R3_4Cost], "
                + "[R4_1Cost],[R4_2Cost],[R4_3Cost],[R4_4Cost],[R4_5Cost],[R4_6Cost],[R4_7Cost],[R4_8Cost],[R4_9Cost],[R4_10Cost],[R4_11Cost] from [Surveys - Hhsrs] where [PropertyCode] = "
                + PropertyCode + ";";

            // Errors inside this block, including a missing attribute, are rethrown with the same
            // message text that SelectSevereRisks uses.
            try
            {
                // Only the first returned row is read below.
                DataTable results = server.GetDataTable(strSql);

                // With no survey row the table is returned with its columns and no rows.
                if (results.Rows.Count != 0)
                {
                    // Score and Cost columns are skipped by the name test, since neither name
                    // contains Risk.
                    for (int i = 0; i < results.Columns.Count; i++)
                    {
                        // Severity is decided by an exact, case-sensitive match on the rating
                        // text, the same test the other two helpers use.
                        if (results.Columns[i].ColumnName.Contains("Risk")
                            && ConvertAdapter.ToString(results.Rows[0].ItemArray.GetValue(i)) == "5 - Severe")
                        {
                            // NewRow takes the schema of returnTable, but the row does not belong
                            // to the table until Rows.Add below.
                            DataRow hhReturnRow = returnTable.NewRow();
                            
                            hhReturnRow["PropertyCode"] = PropertyCode;

                            // get hhsrs attribute name from [Surveys - Hhsrs table
                            key = results.Columns[i].ColumnName.Replace("Risk", string.Empty);
                            // Set before the attribute check. If that check throws, the row is
                            // discarded because it was never added to the table.
                            hhReturnRow["FieldName"] = key;

                            // get hhsrs attribute group and attribute from [Hhsrs - Attributes] table
                            DataRow hhsrsAttr = server.GetDataRow("select [Group2], [Attribute] from [Hhsrs - Attributes] where [AttributeFieldName] = '" + SqlHelpers.SafeSqlLiteral(key) + "'");
                            // One missing attribute aborts the whole table, not only that hazard's
                            // row.
                            if (hhsrsAttr == null)
                            {
                                // Caught by this method's own catch block and rewrapped with the
                                // property code.
                                throw new Exception("Unexpected Error -- Hhsrs Attribute with name '" + key + "' was not returned.");
                            }

                            // Index 0 is [Group2], following the lookup's select order.
                            hhReturnRow["HazardGroup"] = ConvertAdapter.ToString(hhsrsAttr[0]);
                            // Index 1 is [Attribute].
                            hhReturnRow["Hazard"] = ConvertAdapter.ToString(hhsrsAttr[1]);
                            // Key R3_2 points to column R3_2Score, whose ordinal indexes the first
                            // survey row's values.
                            hhReturnRow["Score"] = ConvertAdapter.ToInt32(results.Rows[0].ItemArray.GetValue(results.Columns[key + "Score"].Ordinal));
                            hhReturnRow["Cost"] = ConvertAdapter.ToDouble(results.Rows[0].ItemArray.GetValue(results.Columns[key + "Cost"].Ordinal));
                            // The row joins the result only here. Rows follow the column order of
                            // the survey query, so R1 hazards come before R2, R3 and R4.
                            returnTable.Rows.Add(hhReturnRow);
                        }
                    }
                }
                // Returned with zero or more rows.
                return returnTable;
            }
            catch (Exception ex)
            {
                // Uses the same wording as SelectSevereRisks, so the message alone does not show
                // which of the two methods failed.
                throw new Exception("Hhsrs Criteria 1 Severe Risks for PropertyCode '"
                    + PropertyCode + "' were not retrieved successfully:"
                    + Environment.NewLine
                    + Environment.NewLine
                    + ex.Message);
            }
        }

        /// <summary>
        /// Adds up the Cost of every hazard rated "5 - Severe" in the property's first survey row.
        /// There is no attribute lookup, so a field missing from [Hhsrs - Attributes] does not stop
        /// this method. For example, if only R1_2 (cost 150.5) and R4_7 (cost 300) are severe, the
        /// result is 450.5. It returns 0 when there is no row or no severe hazard.
        /// </summary>
        public double GetSevereRisksTotalCost(int PropertyCode, SQLServer server)
        {
            // Prefix of the current severe field, used to name its Cost column.
            string key = string.Empty;
            // Running total, which stays 0 when nothing matches.
            double returnCost = 0;

            // Selects only the Risk and Cost columns, since scores play no part in the total.
            string strSql =
                "select [R1_1Risk],[R1_2Risk],[R1_3Risk],[R1_4Risk],[R1_5Risk],[R1_6Risk],[R1_7Risk],[R1_8Risk],[R1_9Risk],[R1_10Risk], "
                + "[R2_1Risk],[R2_2Risk],[R2_3Risk],[R2_4Risk], "
                + "[R3_1Risk],[R3_2Risk],[R3_3Risk],[R3_4Risk], "
                + "[R4_1Risk],[R4_2Risk],[R4_3Risk],[R4_4Risk],[R4_5Risk],[R4_6Risk],[R4_7Risk],[R4_8Risk],[R4_9Risk],[R4_10Risk],[R4_11Risk], "
                + "[R1_1Cost],[R1_2Cost],[R1_3Cost],[R1_4Cost],[R1_5Cost],[R1_6Cost],[R1_7Cost],[R1_8Cost],[R1_9Cost],[R1_10Cost], "
                + "[R2_1Cost],[R2_2Cost],[R2_3Cost],[R2_4Cost],[R3_1Cost],[R3_2Cost],[R3_3Cost],[R3_4Cost], "
                + "[R4_1Cost],[R4_2Cost],[R4_3Cost],[R4_4Cost],[R4_5Cost],[R4_6Cost],[R4_7Cost],[R4_8Cost],[R4_9Cost],[R4_10Cost],[R4_11Cost] from [Surveys - Hhsrs] where [PropertyCode] = "
                + PropertyCode + ";";

            // Any failure inside this block is rethrown as an Exception whose message names the
            // property.
            try
            {
                // Only row 0 is summed, even if the property has more survey rows.
                DataTable results = server.GetDataTable(strSql);

                // With no row the starting total of 0 is returned.
                if (results.Rows.Count != 0)
                {
                    // Cost columns never pass the Risk name test, so each hazard is counted at
                    // most once, through its Risk column.
                    for (int i = 0; i < results.Columns.Count; i++)
                    {
                        // Uses the same exact-text severity test as the other two helpers. All
                        // three must change together if the rating text changes, or the total will
                        // disagree with the lists.
                        if (results.Columns[i].ColumnName.Contains("Risk")
                            && ConvertAdapter.ToString(results.Rows[0].ItemArray.GetValue(i)) == "5 - Severe")
                        {
                          
                            // get hhsrs attribute name from [Surveys - Hhsrs table
                            key = results.Columns[i].ColumnName.Replace("Risk", string.Empty);

                            // R1_2Risk gives key R1_2 and column R1_2Cost, and that column's
                            // converted value is added to the total.
                            returnCost = returnCost + ConvertAdapter.ToDouble(results.Rows[0].ItemArray.GetValue(results.Columns[key + "Cost"].Ordinal));
                        }
                    }
                }
                // The sum of all severe costs, or 0.
                return returnCost;
            }
            catch (Exception ex)
            {
                // Only the original message text is kept, appended after two line breaks.
                throw new Exception("Total Severe Risk Cost for PropertyCode '"
                    + PropertyCode + "' were not retrieved successfully:"
                    + Environment.NewLine
                    + Environment.NewLine
                    + ex.Message);
            }
        }

        /// <summary>
        /// Loads full Hhsrs objects for several properties whose codes arrive as one
        /// comma-separated string, such as "12, 7,abc". Each entry is trimmed and parsed as an int
        /// before it goes into the SQL IN list. Entries that do not parse become NULL, and in an IN
        /// list NULL matches no row. The result holds one Hhsrs per returned row and is empty if
        /// nothing matches.
        /// </summary>
        public ArrayList SelectHhsrsIn(string PropertyCodes, SQLServer server)
        {
            // A null argument is treated as an empty string. Split turns that into one empty
            // entry, which then becomes NULL, so the query still gets a non-empty IN list.
            string[] codes = (PropertyCodes ?? string.Empty).Split(',');
            // Rewrites the array in place, one entry per comma-separated piece, keeping the pieces
            // in their original order.
            for (int i = 0; i < codes.Length; i++)
            {
                int code;
                // Example: " 12" becomes "12" and "abc" becomes "NULL", so "12, 7,abc" yields the
                // list 12,7,NULL. The parsed integer's own string form is written back, so only
                // that form or NULL reaches the SQL.
                codes[i] = int.TryParse(codes[i].Trim(), out code) ? code.ToString() : "NULL";
            }

            // Selects the same columns as the single-record SelectHhsrs, which is the set
            // DataRowToHhsrs reads. A column left out here would make the mapping throw for every
            // row.
            string strSql = "select [SurveyorName],[HHSRSCode],[PropertyCode],[SurveyDate],[DwellingType],[Occupancy],[Comments],[R1_1Risk],[R1_2Risk],[R1_3Risk],[R1_4Risk],[R1_5Risk],[R1_6Risk],[R1_7Risk],[R1_8Risk],[R1_9Risk],[R1_10Risk],[R2_1Risk],[R2_2Risk],[R2_3Risk],[R2_4Risk],[R3_1Risk],[R3_2Risk],[R3_3Risk],[R3_4Risk],[R4_1Risk],[R4_2Risk],[R4_3Risk],[R4_4Risk],[R4_5Risk],[R4_6Risk],[R4_7Risk],[R4_8Risk],[R4_9Risk],[R4_10Risk],[R4_11Risk],[R1_1Score],[R1_2Score],[R1_3Score],[R1_4Score],[R1_5Score],[R1_6Score],[R1_7Score],[R1_8Score],[R1_9Score],[R1_10Score],[R2_1Score],[R2_2Score],[R2_3Score],[R2_4Score],[R3_1Score],[R3_2Score],[R3_3Score],[R3_4Score],[R4_1Score],[R4_2Score],[R4_3Score],[R4_4Score],[R4_5Score],[R4_6Score],[R4_7Score],[R4_8Score],[R4_9Score],[R4_10Score],[R4_11Score],[R1_1Compliant],[R1_2Compliant],[R1_3Compliant],[R1_4Compliant],[R1_5Compliant],[R1_6Compliant],[R1_7Compliant],[R1_8Compliant],[R1_9Compliant],[R1_10Compliant],[R2_1Compliant],[R2_2Compliant],[R2_3Compliant],[R2_4Compliant],[R3_1Compliant],[R3_2Compliant],[R3_3Compliant],[R3_4Compliant],[R4_1Compliant],[R4_2Compliant],[R4_3Compliant],[R4_4Compliant],[R4_5Compliant],[R4_6Compliant],[R4_7Compliant],[R4_8Compliant],[R4_9Compliant],[R4_10Compliant],[R4_11Compliant],[R1_1Cost],[R1_2Cost],[R1_3Cost],[R1_4Cost],[R1_5Cost],[R1_6Cost],[R1_7Cost],[R1_8Cost],[R1_9Cost],[R1_10Cost],[R2_1Cost],[R2_2Cost],[R2_3Cost],[R2_4Cost],[R3_1Cost],[R3_2Cost],[R3_3Cost],[R3_4Cost],[R4_1Cost],[R4_2Cost],[R4_3Cost],[R4_4Cost],[R4_5Cost],[R4_6Cost],[R4_7Cost],[R4_8Cost],[R4_9Cost],[R4_10Cost],[R4_11Cost],[R1Cost],[R2Cost],[R3Cost],[R4Cost],[Cost],[R1Score],[R2Score],[R3Score],[R4Score],[R1Compliant],[R2Compliant],[R3Compliant],[R4Compliant],[Compliant],[Score],[CompliantOverride],[CompliantOverrideReason],[Updated] from [Surveys - HHSRS] where [PropertyCode] in ("
                + string.Join(",", codes) + ");";

            // Any failure inside this block is rethrown as a DataAccessException carrying the full
            // generated SQL.
            try
            {
                ArrayList objectList = new ArrayList();
                // All matching rows come back in one table. Listing the same code twice in the IN
                // list does not return its rows twice.
                DataTable resultsTable = server.GetDataTable(strSql);

                for (int count = 0; count < resultsTable.Rows.Count; count++)
                {
                    // Each row becomes its own Hhsrs, so a property with several survey rows
                    // appears several times in the list.
                    objectList.Add(DataRowToHhsrs(resultsTable.Rows[count]));
                }
                // Empty when no code matched.
                return objectList;
            }
            catch (Exception ex)
            {
                // The SQL text travels with the exception, which shows the rewritten IN list when
                // a failure is investigated.
                throw new DataAccessException(strSql, ex);
            }
        }

        public Hhsrs DataRowToHhsrs(DataRow myRow)
        {
            // R1Cost to R4Cost, Cost, R1Score to R4Score, Score and the compliance totals are read
            // as stored. Nothing here recomputes them from the per-hazard values.
            return new Hhsrs
            {
                HHSRSCode = ConvertAdapter.ToInt32(myRow["HHSRSCode"]),
                PropertyCode = ConvertAdapter.ToInt32(myRow["PropertyCode"]),
                SurveyDate = ConvertAdapter.ToNullableDateTime(myRow["SurveyDate"]),
                DwellingType = ConvertAdapter.ToString(myRow["DwellingType"]),
                Occupancy = ConvertAdapter.ToString(myRow["Occupancy"]),
                Comments = ConvertAdapter.ToString(myRow["Comments"]),
                R1_1Risk = ConvertAdapter.ToString(myRow["R1_1Risk"]),
                R1_2Risk = ConvertAdapter.ToString(myRow["R1_2Risk"]),
                R1_3Risk = ConvertAdapter.ToString(myRow["R1_3Risk"]),
                R1_4Risk = ConvertAdapter.ToString(myRow["R1_4Risk"]),
                R1_5Risk = ConvertAdapter.ToString(myRow["R1_5Risk"]),
                R1_6Risk = ConvertAdapter.ToString(myRow["R1_6Risk"]),
                R1_7Risk = ConvertAdapter.ToString(myRow["R1_7Risk"]),
                R1_8Risk = ConvertAdapter.ToString(myRow["R1_8Risk"]),
                R1_9Risk = ConvertAdapter.ToString(myRow["R1_9Risk"]),
                R1_10Risk = ConvertAdapter.ToString(myRow["R1_10Risk"]),
                R2_1Risk = ConvertAdapter.ToString(myRow["R2_1Risk"]),
                R2_2Risk = ConvertAdapter.ToString(myRow["R2_2Risk"]),
                R2_3Risk = ConvertAdapter.ToString(myRow["R2_3Risk"]),
                R2_4Risk = ConvertAdapter.ToString(myRow["R2_4Risk"]),
                R3_1Risk = ConvertAdapter.ToString(myRow["R3_1Risk"]),
                R3_2Risk = ConvertAdapter.ToString(myRow["R3_2Risk"]),
                R3_3Risk = ConvertAdapter.ToString(myRow["R3_3Risk"]),
                R3_4Risk = ConvertAdapter.ToString(myRow["R3_4Risk"]),
                R4_1Risk = ConvertAdapter.ToString(myRow["R4_1Risk"]),
                R4_2Risk = ConvertAdapter.ToString(myRow["R4_2Risk"]),
                R4_3Risk = ConvertAdapter.ToString(myRow["R4_3Risk"]),
                R4_4Risk = ConvertAdapter.ToString(myRow["R4_4Risk"]),
                R4_5Risk = ConvertAdapter.ToString(myRow["R4_5Risk"]),
                R4_6Risk = ConvertAdapter.ToString(myRow["R4_6Risk"]),
                R4_7Risk = ConvertAdapter.ToString(myRow["R4_7Risk"]),
                R4_8Risk = ConvertAdapter.ToString(myRow["R4_8Risk"]),
                R4_9Risk = ConvertAdapter.ToString(myRow["R4_9Risk"]),
                R4_10Risk = ConvertAdapter.ToString(myRow["R4_10Risk"]),
                R4_11Risk = ConvertAdapter.ToString(myRow["R4_11Risk"]),
                R1_1Score = ConvertAdapter.ToInt32(myRow["R1_1Score"]),
                R1_2Score = ConvertAdapter.ToInt32(myRow["R1_2Score"]),
                R1_3Score = ConvertAdapter.ToInt32(myRow["R1_3Score"]),
                R1_4Score = ConvertAdapter.ToInt32(myRow["R1_4Score"]),
                R1_5Score = ConvertAdapter.ToInt32(myRow["R1_5Score"]),
                R1_6Score = ConvertAdapter.ToInt32(myRow["R1_6Score"]),
                R1_7Score = ConvertAdapter.ToInt32(myRow["R1_7Score"]),
                R1_8Score = ConvertAdapter.ToInt32(myRow["R1_8Score"]),
                R1_9Score = ConvertAdapter.ToInt32(myRow["R1_9Score"]),
                R1_10Score = ConvertAdapter.ToInt32(myRow["R1_10Score"]),
                R2_1Score = ConvertAdapter.ToInt32(myRow["R2_1Score"]),
                R2_2Score = ConvertAdapter.ToInt32(myRow["R2_2Score"]),
                R2_3Score = ConvertAdapter.ToInt32(myRow["R2_3Score"]),
                R2_4Score = ConvertAdapter.ToInt32(myRow["R2_4Score"]),
                R3_1Score = ConvertAdapter.ToInt32(myRow["R3_1Score"]),
                R3_2Score = ConvertAdapter.ToInt32(myRow["R3_2Score"]),
                R3_3Score = ConvertAdapter.ToInt32(myRow["R3_3Score"]),
                R3_4Score = ConvertAdapter.ToInt32(myRow["R3_4Score"]),
                R4_1Score = ConvertAdapter.ToInt32(myRow["R4_1Score"]),
                R4_2Score = ConvertAdapter.ToInt32(myRow["R4_2Score"]),
                R4_3Score = ConvertAdapter.ToInt32(myRow["R4_3Score"]),
                R4_4Score = ConvertAdapter.ToInt32(myRow["R4_4Score"]),
                R4_5Score = ConvertAdapter.ToInt32(myRow["R4_5Score"]),
                R4_6Score = ConvertAdapter.ToInt32(myRow["R4_6Score"]),
                R4_7Score = ConvertAdapter.ToInt32(myRow["R4_7Score"]),
                R4_8Score = ConvertAdapter.ToInt32(myRow["R4_8Score"]),
                R4_9Score = ConvertAdapter.ToInt32(myRow["R4_9Score"]),
                R4_10Score = ConvertAdapter.ToInt32(myRow["R4_10Score"]),
                R4_11Score = ConvertAdapter.ToInt32(myRow["R4_11Score"]),
                R1_1Compliant = ConvertAdapter.ToBoolean(myRow["R1_1Compliant"]),
                R1_2Compliant = ConvertAdapter.ToBoolean(myRow["R1_2Compliant"]),
                R1_3Compliant = ConvertAdapter.ToBoolean(myRow["R1_3Compliant"]),
                R1_4Compliant = ConvertAdapter.ToBoolean(myRow["R1_4Compliant"]),
                R1_5Compliant = ConvertAdapter.ToBoolean(myRow["R1_5Compliant"]),
                R1_6Compliant = ConvertAdapter.ToBoolean(myRow["R1_6Compliant"]),
                R1_7Compliant = ConvertAdapter.ToBoolean(myRow["R1_7Compliant"]),
                R1_8Compliant = ConvertAdapter.ToBoolean(myRow["R1_8Compliant"]),
                R1_9Compliant = ConvertAdapter.ToBoolean(myRow["R1_9Compliant"]),
                R1_10Compliant = ConvertAdapter.ToBoolean(myRow["R1_10Compliant"]),
                R2_1Compliant = ConvertAdapter.ToBoolean(myRow["R2_1Compliant"]),
                R2_2Compliant = ConvertAdapter.ToBoolean(myRow["R2_2Compliant"]),
                R2_3Compliant = ConvertAdapter.ToBoolean(myRow["R2_3Compliant"]),
                R2_4Compliant = ConvertAdapter.ToBoolean(myRow["R2_4Compliant"]),
                R3_1Compliant = ConvertAdapter.ToBoolean(myRow["R3_1Compliant"]),
                R3_2Compliant = ConvertAdapter.ToBoolean(myRow["R3_2Compliant"]),
                R3_3Compliant = ConvertAdapter.ToBoolean(myRow["R3_3Compliant"]),
                R3_4Compliant = ConvertAdapter.ToBoolean(myRow["R3_4Compliant"]),
                R4_1Compliant = ConvertAdapter.ToBoolean(myRow["R4_1Compliant"]),
                R4_2Compliant = ConvertAdapter.ToBoolean(myRow["R4_2Compliant"]),
                R4_3Compliant = ConvertAdapter.ToBoolean(myRow["R4_3Compliant"]),
                R4_4Compliant = ConvertAdapter.ToBoolean(myRow["R4_4Compliant"]),
                R4_5Compliant = ConvertAdapter.ToBoolean(myRow["R4_5Compliant"]),
                R4_6Compliant = ConvertAdapter.ToBoolean(myRow["R4_6Compliant"]),
                R4_7Compliant = ConvertAdapter.ToBoolean(myRow["R4_7Compliant"]),
                R4_8Compliant = ConvertAdapter.ToBoolean(myRow["R4_8Compliant"]),
                R4_9Compliant = ConvertAdapter.ToBoolean(myRow["R4_9Compliant"]),
                R4_10Compliant = ConvertAdapter.ToBoolean(myRow["R4_10Compliant"]),
                R4_11Compliant = ConvertAdapter.ToBoolean(myRow["R4_11Compliant"]),
                R1_1Cost = ConvertAdapter.ToDouble(myRow["R1_1Cost"]),
                R1_2Cost = ConvertAdapter.ToDouble(myRow["R1_2Cost"]),
                R1_3Cost = ConvertAdapter.ToDouble(myRow["R1_3Cost"]),
                R1_4Cost = ConvertAdapter.ToDouble(myRow["R1_4Cost"]),
                R1_5Cost = ConvertAdapter.ToDouble(myRow["R1_5Cost"]),
                R1_6Cost = ConvertAdapter.ToDouble(myRow["R1_6Cost"]),
                R1_7Cost = ConvertAdapter.ToDouble(myRow["R1_7Cost"]),
                R1_8Cost = ConvertAdapter.ToDouble(myRow["R1_8Cost"]),
                R1_9Cost = ConvertAdapter.ToDouble(myRow["R1_9Cost"]),
                R1_10Cost = ConvertAdapter.ToDouble(myRow["R1_10Cost"]),
                R2_1Cost = ConvertAdapter.ToDouble(myRow["R2_1Cost"]),
                R2_2Cost = ConvertAdapter.ToDouble(myRow["R2_2Cost"]),
                R2_3Cost = ConvertAdapter.ToDouble(myRow["R2_3Cost"]),
                R2_4Cost = ConvertAdapter.ToDouble(myRow["R2_4Cost"]),
                R3_1Cost = ConvertAdapter.ToDouble(myRow["R3_1Cost"]),
                R3_2Cost = ConvertAdapter.ToDouble(myRow["R3_2Cost"]),
                R3_3Cost = ConvertAdapter.ToDouble(myRow["R3_3Cost"]),
                R3_4Cost = ConvertAdapter.ToDouble(myRow["R3_4Cost"]),
                R4_1Cost = ConvertAdapter.ToDouble(myRow["R4_1Cost"]),
                R4_2Cost = ConvertAdapter.ToDouble(myRow["R4_2Cost"]),
                R4_3Cost = ConvertAdapter.ToDouble(myRow["R4_3Cost"]),
                R4_4Cost = ConvertAdapter.ToDouble(myRow["R4_4Cost"]),
                R4_5Cost = ConvertAdapter.ToDouble(myRow["R4_5Cost"]),
                R4_6Cost = ConvertAdapter.ToDouble(myRow["R4_6Cost"]),
                R4_7Cost = ConvertAdapter.ToDouble(myRow["R4_7Cost"]),
                R4_8Cost = ConvertAdapter.ToDouble(myRow["R4_8Cost"]),
                R4_9Cost = ConvertAdapter.ToDouble(myRow["R4_9Cost"]),
                R4_10Cost = ConvertAdapter.ToDouble(myRow["R4_10Cost"]),
                R4_11Cost = ConvertAdapter.ToDouble(myRow["R4_11Cost"]),			
				R1Cost = ConvertAdapter.ToDouble(myRow["R1Cost"]),
				R2Cost = ConvertAdapter.ToDouble(myRow["R2Cost"]),
				R3Cost = ConvertAdapter.ToDouble(myRow["R3Cost"]),
				R4Cost = ConvertAdapter.ToDouble(myRow["R4Cost"]),
				Cost = ConvertAdapter.ToDouble(myRow["Cost"]),
				R1Score = ConvertAdapter.ToInt32(myRow["R1Score"]),
				R2Score = ConvertAdapter.ToInt32(myRow["R2Score"]),
				R3Score = ConvertAdapter.ToInt32(myRow["R3Score"]),
				R4Score = ConvertAdapter.ToInt32(myRow["R4Score"]),
				R1Compliant = ConvertAdapter.ToBoolean(myRow["R1Compliant"]),
				R2Compliant = ConvertAdapter.ToBoolean(myRow["R2Compliant"]),
				R3Compliant = ConvertAdapter.ToBoolean(myRow["R3Compliant"]),
				R4Compliant = ConvertAdapter.ToBoolean(myRow["R4Compliant"]),
				Compliant = ConvertAdapter.ToBoolean(myRow["Compliant"]),
				Score = ConvertAdapter.ToInt32(myRow["Score"]),
				CompliantOverride = ConvertAdapter.ToBoolean(myRow["CompliantOverride"]),
				CompliantOverrideReason = ConvertAdapter.ToString(myRow["CompliantOverrideReason"]),
				Updated = ConvertAdapter.ToBoolean(myRow["Updated"]),
				SurveyorName = ConvertAdapter.ToString(myRow["SurveyorName"])};
        }

        /// <summary>
        /// Directs the base class to make a database request for a single Hhsrs record.
        /// </summary>
        public Hhsrs SelectHhsrs(int PropertyCode, SQLServer server)
        {
            // Selects every column DataRowToHhsrs reads, for the one property code given.
            string strSql = "select [SurveyorName],[HHSRSCode],[PropertyCode],[SurveyDate],[DwellingType],[Occupancy],[Comments],[R1_1Risk],[R1_2Risk],[R1_3Risk],[R1_4Risk],[R1_5Risk],[R1_6Risk],[R1_7Risk],[R1_8Risk],[R1_9Risk],[R1_10Risk],[R2_1Risk],[R2_2Risk],[R2_3Risk],[R2_4Risk],[R3_1Risk],[R3_2Risk],[R3_3Risk],[R3_4Risk],[R4_1Risk],[R4_2Risk],[R4_3Risk],[R4_4Risk],[R4_5Risk],[R4_6Risk],[R4_7Risk],[R4_8Risk],[R4_9Risk],[R4_10Risk],[R4_11Risk],[R1_1Score],[R1_2Score],[R1_3Score],[R1_4Score],[R1_5Score],[R1_6Score],[R1_7Score],[R1_8Score],[R1_9Score],[R1_10Score],[R2_1Score],[R2_2Score],[R2_3Score],[R2_4Score],[R3_1Score],[R3_2Score],[R3_3Score],[R3_4Score],[R4_1Score],[R4_2Score],[R4_3Score],[R4_4Score],[R4_5Score],[R4_6Score],[R4_7Score],[R4_8Score],[R4_9Score],[R4_10Score],[R4_11Score],[R1_1Compliant],[R1_2Compliant],[R1_3Compliant],[R1_4Compliant],[R1_5Compliant],[R1_6Compliant],[R1_7Compliant],[R1_8Compliant],[R1_9Compliant],[R1_10Compliant],[R2_1Compliant],[R2_2Compliant],[R2_3Compliant],[R2_4Compliant],[R3_1Compliant],[R3_2Compliant],[R3_3Compliant],[R3_4Compliant],[R4_1Compliant],[R4_2Compliant],[R4_3Compliant],[R4_4Compliant],[R4_5Compliant],[R4_6Compliant],[R4_7Compliant],[R4_8Compliant],[R4_9Compliant],[R4_10Compliant],[R4_11Compliant],[R1_1Cost],[R1_2Cost],[R1_3Cost],[R1_4Cost],[R1_5Cost],[R1_6Cost],[R1_7Cost],[R1_8Cost],[R1_9Cost],[R1_10Cost],[R2_1Cost],[R2_2Cost],[R2_3Cost],[R2_4Cost],[R3_1Cost],[R3_2Cost],[R3_3Cost],[R3_4Cost],[R4_1Cost],[R4_2Cost],[R4_3Cost],[R4_4Cost],[R4_5Cost],[R4_6Cost],[R4_7Cost],[R4_8Cost],[R4_9Cost],[R4_10Cost],[R4_11Cost],[R1Cost],[R2Cost],[R3Cost],[R4Cost],[Cost],[R1Score],[R2Score],[R3Score],[R4Score],[R1Compliant],[R2Compliant],[R3Compliant],[R4Compliant],[Compliant],[Score],[CompliantOverride],[CompliantOverrideReason],[Updated] from [Surveys - HHSRS] where [PropertyCode] = "
                + PropertyCode
                + ";";

            try
            {
                // Fetches a single row for the property.
                DataRow resultsRow = server.GetDataRow(strSql);

                // A null row is returned as null rather than raised as an error, so callers must
                // check the result before using it.
                if (resultsRow == null) { return null; }

                // Uses the same mapping as SelectHhsrsIn, so both methods produce identical field
                // values for the same row.
                return DataRowToHhsrs(resultsRow);
            }
            catch (Exception ex)
            {
                // Failures in the query or in the mapping, such as a missing column, are wrapped
                // together with the SQL text.
                throw new DataAccessException(strSql, ex);
            }

        }

        /// <summary>
        /// Directs the base class to make a database request to create a
        /// new Hhsrs record.
        /// </summary>
        public void CreateHhsrs(Hhsrs hhsrsIn, SQLServer server)
        {
            // Lists every column except HHSRSCode, so the HHSRSCode that hhsrsIn carries is not
            // stored. Values follow the column list position by position: text goes through
            // SafeSqlLiteral inside single quotes, SurveyDate through ConvertDateSqlString with no
            // quotes added here, booleans through ConvertBooleanToBit, and numbers in their
            // default string form. Adding a column means adding it to both lists at the same
            // position.
            string strSql = "insert into [Surveys - HHSRS] ([SurveyorName],[PropertyCode],[SurveyDate],[DwellingType],[Occupancy],[Comments],[R1_1Risk],[R1_2Risk],[R1_3Risk],[R1_4Risk],[R1_5Risk],[R1_6Risk],[R1_7Risk],[R1_8Risk],[R1_9Risk],[R1_10Risk],[R2_1Risk],[R2_2Risk],[R2_3Risk],[R2_4Risk],[R3_1Risk],[R3_2Risk],[R3_3Risk],[R3_4Risk],[R4_1Risk],[R4_2Risk],[R4_3Risk],[R4_4Risk],[R4_5Risk],[R4_6Risk],[R4_7Risk],[R4_8Risk],[R4_9Risk],[R4_10Risk],[R4_11Risk],[R1_1Score],[R1_2Score],[R1_3Score],[R1_4Score],[R1_5Score],[R1_6Score],[R1_7Score],[R1_8Score],[R1_9Score],[R1_10Score],[R2_1Score],[R2_2Score],[R2_3Score],[R2_4Score],[R3_1Score],[R3_2Score],[R3_3Score],[R3_4Score],[R4_1Score],[R4_2Score],[R4_3Score],[R4_4Score],[R4_5Score],[R4_6Score],[R4_7Score],[R4_8Score],[R4_9Score],[R4_10Score],[R4_11Score],[R1_1Compliant],[R1_2Compliant],[R1_3Compliant],[R1_4Compliant],[R1_5Compliant],[R1_6Compliant],[R1_7Compliant],[R1_8Compliant],[R1_9Compliant],[R1_10Compliant],[R2_1Compliant],[R2_2Compliant],[R2_3Compliant],[R2_4Compliant],[R3_1Compliant],[R3_2Compliant],[R3_3Compliant],[R3_4Compliant],[R4_1Compliant],[R4_2Compliant],[R4_3Compliant],[R4_4Compliant],[R4_5Compliant],[R4_6Compliant],[R4_7Compliant],[R4_8Compliant],[R4_9Compliant],[R4_10Compliant],[R4_11Compliant],[R1_1Cost],[R1_2Cost],[R1_3Cost],[R1_4Cost],[R1_5Cost],[R1_6Cost],[R1_7Cost],[R1_8Cost],[R1_9Cost],[R1_10Cost],[R2_1Cost],[R2_2Cost],[R2_3Cost],[R2_4Cost],[R3_1Cost],[R3_2Cost],[R3_3Cost],[R3_4Cost],[R4_1Cost],[R4_2Cost],[R4_3Cost],[R4_4Cost],[R4_5Cost],[R4_6Cost],[R4_7Cost],[R4_8Cost],[R4_9Cost],[R4_10Cost],[R4_11Cost],[R1Cost],[R2Cost],[R3Cost],[R4Cost],[Cost],[R1Score],[R2Score],[R3Score],[R4Score],[R1Compliant],[R2Compliant],[R3Compliant],[R4Compliant],[Compliant],[Score],[CompliantOverride],[CompliantOverrideReason],[Updated]) values ('"
                + SqlHelpers.SafeSqlLiteral(hhsrsIn.SurveyorName) +
                "' , " + hhsrsIn.PropertyCode + ", " + SqlHelpers.ConvertDateSqlString(hhsrsIn.SurveyDate) + ", '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.DwellingType) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.Occupancy) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.Comments) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_1Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_2Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_3Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_4Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_5Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_6Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_7Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_8Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_9Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_10Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R2_1Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R2_2Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R2_3Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R2_4Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R3_1Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R3_2Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R3_3Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R3_4Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_1Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_2Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_3Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_4Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_5Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_6Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_7Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_8Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_9Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_10Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_11Risk) + "' , " + hhsrsIn.R1_1Score + ", " + hhsrsIn.R1_2Score + ", " + hhsrsIn.R1_3Score + ", " + hhsrsIn.R1_4Score + ", " + hhsrsIn.R1_5Score + ", " + hhsrsIn.R1_6Score + ", " + hhsrsIn.R1_7Score + ", " + hhsrsIn.R1_8Score + ", " + hhsrsIn.R1_9Score + ", " + hhsrsIn.R1_10Score + ", " + hhsrsIn.R2_1Score + ", " + hhsrsIn.R2_2Score + ", " + hhsrsIn.R2_3Score + ", " + hhsrsIn.R2_4Score + ", " + hhsrsIn.R3_1Score + ", " + hhsrsIn.R3_2Score + ", " + hhsrsIn.R3_3Score + ", " + hhsrsIn.R3_4Score + ", " + hhsrsIn.R4_1Score + ", " + hhsrsIn.R4_2Score + ", " + hhsrsIn.R4_3Score + ", " + hhsrsIn.R4_4Score + ", " + hhsrsIn.R4_5Score + ", " + hhsrsIn.R4_6Score + ", " + hhsrsIn.R4_7Score + ", " + hhsrsIn.R4_8Score + ", " + hhsrsIn.R4_9Score + ", " + hhsrsIn.R4_10Score + ", " + hhsrsIn.R4_11Score + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_1Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_2Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_3Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_4Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_5Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_6Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_7Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_8Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_9Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_10Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2_1Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2_2Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2_3Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2_4Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3_1Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3_2Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3_3Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3_4Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_1Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_2Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_3Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_4Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_5Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_6Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_7Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_8Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_9Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_10Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_11Compliant) + ", " + hhsrsIn.R1_1Cost + ", " + hhsrsIn.R1_2Cost + ", " + hhsrsIn.R1_3Cost + ", " + hhsrsIn.R1_4Cost + ", " + hhsrsIn.R1_5Cost + ", " + hhsrsIn.R1_6Cost + ", " + hhsrsIn.R1_7Cost + ", " + hhsrsIn.R1_8Cost + ", " + hhsrsIn.R1_9Cost + ", " + hhsrsIn.R1_10Cost + ", " + hhsrsIn.R2_1Cost + ", " + hhsrsIn.R2_2Cost + ", " + hhsrsIn.R2_3Cost + ", " + hhsrsIn.R2_4Cost + ", " + hhsrsIn.R3_1Cost + ", " + hhsrsIn.R3_2Cost + ", " + hhsrsIn.R3_3Cost + ", " + hhsrsIn.R3_4Cost + ", " + hhsrsIn.R4_1Cost + ", " + hhsrsIn.R4_2Cost + ", " + hhsrsIn.R4_3Cost + ", " + hhsrsIn.R4_4Cost + ", " + hhsrsIn.R4_5Cost + ", " + hhsrsIn.R4_6Cost + ", " + hhsrsIn.R4_7Cost + ", " + hhsrsIn.R4_8Cost + ", " + hhsrsIn.R4_9Cost + ", " + hhsrsIn.R4_10Cost + ", " + hhsrsIn.R4_11Cost + ", " + hhsrsIn.R1Cost + ", " + hhsrsIn.R2Cost + ", " + hhsrsIn.R3Cost + ", " + hhsrsIn.R4Cost + ", " + hhsrsIn.Cost + ", " + hhsrsIn.R1Score + ", " + hhsrsIn.R2Score + ", " + hhsrsIn.R3Score + ", " + hhsrsIn.R4Score + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.Compliant) + ", " + hhsrsIn.Score + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.CompliantOverride) + ", '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.CompliantOverrideReason) + "' , " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.Updated) + ")";

            // Any failure of the insert is rethrown as a DataAccessException with the full
            // statement.
            try
            {
                // Runs the insert. Nothing is returned, including any key assigned to the new row.
                server.Execute(strSql);
            }
            catch (Exception ex)
            {
                // The whole insert text is attached, which lets a value misaligned with its column
                // be spotted in the statement.
                throw new DataAccessException(strSql, ex);
            }

        }


        /// <summary>
        /// Create a new Hhsrs copy record based on the passed Hhsrs record.
        /// </summary>
        public void CreateHhsrsCopy(Hhsrs hhsrsIn, SQLServer server)
        {
            // Same insert as CreateHhsrs, except that [HHSRSCode] is listed second and filled from
            // hhsrsIn.HHSRSCode, so the stored row keeps the code of the record passed in. Its
            // column and value lists must stay in step with those of CreateHhsrs whenever a column
            // is added.
            string strSql = "insert into [Surveys - HHSRS] ([SurveyorName], [HHSRSCode], [PropertyCode],[SurveyDate],[DwellingType],[Occupancy],[Comments],[R1_1Risk],[R1_2Risk],[R1_3Risk],[R1_4Risk],[R1_5Risk],[R1_6Risk],[R1_7Risk],[R1_8Risk],[R1_9Risk],[R1_10Risk],[R2_1Risk],[R2_2Risk],[R2_3Risk],[R2_4Risk],[R3_1Risk],[R3_2Risk],[R3_3Risk],[R3_4Risk],[R4_1Risk],[R4_2Risk],[R4_3Risk],[R4_4Risk],[R4_5Risk],[R4_6Risk],[R4_7Risk],[R4_8Risk],[R4_9Risk],[R4_10Risk],[R4_11Risk],[R1_1Score],[R1_2Score],[R1_3Score],[R1_4Score],[R1_5Score],[R1_6Score],[R1_7Score],[R1_8Score],[R1_9Score],[R1_10Score],[R2_1Score],[R2_2Score],[R2_3Score],[R2_4Score],[R3_1Score],[R3_2Score],[R3_3Score],[R3_4Score],[R4_1Score],[R4_2Score],[R4_3Score],[R4_4Score],[R4_5Score],[R4_6Score],[R4_7Score],[R4_8Score],[R4_9Score],[R4_10Score],[R4_11Score],[R1_1Compliant],[R1_2Compliant],[R1_3Compliant],[R1_4Compliant],[R1_5Compliant],[R1_6Compliant],[R1_7Compliant],[R1_8Compliant],[R1_9Compliant],[R1_10Compliant],[R2_1Compliant],[R2_2Compliant],[R2_3Compliant],[R2_4Compliant],[R3_1Compliant],[R3_2Compliant],[R3_3Compliant],[R3_4Compliant],[R4_1Compliant],[R4_2Compliant],[R4_3Compliant],[R4_4Compliant],[R4_5Compliant],[R4_6Compliant],[R4_7Compliant],[R4_8Compliant],[R4_9Compliant],[R4_10Compliant],[R4_11Compliant],[R1_1Cost],[R1_2Cost],[R1_3Cost],[R1_4Cost],[R1_5Cost],[R1_6Cost],[R1_7Cost],[R1_8Cost],[R1_9Cost],[R1_10Cost],[R2_1Cost],[R2_2Cost],[R2_3Cost],[R2_4Cost],[R3_1Cost],[R3_2Cost],[R3_3Cost],[R3_4Cost],[R4_1Cost],[R4_2Cost],[R4_3Cost],[R4_4Cost],[R4_5Cost],[R4_6Cost],[R4_7Cost],[R4_8Cost],[R4_9Cost],[R4_10Cost],[R4_11Cost],[R1Cost],[R2Cost],[R3Cost],[R4Cost],[Cost],[R1Score],[R2Score],[R3Score],[R4Score],[R1Compliant],[R2Compliant],[R3Compliant],[R4Compliant],[Compliant],[Score],[CompliantOverride],[CompliantOverrideReason],[Updated]) values ('"
                + SqlHelpers.SafeSqlLiteral(hhsrsIn.SurveyorName) +
                "' , " + hhsrsIn.HHSRSCode + ", " + hhsrsIn.PropertyCode + ", " + SqlHelpers.ConvertDateSqlString(hhsrsIn.SurveyDate) + ", '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.DwellingType) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.Occupancy) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.Comments) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_1Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_2Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_3Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_4Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_5Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_6Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_7Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_8Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_9Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_10Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R2_1Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R2_2Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R2_3Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R2_4Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R3_1Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R3_2Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R3_3Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R3_4Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_1Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_2Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_3Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_4Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_5Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_6Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_7Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_8Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_9Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_10Risk) + "' , '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_11Risk) + "' , " + hhsrsIn.R1_1Score + ", " + hhsrsIn.R1_2Score + ", " + hhsrsIn.R1_3Score + ", " + hhsrsIn.R1_4Score + ", " + hhsrsIn.R1_5Score + ", " + hhsrsIn.R1_6Score + ", " + hhsrsIn.R1_7Score + ", " + hhsrsIn.R1_8Score + ", " + hhsrsIn.R1_9Score + ", " + hhsrsIn.R1_10Score + ", " + hhsrsIn.R2_1Score + ", " + hhsrsIn.R2_2Score + ", " + hhsrsIn.R2_3Score + ", " + hhsrsIn.R2_4Score + ", " + hhsrsIn.R3_1Score + ", " + hhsrsIn.R3_2Score + ", " + hhsrsIn.R3_3Score + ", " + hhsrsIn.R3_4Score + ", " + hhsrsIn.R4_1Score + ", " + hhsrsIn.R4_2Score + ", " + hhsrsIn.R4_3Score + ", " + hhsrsIn.R4_4Score + ", " + hhsrsIn.R4_5Score + ", " + hhsrsIn.R4_6Score + ", " + hhsrsIn.R4_7Score + ", " + hhsrsIn.R4_8Score + ", " + hhsrsIn.R4_9Score + ", " + hhsrsIn.R4_10Score + ", " + hhsrsIn.R4_11Score + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_1Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_2Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_3Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_4Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_5Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_6Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_7Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_8Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_9Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_10Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2_1Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2_2Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2_3Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2_4Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3_1Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3_2Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3_3Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3_4Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_1Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_2Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_3Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_4Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_5Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_6Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_7Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_8Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_9Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_10Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_11Compliant) + ", " + hhsrsIn.R1_1Cost + ", " + hhsrsIn.R1_2Cost + ", " + hhsrsIn.R1_3Cost + ", " + hhsrsIn.R1_4Cost + ", " + hhsrsIn.R1_5Cost + ", " + hhsrsIn.R1_6Cost + ", " + hhsrsIn.R1_7Cost + ", " + hhsrsIn.R1_8Cost + ", " + hhsrsIn.R1_9Cost + ", " + hhsrsIn.R1_10Cost + ", " + hhsrsIn.R2_1Cost + ", " + hhsrsIn.R2_2Cost + ", " + hhsrsIn.R2_3Cost + ", " + hhsrsIn.R2_4Cost + ", " + hhsrsIn.R3_1Cost + ", " + hhsrsIn.R3_2Cost + ", " + hhsrsIn.R3_3Cost + ", " + hhsrsIn.R3_4Cost + ", " + hhsrsIn.R4_1Cost + ", " + hhsrsIn.R4_2Cost + ", " + hhsrsIn.R4_3Cost + ", " + hhsrsIn.R4_4Cost + ", " + hhsrsIn.R4_5Cost + ", " + hhsrsIn.R4_6Cost + ", " + hhsrsIn.R4_7Cost + ", " + hhsrsIn.R4_8Cost + ", " + hhsrsIn.R4_9Cost + ", " + hhsrsIn.R4_10Cost + ", " + hhsrsIn.R4_11Cost + ", " + hhsrsIn.R1Cost + ", " + hhsrsIn.R2Cost + ", " + hhsrsIn.R3Cost + ", " + hhsrsIn.R4Cost + ", " + hhsrsIn.Cost + ", " + hhsrsIn.R1Score + ", " + hhsrsIn.R2Score + ", " + hhsrsIn.R3Score + ", " + hhsrsIn.R4Score + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4Compliant) + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.Compliant) + ", " + hhsrsIn.Score + ", " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.CompliantOverride) + ", '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.CompliantOverrideReason) + "' , " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.Updated) + ")";

            // Any failure of the insert is rethrown as a DataAccessException with the statement.
            try
            {
                // Runs the insert with no result returned.
                server.Execute(strSql);
            }
            catch (Exception ex)
            {
                // The full statement, including the copied HHSRSCode, is attached to the
                // exception.
                throw new DataAccessException(strSql, ex);
            }
        }

        /// <summary>
        /// Directs the base class to make a database request to update
        /// a single Hhsrs record in the database.
        /// </summary>
        public void UpdateHhsrs(Hhsrs hhsrsIn, SQLServer server)
        {
            // Overwrites every stored column except HHSRSCode with hhsrsIn's values, for every row
            // whose PropertyCode equals hhsrsIn.PropertyCode. The [PropertyCode] assignment writes
            // the same value the where clause matches on, so this update never moves a survey to
            // another property. If no row matches, the statement changes nothing. Values are
            // formatted the same way as in CreateHhsrs.
            string strSql = "update [Surveys - HHSRS] set [SurveyorName] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.SurveyorName) + "' , [PropertyCode] = " + hhsrsIn.PropertyCode + ", [SurveyDate] = " + SqlHelpers.ConvertDateSqlString(hhsrsIn.SurveyDate) + ", [DwellingType] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.DwellingType) + "' , [Occupancy] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.Occupancy) + "' , [Comments] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.Comments) + "' , [R1_1Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_1Risk) + "' , [R1_2Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_2Risk) + "' , [R1_3Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_3Risk) + "' , [R1_4Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_4Risk) + "' , [R1_5Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_5Risk) + "' , [R1_6Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_6Risk) + "' , [R1_7Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_7Risk) + "' , [R1_8Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_8Risk) + "' , [R1_9Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_9Risk) + "' , [R1_10Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R1_10Risk) + "' , [R2_1Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R2_1Risk) + "' , [R2_2Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R2_2Risk) + "' , [R2_3Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R2_3Risk) + "' , [R2_4Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R2_4Risk) + "' , [R3_1Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R3_1Risk) + "' , [R3_2Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R3_2Risk) + "' , [R3_3Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R3_3Risk) + "' , [R3_4Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R3_4Risk) + "' , [R4_1Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_1Risk) + "' , [R4_2Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_2Risk) + "' , [R4_3Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_3Risk) + "' , [R4_4Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_4Risk) + "' , [R4_5Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_5Risk) + "' , [R4_6Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_6Risk) + "' , [R4_7Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_7Risk) + "' , [R4_8Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_8Risk) + "' , [R4_9Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_9Risk) + "' , [R4_10Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_10Risk) + "' , [R4_11Risk] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.R4_11Risk) + "' , [R1_1Score] = " + hhsrsIn.R1_1Score + ", [R1_2Score] = " + hhsrsIn.R1_2Score + ", [R1_3Score] = " + hhsrsIn.R1_3Score + ", [R1_4Score] = " + hhsrsIn.R1_4Score + ", [R1_5Score] = " + hhsrsIn.R1_5Score + ", [R1_6Score] = " + hhsrsIn.R1_6Score + ", [R1_7Score] = " + hhsrsIn.R1_7Score + ", [R1_8Score] = " + hhsrsIn.R1_8Score + ", [R1_9Score] = " + hhsrsIn.R1_9Score + ", [R1_10Score] = " + hhsrsIn.R1_10Score + ", [R2_1Score] = " + hhsrsIn.R2_1Score + ", [R2_2Score] = " + hhsrsIn.R2_2Score + ", [R2_3Score] = " + hhsrsIn.R2_3Score + ", [R2_4Score] = " + hhsrsIn.R2_4Score + ", [R3_1Score] = " + hhsrsIn.R3_1Score + ", [R3_2Score] = " + hhsrsIn.R3_2Score + ", [R3_3Score] = " + hhsrsIn.R3_3Score + ", [R3_4Score] = " + hhsrsIn.R3_4Score + ", [R4_1Score] = " + hhsrsIn.R4_1Score + ", [R4_2Score] = " + hhsrsIn.R4_2Score + ", [R4_3Score] = " + hhsrsIn.R4_3Score + ", [R4_4Score] = " + hhsrsIn.R4_4Score + ", [R4_5Score] = " + hhsrsIn.R4_5Score + ", [R4_6Score] = " + hhsrsIn.R4_6Score + ", [R4_7Score] = " + hhsrsIn.R4_7Score + ", [R4_8Score] = " + hhsrsIn.R4_8Score + ", [R4_9Score] = " + hhsrsIn.R4_9Score + ", [R4_10Score] = " + hhsrsIn.R4_10Score + ", [R4_11Score] = " + hhsrsIn.R4_11Score + ", [R1_1Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_1Compliant) + ", [R1_2Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_2Compliant) + ", [R1_3Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_3Compliant) + ", [R1_4Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_4Compliant) + ", [R1_5Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_5Compliant) + ", [R1_6Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_6Compliant) + ", [R1_7Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_7Compliant) + ", [R1_8Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_8Compliant) + ", [R1_9Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_9Compliant) + ", [R1_10Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1_10Compliant) + ", [R2_1Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2_1Compliant) + ", [R2_2Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2_2Compliant) + ", [R2_3Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2_3Compliant) + ", [R2_4Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2_4Compliant) + ", [R3_1Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3_1Compliant) + ", [R3_2Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3_2Compliant) + ", [R3_3Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3_3Compliant) + ", [R3_4Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3_4Compliant) + ", [R4_1Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_1Compliant) + ", [R4_2Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_2Compliant) + ", [R4_3Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_3Compliant) + ", [R4_4Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_4Compliant) + ", [R4_5Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_5Compliant) + ", [R4_6Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_6Compliant) + ", [R4_7Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_7Compliant) + ", [R4_8Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_8Compliant) + ", [R4_9Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_9Compliant) + ", [R4_10Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_10Compliant) + ", [R4_11Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4_11Compliant) + ", [R1_1Cost] = " + hhsrsIn.R1_1Cost + ", [R1_2Cost] = " + hhsrsIn.R1_2Cost + ", [R1_3Cost] = " + hhsrsIn.R1_3Cost + ", [R1_4Cost] = " + hhsrsIn.R1_4Cost + ", [R1_5Cost] = " + hhsrsIn.R1_5Cost + ", [R1_6Cost] = " + hhsrsIn.R1_6Cost + ", [R1_7Cost] = " + hhsrsIn.R1_7Cost + ", [R1_8Cost] = " + hhsrsIn.R1_8Cost + ", [R1_9Cost] = " + hhsrsIn.R1_9Cost + ", [R1_10Cost] = " + hhsrsIn.R1_10Cost + ", [R2_1Cost] = " + hhsrsIn.R2_1Cost + ", [R2_2Cost] = " + hhsrsIn.R2_2Cost + ", [R2_3Cost] = " + hhsrsIn.R2_3Cost + ", [R2_4Cost] = " + hhsrsIn.R2_4Cost + ", [R3_1Cost] = " + hhsrsIn.R3_1Cost + ", [R3_2Cost] = " + hhsrsIn.R3_2Cost + ", [R3_3Cost] = " + hhsrsIn.R3_3Cost + ", [R3_4Cost] = " + hhsrsIn.R3_4Cost + ", [R4_1Cost] = " + hhsrsIn.R4_1Cost + ", [R4_2Cost] = " + hhsrsIn.R4_2Cost + ", [R4_3Cost] = " + hhsrsIn.R4_3Cost + ", [R4_4Cost] = " + hhsrsIn.R4_4Cost + ", [R4_5Cost] = " + hhsrsIn.R4_5Cost + ", [R4_6Cost] = " + hhsrsIn.R4_6Cost + ", [R4_7Cost] = " + hhsrsIn.R4_7Cost + ", [R4_8Cost] = " + hhsrsIn.R4_8Cost + ", [R4_9Cost] = " + hhsrsIn.R4_9Cost + ", [R4_10Cost] = " + hhsrsIn.R4_10Cost + ", [R4_11Cost] = " + hhsrsIn.R4_11Cost + ", [R1Cost] = " + hhsrsIn.R1Cost + ", [R2Cost] = " + hhsrsIn.R2Cost + ", [R3Cost] = " + hhsrsIn.R3Cost + ", [R4Cost] = " + hhsrsIn.R4Cost + ", [Cost] = " + hhsrsIn.Cost + ", [R1Score] = " + hhsrsIn.R1Score + ", [R2Score] = " + hhsrsIn.R2Score + ", [R3Score] = " + hhsrsIn.R3Score + ", [R4Score] = " + hhsrsIn.R4Score + ", [R1Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R1Compliant) + ", [R2Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R2Compliant) + ", [R3Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R3Compliant) + ", [R4Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.R4Compliant) + ", [Compliant] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.Compliant) + ", [Score] = " + hhsrsIn.Score + ", [CompliantOverride] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.CompliantOverride) + ", [CompliantOverrideReason] = '" + SqlHelpers.SafeSqlLiteral(hhsrsIn.CompliantOverrideReason) + "' , [Updated] = " + SqlHelpers.ConvertBooleanToBit(hhsrsIn.Updated) + " where [PropertyCode] = " + hhsrsIn.PropertyCode + ";";

            // Any failure of the update is rethrown as a DataAccessException with the statement.
            try
            {
                server.Execute(strSql);
            }
            catch (Exception ex)
            {
                // The full update text is attached to the exception.
                throw new DataAccessException(strSql, ex);
            }

        }

        /// <summary>
        /// Directs the base class to make a database request to delete a 
        /// Hhsrs item from the database, given its primary keys.
        /// </summary>
        public void DeleteHhsrs(int PropertyCode, SQLServer server)
        {
            // Matches on PropertyCode alone, so every survey row for that property is removed.
            string strSql = "delete from [Surveys - HHSRS] where [PropertyCode] = "
                + PropertyCode
                + ";";
            // Any failure of the delete is rethrown as a DataAccessException with the statement.
            try
            {
                server.Execute(strSql);
            }
            catch (Exception ex)
            {
                // The delete text is attached to the exception.
                throw new DataAccessException(strSql, ex);
            }
        }

        /// <summary>
        /// Reads the risk lookup through a newly created server.
        /// </summary>
        public DataTable GetRisksLookupTable()
        {
            return GetRisksLookupTable(Utilities.CreateSqlServer());
        }

        /// <summary>
        /// Returns the [HHSRS - Risks] lookup rows with their Risk text, DefaultScore and Compliant
        /// flag. The query has no ORDER BY, so the rows come back in whatever order the database
        /// returns them.
        /// </summary>
        public DataTable GetRisksLookupTable(SQLServer server)
        {
            string strSql = "select [Risk], [DefaultScore], [Compliant] from [HHSRS - Risks];";
            // Any failure of the query is rethrown as a DataAccessException.
            try
            {
                // The table is returned exactly as the server produced it.
                return server.GetDataTable(strSql);
            }
            catch (Exception ex)
            {
                // The select text is attached to the exception.
                throw new DataAccessException(strSql, ex);
            }
        }
    }
}
