/*
 * Builds and runs a maintenance modelling report that spreads uncompleted, non-repair survey
 * maintenance costs over a year range and totals them for each grouping. BuildReportQuery
 * assembles the SQL from the groupings, filters and exclusions. RunReportQuery runs that SQL, or
 * reuses the cached table, then walks the ordered rows and adds Replace costs into Investment,
 * Compliance, Future and Total columns for each year of each grouping row. It finishes by
 * inserting a grand-totals row at index 0, which GenerateTotalsChart plots, while
 * GenerateReportChart plots every row after it. IsLinkedToCompliance picks a set of rate flags by
 * SystemSettings.DecentHomesVersion, and the other two queries list the properties that fall
 * within the same year range, filters and exclusions.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.Data;
using Lifespan.Common;
using Lifespan.Business_Objects;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using System.Data.SqlServerCe;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Marked serializable and saved or loaded as XML through SerialiseCustomReport and
    /// DeserialiseCustomReport. Every query, column loop and chart loop walks the years from
    /// StartYear up to and including EndYear.
    /// </summary>
    [Serializable]
    public class MaintenanceModellingReport : AbstractReport 
    {
        /// <summary>
        /// Inclusive bounds of the modelled years. They go straight into the SQL between clause and
        /// drive every per-year column loop, so EndYear - StartYear + 1 is the number of year
        /// groups of columns.
        /// </summary>
        public int StartYear;
        public int EndYear;

        /// <summary>
        /// Raw query result from the last non-cached run. RunReportQuery(true) reuses it instead of
        /// querying again, so it must already be filled before a cached run.
        /// </summary>
        public DataTable table;

        /// <summary>
        /// Defaults to a ten-year window: if the current year is Y, StartYear is Y and EndYear is Y
        /// + 9, which gives ten year groups of columns.
        /// </summary>
        public MaintenanceModellingReport()
        {
            // ReportType holds the enum member's name as a string, not the enum value.
            this.ReportType = CustomReportFactory.ReportType.MaintenanceModel.ToString();
            this.StartYear = System.DateTime.Now.Year;
            this.EndYear = System.DateTime.Now.Year + 9;
        }

        /// <summary>
        /// Returns the report SQL with the grouping fields first in both the select and the order
        /// by, followed by the property, maintenance, condition and rates columns. Rows are limited
        /// to uncompleted items with ActionYear between StartYear and EndYear, an ActionType other
        /// than Repair, and the report's filters and exclusions.
        /// </summary>
        public override string BuildReportQuery()
        {
            // modules names the tables this query joins itself and is passed to BuildQueryJoins
            // when the remaining joins are built.
            ArrayList modules = new ArrayList();
            modules.Add("Surveys - Properties");
            modules.Add("Surveys - Maintenance - Data");
            modules.Add("Lookup - Condition Codes");

            string filters = this.ReportFilters.BuildDatabaseQuery();

            // Non-empty filters are wrapped in parentheses and followed by 'and', so an or inside
            // them cannot merge with the exclusions clause. Empty filters add nothing, and the
            // where clause goes straight on to the exclusions.
            if (!String.IsNullOrEmpty(filters))
            {
                filters = "(" + filters + ") and ";
            }

            // The grouping fields lead the order by so that the rows of one group arrive one after
            // another, which the group-change check in RunReportQuery depends on. The DH and R
            // columns must stay selected because the compliance checks read each one by name, and
            // indexing a missing column throws. The text before the exclusions ends in 'and', so
            // Exclusions.BuildDatabaseQuery has to produce a condition.
            return	@"

select " + this.ReportGroupings.BuildSelectQueryFieldList() + @" 

[Surveys - Properties].[PropertyCode],
[Surveys - Maintenance - Data].[RatesHeaderCode],
[Surveys - Maintenance - Data].[RatesDataCode],
[Surveys - Maintenance - Data].[MaintenanceHeaderCode],
[Surveys - Maintenance - Data].[ActionType], 
[Surveys - Maintenance - Data].[ConditionCode],
[Lookup - Condition Codes].[Condition],
[Surveys - Maintenance - Data].[ActionYear], 
[Surveys - Maintenance - Data].[Cost],
[Surveys - Maintenance - Data].[Quantity], 
[Surveys - Maintenance - Data].[CostOverride], 

[Lookup - Rates Data].[DH2Key1],
[Lookup - Rates Data].[DH2Key2],
[Lookup - Rates Data].[DH2Key3],
[Lookup - Rates Data].[DH2Key4],
[Lookup - Rates Data].[DH2Key5],
[Lookup - Rates Data].[DH2Key6],
[Lookup - Rates Data].[DH2Key7],
[Lookup - Rates Data].[DH2Key8],
[Lookup - Rates Data].[DH2Key9],
[Lookup - Rates Data].[DH2Key10],
[Lookup - Rates Data].[DH2Key11],
[Lookup - Rates Data].[DH2Other1],
[Lookup - Rates Data].[DH2Other2],
[Lookup - Rates Data].[DH2Other3],
[Lookup - Rates Data].[DH3_1],
[Lookup - Rates Data].[DH3_2],
[Lookup - Rates Data].[DH3_3],
[Lookup - Rates Data].[DH3_4],
[Lookup - Rates Data].[DH3_5],
[Lookup - Rates Data].[DH3_6],
[Lookup - Rates Data].[DH4_1],
[Lookup - Rates Data].[DH4_2],
[Lookup - Rates Data].[DH4_3],

[Lookup - Rates Data].[R1_1],
[Lookup - Rates Data].[R1_2],
[Lookup - Rates Data].[R1_3],
[Lookup - Rates Data].[R1_4],
[Lookup - Rates Data].[R1_5],
[Lookup - Rates Data].[R1_6],
[Lookup - Rates Data].[R1_7],
[Lookup - Rates Data].[R1_8],
[Lookup - Rates Data].[R1_9],
[Lookup - Rates Data].[R1_10],
[Lookup - Rates Data].[R2_1],
[Lookup - Rates Data].[R2_2],
[Lookup - Rates Data].[R2_3],
[Lookup - Rates Data].[R2_4],
[Lookup - Rates Data].[R2_5],
[Lookup - Rates Data].[R2_6],
[Lookup - Rates Data].[R2_7],
[Lookup - Rates Data].[R2_7a],
[Lookup - Rates Data].[R2_8],
[Lookup - Rates Data].[R2_9],
[Lookup - Rates Data].[R2_10],
[Lookup - Rates Data].[R2_11],
[Lookup - Rates Data].[R2_12],
[Lookup - Rates Data].[R2_13],
[Lookup - Rates Data].[R2_14],
[Lookup - Rates Data].[R2_15],
[Lookup - Rates Data].[R2_16],
[Lookup - Rates Data].[R2_17],
[Lookup - Rates Data].[R3_1],
[Lookup - Rates Data].[R3_2],
[Lookup - Rates Data].[R3_3],
[Lookup - Rates Data].[R3_4],
[Lookup - Rates Data].[R3_5],
[Lookup - Rates Data].[R3_6],
[Lookup - Rates Data].[R3_7],
[Lookup - Rates Data].[R3_8],
[Lookup - Rates Data].[R3_9],
[Lookup - Rates Data].[R3_10],
[Lookup - Rates Data].[R3_10a],
[Lookup - Rates Data].[R4_1],
[Lookup - Rates Data].[R4_2],
[Lookup - Rates Data].[R4_3],
[Lookup - Rates Data].[R4_4],
[Lookup - Rates Data].[R4_5],
[Lookup - Rates Data].[R4_6],
[Lookup - Rates Data].[R4_7],
[Lookup - Rates Data].[R4_8],
[Lookup - Rates Data].[R4_9],
[Lookup - Rates Data].[R4_10],
[Lookup - Rates Data].[R4_11],
[Lookup - Rates Data].[R5_1],
[Lookup - Rates Data].[R6_1],
[Lookup - Rates Data].[R6_2],
[Lookup - Rates Data].[R6_3],
[Lookup - Rates Data].[R6_4],
[Lookup - Rates Data].[R6_5],
[Lookup - Rates Data].[R6_6],
[Lookup - Rates Data].[R6_7],
[Lookup - Rates Data].[R6_8],
[Lookup - Rates Data].[R7_1],
[Lookup - Rates Data].[R7_2],
[Lookup - Rates Data].[R7_3],
[Lookup - Rates Data].[R7_4],
[Lookup - Rates Data].[R7_5],
[Lookup - Rates Data].[R7_6],
[Lookup - Rates Data].[R7_7],
[Lookup - Rates Data].[R7_8],
[Lookup - Rates Data].[R7_9]


from 

[Surveys - Maintenance - Data] 
inner join [Lookup - Condition Codes] on [Lookup - Condition Codes].[ConditionCode] = [Surveys - Maintenance - Data].[ConditionCode] 
inner join [Lookup - Rates Data] on [Lookup - Rates Data].[RatesDataCode] = [Surveys - Maintenance - Data].[RatesDataCode] 
inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - Maintenance - Data].[PropertyCode] " + this.BuildQueryJoins(modules) + @"

where 

[Surveys - Maintenance - Data].Completed = 0 and
[Surveys - Maintenance - Data].ActionYear between " + this.StartYear + @" and " + this.EndYear + @" and 

[Surveys - Maintenance - Data].ActionType <> 'Repair' and " + filters + this.Exclusions.BuildDatabaseQuery() + @"

order by " + this.ReportGroupings.BuildDatabaseQueryFieldList() + @"

[Surveys - Properties].[PropertyCode],
[Surveys - Maintenance - Data].[RatesHeaderCode],
[Surveys - Maintenance - Data].[MaintenanceHeaderCode],
[Surveys - Maintenance - Data].[ActionYear]

";
        }

        /// <summary>
        /// Always reloads from the database by passing false to the overload.
        /// </summary>
        public override void RunReportQuery()
        {
            RunReportQuery(false);
        }

        /// <summary>
        /// Builds ReportTable from the query rows. The parameter is typed object but is unboxed
        /// with a cast to bool, so it must be a boxed bool; true reuses table from an earlier run.
        /// Exceptions other than the disposed-object case go to Utilities.HandleException, and the
        /// finally block calls Cancelled and disposes the connection on every path, success
        /// included.
        /// </summary>
        public void RunReportQuery(object UseCachedData)
        {
            // Created before the try so that the finally block can dispose it.
            SQLServer LifespanSQLServer = Utilities.CreateSqlServer();

            try
            {
                // Skipped on a cached run, where table keeps the rows of the previous query.
                if (!(bool)UseCachedData)
                {
                    this.UpdateProgress("Loading Data...", false);
                    // The SQL is rebuilt only on a non-cached run, so a cached run keeps the old
                    // rows even if StartYear, EndYear, the filters or the groupings have changed
                    // since.
                    this.table = LifespanSQLServer.GetDataTable(BuildReportQuery());
                }

                // Progress is sized to the number of source rows, and the loop below reports one
                // step per row.
                this.ResetProgress(this.table.Rows.Count, 1);

                // ReportTable and LastGroupingRow are reset so that a rerun, cached or not, starts
                // from empty output with no previous group.
                this.ReportTable = new DataTable();
                this.LastGroupingRow = null;
                Hashtable data = new Hashtable();
                // AnnSums maps a year, held as a short, to the current group's Replace cost for
                // that year. It is passed to AnnualisedCost when the group closes and is then
                // replaced with an empty table.
                Hashtable AnnSums = new Hashtable();

                // Fetched once per run. A row whose ConditionCode equals this value is counted as
                // Future.
                int DefaultConditionCode = (new RatesDao()).GetDefaultConditionCode(LifespanSQLServer);

                // Called before the value columns below are added, so any columns it creates sit
                // ahead of Ann Sum in ReportTable.
                InitialiseReportGroupings();

                //Calculate Each possible column
                //Create Columns
                ReportTable.Columns.Add("Ann Sum");
                // Each value column added to ReportTable gets a matching data key, because the
                // flush code copies data into a row under the same names.
                data.Add("Ann Sum", 0);

                // For each year, the three (Changed) columns come first when present, then
                // Investment, Compliance, Future and Total. A ten-year range gives 40 year columns
                // plus Ann Sum, or 70 plus Ann Sum when a Moved column exists.
                for (int i = this.StartYear; i < this.EndYear + 1; i++)
                {
                    // Moved is not in the fixed select list, so it can only arrive through the
                    // grouping select fields. The same Contains check guards every read and write
                    // of the (Changed) columns.
                    if (this.table.Columns.Contains("Moved"))
                    {
                        ReportTable.Columns.Add(i.ToString() + ":Investment (Changed)");
                        data.Add(i.ToString() + ":Investment (Changed)", 0);

                        ReportTable.Columns.Add(i.ToString() + ":Compliance (Changed)");
                        data.Add(i.ToString() + ":Compliance (Changed)", 0);

                        ReportTable.Columns.Add(i.ToString() + ":Future (Changed)");
                        data.Add(i.ToString() + ":Future (Changed)", 0);
                    }


                    ReportTable.Columns.Add(i.ToString() + ":Investment");
                    data.Add(i.ToString() + ":Investment", 0);

                    ReportTable.Columns.Add(i.ToString() + ":Compliance");
                    data.Add(i.ToString() + ":Compliance", 0);

                    ReportTable.Columns.Add(i.ToString() + ":Future");
                    data.Add(i.ToString() + ":Future", 0);

                    ReportTable.Columns.Add(i.ToString() + ":Total");
                    data.Add(i.ToString() + ":Total", 0);
                }

                // Because rows arrive sorted by the groupings, a group ends when a row no longer
                // equals the last one. At that point the previous group's sums are written out and
                // reset before the next grouping row is generated.
                for (int row = 0; row < this.table.Rows.Count; row++)
                {
                    // Reports progress once per source row, before any grouping or cost work for
                    // that row.
                    this.UpdateProgress("Compiling Report...", true);

                    if (!this.EqualsLastRow(this.table.Rows[row]))
                    {
                        // Row 0 has no previous group to write out, so the flush is skipped for
                        // it.
                        if (row > 0)
                        {
                            // Copies each year's sums into the last row of ReportTable, which is
                            // the grouping row of the group just finished, then zeroes them for
                            // the next group.
                            for (int i = this.StartYear; i < this.EndYear + 1; i++)
                            {
                                if (this.table.Columns.Contains("Moved"))
                                {
                                    this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][i.ToString() + ":Investment (Changed)"] = data[i.ToString() + ":Investment (Changed)"];
                                    this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][i.ToString() + ":Compliance (Changed)"] = data[i.ToString() + ":Compliance (Changed)"];
                                    this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][i.ToString() + ":Future (Changed)"] = data[i.ToString() + ":Future (Changed)"];
                                }

                                this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][i.ToString() + ":Investment"] = data[i.ToString() + ":Investment"];
                                this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][i.ToString() + ":Compliance"] = data[i.ToString() + ":Compliance"];
                                this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][i.ToString() + ":Future"] = data[i.ToString() + ":Future"];
                                this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][i.ToString() + ":Total"] = data[i.ToString() + ":Total"];

                                if (this.table.Columns.Contains("Moved"))
                                {
                                    data[i.ToString() + ":Investment (Changed)"] = 0;
                                    data[i.ToString() + ":Compliance (Changed)"] = 0;
                                    data[i.ToString() + ":Future (Changed)"] = 0;
                                }

                                data[i.ToString() + ":Investment"] = 0;
                                data[i.ToString() + ":Compliance"] = 0;
                                data[i.ToString() + ":Future"] = 0;
                                data[i.ToString() + ":Total"] = 0;
                            }

                            // The group's Ann Sum comes from MaintenanceBusObj.AnnualisedCost over
                            // the per-year costs in AnnSums for StartYear to EndYear. AnnSums is
                            // then replaced so that the next group starts empty.
                            this.ReportTable.Rows[this.ReportTable.Rows.Count - 1]["Ann Sum"] = (new MaintenanceBusObj()).AnnualisedCost(AnnSums, this.StartYear, this.EndYear, false);
                            AnnSums = new Hashtable();
                        }

                        // Starts the new group's output row, and the costs from this row onward
                        // are written to it at the next flush.
                        this.GenerateGroupingRow(this.table.Rows[row]);
                    }

                    //calc the data
                    if (ConvertAdapter.ToString(this.table.Rows[row]["ActionType"]) == "Replace")
                    {
                        // Only Replace rows add cost. Other action types can still open grouping
                        // rows above but add nothing to the sums, and Repair rows never get here
                        // because the query excludes them. The ActionYear text forms the column
                        // key, so ActionYear Y with Cost 100 adds 100 to data["Y:Total"].
                        string year = ConvertAdapter.ToString(this.table.Rows[row]["ActionYear"]);
                        // Each Replace cost is added once to the year's Total and once to exactly
                        // one category column. So a year's Total always equals its Investment,
                        // Compliance and Future columns plus their (Changed) variants.
                        double cost = ConvertAdapter.ToDouble(this.table.Rows[row]["Cost"]);

                        //Add Total Column
                        data[year + ":Total"] = ConvertAdapter.ToDouble(data[year + ":Total"]) + cost;

                        // suffix sends the cost to the (Changed) variant of its category when the
                        // row's Moved flag is true. Total has no (Changed) variant and takes the
                        // cost either way.
                        string suffix = string.Empty;
                        if (this.table.Columns.Contains("Moved") && ConvertAdapter.ToBoolean(this.table.Rows[row]["Moved"]))
                        {
                            suffix = " (Changed)";
                        }

                        // The order of these checks matters: the default condition code wins even
                        // when compliance flags are set, then any compliance flag, and otherwise
                        // the cost counts as Investment. For example, a row with the default code
                        // and DH2Key1 true counts as Future.
                        if (ConvertAdapter.ToInt32(this.table.Rows[row]["ConditionCode"]) == DefaultConditionCode)
                        {
                            //Add Future
                            data[year + ":Future" + suffix] = ConvertAdapter.ToDouble(data[year + ":Future" + suffix]) + cost;
                        }
                        else if (this.IsLinkedToCompliance(this.table.Rows[row]))
                        {
                            //Add Compliance
                            data[year + ":Compliance" + suffix] = ConvertAdapter.ToDouble(data[year + ":Compliance" + suffix]) + cost;
                        }
                        else
                        {
                            //Add Investment
                            data[year + ":Investment" + suffix] = ConvertAdapter.ToDouble(data[year + ":Investment" + suffix]) + cost;
                        }

                        //Add to Ann Hash for group so we can resume in the next grouping up
                        if (AnnSums.ContainsKey(ConvertAdapter.ToInt16(year)))
                        {
                            // Keys always go through ToInt16, because a Hashtable treats a boxed
                            // short and a boxed int of the same value as different keys. Mixing
                            // the two types would split one year into two entries.
                            AnnSums[ConvertAdapter.ToInt16(year)] = ConvertAdapter.ToDouble(AnnSums[ConvertAdapter.ToInt16(year)]) + cost;
                        }
                        else
                        {
                            // First cost for this year in the group; costs of 100 and then 50 in
                            // year Y leave AnnSums[Y] at 150.
                            AnnSums.Add(ConvertAdapter.ToInt16(year), cost);
                        }
                    }
                }

                // When the query returns no rows, the report table has no data rows and no totals
                // row, and the totals chart is left empty.
                if (this.table.Rows.Count > 0)
                {
                    //Add Last Rows
                    for (int i = this.StartYear; i < this.EndYear + 1; i++)
                    {
                        // The loop writes a group out only when the next group starts, so the last
                        // group's sums are written here, after the loop.
                        if (this.table.Columns.Contains("Moved"))
                        {
                            this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][i.ToString() + ":Investment (Changed)"] = data[i.ToString() + ":Investment (Changed)"];
                            this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][i.ToString() + ":Compliance (Changed)"] = data[i.ToString() + ":Compliance (Changed)"];
                            this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][i.ToString() + ":Future (Changed)"] = data[i.ToString() + ":Future (Changed)"];
                        }

                        this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][i.ToString() + ":Investment"] = data[i.ToString() + ":Investment"];
                        this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][i.ToString() + ":Compliance"] = data[i.ToString() + ":Compliance"];
                        this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][i.ToString() + ":Future"] = data[i.ToString() + ":Future"];
                        this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][i.ToString() + ":Total"] = data[i.ToString() + ":Total"];
                    }
                    // Computed the same way as for the earlier groups, from the last group's
                    // AnnSums.
                    this.ReportTable.Rows[this.ReportTable.Rows.Count - 1]["Ann Sum"] = (new MaintenanceBusObj()).AnnualisedCost(AnnSums, this.StartYear, this.EndYear, false);
                    AnnSums = new Hashtable();

                    //Reset Hash
                    for (int i = this.StartYear; i < this.EndYear + 1; i++)
                    {
                        // data is zeroed here and reused as the accumulator for the grand totals.
                        if (this.table.Columns.Contains("Moved"))
                        {
                            data[i.ToString() + ":Investment (Changed)"] = 0;
                            data[i.ToString() + ":Compliance (Changed)"] = 0;
                            data[i.ToString() + ":Future (Changed)"] = 0;
                        }

                        data[i.ToString() + ":Investment"] = 0;
                        data[i.ToString() + ":Compliance"] = 0;
                        data[i.ToString() + ":Future"] = 0;
                        data[i.ToString() + ":Total"] = 0;
                    }

                    // Ann Sum is never changed during the group loop, but it is reset here too
                    // before it collects the sum of the group Ann Sums.
                    data["Ann Sum"] = 0;

                    //Create Grand totals Hashtable
                    for (int i = 0; i < this.ReportTable.Rows.Count; i++)
                    {
                        // Sums each value column down every ReportTable row. The totals row is not
                        // inserted yet, so it is not counted; two groups with Y:Total 150 and 200
                        // give a Y:Total of 350.
                        for (int j = this.StartYear; j < this.EndYear + 1; j++)
                        {
                            if (this.table.Columns.Contains("Moved"))
                            {
                                data[j.ToString() + ":Investment (Changed)"] = ConvertAdapter.ToDouble(data[j.ToString() + ":Investment (Changed)"]) + ConvertAdapter.ToDouble(this.ReportTable.Rows[i][j.ToString() + ":Investment (Changed)"]);
                                data[j.ToString() + ":Compliance (Changed)"] = ConvertAdapter.ToDouble(data[j.ToString() + ":Compliance (Changed)"]) + ConvertAdapter.ToDouble(this.ReportTable.Rows[i][j.ToString() + ":Compliance (Changed)"]);
                                data[j.ToString() + ":Future (Changed)"] = ConvertAdapter.ToDouble(data[j.ToString() + ":Future (Changed)"]) + ConvertAdapter.ToDouble(this.ReportTable.Rows[i][j.ToString() + ":Future (Changed)"]);
                            }

                            data[j.ToString() + ":Investment"] = ConvertAdapter.ToDouble(data[j.ToString() + ":Investment"]) + ConvertAdapter.ToDouble(this.ReportTable.Rows[i][j.ToString() + ":Investment"]);
                            data[j.ToString() + ":Compliance"] = ConvertAdapter.ToDouble(data[j.ToString() + ":Compliance"]) + ConvertAdapter.ToDouble(this.ReportTable.Rows[i][j.ToString() + ":Compliance"]);
                            data[j.ToString() + ":Future"] = ConvertAdapter.ToDouble(data[j.ToString() + ":Future"]) + ConvertAdapter.ToDouble(this.ReportTable.Rows[i][j.ToString() + ":Future"]);
                            data[j.ToString() + ":Total"] = ConvertAdapter.ToDouble(data[j.ToString() + ":Total"]) + ConvertAdapter.ToDouble(this.ReportTable.Rows[i][j.ToString() + ":Total"]);
                        }

                        // The grand Ann Sum is the plain sum of the group Ann Sums, not a new
                        // AnnualisedCost over all the years.
                        data["Ann Sum"] = ConvertAdapter.ToDouble(data["Ann Sum"]) + ConvertAdapter.ToDouble(this.ReportTable.Rows[i]["Ann Sum"]);
                    }

                    //Add Totals row
                    DataRow TotalsRow = this.ReportTable.NewRow();

                    // The label goes into whichever column comes first in ReportTable.
                    TotalsRow[0] = "Total Costs";


                    for (int i = this.StartYear; i < this.EndYear + 1; i++)
                    {
                        if (this.table.Columns.Contains("Moved"))
                        {
                            TotalsRow[i.ToString() + ":Investment (Changed)"] = data[i.ToString() + ":Investment (Changed)"];
                            TotalsRow[i.ToString() + ":Compliance (Changed)"] = data[i.ToString() + ":Compliance (Changed)"];
                            TotalsRow[i.ToString() + ":Future (Changed)"] = data[i.ToString() + ":Future (Changed)"];
                        }

                        TotalsRow[i.ToString() + ":Investment"] = data[i.ToString() + ":Investment"];
                        TotalsRow[i.ToString() + ":Compliance"] = data[i.ToString() + ":Compliance"];
                        TotalsRow[i.ToString() + ":Future"] = data[i.ToString() + ":Future"];
                        TotalsRow[i.ToString() + ":Total"] = data[i.ToString() + ":Total"];
                    }

                    TotalsRow["Ann Sum"] = data["Ann Sum"];

                    // Inserted at index 0, so whenever there is data, row 0 is the totals row.
                    // GenerateTotalsChart reads row 0, and GenerateReportChart starts from row 1.
                    this.ReportTable.Rows.InsertAt(TotalsRow, 0);
                }

                // Reached only when the build finishes without an exception, and Cancelled in the
                // finally block still runs after it.
                this.ReportFinished();
            }
            catch (Exception ex)
            {
                //Handle disposed object exceptions
                if (ex.Message.Contains("Cannot access a disposed object"))
                {
                    // A disposed-object exception is recognised by its message text and ends the
                    // run without calling HandleException. The finally block still runs.
                    return;
                }
                Utilities.HandleException("Unable to Produce Report at this time.", ex);
            }
            finally
            {
                // The connection is disposed after Cancelled, however the try block ends.
                this.Cancelled();
                LifespanSQLServer.Dispose();
            }
        }

        /// <summary>
        /// Returns SQL that gives one row per PropertyCode, through group by, for properties with
        /// uncompleted maintenance in the year range that match the filters and exclusions. Unlike
        /// BuildReportQuery, it has no Repair condition and joins only the properties table
        /// directly, leaving any other joins to BuildQueryJoins.
        /// </summary>
        public override string BuildPropertyCountQuery()
        {
            ArrayList modules = new ArrayList();
            modules.Add("Surveys - Properties");
            modules.Add("Surveys - Maintenance - Data");
            modules.Add("Lookup - Condition Codes");

            string filters = this.ReportFilters.BuildDatabaseQuery();

            // Filters get the same parenthesised 'and' wrapping as in BuildReportQuery.
            if (!String.IsNullOrEmpty(filters))
            {
                filters = "(" + filters + ") and ";
            }

            return	@"

select 

[Surveys - Properties].[PropertyCode]

from 

[Surveys - Maintenance - Data] 
inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - Maintenance - Data].[PropertyCode] " + this.BuildQueryJoins(modules) + @"

where 

[Surveys - Maintenance - Data].Completed = 0 and
[Surveys - Maintenance - Data].ActionYear between " + this.StartYear + @" and " + this.EndYear + @" and " + filters + this.Exclusions.BuildDatabaseQuery() + @"

group by 

[Surveys - Properties].[PropertyCode]
";
		}

        /// <summary>
        /// ReportFilters and ReportGroupings are copied through their own Clone, and every other
        /// listed member, Exclusions and ReportTable included, is assigned straight from this
        /// report. The table field is not set, so the copy has no cached rows for
        /// RunReportQuery(true).
        /// </summary>
        public override AbstractReport Clone()
        {
            return new MaintenanceModellingReport
            {
                DateCreated = this.DateCreated,
                DateLastRevised = this.DateLastRevised,
                Exclusions = this.Exclusions,
                PreparedBy = this.PreparedBy,
                PreparedFor = this.PreparedFor,
                Purpose = this.Purpose,
                ReportFilters = this.ReportFilters.Clone(),
                ReportGroupings = this.ReportGroupings.Clone(),
                ReportName = this.ReportName,
                ReportTable = this.ReportTable,
                ReportType = this.ReportType,
                SaveFormat = this.SaveFormat,
                StartYear = this.StartYear,
                EndYear = this.EndYear
            };
        }

        /// <summary>
        /// The cast requires report to be a MaintenanceModellingReport, and any other
        /// AbstractReport subtype throws InvalidCastException.
        /// </summary>
        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Utilities.SerializeObject<MaintenanceModellingReport>((MaintenanceModellingReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            // The XML goes through FixDateTimeWrapperXml before it is deserialised.
            xml = Utilities.FixDateTimeWrapperXml(xml);
            return Utilities.DeserializeObject<MaintenanceModellingReport>(xml);
        }

        /// <summary>
        /// Adds Ann Sum, shown with the Info background and red text, then four columns per year
        /// named exactly like the ReportTable columns. The (Changed) columns get no grid column
        /// here, and HideUnwantedColumns runs last, once every column exists.
        /// </summary>
        public override void GetDataGridColumns(DataGridView dgv)
        {
            this.InitialiseDataGridGroupings(dgv);

            dgv.Columns.Add("Ann Sum", "Ann Sum");
            dgv.Columns[dgv.Columns.Count - 1].DefaultCellStyle.BackColor = Color.FromKnownColor(KnownColor.Info);
            dgv.Columns[dgv.Columns.Count - 1].DefaultCellStyle.ForeColor = Color.Red;

            for (int i = this.StartYear; i < this.EndYear + 1; i++)
            {
                dgv.Columns.Add(i.ToString() + ":Investment", i.ToString() + ":Investment");
                dgv.Columns.Add(i.ToString() + ":Compliance", i.ToString() + ":Compliance");
                dgv.Columns.Add(i.ToString() + ":Future", i.ToString() + ":Future");
                dgv.Columns.Add(i.ToString() + ":Total", i.ToString() + ":Total");
            }

            this.HideUnwantedColumns(dgv);
        }

        /// <summary>
        /// Returns fifteen default groupings in a fixed order: ten address fields, three
        /// planned-maintenance fields and two attribute fields, each looked up by field name in its
        /// module.
        /// </summary>
        public override CustomGroupingCollection GetDefaultCustomGroupings()
        {
            CustomGroupingCollection groupings = new CustomGroupingCollection();

            // module is reassigned for each data set, so each grouping keeps the module it was
            // created with.
            DataDictionary.SurveyModuleItem module = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("DistrictCode")));
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("EstateCode")));
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("BlockCode")));
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("ArchetypeCode")));
            //Analysis Codes
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("Analysis1Code")));
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("Analysis2Code")));
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("Analysis3Code")));
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("Analysis4Code")));
            //Property grouping fields
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("UPRN")));
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("Address1")));

            module = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PlannedMaintenanceData);
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("MaintenanceGroupCode")));
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("RatesItemCode")));
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("RatesHeaderCode")));

            module = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAttributes);
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("Attribute")));
            groupings.Add(new ConventionalGrouping(module, module.GetFieldItem("Value")));

            return groupings;
        }

        public override List<ToolStripItem> GetStandardReportOptions(EventHandler Item_Click)
        {
            var items = new List<ToolStripItem>();

            return items;
        }

        public override void ApplyStandardReportTemplate(string TemplateName)
        {
            throw new Exception("Not yet implemented");
        }

        /// <summary>
        /// Builds one series from the totals row at index 0. A year column is plotted when
        /// DrillDownColumnsShown contains its name, or for every year column when that list is
        /// empty; the (Changed) columns are never plotted.
        /// </summary>
        public override void GenerateTotalsChart(dotnetCHARTING.WinForms.Chart dotNetChart)
        {
			dotnetCHARTING.WinForms.Series totalSeries = new dotnetCHARTING.WinForms.Series();
			
			totalSeries.Name = "Totals";

			
			// The row count is part of the loop condition, so an empty ReportTable adds no
			// elements and row 0 is never read.
			for (int i = StartYear; i < EndYear + 1 && this.ReportTable.Rows.Count > 0; i++)
			{
				if (this.DrillDownColumnsShown.Contains(i.ToString() + ":Investment") || this.DrillDownColumnsShown.Count == 0)
				{
					dotnetCHARTING.WinForms.Element ele = new dotnetCHARTING.WinForms.Element();
					ele.YValue = ConvertAdapter.ToDouble(this.ReportTable.Rows[0][i.ToString() + ":Investment"]);
					// Element names match the ReportTable column names, which are the same names
					// that DrillDownColumnsShown is checked against.
					ele.Name = i.ToString() + ":Investment";
					totalSeries.Elements.Add(ele);
				}

				if (this.DrillDownColumnsShown.Contains(i.ToString() + ":Compliance") || this.DrillDownColumnsShown.Count == 0)
				{
					dotnetCHARTING.WinForms.Element ele = new dotnetCHARTING.WinForms.Element();
					ele.YValue = ConvertAdapter.ToDouble(this.ReportTable.Rows[0][i.ToString() + ":Compliance"]);
					ele.Name = i.ToString() + ":Compliance";
					totalSeries.Elements.Add(ele);
				}

				if (this.DrillDownColumnsShown.Contains(i.ToString() + ":Future") || this.DrillDownColumnsShown.Count == 0)
				{
					dotnetCHARTING.WinForms.Element ele = new dotnetCHARTING.WinForms.Element();
					ele.YValue = ConvertAdapter.ToDouble(this.ReportTable.Rows[0][i.ToString() + ":Future"]);
					ele.Name = i.ToString() + ":Future";
					totalSeries.Elements.Add(ele);
				}

				if (this.DrillDownColumnsShown.Contains(i.ToString() + ":Total") || this.DrillDownColumnsShown.Count == 0)
				{
					dotnetCHARTING.WinForms.Element ele = new dotnetCHARTING.WinForms.Element();
					ele.YValue = ConvertAdapter.ToDouble(this.ReportTable.Rows[0][i.ToString() + ":Total"]);
					ele.Name = i.ToString() + ":Total";
					totalSeries.Elements.Add(ele);
				}
			}

            // The existing series and extra chart areas are cleared first, so the chart shows only
            // the new series.
            dotNetChart.ExtraChartAreas.Clear();
			dotNetChart.SeriesCollection.Clear();
			dotNetChart.SeriesCollection.Add(totalSeries);
			dotNetChart.Refresh();
		}
        
		/// <summary>
		/// Builds one series for each ReportTable row after the totals row, which is why the loop
		/// starts at 1. It uses the same DrillDownColumnsShown rules as GenerateTotalsChart, and an
		/// empty ReportTable gives no series.
		/// </summary>
		public override void GenerateReportChart(dotnetCHARTING.WinForms.Chart dotNetChart)
		{
			dotnetCHARTING.WinForms.SeriesCollection seriesCol = new dotnetCHARTING.WinForms.SeriesCollection();
			
			for (int i = 1; i < this.ReportTable.Rows.Count; i++)
			{
				dotnetCHARTING.WinForms.Series returnSeries = new dotnetCHARTING.WinForms.Series();

				if (ReportGroupings.Count == 0)
				{
					returnSeries.Name = "Overall";
				}
				else
				{
					// The series name is read from column ReportGroupings.Count - 1, the last
					// grouping column when the grouping columns fill the first positions. With no
					// groupings, every series is called Overall.
					returnSeries.Name = this.ReportTable.Rows[i][ReportGroupings.Count - 1].ToString();
				}

				for (int j = StartYear; j < EndYear + 1; j++)
				{
					if (this.DrillDownColumnsShown.Contains(j.ToString() + ":Investment") || this.DrillDownColumnsShown.Count == 0)
					{
						dotnetCHARTING.WinForms.Element ele = new dotnetCHARTING.WinForms.Element();
						ele.YValue = ConvertAdapter.ToDouble(this.ReportTable.Rows[i][j.ToString() + ":Investment"]);
						ele.Name = j.ToString() + ":Investment";
						returnSeries.Elements.Add(ele);
					}

					if (this.DrillDownColumnsShown.Contains(j.ToString() + ":Compliance") || this.DrillDownColumnsShown.Count == 0)
					{
						dotnetCHARTING.WinForms.Element ele = new dotnetCHARTING.WinForms.Element();
						ele.YValue = ConvertAdapter.ToDouble(this.ReportTable.Rows[i][j.ToString() + ":Compliance"]);
						ele.Name = j.ToString() + ":Compliance";
						returnSeries.Elements.Add(ele);
					}

					if (this.DrillDownColumnsShown.Contains(j.ToString() + ":Future") || this.DrillDownColumnsShown.Count == 0)
					{
						dotnetCHARTING.WinForms.Element ele = new dotnetCHARTING.WinForms.Element();
						ele.YValue = ConvertAdapter.ToDouble(this.ReportTable.Rows[i][j.ToString() + ":Future"]);
						ele.Name = j.ToString() + ":Future";
						returnSeries.Elements.Add(ele);
					}

					if (this.DrillDownColumnsShown.Contains(j.ToString() + ":Total") || this.DrillDownColumnsShown.Count == 0)
					{
						dotnetCHARTING.WinForms.Element ele = new dotnetCHARTING.WinForms.Element();
						ele.YValue = ConvertAdapter.ToDouble(this.ReportTable.Rows[i][j.ToString() + ":Total"]);
						ele.Name = j.ToString() + ":Total";
						returnSeries.Elements.Add(ele);
					}
				}

				seriesCol.Add(returnSeries);
			}

            dotNetChart.ExtraChartAreas.Clear();
			dotNetChart.SeriesCollection.Clear();
			dotNetChart.SeriesCollection.Add(seriesCol);
			dotNetChart.Refresh();
		}

        public override CustomFilterCollection ApplyCorrectivePropertyListFilters(CustomFilterCollection customFilters)
        {
            // Adds a filter to the shared Utilities.PropertyFilter collection. Its subquery
            // returns a code only when a maintenance header row exists for the property, so 'is
            // not null' keeps the properties that have at least one such row. The customFilters
            // argument is returned as it was passed.
            Utilities.PropertyFilter.CustomFilters.Add(new ConventionalFilter(
                new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress),
                "(SELECT TOP 1 [Surveys - Maintenance - Header].PropertyCode FROM [Surveys - Maintenance - Header] WHERE [Surveys - Maintenance - Header].PropertyCode = [Surveys - Properties].PropertyCode) is not null " ,
                "PM")
                );

            return customFilters;
        }

        /// <summary>
        /// Tests the R flags when DecentHomesVersion is WHQS, and the DH flags otherwise.
        /// </summary>
        bool IsLinkedToCompliance(DataRow row)
        {
            if (SystemSettings.DecentHomesVersion == SystemSettings.ApplicationMode.WHQS)
            {
                return IsLinkedToWelshHousing(row);
            }
            else
            {
                return IsLinkedToDecentHomes(row);
            }
        }

        /// <summary>
        /// Returns true on the first DH2Key, DH2Other, DH3 or DH4 flag that converts to true, and
        /// false only when all 23 are false.
        /// </summary>
        bool IsLinkedToDecentHomes(DataRow row)
        {
            if (ConvertAdapter.ToBoolean(row["DH2Key1"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH2Key2"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH2Key3"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH2Key4"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH2Key5"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH2Key6"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH2Key7"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH2Key8"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH2Key9"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH2Key10"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH2Key11"])) return true;

            if (ConvertAdapter.ToBoolean(row["DH2Other1"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH2Other2"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH2Other3"])) return true;

            if (ConvertAdapter.ToBoolean(row["DH3_1"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH3_2"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH3_3"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH3_4"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH3_5"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH3_6"])) return true;

            if (ConvertAdapter.ToBoolean(row["DH4_1"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH4_2"])) return true;
            if (ConvertAdapter.ToBoolean(row["DH4_3"])) return true;

            return false;
        }

        /// <summary>
        /// Returns true on the first R flag that converts to true, and false only when all 68 are
        /// false. Each of these names must also be in the select list of BuildReportQuery.
        /// </summary>
        bool IsLinkedToWelshHousing(DataRow row)
        {
            if (ConvertAdapter.ToBoolean(row["R1_1"])) return true;
            if (ConvertAdapter.ToBoolean(row["R1_2"])) return true;
            if (ConvertAdapter.ToBoolean(row["R1_3"])) return true;
            if (ConvertAdapter.ToBoolean(row["R1_4"])) return true;
            if (ConvertAdapter.ToBoolean(row["R1_5"])) return true;
            if (ConvertAdapter.ToBoolean(row["R1_6"])) return true;
            if (ConvertAdapter.ToBoolean(row["R1_7"])) return true;
            if (ConvertAdapter.ToBoolean(row["R1_8"])) return true;
            if (ConvertAdapter.ToBoolean(row["R1_9"])) return true;
            if (ConvertAdapter.ToBoolean(row["R1_10"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_1"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_2"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_3"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_4"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_5"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_6"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_7"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_7a"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_8"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_9"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_10"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_11"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_12"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_13"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_14"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_15"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_16"])) return true;
            if (ConvertAdapter.ToBoolean(row["R2_17"])) return true;
            if (ConvertAdapter.ToBoolean(row["R3_1"])) return true;
            if (ConvertAdapter.ToBoolean(row["R3_2"])) return true;
            if (ConvertAdapter.ToBoolean(row["R3_3"])) return true;
            if (ConvertAdapter.ToBoolean(row["R3_4"])) return true;
            if (ConvertAdapter.ToBoolean(row["R3_5"])) return true;
            if (ConvertAdapter.ToBoolean(row["R3_6"])) return true;
            if (ConvertAdapter.ToBoolean(row["R3_7"])) return true;
            if (ConvertAdapter.ToBoolean(row["R3_8"])) return true;
            if (ConvertAdapter.ToBoolean(row["R3_9"])) return true;
            if (ConvertAdapter.ToBoolean(row["R3_10"])) return true;
            if (ConvertAdapter.ToBoolean(row["R3_10a"])) return true;
            if (ConvertAdapter.ToBoolean(row["R4_1"])) return true;
            if (ConvertAdapter.ToBoolean(row["R4_2"])) return true;
            if (ConvertAdapter.ToBoolean(row["R4_3"])) return true;
            if (ConvertAdapter.ToBoolean(row["R4_4"])) return true;
            if (ConvertAdapter.ToBoolean(row["R4_5"])) return true;
            if (ConvertAdapter.ToBoolean(row["R4_6"])) return true;
            if (ConvertAdapter.ToBoolean(row["R4_7"])) return true;
            if (ConvertAdapter.ToBoolean(row["R4_8"])) return true;
            if (ConvertAdapter.ToBoolean(row["R4_9"])) return true;
            if (ConvertAdapter.ToBoolean(row["R4_10"])) return true;
            if (ConvertAdapter.ToBoolean(row["R4_11"])) return true;
            if (ConvertAdapter.ToBoolean(row["R5_1"])) return true;
            if (ConvertAdapter.ToBoolean(row["R6_1"])) return true;
            if (ConvertAdapter.ToBoolean(row["R6_2"])) return true;
            if (ConvertAdapter.ToBoolean(row["R6_3"])) return true;
            if (ConvertAdapter.ToBoolean(row["R6_4"])) return true;
            if (ConvertAdapter.ToBoolean(row["R6_5"])) return true;
            if (ConvertAdapter.ToBoolean(row["R6_6"])) return true;
            if (ConvertAdapter.ToBoolean(row["R6_7"])) return true;
            if (ConvertAdapter.ToBoolean(row["R6_8"])) return true;
            if (ConvertAdapter.ToBoolean(row["R7_1"])) return true;
            if (ConvertAdapter.ToBoolean(row["R7_2"])) return true;
            if (ConvertAdapter.ToBoolean(row["R7_3"])) return true;
            if (ConvertAdapter.ToBoolean(row["R7_4"])) return true;
            if (ConvertAdapter.ToBoolean(row["R7_5"])) return true;
            if (ConvertAdapter.ToBoolean(row["R7_6"])) return true;
            if (ConvertAdapter.ToBoolean(row["R7_7"])) return true;
            if (ConvertAdapter.ToBoolean(row["R7_8"])) return true;
            if (ConvertAdapter.ToBoolean(row["R7_9"])) return true;
            
            return false;
        }

        /// <summary>
        /// Methods obtains list of propertycodes from modelling report.
        /// </summary>
        /// <returns>List of propertycodes</returns>
        public List<int> GetModellingPropertyCodeList()
        {
            // Names only two tables because this query joins no condition lookup.
            ArrayList modules = new ArrayList();
            modules.Add("Surveys - Properties");
            modules.Add("Surveys - Maintenance - Data");

            // Filters get the same parenthesised 'and' wrapping as in BuildReportQuery.
            string filters = this.ReportFilters.BuildDatabaseQuery();

            if (!String.IsNullOrEmpty(filters))
            {
                filters = "(" + filters + ") and ";
            }

            // Unlike the other two queries, this one also treats a null Completed as not
            // completed. Grouping by PropertyCode leaves one row per property, so the returned
            // list holds each code once.
            string query = @"

select 

[Surveys - Properties].[PropertyCode]

from 

[Surveys - Maintenance - Data] 
inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - Maintenance - Data].[PropertyCode] " + this.BuildQueryJoins(modules) + @"

where 

([Surveys - Maintenance - Data].[Completed] = 0 or [Surveys - Maintenance - Data].[Completed] is null) and
[Surveys - Maintenance - Data].ActionYear between " + this.StartYear + @" and " + this.EndYear + @" and " + filters + this.Exclusions.BuildDatabaseQuery() + @"

group by 

[Surveys - Properties].[PropertyCode]
";
            // Created outside the try so that finally can dispose it whether the query succeeds or
            // throws.
            SQLServer LifespanSQLServer = Utilities.CreateSqlServer();

            List<int> list = new List<int>();

            try
            {
                DataTable data = LifespanSQLServer.GetDataTable(query);

                for (int i = 0; i < data.Rows.Count; i++)
                {
                    // Any failure in the query or in this conversion is rethrown as a new
                    // Exception with a fixed message, and the original exception becomes its
                    // InnerException.
                    list.Add(Convert.ToInt32(data.Rows[i]["PropertyCode"]));
                }

                return list;
            }
            catch (Exception ex)
            {
                throw new Exception("Unable to Get list of property codes from modelling report", ex);
            }
            finally
            {
                LifespanSQLServer.Dispose();
            }
           
        }
    }
}
