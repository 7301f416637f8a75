/*
 * Produces a grouped averages report of current and potential SAP and EI ratings, plus the SAP
 * change of selected improvement measures, from the 991 RdSAP2009 improvements table.
 * BuildReportQuery assembles the SQL from the inherited filters, exclusions and groupings together
 * with the fieldNames array. RunReportQuery runs that SQL, folds the sorted rows into one row of
 * averages per group and puts an overall Averages row first. The grid, totals chart and report
 * chart methods then read ReportTable in that layout: grouping columns first, then the four rating
 * columns, then one SAP change column per entry of fieldNames, with row 0 holding the averages.
 * fieldNames therefore has to stay the same between building the query, running it and building
 * the grid columns.
 */
using System;
using System.Collections;
using System.Data;
using System.Collections.Generic;
using Lifespan.Common;
using Lifespan.Core;
using System.Windows.Forms;
using dotnetCHARTING.WinForms;

namespace Lifespan.Business_Objects
{

    /// <summary>
    /// Every value column this report produces holds a two-decimal average rather than a sum, both
    /// per group and for the whole report.
    /// </summary>
    [Serializable()]
    public class RdSAP2009_991Report : AbstractReport
    {
        #region Fields

        /// <summary>
        /// Static, so setting it replaces the list for every instance of this report; the
        /// per-instance selection is held in FieldNames.
        /// </summary>
        public static string[] BaseFieldNames
        {
            get
            {
                return RdSAP2009_991Report.baseFieldNames;
            }
            set
            {
                RdSAP2009_991Report.baseFieldNames = value;
            }
        }

        /// <summary>
        /// Measure codes whose SAP change columns are selected, shown and averaged. Each code must
        /// be unique, because RunReportQuery adds a hashtable key and a table column per code and a
        /// repeat throws. The setter stores the array itself, so later changes to that array change
        /// this report too.
        /// </summary>
        public string[] FieldNames
        {
            get
            {
                return fieldNames;
            }
            set
            {
                fieldNames = value;

            }
        }

        /// <summary>
        /// Read-only list of the codes whose grid columns BuildColumns shades light grey.
        /// </summary>
        public string[] FurtherFieldNames
        {
            get
            {
                return this.furtherFieldNames;
            }
        }

        /// <summary>
        /// Starts empty, so by default the query, table and grid carry only the four rating
        /// columns.
        /// </summary>
        private string[] fieldNames = new string[0];

        private string[] furtherFieldNames = new string[] { "N", "O", "P", "Q", "R", "S", "T", "U", "V" };

        private static string[] baseFieldNames = new string[] { "A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "U", "V" };
        #endregion

        #region Constructors
        public RdSAP2009_991Report()
            : base()
        {
            // Stores the enum member's name, "RdSAP2009_991", as the report type string.
            this.ReportType = CustomReportFactory.ReportType.RdSAP2009_991.ToString();
        }
        #endregion

        #region Public functions

        /// <summary>
        /// Adds a filter to the caller's collection and returns that same collection. The filter
        /// keeps a property only when the 991_1 data table has a row with its PropertyCode; with no
        /// such row the subquery yields NULL and fails the is not null test.
        /// </summary>
        public override CustomFilterCollection ApplyCorrectivePropertyListFilters(CustomFilterCollection customFilters)
        {
            DataDictionary.SurveyModuleItem customModuleItem = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
            customFilters.Add(new Business_Objects.ConventionalFilter(customModuleItem, "(SELECT TOP 1 [991 RdSAP2009-P_Data_RDSAP_991_1].PropertyCode FROM [991 RdSAP2009-P_Data_RDSAP_991_1] WHERE [991 RdSAP2009-P_Data_RDSAP_991_1].PropertyCode = [Surveys - Properties].PropertyCode) is not null ", "EE2009_991"));

            return customFilters;
        }

        /// <summary>
        /// The select list runs groupings, then the four ratings, then an _SAPchange and _Status
        /// pair per code. ORDER BY puts the grouping fields first so the rows of one group arrive
        /// together, which RunReportQuery relies on to detect group changes.
        /// </summary>
        public override string BuildReportQuery()
        {
            ArrayList joins = new ArrayList();
            joins.Add("Surveys - Properties");
            joins.Add("991 RdSAP2009-P_Improvements_RDSAP");
            string whereClause = ReportFilters.BuildDatabaseQuery();
            // When filters exist they are parenthesised and joined with and, so the exclusion
            // clause always follows; with no filters the WHERE holds the exclusions alone.
            if (!string.IsNullOrEmpty(whereClause))
                whereClause = "(" + whereClause + ") and ";
            // BuildSQLFieldNames supplies its own leading comma, so its output is appended
            // directly after Potential_EIvalue in both the select list and the ORDER BY; with no
            // codes it adds nothing.
            string queryString = "\r\n                select " + ReportGroupings.BuildSelectQueryFieldList() + " \r\n                    [991 RdSAP2009-P_Improvements_RDSAP].[Current_SAPvalue] as Current_SAPvalue,\r\n                    [991 RdSAP2009-P_Improvements_RDSAP].[Potential_SAPvalue] as Potential_SAPvalue,\r\n                    [991 RdSAP2009-P_Improvements_RDSAP].[Current_EIvalue] as Current_EIvalue,\r\n                    [991 RdSAP2009-P_Improvements_RDSAP].[Potential_EIvalue] as Potential_EIvalue" + this.BuildSQLFieldNames(this.fieldNames) + "\r\n\r\n                from [Surveys - Properties] \r\n                    inner join [991 RdSAP2009-P_Improvements_RDSAP]\r\n                    on [991 RdSAP2009-P_Improvements_RDSAP].[PropertyCode] = [Surveys - Properties].[PropertyCode] " + this.BuildQueryJoins(joins) + " where " + whereClause + this.Exclusions.BuildDatabaseQuery() + "order by " + ReportGroupings.BuildDatabaseQueryFieldList() + "[991 RdSAP2009-P_Improvements_RDSAP].[Current_SAPvalue],\r\n                    [991 RdSAP2009-P_Improvements_RDSAP].[Potential_SAPvalue],\r\n                    [991 RdSAP2009-P_Improvements_RDSAP].[Current_EIvalue],\r\n                    [991 RdSAP2009-P_Improvements_RDSAP].[Potential_EIvalue]" + this.BuildSQLFieldNames(fieldNames);
            return queryString;
        }

        public override void RunReportQuery()
        {
            // The connection is disposed in the finally block on every path, including the early
            // return for a disposed object.
            Lifespan.Common.SQLServer Database = Utilities.CreateSqlServer();
            try
            {
                this.UpdateProgress("Loading Data...", false);

                string queryString = this.BuildReportQuery();

                // execute queryString and put results into a table
                DataTable results = Database.GetDataTable(queryString);

                // A new table is made on each run, so repeating the report discards the previous
                // results rather than appending to them.
                this.ReportTable = new DataTable();

                // totals holds the running sums and row counts for the current group and is zeroed
                // at each group change; overallTotals accumulates the rounded group averages used
                // for the final Averages row.
                Hashtable totals = new Hashtable();
                Hashtable overallTotals = new Hashtable();
                this.LastGroupingRow = null;
                DataRow dr;
                int reportRowCounter = 0;

                // now get the column names for the grouping fields (that makes them the row names)
                this.InitialiseReportGroupings();

                // Each rating column gets a sum entry in both hashtables; its row counter, added
                // below, exists only in totals.
                this.ReportTable.Columns.Add("Current_SAPvalue");
                totals.Add("Current_SAPvalue", 0);
                overallTotals.Add("Current_SAPvalue", 0);

                this.ReportTable.Columns.Add("Potential_SAPvalue");
                totals.Add("Potential_SAPvalue", 0);
                overallTotals.Add("Potential_SAPvalue", 0);

                this.ReportTable.Columns.Add("Current_EIvalue");
                totals.Add("Current_EIvalue", 0);
                overallTotals.Add("Current_EIvalue", 0);

                this.ReportTable.Columns.Add("Potential_EIvalue");
                totals.Add("Potential_EIvalue", 0);
                overallTotals.Add("Potential_EIvalue", 0);

                // Counter keys are the column name plus RowCounter, the pattern the averaging
                // loops look up for every value column after the groupings.
                totals.Add("Current_SAPvalueRowCounter", 0);
                totals.Add("Potential_SAPvalueRowCounter", 0);
                totals.Add("Current_EIvalueRowCounter", 0);
                totals.Add("Potential_EIvalueRowCounter", 0);

                // For each code this adds the column code_SAPchange and its keys; for example,
                // code A gives A_SAPchange and A_SAPchangeRowCounter.
                foreach (string field in fieldNames)
                {
                    this.BuildFields(ReportTable, totals, overallTotals, field);
                }

                this.ResetProgress(results.Rows.Count, 1);

                for (int i = 0; i < results.Rows.Count; i++)
                {
                    this.UpdateProgress("Compiling Report...", true);
                    // Results are sorted by the groupings, so a row that differs from the last
                    // grouping row starts a new group.
                    if (!EqualsLastRow(results.Rows[i]))
                    {
                        // Skipped for the first row, where no group has been accumulated yet.
                        if (i > 0)
                        {
                            // Starts after the grouping columns and closes off the previous group.
                            // Each value column becomes total divided by its counter, rounded to
                            // two places with halves away from zero, and is written into the
                            // table's last row. For example, Current_SAPvalue totals of 181 over 3
                            // rows give 60.33, and a code with no Recommended rows has counter 0
                            // and gets 0.
                            for (int j = this.ReportGroupings.Count; j < this.ReportTable.Columns.Count; j++)
                            {
                                double rowCounter = Lifespan.Common.ConvertAdapter.ToDouble(totals[this.ReportTable.Columns[j].ColumnName + "RowCounter"]);
                                double total = Lifespan.Common.ConvertAdapter.ToDouble(totals[this.ReportTable.Columns[j].ColumnName]);
                                double average = 0;

                                if (rowCounter > 0)
                                {
                                    average = total / rowCounter;
                                }
                                ReportTable.Rows[this.ReportTable.Rows.Count - 1][j] = System.Math.Round(average, 2, MidpointRounding.AwayFromZero);
                                // The rounded average, re-read from the cell, is what enters
                                // overallTotals, so the final Averages row averages group averages
                                // rather than individual rows.
                                overallTotals[this.ReportTable.Columns[j].ColumnName] = Lifespan.Common.ConvertAdapter.ToDouble(overallTotals[this.ReportTable.Columns[j].ColumnName]) + Lifespan.Common.ConvertAdapter.ToDouble(ReportTable.Rows[this.ReportTable.Rows.Count - 1][j]);
                                totals[this.ReportTable.Columns[j].ColumnName] = 0;
                            }

                            // Keys are copied first because assigning through the Hashtable
                            // indexer while enumerating it invalidates the enumerator and throws.
                            List<string> keys = new List<string>();
                            foreach (DictionaryEntry de in totals)
                            {
                                keys.Add(de.Key.ToString());
                            }
                            // Resets the counters as well as the sums, so every value in the new
                            // group starts from zero.
                            foreach (string key in keys)
                            {
                                totals[key] = 0;
                            }


                            reportRowCounter++;


                        }
                        // The averages above were written before this call, so they land on the
                        // row that was last at that point, the previous group's row.
                        this.GenerateGroupingRow(results.Rows[i]);

                    }

                    // Rating sums take every row; ConvertAdapter turns each value, including the
                    // totals' initial integer 0, into a double.
                    totals["Current_SAPvalue"] = Lifespan.Common.ConvertAdapter.ToDouble(totals["Current_SAPvalue"]) + Lifespan.Common.ConvertAdapter.ToDouble(results.Rows[i]["Current_SAPvalue"]);
                    totals["Potential_SAPvalue"] = Lifespan.Common.ConvertAdapter.ToDouble(totals["Potential_SAPvalue"]) + Lifespan.Common.ConvertAdapter.ToDouble(results.Rows[i]["Potential_SAPvalue"]);
                    totals["Current_EIvalue"] = Lifespan.Common.ConvertAdapter.ToDouble(totals["Current_EIvalue"]) + Lifespan.Common.ConvertAdapter.ToDouble(results.Rows[i]["Current_EIvalue"]);
                    totals["Potential_EIvalue"] = Lifespan.Common.ConvertAdapter.ToDouble(totals["Potential_EIvalue"]) + Lifespan.Common.ConvertAdapter.ToDouble(results.Rows[i]["Potential_EIvalue"]);

                    // Code sums and counters change only for rows whose code_Status is exactly
                    // Recommended, so a code's average covers only those rows. For example,
                    // changes of 4 and 5 on two Recommended rows out of three average to 4.5.
                    this.BuildTotals(results, totals, fieldNames, i);
                    this.BuildCounters(results, i, totals, fieldNames);

                    // The four rating counters rise on every row, matching the unconditional sums
                    // above.
                    totals["Current_SAPvalueRowCounter"] = Lifespan.Common.ConvertAdapter.ToInt32(totals["Current_SAPvalueRowCounter"]) + 1;
                    totals["Potential_SAPvalueRowCounter"] = Lifespan.Common.ConvertAdapter.ToInt32(totals["Potential_SAPvalueRowCounter"]) + 1;
                    totals["Current_EIvalueRowCounter"] = Lifespan.Common.ConvertAdapter.ToInt32(totals["Current_EIvalueRowCounter"]) + 1;
                    totals["Potential_EIvalueRowCounter"] = Lifespan.Common.ConvertAdapter.ToInt32(totals["Potential_EIvalueRowCounter"]) + 1;
                }

                // The loop closes a group only when the next one starts, so the final group is
                // closed here. This is skipped when there are no results, since the table then has
                // no rows to write into.
                if (results.Rows.Count > 0)
                {
                    for (int i = this.ReportGroupings.Count; i < this.ReportTable.Columns.Count; i++)
                    {
                        double rowCounter = Lifespan.Common.ConvertAdapter.ToDouble(totals[this.ReportTable.Columns[i].ColumnName + "RowCounter"]);
                        double total = Lifespan.Common.ConvertAdapter.ToDouble(totals[this.ReportTable.Columns[i].ColumnName]);
                        double average = 0;

                        if (rowCounter > 0)
                        {
                            average = total / rowCounter;
                        }
                        ReportTable.Rows[this.ReportTable.Rows.Count - 1][i] = System.Math.Round(average, 2, MidpointRounding.AwayFromZero);
                        overallTotals[this.ReportTable.Columns[i].ColumnName] = Lifespan.Common.ConvertAdapter.ToDouble(overallTotals[this.ReportTable.Columns[i].ColumnName]) + Lifespan.Common.ConvertAdapter.ToDouble(ReportTable.Rows[this.ReportTable.Rows.Count - 1][i]);
                    }

                    reportRowCounter++;
                }

                // add the averages row
                dr = this.ReportTable.NewRow();
                // The label goes in column 0. With no groupings that is the first rating column,
                // so when there are results the average written below replaces the label.
                dr[0] = "Averages";
                if (results.Rows.Count > 0)
                {
                    for (int i = this.ReportGroupings.Count; i < this.ReportTable.Columns.Count; i++)
                    {
                        double sum = 0;
                        // The divisor counts group rows whose value in this column is above zero,
                        // so groups averaging 0 (for example, a code never Recommended) do not
                        // lower the figure. For example, group averages of 60, 0 and 71 give 131 /
                        // 2 = 65.5.
                        for (int j = 0; j < this.ReportTable.Rows.Count; j++)
                        {
                            // Columns were added without a type, so they hold strings and each
                            // cell is parsed back to a double.
                            double tmp = Lifespan.Common.ConvertAdapter.ToDouble(ReportTable.Rows[j][i].ToString());
                            if (tmp > 0)
                            {
                                sum = sum + 1;
                            }
                        }

                        if (sum > 0)
                        {
                            sum = Lifespan.Common.ConvertAdapter.ToDouble(overallTotals[this.ReportTable.Columns[i].ColumnName]) / sum;
                            dr[i] = System.Math.Round(sum, 2, MidpointRounding.AwayFromZero);
                        }
                        else
                        {
                            // When no group average is positive the cell gets 0 instead of a
                            // division by zero.
                            dr[i] = 0;
                        }
                    }
                }

                // Placed at index 0; the chart methods read row 0 as the averages and start their
                // group rows at 1.
                this.ReportTable.Rows.InsertAt(dr, 0);
                this.ReportFinished();
            }
            catch (Exception ex)
            {
                // A disposed-object error, matched by its message text, ends the run without an
                // error report; the finally block still runs.
                if (ex.Message.Contains("Cannot access a disposed object"))
                {
                    return;
                }
                Utilities.HandleException("Unable to Produce Report at this time.", ex);
            }
            finally
            {
                this.Cancelled();
                Database.Dispose();
            }
        }

        /// <summary>
        /// Uses the same joins, filters and exclusions as BuildReportQuery but selects only
        /// PropertyCode, grouped so each matching property appears once however many joined rows it
        /// has.
        /// </summary>
        public override string BuildPropertyCountQuery()
        {
            ArrayList joins = new ArrayList();
            joins.Add("Surveys - Properties");
            joins.Add("991 RdSAP2009-P_Improvements_RDSAP");
            string whereClause = ReportFilters.BuildDatabaseQuery();
            if (!string.IsNullOrEmpty(whereClause))
                whereClause = "(" + whereClause + ") and ";

            return "\r\n                select [Surveys - Properties].[PropertyCode]\r\n\r\n                from [Surveys - Properties] \r\n                    inner join [991 RdSAP2009-P_Improvements_RDSAP]\r\n                    on [991 RdSAP2009-P_Improvements_RDSAP].[PropertyCode] = [Surveys - Properties].[PropertyCode] " + this.BuildQueryJoins(joins) + " \r\n                where " + whereClause + Exclusions.BuildDatabaseQuery() + " \r\n                group by [Surveys - Properties].[PropertyCode]";
        }

        /// <summary>
        /// Filters and groupings are cloned, but ReportTable and the FieldNames array are the same
        /// objects as the source's, so changing them through one report affects the other.
        /// </summary>
        public override AbstractReport Clone()
        {
            RdSAP2009_991Report clone = new RdSAP2009_991Report();
            clone.DateCreated = this.DateCreated;
            clone.DateLastRevised = this.DateLastRevised;
            clone.Exclusions = this.Exclusions;
            clone.PreparedBy = this.PreparedBy;
            clone.PreparedFor = this.PreparedFor;
            clone.Purpose = this.Purpose;
            clone.ReportFilters = this.ReportFilters.Clone();
            clone.ReportGroupings = this.ReportGroupings.Clone();
            clone.ReportName = this.ReportName;
            clone.ReportTable = this.ReportTable;
            clone.ReportType = this.ReportType;
            clone.SaveFormat = this.SaveFormat;
            clone.FieldNames = this.FieldNames;
            return clone;
        }

        /// <summary>
        /// Serializes the object containing the custom report.
        /// </summary>
        public override string SerialiseCustomReport(AbstractReport report)
        {
            // The cast throws InvalidCastException when given a report of another type.
            return Utilities.SerializeObject<RdSAP2009_991Report>((RdSAP2009_991Report)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Utilities.FixDateTimeWrapperXml(xml);

            return Utilities.DeserializeObject<RdSAP2009_991Report>(xml);
        }

        /// <summary>
        /// Creates a DataGridView for the report.
        /// </summary>
        /// <param name="dgv">DataGridView to be used in creating columns.</param>
        public override void GetDataGridColumns(DataGridView dgv)
        {
            // Columns follow the ReportTable order of groupings, four ratings, then one column per
            // code, so the grid and table line up.
            this.InitialiseDataGridGroupings(dgv);
            dgv.Columns.Add("Current_SAPvalue", "Current SAP Rating");
            dgv.Columns.Add("Potential_SAPvalue", "Potential SAP Rating");
            dgv.Columns.Add("Current_EIvalue", "Current EI Rating");
            dgv.Columns.Add("Potential_EIvalue", "Potential EI Rating");
            // Only SAP change columns are added per code; the _Status columns used in the query
            // never reach the table or the grid.
            this.BuildColumns(dgv, fieldNames);

            this.HideUnwantedColumns(dgv);
        }

        #region Queries

        /// <summary>
        /// Gets default grouping settings for a custom report.
        /// </summary>
        /// <returns>Returns a collection of CustomGrouping objects.</returns>
        public override CustomGroupingCollection GetDefaultCustomGroupings()
        {
            // Returns twelve groupings: ten property address fields followed by the property
            // attribute name and value.
            CustomGroupingCollection customGroupings = new CustomGroupingCollection();

            #region Surveys

            DataDictionary.SurveyModuleItem customModuleItem = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
            customGroupings.Add(new ConventionalGrouping(customModuleItem, customModuleItem.GetFieldItem("DistrictCode")));
            customGroupings.Add(new ConventionalGrouping(customModuleItem, customModuleItem.GetFieldItem("EstateCode")));
            customGroupings.Add(new ConventionalGrouping(customModuleItem, customModuleItem.GetFieldItem("BlockCode")));
            customGroupings.Add(new ConventionalGrouping(customModuleItem, customModuleItem.GetFieldItem("ArchetypeCode")));
            customGroupings.Add(new ConventionalGrouping(customModuleItem, customModuleItem.GetFieldItem("Analysis1Code")));
            customGroupings.Add(new ConventionalGrouping(customModuleItem, customModuleItem.GetFieldItem("Analysis2Code")));
            customGroupings.Add(new ConventionalGrouping(customModuleItem, customModuleItem.GetFieldItem("Analysis3Code")));
            customGroupings.Add(new ConventionalGrouping(customModuleItem, customModuleItem.GetFieldItem("Analysis4Code")));
            customGroupings.Add(new ConventionalGrouping(customModuleItem, customModuleItem.GetFieldItem("UPRN")));
            customGroupings.Add(new ConventionalGrouping(customModuleItem, customModuleItem.GetFieldItem("Address1")));

            #endregion

            #region PropertyAttributes

            customModuleItem = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAttributes);
            customGroupings.Add(new ConventionalGrouping(customModuleItem, customModuleItem.GetFieldItem("Attribute")));
            customGroupings.Add(new ConventionalGrouping(customModuleItem, customModuleItem.GetFieldItem("Value")));
            #endregion



            return customGroupings;
        }
        #endregion

        /// <summary>
        /// Returns an empty list, so no standard report entries are built and Item_Click is never
        /// attached.
        /// </summary>
        public override List<ToolStripItem> GetStandardReportOptions(EventHandler Item_Click)
        {
            List<ToolStripItem> standardReports = new List<ToolStripItem>();

            return standardReports;
        }

        public override void ApplyStandardReportTemplate(string TemplateName)
        {
            // Only the empty template name is handled: it resets exclusions, clears filters and
            // groupings and groups by RatesItemCode from the planned maintenance data. Any other
            // name throws.
            switch (TemplateName)
            {
                case "": // Development
                    
                    this.Exclusions.SetToDefaults();

                    this.ReportFilters.Clear();

                    this.ReportGroupings.Clear();
                    DataDictionary.SurveyModuleItem advi = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PlannedMaintenanceData);
                    this.ReportGroupings.Add(new ConventionalGrouping(advi, advi.GetFieldItem("RatesItemCode")));

                    break;

                default:
                    throw new Exception("Standard Report Template '" + TemplateName + "' was not recognised.");
            }
        }

        /// <summary>
        /// Row 0 is the Averages row from RunReportQuery. SAP averages go in the main chart area
        /// and EI averages in a separate extra area; an empty DrillDownColumnsShown shows all four
        /// ratings.
        /// </summary>
        public override void GenerateTotalsChart(Chart dotNetChart)
        {
            Series dotNetSeries = new Series();

            dotNetSeries.Name = "SAP Averages";


            if (this.DrillDownColumnsShown.Contains("Current_SAPvalue") || this.DrillDownColumnsShown.Count == 0)
            {
                Element dotNetElement = new Element();
                dotNetElement.YValue = Lifespan.Common.ConvertAdapter.ToDouble(ReportTable.Rows[0]["Current_SAPvalue"]);
                dotNetElement.Name = "Current SAP";
                dotNetSeries.Elements.Add(dotNetElement);
            }
            if (this.DrillDownColumnsShown.Contains("Potential_SAPvalue") || this.DrillDownColumnsShown.Count == 0)
            {
                Element dotNetElement = new Element();
                dotNetElement.YValue = Lifespan.Common.ConvertAdapter.ToDouble(ReportTable.Rows[0]["Potential_SAPvalue"]);
                dotNetElement.Name = "Potential SAP";
                dotNetSeries.Elements.Add(dotNetElement);
            }

            // The series and extra areas are cleared before adding, so repeated calls replace the
            // chart contents rather than stacking them.
            dotNetChart.SeriesCollection.Clear();
            dotNetChart.SeriesCollection.Add(dotNetSeries);

            dotNetSeries = new Series();

            dotNetSeries.Name = "EI Averages";

            if (this.DrillDownColumnsShown.Contains("Current_EIvalue") || this.DrillDownColumnsShown.Count == 0)
            {
                Element dotNetElement = new Element();
                dotNetElement.YValue = Lifespan.Common.ConvertAdapter.ToDouble(ReportTable.Rows[0]["Current_EIvalue"]);
                dotNetElement.Name = "Current EI";
                dotNetSeries.Elements.Add(dotNetElement);
            }
            if (this.DrillDownColumnsShown.Contains("Potential_EIvalue") || this.DrillDownColumnsShown.Count == 0)
            {
                Element dotNetElement = new Element();
                dotNetElement.YValue = Lifespan.Common.ConvertAdapter.ToDouble(ReportTable.Rows[0]["Potential_EIvalue"]);
                dotNetElement.Name = "Potential EI";
                dotNetSeries.Elements.Add(dotNetElement);
            }

            dotNetChart.ExtraChartAreas.Clear();
            ChartArea dotnetchartarea = new ChartArea(dotNetSeries);
            dotNetChart.ExtraChartAreas.Add(dotnetchartarea);
            dotNetChart.Refresh();

        }

        /// <summary>
        /// Builds one SAP series and one EI series per group row, each named from the row's last
        /// grouping column, or Overall when there are no groupings. SAP series go in the main area
        /// and EI series in an extra area. When the table holds only the Averages row, the loop
        /// adds nothing.
        /// </summary>
        public override void GenerateReportChart(Chart dotNetChart)
        {
            SeriesCollection dotNetSeriesCollection = new SeriesCollection();
            SeriesCollection dotNetSeriesCollectionEI = new SeriesCollection();
            // if we have only one row that means that we only have the averages row and nothing else to display
            for (int i = 1; i < ReportTable.Rows.Count; i++)
            {
                Series dotNetSeries = new Series();
                if (this.ReportGroupings.Count == 0)
                {
                    dotNetSeries.Name = "Overall";
                }
                else
                {
                    dotNetSeries.Name = ReportTable.Rows[i][this.ReportGroupings.Count - 1].ToString();
                }
                if (this.DrillDownColumnsShown.Contains("Current_SAPvalue") || this.DrillDownColumnsShown.Count == 0)
                {
                    Element dotNetElement = new Element();
                    dotNetElement.YValue = Lifespan.Common.ConvertAdapter.ToDouble(ReportTable.Rows[i]["Current_SAPvalue"]);
                    dotNetElement.Name = "Current SAP";
                    dotNetSeries.Elements.Add(dotNetElement);
                }
                if (this.DrillDownColumnsShown.Contains("Potential_SAPvalue") || this.DrillDownColumnsShown.Count == 0)
                {
                    Element dotNetElement = new Element();
                    dotNetElement.YValue = Lifespan.Common.ConvertAdapter.ToDouble(ReportTable.Rows[i]["Potential_SAPvalue"]);
                    dotNetElement.Name = "Potential SAP";
                    dotNetSeries.Elements.Add(dotNetElement);
                }
                dotNetSeriesCollection.Add(dotNetSeries);


                Series dotNetSeriesEI = new Series();
                if (this.ReportGroupings.Count == 0)
                {
                    dotNetSeriesEI.Name = "Overall EI";
                }
                else
                {
                    dotNetSeriesEI.Name = ReportTable.Rows[i][this.ReportGroupings.Count - 1].ToString() + " EI";
                }
                if (this.DrillDownColumnsShown.Contains("Current_EIvalue") || this.DrillDownColumnsShown.Count == 0)
                {
                    Element dotNetElement = new Element();
                    dotNetElement.YValue = Lifespan.Common.ConvertAdapter.ToDouble(ReportTable.Rows[i]["Current_EIvalue"]);
                    dotNetElement.Name = "Current EI";
                    dotNetSeriesEI.Elements.Add(dotNetElement);
                }
                if (this.DrillDownColumnsShown.Contains("Potential_EIvalue") || this.DrillDownColumnsShown.Count == 0)
                {
                    Element dotNetElement = new Element();
                    dotNetElement.YValue = Lifespan.Common.ConvertAdapter.ToDouble(ReportTable.Rows[i]["Potential_EIvalue"]);
                    dotNetElement.Name = "Potential EI";
                    dotNetSeriesEI.Elements.Add(dotNetElement);
                }
                dotNetSeriesCollectionEI.Add(dotNetSeriesEI);
            }
            dotNetChart.SeriesCollection.Clear();
            dotNetChart.SeriesCollection.Add(dotNetSeriesCollection);

            dotNetChart.ExtraChartAreas.Clear();
            ChartArea dotnetchartarea = new ChartArea(dotNetSeriesCollectionEI);
            dotNetChart.ExtraChartAreas.Add(dotnetchartarea);
            dotNetChart.Refresh();
        }

        #endregion

        #region Private functions

        /// <summary>
        /// Counts, per code, the rows whose status is exactly Recommended, under the key
        /// code_SAPchangeRowCounter. The results must contain a code_Status column for every code,
        /// as BuildSQLFieldNames selects, or the row lookup throws.
        /// </summary>
        private void BuildCounters(DataTable results, int row, Hashtable totals, string[] fileNames)
        {
            foreach (string fieldName in fileNames)
            {
                string statusName = fieldName + "_Status";
                string SAPchangeRowCounter = fieldName + "_SAPchangeRowCounter";

                if (results.Rows[row][statusName].ToString() == "Recommended")
                {
                    totals[SAPchangeRowCounter] = Lifespan.Common.ConvertAdapter.ToDouble(totals[SAPchangeRowCounter]) + 1;
                }
            }
        }

        /// <summary>
        /// Adds the row's code_SAPchange to the group sum only when its status is Recommended, so
        /// this sum and the BuildCounters count cover the same rows.
        /// </summary>
        private void BuildTotals(DataTable results, Hashtable totals, string[] fieldNames, int row)
        {
            foreach (string fieldName in fieldNames)
            {
                string statusName = fieldName + "_Status";
                string SAPchange = fieldName + "_SAPchange";

                if (results.Rows[row][statusName].ToString() == "Recommended")
                {
                    totals[SAPchange] = Lifespan.Common.ConvertAdapter.ToDouble(totals[SAPchange]) + Lifespan.Common.ConvertAdapter.ToDouble(results.Rows[row][SAPchange]);
                }
            }
        }
        /// <summary>
        /// Hashtable.Add throws on an existing key, so a code listed twice in fieldNames fails
        /// here; the new column is untyped and so holds strings.
        /// </summary>
        private void BuildFields(DataTable reportTable, Hashtable totals, Hashtable overallTotals, string fieldName)
        {
            string SAPchange = fieldName + "_SAPchange";

            reportTable.Columns.Add(SAPchange);
            totals.Add(SAPchange, 0);
            totals.Add(SAPchange + "RowCounter", 0);
            overallTotals.Add(SAPchange, 0);
        }

        /// <summary>
        /// Appends a SAP change and status column pair per code, then swaps the trailing comma for
        /// a leading one so the result can follow a column list directly. For example, codes A and
        /// B give ",[..].[A_SAPchange], [..].[A_Status],[..].[B_SAPchange], [..].[B_Status]", and
        /// no codes give an empty string.
        /// </summary>
        private string BuildSQLFieldNames(string[] fieldNames)
        {
            System.Text.StringBuilder sqlFields = new System.Text.StringBuilder();

            foreach (string field in fieldNames)
            {
                sqlFields.Append("[991 RdSAP2009-P_Improvements_RDSAP].[");
                sqlFields.Append(field);
                sqlFields.Append("_SAPchange], [991 RdSAP2009-P_Improvements_RDSAP].[");
                sqlFields.Append(field);
                sqlFields.Append("_Status],");
            }

            if (sqlFields.Length > 0)
            {
                sqlFields = sqlFields.Remove(sqlFields.Length - 1, 1);
                sqlFields = sqlFields.Insert(0, ",");
            }

            return sqlFields.ToString();
        }


        /// <summary>
        /// Headers read "code: SAP Change". A code that is also in furtherFieldNames gets a light
        /// grey background, so N is shaded and A is not.
        /// </summary>
        private void BuildColumns(DataGridView dataGridView, string[] fieldNames)
        {
            for (int i = 0; i < fieldNames.Length; i++)
            {
                string SAPChange = fieldNames[i] + "_SAPchange";
                dataGridView.Columns.Add(SAPChange, fieldNames[i] + ": SAP Change");
                foreach (string field in furtherFieldNames)
                {
                    if (field == fieldNames[i])
                    {
                        dataGridView.Columns[SAPChange].DefaultCellStyle.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.LightGray);
                        break;
                    }
                }
            }

        }


        #endregion

    }
}
