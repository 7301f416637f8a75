/*
 * Sums planned-maintenance cost for selected rates items into one column per item. The rows are
 * grouped by the report's groupings and limited to a span of action years and, optionally, to
 * completed or outstanding works. BuildReportQuery returns rows ordered by the grouping fields and
 * then RatesItemCode. RunReportQuery walks those rows, adds up per-item totals and writes them
 * onto the last report row at each grouping change, then inserts a grand-totals row at index 0.
 * GetFullyQualifiedDescription supplies the column names from a lookup it loads on first use, so
 * the table, grid and charts share the same keys. The chart methods read that totals row and the
 * rows after it, so RunReportQuery must run first.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;

using Lifespan.Common;
using Lifespan.Core;

using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;

using static Lifespan.Business_Objects.DataDictionary;

namespace Lifespan.Business_Objects
{
    [Serializable]
	public partial class MaintenanceComponentReport : AbstractReport
	{
        #region Additional Public Properties

        /// <summary>
        /// Chooses the Completed condition in the queries and corrective filters: CompletedWorks
        /// adds Completed = 1 and OutstandingWorks adds Completed = 0. Any other value adds no
        /// condition, so both kinds of works are included.
        /// </summary>
        public IncludeWorksOptions WorksToInclude;

        /// <summary>
        /// These are the inclusive bounds of the ActionYear range used by both queries and the
        /// corrective filters. The constructor sets a 30-year window, from the current year to the
        /// current year plus 29.
        /// </summary>
        public int StartYear;
        public int EndYear;

        /// <summary>
        /// Each rates item becomes one value column, in list order. Their codes also form the IN
        /// list in the queries, so an item that is not in this list is neither fetched nor shown.
        /// </summary>
        public List<RatesItem> RatesItems;

        #endregion

        #region Private Properties

        /// <summary>
        /// Pairs a rates item with the names of its type and group, as read by
        /// LoadItemDescriptionLookup, so that a code can be turned into a column name.
        /// </summary>
        private class RatesItemLookup
        {
            public string Type;
            public string Group;
            public RatesItem RatesItem;

            public RatesItemLookup(string type, string group, RatesItem ratesItem)
            {
                this.Type = type;
                this.Group = group;
                this.RatesItem = ratesItem;
            }

            /// <summary>
            /// Joins type, group and item with " - ", so type A, group B and item C give "A - B -
            /// C". This string is the ReportTable column name, the grid column name and the
            /// runningTotals key.
            /// </summary>
            public string FullyQualifiedDescription()
            {
                return Type + " - " + Group + " - " + RatesItem.Item;
            }
        }

        /// <summary>
        /// Holds the cache used by GetFullyQualifiedDescription, which fills it on first use. Clone
        /// builds a new report whose list starts empty, so a clone reloads it from the database the
        /// first time it needs a description.
        /// </summary>
        private List<RatesItemLookup> itemLookup = new List<RatesItemLookup>();

        #endregion

        #region Constructors

        public MaintenanceComponentReport()
        {
            this.ReportType = CustomReportFactory.ReportType.MaintenanceComponent.ToString();

            this.StartYear = DateTime.Now.Year;
            this.EndYear = DateTime.Now.Year + 29;

            this.WorksToInclude = IncludeWorksOptions.OutstandingWorks;

            this.RatesItems = new List<RatesItem>();
        }

        #endregion

        #region Overloaded Building Query Functions

        /// <summary>
        /// Builds the SQL that RunReportQuery runs: the grouping fields, RatesItemCode and a
        /// TotalCost for each maintenance row. Rows are ordered by the grouping fields and then
        /// RatesItemCode so that all rows of one group arrive together, which the group-break logic
        /// in RunReportQuery relies on. BuildPropertyCountQuery repeats this where clause, so the
        /// two must change together.
        /// </summary>
        public override string BuildReportQuery()
		{
            ArrayList Joins = new ArrayList();

            Joins.Add(LifespanDataSets.PropertyAddress.FriendlyName);
            Joins.Add(LifespanDataSets.PlannedMaintenanceData.FriendlyName);
            Joins.Add(LifespanDataSets.PlannedMaintenanceHeader.FriendlyName);

            string FilterDatabaseQuery = ReportFilters.BuildDatabaseQuery();
            if (!string.IsNullOrEmpty(FilterDatabaseQuery))
            {
                // Wrapping the user filter in parentheses stops any "or" inside it from binding
                // against the conditions appended after it.
                FilterDatabaseQuery = "(" + FilterDatabaseQuery + ") and ";
            }

            string CompletedWorksQuery = string.Empty;
            if (this.WorksToInclude == IncludeWorksOptions.CompletedWorks)
            {
                CompletedWorksQuery = " " + LifespanDataSets.PlannedMaintenanceData.Alias + ".Completed = 1 and ";
            }
            else if (this.WorksToInclude == IncludeWorksOptions.OutstandingWorks)
            {
                CompletedWorksQuery = " " + LifespanDataSets.PlannedMaintenanceData.Alias + ".Completed = 0 and ";
            }

            // For example, codes 12, 40 and 7 give " <alias>.[RatesItemCode] IN (12, 40, 7) and ".
            // A comma follows every code except the last.
            string RatesItemsQuery = " " + LifespanDataSets.PlannedMaintenanceData.Alias + ".[RatesItemCode] IN (";
            for (int i = 0; i < this.RatesItems.Count; i++)
            {
                RatesItemsQuery += this.RatesItems[i].RatesItemCode.ToString();
                if (i != this.RatesItems.Count - 1)
                {
                    RatesItemsQuery += ", ";
                }
            }
            RatesItemsQuery += ") and ";

            // SQL BETWEEN includes both ends, so rows from StartYear through EndYear are kept.
            // This fragment starts with "and " while the fragments before it end with "and ", so
            // the text from Exclusions.BuildDatabaseQuery sits between them.
            string MaintenanceDateRangeQuery = "and " + LifespanDataSets.PlannedMaintenanceData.Alias + ".ActionYear between " + this.StartYear + " and " + this.EndYear + " ";

			// TotalCost is Cost plus ScaffoldCost for each row; in SQL Server a NULL in either
			// operand makes the sum NULL.
			return @"
                select " + this.ReportGroupings.BuildSelectQueryFieldList() + 
                    " " + LifespanDataSets.PlannedMaintenanceData.Alias + ".[RatesItemCode]," + @"
                    (" + LifespanDataSets.PlannedMaintenanceData.Alias + @".Cost + dbo." + LifespanDataSets.PlannedMaintenanceData.Alias + @".ScaffoldCost) AS TotalCost
                " + @"
                from " + LifespanDataSets.PropertyAddress.FromSQLTable + @" 
                    inner join " + LifespanDataSets.PlannedMaintenanceData.FromSQLTable + @"
                    on " + LifespanDataSets.PlannedMaintenanceData.Alias + ".[PropertyCode] = " + LifespanDataSets.PropertyAddress.Alias + @".[PropertyCode]
                    inner join " + LifespanDataSets.PlannedMaintenanceHeader.FromSQLTable + @"
                    on " + LifespanDataSets.PlannedMaintenanceHeader.Alias + ".[MaintenanceHeaderCode] = " + LifespanDataSets.PlannedMaintenanceData.Alias + ".[MaintenanceHeaderCode] " + this.BuildQueryJoins(Joins) + @" 
                where " + FilterDatabaseQuery + CompletedWorksQuery + RatesItemsQuery + this.Exclusions.BuildDatabaseQuery() + MaintenanceDateRangeQuery + @" 
                order by " + this.ReportGroupings.BuildDatabaseQueryFieldList() + @"
                    " + LifespanDataSets.PlannedMaintenanceData.Alias + ".[RatesItemCode]";
		}

        /// <summary>
        /// Runs the report query and turns its rows into ReportTable. The result has one row per
        /// grouping and one column per rates item holding that group's summed TotalCost, plus a
        /// grand-totals row at index 0. The finally block calls Cancelled and disposes the
        /// connection on every exit, including the early return in the catch block.
        /// </summary>
        public override void RunReportQuery()
        {
            SQLServer SQLServer = Utilities.CreateSqlServer();

            try
            {

                UpdateProgress("Loading Data...", false);
                DataTable QueryData = SQLServer.GetDataTable(this.BuildReportQuery());

                #region Build Report Output Variables
                this.ReportTable = new DataTable();

                // Keyed by the fully qualified description of each rates item. It holds the sums
                // for the group currently being read and is reset to 0 each time those sums are
                // written out.
                Hashtable runningTotals = new Hashtable();

                // Cleared so that grouping comparisons start fresh rather than from a previous
                // run's last row.
                this.LastGroupingRow = null;

                this.InitialiseReportGroupings();
                #endregion

                #region Add Rates Items to Report Table
                foreach (RatesItem i in this.RatesItems)
                {
                    string columnName = GetFullyQualifiedDescription(i.RatesItemCode);

                    this.ReportTable.Columns.Add(columnName);
                    // Both Hashtable.Add and Columns.Add throw on a repeated name, so two rates
                    // items with the same description stop the report here, and the catch block
                    // reports the error.
                    runningTotals.Add(columnName, 0);
                }

                #endregion

                #region Calculate Report Data

                this.ResetProgress(QueryData.Rows.Count, 1);

                string columnDescription;

                for (int i = 0; i < QueryData.Rows.Count; i++)
                {

                    UpdateProgress("Compiling Report...", true);

                    #region Check for End of Grouping

                    #region End Old Grouping

                    // A change of group ends the previous group. For the first row (i = 0) there
                    // is no previous group to close, so only a new grouping row is generated.
                    if (!this.EqualsLastRow(QueryData.Rows[i]))
                    {

                        if (i > 0)
                        {
                            columnDescription = string.Empty;

                            #region Write In Running Totals Row

                            foreach (RatesItem ri in this.RatesItems)
                            {
                                columnDescription = GetFullyQualifiedDescription(ri.RatesItemCode);

                                // Writes the finished group's totals into the last row of
                                // ReportTable, which belongs to the group that just ended. Each
                                // total is then zeroed for the next group.
                                this.ReportTable.Rows[ReportTable.Rows.Count - 1][columnDescription] = runningTotals[columnDescription];
                                runningTotals[columnDescription] = 0;
                            }

                            #endregion
                        }

                        #region Generate Grouping Row

                        this.GenerateGroupingRow(QueryData.Rows[i]);

                        #endregion

                    }

                    #endregion

                    #endregion

                    #region Calculate Running Totals

                    // The IN filter in the query means every row's code is one of RatesItems, so
                    // its description matches a key set up above. For example, a group with rows
                    // costing 100 and 50 for one item leaves 150 under that item's key.
                    columnDescription = GetFullyQualifiedDescription(ConvertAdapter.ToInt32(QueryData.Rows[i]["RatesItemCode"]));
                    runningTotals[columnDescription] = ConvertAdapter.ToDouble(runningTotals[columnDescription]) + ConvertAdapter.ToDouble(QueryData.Rows[i]["TotalCost"]);

                    // No group change follows the last row, so the final group's totals are
                    // written here; without this step they would never reach the table. It also
                    // leaves every running total at 0 for the grand-total pass below.
                    if (i + 1 == QueryData.Rows.Count) //The end of query.
                    {
                        if (QueryData.Rows.Count > 0)
                        {
                            columnDescription = string.Empty;

                            #region Write In Running Totals Row

                            foreach (RatesItem ri in this.RatesItems)
                            {
                                columnDescription = GetFullyQualifiedDescription(ri.RatesItemCode);

                                this.ReportTable.Rows[ReportTable.Rows.Count - 1][columnDescription] = runningTotals[columnDescription];
                                runningTotals[columnDescription] = 0;
                            }

                            #endregion
                        }
                    }

                    #endregion

                }

                #region Add Row upon which to Build On

                // Grand totals are summed from the group rows already in ReportTable, reusing
                // runningTotals, which are all 0 at this point. With no query rows this loop does
                // nothing and every total stays at its starting 0.
                for (int i = 0; i < ReportTable.Rows.Count; i++)
                {
                    foreach (RatesItem ri in this.RatesItems)
                    {
                        columnDescription = GetFullyQualifiedDescription(ri.RatesItemCode);
                        runningTotals[columnDescription] = ConvertAdapter.ToDouble(runningTotals[columnDescription]) + ConvertAdapter.ToDouble(ReportTable.Rows[i][columnDescription]);
                    }
                }

                DataRow newTotalRow = ReportTable.NewRow();

                #region Add Description

                // Column 0 holds the label. With no groupings, column 0 is a rates item column,
                // and the loop below overwrites the label with that item's total.
                newTotalRow[0] = "Totals";

                #endregion

                #region Add Totals

                // Columns before index ReportGroupings.Count are treated as grouping columns and
                // the rest as rates item columns. For example, 2 groupings and 3 items fill
                // columns 2, 3 and 4.
                for (int i = this.ReportGroupings.Count; i < ReportTable.Columns.Count; i++)
                {
                    newTotalRow[i] = runningTotals[ReportTable.Columns[i].ColumnName];
                }

                // Inserting the totals row first means the chart methods find totals at row 0 and
                // group rows from index 1 onward.
                ReportTable.Rows.InsertAt(newTotalRow, 0);

                #endregion

                #endregion

                #endregion

                this.ReportFinished();

            }
            catch (Exception ex)
            {
                // An error whose message mentions a disposed object ends the run quietly instead
                // of being reported; the finally block still runs.
                if (ex.Message.Contains("Cannot access a disposed object"))
                {
                    return;
                }
                else
                {
                    Utilities.HandleException("Unable to Produce Report at this time.", ex);
                }
            }
            finally
            {
                this.Cancelled();

                SQLServer.Dispose();
            }
        }
		
		/// <summary>
		/// Returns one PropertyCode for each property that has at least one maintenance row passing
		/// the same where clause as BuildReportQuery. The group by removes repeats when a property
		/// has several matching rows. Any change to the report's where clause needs the same change
		/// here.
		/// </summary>
		public override string BuildPropertyCountQuery()
		{
            ArrayList Joins = new ArrayList();

            Joins.Add(LifespanDataSets.PropertyAddress.FriendlyName);
            Joins.Add(LifespanDataSets.PlannedMaintenanceData.FriendlyName);
            Joins.Add(LifespanDataSets.PlannedMaintenanceHeader.FriendlyName);

            string FilterDatabaseQuery = ReportFilters.BuildDatabaseQuery();
            if (!string.IsNullOrEmpty(FilterDatabaseQuery))
            {
                FilterDatabaseQuery = "(" + FilterDatabaseQuery + ") and ";
            }

            string CompletedWorksQuery = string.Empty;
            if (this.WorksToInclude == IncludeWorksOptions.CompletedWorks)
            {
                CompletedWorksQuery = " " + LifespanDataSets.PlannedMaintenanceData.Alias + ".Completed = 1 and ";
            }
            else if (this.WorksToInclude == IncludeWorksOptions.OutstandingWorks)
            {
                CompletedWorksQuery = " " + LifespanDataSets.PlannedMaintenanceData.Alias + ".Completed = 0 and ";
            }

            string RatesItemsQuery = " " + LifespanDataSets.PlannedMaintenanceData.Alias + ".[RatesItemCode] IN (";
            for (int i = 0; i < this.RatesItems.Count; i++)
            {
                RatesItemsQuery += this.RatesItems[i].RatesItemCode.ToString();
                if (i != this.RatesItems.Count - 1)
                {
                    RatesItemsQuery += ", ";
                }
            }
            RatesItemsQuery += ") and ";

            string MaintenanceDateRangeQuery = "and " + LifespanDataSets.PlannedMaintenanceData.Alias + ".ActionYear between " + this.StartYear + " and " + this.EndYear + " ";
            
			return @"
                select 
                    " + LifespanDataSets.PropertyAddress.Alias + @".[PropertyCode]
                " + @"
                from " + LifespanDataSets.PropertyAddress.FromSQLTable + @" 
                    inner join " + LifespanDataSets.PlannedMaintenanceData.FromSQLTable + @"
                    on " + LifespanDataSets.PlannedMaintenanceData.Alias + ".[PropertyCode] = " + LifespanDataSets.PropertyAddress.Alias + @".[PropertyCode]
                    inner join " + LifespanDataSets.PlannedMaintenanceHeader.FromSQLTable + @"
                    on " + LifespanDataSets.PlannedMaintenanceHeader.Alias + ".[MaintenanceHeaderCode] = " + LifespanDataSets.PlannedMaintenanceData.Alias + ".[MaintenanceHeaderCode] " + this.BuildQueryJoins(Joins) + @" 
                where " + FilterDatabaseQuery + CompletedWorksQuery + RatesItemsQuery + this.Exclusions.BuildDatabaseQuery() + MaintenanceDateRangeQuery + @" 
                group by 
                    " + LifespanDataSets.PropertyAddress.Alias + @".[PropertyCode]";
		}
		
		#endregion

        #region Overloaded Save/Clone Functions

        /// <summary>
        /// Filters and groupings are cloned, but RatesItems and ReportTable are assigned by
        /// reference, so the clone shares the same list and table with this report. itemLookup is
        /// not carried over and starts empty in the clone.
        /// </summary>
        public override AbstractReport Clone()
        {
            return new MaintenanceComponentReport()
            {
                DateCreated = this.DateCreated,
                DateLastRevised = this.DateLastRevised,

                EndYear = this.EndYear,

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

                WorksToInclude = this.WorksToInclude,

                RatesItems = this.RatesItems
            };
        }

        /// <summary>
        /// The argument is cast to MaintenanceComponentReport, so passing another report type
        /// throws InvalidCastException.
        /// </summary>
        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Utilities.SerializeObject<MaintenanceComponentReport>((MaintenanceComponentReport)report);
        }

        /// <summary>
        /// The XML is passed through FixDateTimeWrapperXml before it is deserialised.
        /// </summary>
        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Utilities.FixDateTimeWrapperXml(xml);
            return Utilities.DeserializeObject<MaintenanceComponentReport>(xml);
        }

        #endregion

        #region Overloaded DataGrid Functions

        /// <summary>
        /// Adds the grouping columns first, then one column per rates item in RatesItems order.
        /// Each rates column is named and headed with the same GetFullyQualifiedDescription text
        /// that RunReportQuery uses for its ReportTable columns.
        /// </summary>
        public override void GetDataGridColumns(DataGridView dgv)
        {
            base.InitialiseDataGridGroupings(dgv);

            foreach(RatesItem i in this.RatesItems)
            {
                string columnDescription = GetFullyQualifiedDescription(i.RatesItemCode);
                dgv.Columns.Add(columnDescription, columnDescription);
            }

            HideUnwantedColumns(dgv);
        }

        #endregion

        /// <summary>
        /// Offers 19 default groupings in this order: ten property address fields, seven planned
        /// maintenance fields and two property attribute fields.
        /// </summary>
        public override CustomGroupingCollection GetDefaultCustomGroupings()
        {
            CustomGroupingCollection customGroupings = new CustomGroupingCollection();

            SurveyModuleItem property = new SurveyModuleItem(LifespanDataSets.PropertyAddress);

            customGroupings.Add(new ConventionalGrouping(property, property.GetFieldItem("DistrictCode")));
            customGroupings.Add(new ConventionalGrouping(property, property.GetFieldItem("EstateCode")));
            customGroupings.Add(new ConventionalGrouping(property, property.GetFieldItem("BlockCode")));
            customGroupings.Add(new ConventionalGrouping(property, property.GetFieldItem("ArchetypeCode")));
            customGroupings.Add(new ConventionalGrouping(property, property.GetFieldItem("Analysis1Code")));
            customGroupings.Add(new ConventionalGrouping(property, property.GetFieldItem("Analysis2Code")));
            customGroupings.Add(new ConventionalGrouping(property, property.GetFieldItem("Analysis3Code")));
            customGroupings.Add(new ConventionalGrouping(property, property.GetFieldItem("Analysis4Code")));

            customGroupings.Add(new ConventionalGrouping(property, property.GetFieldItem("UPRN")));
            customGroupings.Add(new ConventionalGrouping(property, property.GetFieldItem("Address1")));

            SurveyModuleItem planned = new SurveyModuleItem(LifespanDataSets.PlannedMaintenanceData);

            customGroupings.Add(new ConventionalGrouping(planned, planned.GetFieldItem("ActionType")));

            customGroupings.Add(new ConventionalGrouping(planned, planned.GetFieldItem("ConditionCode")));
            customGroupings.Add(new ConventionalGrouping(planned, planned.GetFieldItem("PriorityCode")));

            customGroupings.Add(new ConventionalGrouping(planned, planned.GetFieldItem("Category1Code")));
            customGroupings.Add(new ConventionalGrouping(planned, planned.GetFieldItem("Category2Code")));
            customGroupings.Add(new ConventionalGrouping(planned, planned.GetFieldItem("Category3Code")));
            customGroupings.Add(new ConventionalGrouping(planned, planned.GetFieldItem("Category4Code")));

            SurveyModuleItem attributes = new SurveyModuleItem(LifespanDataSets.PropertyAttributes);

            customGroupings.Add(new ConventionalGrouping(attributes, attributes.GetFieldItem("Attribute")));
            customGroupings.Add(new ConventionalGrouping(attributes, attributes.GetFieldItem("Value")));

            return customGroupings;
        }

        #region Chart Functions

        /// <summary>
        /// Returns an empty list, so no standard template items are offered for this report.
        /// </summary>
        public override List<ToolStripItem> GetStandardReportOptions(EventHandler Item_Click)
        {
            List<ToolStripItem> standardReportTemplates = new List<ToolStripItem>();

            return standardReportTemplates;
        }

        public override void ApplyStandardReportTemplate(string TemplateName)
        {
        }

        #endregion

        #region Portfolio Code

        /// <summary>
        /// Builds a single "Totals" series with one element per rates item, reading values from row
        /// 0 of ReportTable, which is the grand-totals row RunReportQuery inserts. An empty
        /// DrillDownColumnsShown shows every item; otherwise only the listed items appear.
        /// </summary>
        public override void GenerateTotalsChart(dotnetCHARTING.WinForms.Chart dotNetChart)
        {
            dotnetCHARTING.WinForms.Series serie = new dotnetCHARTING.WinForms.Series();
            serie.Name = "Totals";

            string fullyQualifedDescription = string.Empty;

            foreach (RatesItem i in this.RatesItems)
            {
                fullyQualifedDescription = GetFullyQualifiedDescription(i.RatesItemCode);

                if (this.DrillDownColumnsShown.Contains(fullyQualifedDescription) || this.DrillDownColumnsShown.Count == 0)
                {
                    dotnetCHARTING.WinForms.Element e = new dotnetCHARTING.WinForms.Element();
                    e.YValue = ConvertAdapter.ToDouble(this.ReportTable.Rows[0][fullyQualifedDescription]);
                    e.Name = fullyQualifedDescription;
                    serie.Elements.Add(e);
                }
            }

            dotNetChart.ExtraChartAreas.Clear();

            dotNetChart.SeriesCollection.Clear();
            dotNetChart.SeriesCollection.Add(serie);

            dotNetChart.Refresh();
        }

        /// <summary>
        /// Builds one series per group row, starting at index 1 to skip the totals row, each with
        /// one element per shown rates item. All the series are added to the chart together.
        /// </summary>
        public override void GenerateReportChart(dotnetCHARTING.WinForms.Chart dotNetChart)
        {
            dotnetCHARTING.WinForms.SeriesCollection sc = new dotnetCHARTING.WinForms.SeriesCollection();

            for (int i = 1; i < this.ReportTable.Rows.Count; i++)
            {
                dotnetCHARTING.WinForms.Series serie = new dotnetCHARTING.WinForms.Series();

                if (this.ReportGroupings.Count == 0)
                {
                    serie.Name = "Overall";
                }
                else
                {
                    serie.Name = this.ReportTable.Rows[i][this.ReportGroupings.Count - 1].ToString(); //The last grouping row is the data identifier. As the row with the totals is inserted at the very begining, the data index remains the same.
                }                

                string fullyQualifedDescription = string.Empty;

                foreach (RatesItem j in this.RatesItems)
                {
                    fullyQualifedDescription = GetFullyQualifiedDescription(j.RatesItemCode);

                    if (this.DrillDownColumnsShown.Contains(fullyQualifedDescription) || this.DrillDownColumnsShown.Count == 0)
                    {
                        dotnetCHARTING.WinForms.Element e = new dotnetCHARTING.WinForms.Element();
                        e.YValue = ConvertAdapter.ToDouble(this.ReportTable.Rows[i][fullyQualifedDescription]);
                        e.Name = fullyQualifedDescription;
                        serie.Elements.Add(e);
                    }
                }

                sc.Add(serie);
            }

            dotNetChart.ExtraChartAreas.Clear();

            dotNetChart.SeriesCollection.Clear();
            dotNetChart.SeriesCollection.Add(sc);

            dotNetChart.Refresh();
        }

        /// <summary>
        /// Appends filters that mirror the report's where clause to the collection passed in and
        /// returns that same collection. The property must have a maintenance header, the completed
        /// flag follows WorksToInclude, the action year must lie in the span, and the rates item
        /// code must be in RatesItems.
        /// </summary>
        public override CustomFilterCollection ApplyCorrectivePropertyListFilters(CustomFilterCollection customFilters)
        {
            SurveyModuleItem propertyAddress = new SurveyModuleItem(LifespanDataSets.PropertyAddress);

            // The subquery is non-null only when at least one header row exists for the property,
            // so properties with no planned maintenance header are dropped.
            customFilters.Add(new ConventionalFilter(propertyAddress, "(SELECT TOP 1 [Surveys - Maintenance - Header].PropertyCode FROM [Surveys - Maintenance - Header] WHERE [Surveys - Maintenance - Header].PropertyCode = " + LifespanDataSets.PropertyAddress.Alias + ".PropertyCode) is not null ", "PM"));

            if (this.WorksToInclude == IncludeWorksOptions.CompletedWorks)
            {
                customFilters.Add(new ConventionalFilter(DataDictionary.And, new SurveyModuleItem(LifespanDataSets.PlannedMaintenanceData), new SurveyModuleItem(LifespanDataSets.PlannedMaintenanceData).GetFieldItem("Completed"), DataDictionary.EqualTo, new FieldValue("Yes", "1")));
            }
            else if (this.WorksToInclude == IncludeWorksOptions.OutstandingWorks)
            {
                customFilters.Add(new ConventionalFilter(DataDictionary.And, new SurveyModuleItem(LifespanDataSets.PlannedMaintenanceData), new SurveyModuleItem(LifespanDataSets.PlannedMaintenanceData).GetFieldItem("Completed"), DataDictionary.EqualTo, new FieldValue("No", "0")));
            }

            customFilters.Add(new ConventionalFilter(new SurveyModuleItem(LifespanDataSets.PlannedMaintenanceData), " " + LifespanDataSets.PlannedMaintenanceData.Alias + ".ActionYear between " + this.StartYear + " and " + this.EndYear + " ", " Replacement Year between " + this.StartYear + " and " + this.EndYear + " "));
            
            // For example, items with codes 12 and 40 and names A and B give "
            // <alias>.[RatesItemCode] IN (12, 40) " and " Components  | A | B". Unlike the report
            // query, no trailing "and " is added here.
            string tempFullList = " " + LifespanDataSets.PlannedMaintenanceData.Alias + ".[RatesItemCode] IN (";
            string tempFriendlyList = " Components ";

            for (int i = 0; i < this.RatesItems.Count; i++)
            {
                tempFullList += this.RatesItems[i].RatesItemCode.ToString();
                if (i != this.RatesItems.Count - 1)
                {
                    tempFullList += ", ";
                }
                tempFriendlyList += " | " + RatesItems[i].Item;
            }
            tempFullList = tempFullList + ") ";

            customFilters.Add(new ConventionalFilter(new SurveyModuleItem(LifespanDataSets.PlannedMaintenanceData), tempFullList, tempFriendlyList));

            return customFilters;
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Reads every rates item together with its group and type names in one query that joins
        /// types to groups to items. It appends one lookup entry per row to itemLookup. Any failure
        /// is rethrown with the original exception as the inner exception, and the connection is
        /// disposed either way.
        /// </summary>
        private void LoadItemDescriptionLookup()
        {
            SQLServer SQLServer = Utilities.CreateSqlServer();

            try
            {
                DataTable ItemDescriptionData = SQLServer.GetDataTable(@"
select 
[Type],
[Group],
[Lookup - Rates Items].*

from 
[Lookup - Rates Types]
inner join [Lookup - Rates Groups] on [Lookup - Rates Groups].[RatesTypeCode] = [Lookup - Rates Types].[RatesTypeCode] 
inner join [Lookup - Rates Items] on [Lookup - Rates Items].[RatesGroupCode] = [Lookup - Rates Groups].[RatesGroupCode]

");

                RatesItemDao RatesItem = new RatesItemDao();

                for (int i = 0; i < ItemDescriptionData.Rows.Count; i++)
                {
                    this.itemLookup.Add(new RatesItemLookup(ItemDescriptionData.Rows[i]["Type"].ToString(), ItemDescriptionData.Rows[i]["Group"].ToString(), RatesItem.DataRowToRatesItem(ItemDescriptionData.Rows[i])));
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Unable to load the item description lookup", ex);
            }
            finally
            {
                SQLServer.Dispose();
            }
        }

        /// <summary>
        /// Returns the "type - group - item" text for a code by scanning itemLookup in order. The
        /// loop does not stop at a match, so with duplicate codes the last entry wins; with no
        /// match it returns null.
        /// </summary>
        private string GetFullyQualifiedDescription(int ratesItemCode)
        {
            // Loads the lookup on first use. If the query returns no rows, the list stays empty
            // and every later call queries the database again.
            if (itemLookup.Count == 0)
            {
                LoadItemDescriptionLookup();
            }

            string fullyQualifiedDescription = null;

            foreach (RatesItemLookup ril in itemLookup)
            {
                if (ril.RatesItem.RatesItemCode == ratesItemCode)
                {
                    fullyQualifiedDescription = ril.FullyQualifiedDescription();
                }
            }

            return fullyQualifiedDescription;
        }

        #endregion
	}
}
