/*
 * Builds per-area and per-property appraisal figures from survey tables in SQL Server and maps the
 * result rows into AreaItem and PropertyAppraisal dictionaries. The three area methods share one
 * query shape: outstanding maintenance cost is summed per group, and decent homes cost and SAP
 * totals come from correlated subqueries. Each area query then has its placeholder filled by
 * GetDecentHomesJoin and its rows passed to ToAreaItem. The per-property method fills its filter,
 * grouping and join placeholders in a fixed order before running the query and passing rows to
 * ToPropertyAppraisal. Any failure other than a thread abort is rethrown as DataAccessException
 * carrying the SQL text.
 */
using System;
using System.Collections.Generic;
using System.Data;

using Lifespan.Common;
using Lifespan.Transfer_Objects;

namespace Lifespan.Data_Access_Objects
{
    /// <summary>
    /// Holds no state, so one instance can serve any number of calls; every method builds its own
    /// SQL string and result dictionary.
    /// </summary>
    class PropertyAppraisalDAO
    {
        /// <summary>
        /// Returns one AreaItem per Analysis1Code, keyed by that code. endYear limits which
        /// maintenance items count toward Cost, and appMode chooses which decent homes table feeds
        /// TotalCost.
        /// </summary>
        public Dictionary<int, AreaItem> GetPropertyAppraisalDetailsStreet(SQLServer server, int endYear, SystemSettings.ApplicationMode appMode)
        {
            // The maintenance join keeps its filters in ON rather than WHERE, so a street with no
            // outstanding items still yields a row with a NULL Cost. Only items that are not
            // completed (0 or NULL) and whose ActionYear is at most endYear or unset are summed.
            // With endYear 10, an item with ActionYear 12 is left out. If Cost or ScaffoldCost is
            // NULL, that item adds nothing, because SQL SUM skips NULL terms. TotalCost and the
            // SAP sums use correlated subqueries so the maintenance join rows cannot multiply
            // them.
            string sql = @"SELECT SurveysProperties.[Analysis1Code] AS Code,
                SurveysAnalysis1.[Analysis1Name] AS 'Name',
                SUM(SurveysMaintenanceData.[Cost] + SurveysMaintenanceData.[ScaffoldCost]) AS Cost,

                (
	                SELECT SUM(SurveysDecentHomes2.[TotalCost]) AS TotalCost

	                FROM [Surveys - Properties] AS SurveysProperties2

                    <DecentHomes>
                		
	                WHERE SurveysProperties2.[Analysis1Code] = SurveysProperties.[Analysis1Code]
                	
                ) AS TotalCost,

                (
	                SELECT SUM(RdSAP.[Current_SAPvalue]) AS CurrentSAPValue

	                FROM [Surveys - Properties] AS SurveysProperties2

	                INNER JOIN [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] AS RdSAP
		                ON SurveysProperties2.[PropertyCode] = RdSAP.[PropertyCode]
                		
	                WHERE SurveysProperties2.[Analysis1Code] = SurveysProperties.[Analysis1Code]
                ) AS CurrentSAPValue,

                (
	                SELECT SUM(RdSAP.[Potential_SAPvalue]) AS PotentialSAPValue

	                FROM [Surveys - Properties] AS SurveysProperties2

	                INNER JOIN [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] AS RdSAP
		                ON SurveysProperties2.[PropertyCode] = RdSAP.[PropertyCode]
                		
	                WHERE SurveysProperties2.[Analysis1Code] = SurveysProperties.[Analysis1Code]
                ) AS PotentialSAPValue

                FROM [Surveys - Properties] AS SurveysProperties

                LEFT JOIN [Surveys - Analysis 1] AS SurveysAnalysis1
                    ON SurveysProperties.[Analysis1Code] = SurveysAnalysis1.[Analysis1Code]

                LEFT JOIN [Surveys - Maintenance - Data] AS SurveysMaintenanceData
                    ON SurveysProperties.[PropertyCode] = SurveysMaintenanceData.[PropertyCode]
                    AND (SurveysMaintenanceData.[Completed] = 0 
                    OR SurveysMaintenanceData.[Completed] IS NULL)
                    AND (SurveysMaintenanceData.[ActionYear] <= " + endYear + @"
                    OR SurveysMaintenanceData.[ActionYear] IS NULL)

                GROUP BY SurveysProperties.[Analysis1Code],
                SurveysAnalysis1.[Analysis1Name]

                ORDER BY Code";
            DataTable dt = new DataTable();
            Dictionary<int, AreaItem> results = new Dictionary<int, AreaItem>();

            // Must run before the query: the <DecentHomes> placeholder is not valid SQL. With
            // single set to false, the subquery's SurveysProperties2 alias is joined.
            sql = GetDecentHomesJoin(appMode, sql, "<DecentHomes>", false);

            try
            {
                // Row mapping stays inside the try, so a failure in ToAreaItem, such as a repeated
                // code, is also wrapped with the SQL text.
                dt = server.GetDataTable(sql);
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    ToAreaItem(dt.Rows[i], results);
                }
            }
            catch (System.Threading.ThreadAbortException)
            {
                // Passed on unwrapped so a thread abort is not reported as a data access error.
                throw;
            }
            catch (Exception ex)
            {
                // Wraps the cause together with the exact SQL that was sent, including the
                // substituted endYear and join.
                throw new DataAccessException(sql, ex);
            }

            return results;
        }
        /// <summary>
        /// Same as the street version but grouped by EstateCode, with names taken from the estates
        /// table; the filters on maintenance items and the subquery rules are identical.
        /// </summary>
        public Dictionary<int, AreaItem> GetPropertyAppraisalDetailsEstate(SQLServer server, int endYear, SystemSettings.ApplicationMode appMode)
        {
            string sql = @"SELECT SurveysProperties.[EstateCode] AS Code,
                SurveysEstates.[EstateName] AS 'Name',
                SUM(SurveysMaintenanceData.[Cost] + SurveysMaintenanceData.[ScaffoldCost]) AS Cost,

                (
	                SELECT SUM(SurveysDecentHomes2.[TotalCost]) AS TotalCost

	                FROM [Surveys - Properties] AS SurveysProperties2

                    <DecentHomes>
                		
	                WHERE SurveysProperties2.[EstateCode] = SurveysProperties.[EstateCode]
                	
                ) AS TotalCost,

                (
	                SELECT SUM(RdSAP.[Current_SAPvalue]) AS CurrentSAPValue

	                FROM [Surveys - Properties] AS SurveysProperties2

	                INNER JOIN [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] AS RdSAP
		                ON SurveysProperties2.[PropertyCode] = RdSAP.[PropertyCode]
                		
	                WHERE SurveysProperties2.[EstateCode] = SurveysProperties.[EstateCode]
                ) AS CurrentSAPValue,

                (
	                SELECT SUM(RdSAP.[Potential_SAPvalue]) AS PotentialSAPValue

	                FROM [Surveys - Properties] AS SurveysProperties2

	                INNER JOIN [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] AS RdSAP
		                ON SurveysProperties2.[PropertyCode] = RdSAP.[PropertyCode]
                		
	                WHERE SurveysProperties2.[EstateCode] = SurveysProperties.[EstateCode]
                ) AS PotentialSAPValue

                FROM [Surveys - Properties] AS SurveysProperties

                LEFT JOIN [Surveys - Estates] AS SurveysEstates
                    ON SurveysProperties.[EstateCode] = SurveysEstates.[EstateCode]

                LEFT JOIN [Surveys - Maintenance - Data] AS SurveysMaintenanceData
                    ON SurveysProperties.[PropertyCode] = SurveysMaintenanceData.[PropertyCode]
                    AND (SurveysMaintenanceData.[Completed] = 0 
                    OR SurveysMaintenanceData.[Completed] IS NULL)
                    AND (SurveysMaintenanceData.[ActionYear] <= " + endYear + @"
                    OR SurveysMaintenanceData.[ActionYear] IS NULL)

                GROUP BY SurveysProperties.[EstateCode],
                SurveysEstates.[EstateName]

                ORDER BY Code";

            DataTable dt = new DataTable();
            Dictionary<int, AreaItem> results = new Dictionary<int, AreaItem>();

            // Fills the TotalCost subquery's join; in WHQS mode this also switches the summed
            // column from TotalCost to Cost.
            sql = GetDecentHomesJoin(appMode, sql, "<DecentHomes>", false);

            try
            {
                dt = server.GetDataTable(sql);
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    ToAreaItem(dt.Rows[i], results);
                }
            }
            catch (System.Threading.ThreadAbortException)
            {
                throw;
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }

            return results;
        }
        /// <summary>
        /// Same as the street and estate versions but grouped by DistrictCode, with names from the
        /// districts table.
        /// </summary>
        public Dictionary<int, AreaItem> GetPropertyAppraisalDetailsDistrict(SQLServer server, int endYear, SystemSettings.ApplicationMode appMode)
        {
            string sql = @"SELECT SurveysProperties.[DistrictCode] AS Code,
                SurveysDistricts.[DistrictName] AS 'Name',
                SUM(SurveysMaintenanceData.[Cost] + SurveysMaintenanceData.[ScaffoldCost]) AS Cost,

                (
	                SELECT SUM(SurveysDecentHomes2.[TotalCost]) AS TotalCost

	                FROM [Surveys - Properties] AS SurveysProperties2

                    <DecentHomes>
                		
	                WHERE SurveysProperties2.[DistrictCode] = SurveysProperties.[DistrictCode]
                	
                ) AS TotalCost,

                (
	                SELECT SUM(RdSAP.[Current_SAPvalue]) AS CurrentSAPValue

	                FROM [Surveys - Properties] AS SurveysProperties2

	                INNER JOIN [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] AS RdSAP
		                ON SurveysProperties2.[PropertyCode] = RdSAP.[PropertyCode]
                		
	                WHERE SurveysProperties2.[DistrictCode] = SurveysProperties.[DistrictCode]
                ) AS CurrentSAPValue,

                (
	                SELECT SUM(RdSAP.[Potential_SAPvalue]) AS PotentialSAPValue

	                FROM [Surveys - Properties] AS SurveysProperties2

	                INNER JOIN [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] AS RdSAP
		                ON SurveysProperties2.[PropertyCode] = RdSAP.[PropertyCode]
                		
	                WHERE SurveysProperties2.[DistrictCode] = SurveysProperties.[DistrictCode]
                ) AS PotentialSAPValue

                FROM [Surveys - Properties] AS SurveysProperties

                LEFT JOIN [Surveys - Districts] AS SurveysDistricts
                    ON SurveysProperties.[DistrictCode] = SurveysDistricts.[DistrictCode]

                LEFT JOIN [Surveys - Maintenance - Data] AS SurveysMaintenanceData
                    ON SurveysProperties.[PropertyCode] = SurveysMaintenanceData.[PropertyCode]
                    AND (SurveysMaintenanceData.[Completed] = 0 
                    OR SurveysMaintenanceData.[Completed] IS NULL)
                    AND (SurveysMaintenanceData.[ActionYear] <= " + endYear + @"
                    OR SurveysMaintenanceData.[ActionYear] IS NULL)

                GROUP BY SurveysProperties.[DistrictCode],
                SurveysDistricts.[DistrictName]

                ORDER BY Code";
            DataTable dt = new DataTable();
            Dictionary<int, AreaItem> results = new Dictionary<int, AreaItem>();

            // Same substitution as the other area queries; without it the subquery would hold the
            // literal placeholder.
            sql = GetDecentHomesJoin(appMode, sql, "<DecentHomes>", false);

            try
            {
                dt = server.GetDataTable(sql);
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    ToAreaItem(dt.Rows[i], results);
                }

            }
            catch (System.Threading.ThreadAbortException)
            {
                throw;
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }

            return results;
        }
        /// <summary>
        /// Returns one PropertyAppraisal per PropertyCode. Rows are grouped by property together
        /// with its single decent homes and RdSAP values, so a property matching several RdSAP or
        /// decent homes rows yields several rows, which ToPropertyAppraisal folds into one entry.
        /// </summary>
        public Dictionary<int, PropertyAppraisal> GetPropertyAppraisalDetails(SQLServer server, string filter, int endYear, SystemSettings.ApplicationMode appMode)
        {
            // Cost, MaxCost and MinCost aggregate the outstanding maintenance items for each
            // property; the ON conditions match the area queries. The three placeholders are all
            // replaced below before the text is sent.
            string sql = @"SELECT SurveysProperties.[UPRN],
                    SurveysProperties.[CloneType],
                    SurveysProperties.[SurveyDate],
                    SurveysProperties.[PropertyCode],
                    Analysis1.[Analysis1Name],
                    SUM(SurveysMaintenanceData.[Cost] + SurveysMaintenanceData.[ScaffoldCost]) AS Cost,
                    MAX(SurveysMaintenanceData.[Cost] + SurveysMaintenanceData.[ScaffoldCost]) AS MaxCost,
                    MIN(SurveysMaintenanceData.[Cost] + SurveysMaintenanceData.[ScaffoldCost]) AS MinCost,
                    SurveysDecentHomes.[TotalCost] AS TotalCost,
                    RdSAP.[Current_SAPvalue],
                    RdSAP.[Potential_SAPvalue],
                    SurveysDistricts.[DistrictName],
                    SurveysEstates.[EstateName],
                    Analysis2.[Analysis2Name],
                    SurveysDistricts.[DistrictCode],
                    SurveysEstates.[EstateCode],
                    Analysis1.[Analysis1Code],
                    dbo.fnFormatAddress(SurveysProperties.[Address1], SurveysProperties.[Address2], 
                        SurveysProperties.[Town], SurveysProperties.[County], SurveysProperties.[Postcode]) As 'Address'

                    FROM [Surveys - Properties] AS SurveysProperties

                    LEFT JOIN [Surveys - Districts] AS SurveysDistricts
                        ON SurveysProperties.[DistrictCode] = SurveysDistricts.[DistrictCode]

                    LEFT JOIN [Surveys - Estates] AS SurveysEstates
                        ON SurveysProperties.[EstateCode] = SurveysEstates.[EstateCode]

                    LEFT JOIN [Surveys - Analysis 2] AS Analysis2
                        ON SurveysProperties.[Analysis2Code] = Analysis2.[Analysis2Code]

                    LEFT JOIN [Surveys - Analysis 1] AS Analysis1
                        ON SurveysProperties.[Analysis1Code] = Analysis1.[Analysis1Code]

                    LEFT JOIN [Surveys - Maintenance - Data] AS SurveysMaintenanceData
                        ON SurveysProperties.[PropertyCode] = SurveysMaintenanceData.[PropertyCode]
                        AND (SurveysMaintenanceData.[Completed] = 0 
                        OR SurveysMaintenanceData.[Completed] IS NULL)
                        AND (SurveysMaintenanceData.[ActionYear] <= " + endYear + @"
                        OR SurveysMaintenanceData.[ActionYear] IS NULL)

                    <DecentHomes>

                    LEFT JOIN [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] AS RdSAP
                        ON SurveysProperties.[PropertyCode] = RdSAP.[PropertyCode]

                    <Filter>
                            
                    <OrderBy>";

            DataTable dt = new DataTable();
            Dictionary<int, PropertyAppraisal> results = new Dictionary<int, PropertyAppraisal>();

            // A filter that is null, empty or only a line break adds no WHERE clause, so every
            // property is returned.
            if (String.IsNullOrEmpty(filter) || filter == Environment.NewLine)
            {
                sql = sql.Replace("<Filter>", String.Empty);
            }
            else
            {
                // The filter text is placed straight after FROM [Surveys - Properties] inside an
                // IN subquery, so it must be SQL that can follow that table name, such as a WHERE
                // clause.
                sql = sql.Replace("<Filter>", @"WHERE SurveysProperties.[PropertyCode] IN 
                        (SELECT [Surveys - Properties].[PropertyCode] 

                        FROM [Surveys - Properties] " + filter + ")");
            }

            // Fills the <OrderBy> placeholder with a GROUP BY listing every selected column that
            // is not aggregated, which SQL Server requires alongside SUM, MAX and MIN. This
            // replace must come before GetDecentHomesJoin so that the WHQS column rename also
            // reaches the GROUP BY.
            sql = sql.Replace("<OrderBy>", @"GROUP BY SurveysProperties.[UPRN],
                    SurveysProperties.[PropertyCode],
                    SurveysProperties.[CloneType],
                    SurveysProperties.[SurveyDate],
                    Analysis1.[Analysis1Name],
                    SurveysDecentHomes.[TotalCost],
                    RdSAP.[Current_SAPvalue],
                    RdSAP.[Potential_SAPvalue],
                    SurveysDistricts.[DistrictName],
                    SurveysEstates.[EstateName],
                    Analysis2.[Analysis2Name],
                    SurveysDistricts.[DistrictCode],
                    SurveysEstates.[EstateCode],
                    Analysis1.[Analysis1Code],
                    dbo.fnFormatAddress(SurveysProperties.[Address1], SurveysProperties.[Address2], 
                        SurveysProperties.[Town], SurveysProperties.[County], SurveysProperties.[Postcode])");

            // With single set to true, the decent homes table is LEFT JOINed to each property
            // directly. A property with no decent homes row is then kept with a NULL TotalCost.
            sql = GetDecentHomesJoin(appMode, sql, "<DecentHomes>", true);

            try
            {
                dt = server.GetDataTable(sql);
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    // Rows are visited in the order the server returns them, since no ORDER BY is
                    // added; for a property with several rows, the last one wins for most fields.
                    ToPropertyAppraisal(dt.Rows[i], results);
                }
            }
            catch (System.Threading.ThreadAbortException)
            {
                throw;
            }
            catch (Exception ex)
            {
                throw new DataAccessException(sql, ex);
            }
            
            return results;
        }
        /// <summary>
        /// Returns sql with placeHolder replaced by a join to either [Surveys - Decent Homes 2] or
        /// [Surveys - WHQS]. When single is true it uses the SurveysDecentHomes alias and a LEFT
        /// JOIN on SurveysProperties. Otherwise it uses SurveysDecentHomes2 and an INNER JOIN on
        /// SurveysProperties2, matching the area subqueries.
        /// </summary>
        private string GetDecentHomesJoin(SystemSettings.ApplicationMode appMode, string sql, string placeHolder, bool single)
        {
            string join = String.Empty;
            
            if (single)
            {
                join = @"LEFT JOIN [Surveys - Decent Homes 2] AS SurveysDecentHomes
                    ON SurveysProperties.[PropertyCode] = SurveysDecentHomes.[PropertyCode]";

                // The WHQS table names its figure Cost, so column references are rewritten. The AS
                // TotalCost alias is untouched, so readers still find a TotalCost column.
                if (appMode == SystemSettings.ApplicationMode.WHQS)
                {
                    join = @"LEFT JOIN [Surveys - WHQS] AS SurveysDecentHomes
                        ON SurveysProperties.[PropertyCode] = SurveysDecentHomes.[PropertyCode]";

                    // Matches only the SurveysDecentHomes alias with a dot, so SurveysDecentHomes2
                    // references are not affected here.
                    sql = sql.Replace("SurveysDecentHomes.[TotalCost]", "SurveysDecentHomes.[Cost]");
                }
            }
            else
            {
                join = @"INNER JOIN [Surveys - Decent Homes 2] AS SurveysDecentHomes2
                    ON SurveysProperties2.[PropertyCode] = SurveysDecentHomes2.[PropertyCode]";

                if (appMode == SystemSettings.ApplicationMode.WHQS)
                {
                    join = @"INNER JOIN [Surveys - WHQS] AS SurveysDecentHomes2
                        ON SurveysProperties2.[PropertyCode] = SurveysDecentHomes2.[PropertyCode]";

                    // Rewrites only the subquery alias used by the area queries; nothing else in
                    // those queries references that column.
                    sql = sql.Replace("SurveysDecentHomes2.[TotalCost]", "SurveysDecentHomes2.[Cost]");
                }
            }

            // Replaces every occurrence of the placeholder. Each query here contains it exactly
            // once.
            return sql.Replace(placeHolder, join);
        }
        /// <summary>
        /// Maps one area row and adds it under its Code. Dictionary.Add throws on a repeated code,
        /// which the calling method wraps in DataAccessException.
        /// </summary>
        private void ToAreaItem(DataRow row, Dictionary<int, AreaItem> results)
        {
            AreaItem areaItem = new AreaItem();
            areaItem.Name = ConvertAdapter.ToString(row["Name"]);
            areaItem.Code = ConvertAdapter.ToInt32(row["Code"]);

            // A NULL Cost, meaning no outstanding maintenance in the area, leaves Cost at whatever
            // AreaItem gives it by default.
            if (row["Cost"] != DBNull.Value)
            {
                areaItem.Cost = ConvertAdapter.ToFloat(row["Cost"]);
            }
            if (row["TotalCost"] != DBNull.Value)
            {
                areaItem.TotalCost = ConvertAdapter.ToFloat(row["TotalCost"]);
            }
            // DataRow column lookup ignores case, so CurrentSAPvalue and CurrentSAPValue reach the
            // same column. The difference is set only when both sums are present.
            if (row["CurrentSAPValue"] != DBNull.Value
                && row["PotentialSAPvalue"] != DBNull.Value)
            {
                float currentSAP = ConvertAdapter.ToFloat(row["CurrentSAPvalue"]);
                float potentialSAP = ConvertAdapter.ToFloat(row["PotentialSAPvalue"]);

                // Gives the total SAP gain across the area; for example, a current sum of 55 and a
                // potential sum of 72 give 17.
                areaItem.SAPDifference = potentialSAP - currentSAP;
            }

            results.Add(areaItem.Code, areaItem);
        }
        /// <summary>
        /// Merges rows by PropertyCode: the first row creates the entry, and any later row for the
        /// same property is written over it field by field.
        /// </summary>
        private void ToPropertyAppraisal(DataRow row, Dictionary<int, PropertyAppraisal> results)
        {
            int propCode = ConvertAdapter.ToInt32(row["PropertyCode"]);
            PropertyAppraisal appraisal;

            // A later row overwrites the text and code fields, but cost and SAP fields are set
            // only when that row's values are non-NULL, so earlier figures survive a NULL.
            if (results.ContainsKey(propCode))
            {
                appraisal = results[propCode];
                PopulatePropertyAppr(row, appraisal);
            }
            else
            {
                PropertyAppraisal newAppraisal = new PropertyAppraisal();
                PopulatePropertyAppr(row, newAppraisal);

                results.Add(propCode, newAppraisal);
            }
        }
        /// <summary>
        /// Copies the descriptive columns first; the grouped figures follow in the guarded blocks
        /// below.
        /// </summary>
        private void PopulatePropertyAppr(DataRow row, PropertyAppraisal data)
        {
            data.Address = ConvertAdapter.ToString(row["Address"]);
            data.DistrictCode = ConvertAdapter.ToInt32(row["DistrictCode"]);
            data.EstateCode = ConvertAdapter.ToInt32(row["EstateCode"]);
            data.StreetCode = ConvertAdapter.ToInt32(row["Analysis1Code"]);
            data.UPRN = ConvertAdapter.ToString(row["UPRN"]);
            data.Category = ConvertAdapter.ToString(row["Analysis2Name"]);
            data.District = ConvertAdapter.ToString(row["DistrictName"]);
            data.Estate = ConvertAdapter.ToString(row["EstateName"]);
            data.Street = ConvertAdapter.ToString(row["Analysis1Name"]);
            data.Status = ConvertAdapter.ToString(row["CloneType"]);
            data.SurveyDate = ConvertAdapter.ToDateTime(row["SurveyDate"]);

            // Capital Investment and Decent Homes/WHQS.
            if (row["Cost"] != DBNull.Value)
            {
                // For one property, Expenditure is the summed outstanding cost; Lowest and Highest
                // are the cheapest and dearest single items.
                data.CapitalInvestmentExpenditure = ConvertAdapter.ToFloat(row["Cost"]);
                data.CapitalInvestmentLowest = ConvertAdapter.ToFloat(row["MinCost"]);
                data.CapitalInvestmentHighest = ConvertAdapter.ToFloat(row["MaxCost"]);
                // Average is given the summed expenditure rather than a per-item mean.
                data.CapitalInvestmentAverage = data.CapitalInvestmentExpenditure.Value;
            }
            if (row["TotalCost"] != DBNull.Value)
            {
                // A property has one decent homes figure per row, so Expenditure, Lowest, Highest
                // and Average all take that same value; in WHQS mode it comes from the renamed
                // Cost column.
                data.DecentHomesExpenditure = ConvertAdapter.ToFloat(row["TotalCost"]);
                data.DecentHomesLowest = ConvertAdapter.ToFloat(row["TotalCost"]);
                data.DecentHomesHighest = ConvertAdapter.ToFloat(row["TotalCost"]);
                data.DecentHomesAverage = data.DecentHomesExpenditure.Value;
            }

            // RdSAP.
            if (row["Current_SAPvalue"] != DBNull.Value
                && row["Potential_SAPvalue"] != DBNull.Value)
            {
                // Both values are read only after the check above proves neither is NULL.
                float current = ConvertAdapter.ToFloat(row["Current_SAPvalue"]);
                float potential = ConvertAdapter.ToFloat(row["Potential_SAPvalue"]);

                data.RdSAPDifference = potential - current;

                // As with decent homes, a single property's difference fills Lowest, Highest and
                // Average alike; for example, current 48 and potential 70 set all three to 22.
                data.RdSAPLowest = data.RdSAPDifference.Value;
                data.RdSAPHighest = data.RdSAPDifference.Value;
                data.RdSAPAverage = data.RdSAPDifference.Value;
            }
        }
    }
}
