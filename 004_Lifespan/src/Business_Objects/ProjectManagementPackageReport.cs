/*
 * Builds a cost report of properties against rates items for planned or cyclical maintenance, and
 * turns the selected rows into programme records. BuildReportQuery chooses one of two SQL builders
 * by IsCyclical. RunReportQuery runs that query, pivots the raw rows into ReportTable with one
 * column per rates item, an AddressTotal column and a totals row inserted at index 0, and keeps
 * the raw rows in reportData. Selection is tracked both in ReportTable's SelectColumn and in
 * SelectedUPRNs, and the selection methods skip row 0. GetProgrammes reads reportData, so
 * RunReportQuery must run first on the same instance; rates item descriptions come from a lookup
 * loaded on first use.
 */
using System;
using System.Collections.Generic;
using System.Data;
using Lifespan.Common;
using Lifespan.Core;
using System.Collections;
using System.Windows.Forms;
using Lifespan.Transfer_Objects;
using dotnetCHARTING.WinForms;
using System.Text.RegularExpressions;

namespace Lifespan.Business_Objects
{
    [Serializable]
    public class ProjectManagementPackageReport : AbstractReport
    {
        /// <summary>
        /// Prefixes of the ExternalReference built in GetProgrammes, chosen there by IsCyclical.
        /// </summary>
        public const string PlannedMaintenancePrefix = "PM";
        public const string CyclicalMaintenancePrefix = "CM";

        /// <summary>
        /// Raw rows from the last RunReportQuery, one per work item; null until that method
        /// succeeds, and GetProgrammes filters it by UPRN.
        /// </summary>
        private DataTable reportData;

        /// <summary>
        /// Only the planned query reads WorksToInclude and BringOverdueWorksForward; the cyclical
        /// query always takes works not marked completed.
        /// </summary>
        public IncludeWorksOptions WorksToInclude;
        public Int32 StartYear;
        public Int32 EndYear;
        public List<Transfer_Objects.RatesItem> RatesItems;
        public Boolean BringOverdueWorksForward;
        /// <summary>
        /// UPRNs of the selected rows; RunReportQuery uses it to restore checkmarks on the rebuilt
        /// table.
        /// </summary>
        public List<string> SelectedUPRNs;
        public string ProjectName;
        public Int32 ProjectID;
        public Boolean IsCyclical;

        /// <summary>
        /// Cache of every rates item with its type and group names, filled on the first description
        /// request and shared by both description methods.
        /// </summary>
        private List<RatesItemLookup> itemLookup = new List<RatesItemLookup>();

        /// <summary>
        /// Class constructor for Report Object, assumes that default is used for the report
        /// </summary>
        public ProjectManagementPackageReport()
        {
            this.ReportType = CustomReportFactory.ReportType.ProjectManagementReport.ToString();
            // A start year Y gives Y to Y+29, thirty years counted inclusively.
            this.StartYear = DateTime.Now.Year;
            this.EndYear = DateTime.Now.Year + 29;
            this.WorksToInclude = IncludeWorksOptions.OutstandingWorks;
            this.RatesItems = new List<Transfer_Objects.RatesItem>();
            this.SelectedUPRNs = new List<string>();
            this.IsCyclical = false;
        }
        
        // build our query based on the type of Drill Down we are trying to hit
        public override String BuildReportQuery()
        {
            // IsCyclical alone decides the query, and with it the columns returned: only the
            // cyclical query selects CyclicalDataCode, which GetProgrammes reads only when
            // IsCyclical is set.
            if (this.IsCyclical)
                return BuildCyclicalMaintenanceQuery();
            else
                return BuildPlannedMaintenanceQuery();
        }

        private String BuildCyclicalMaintenanceQuery()
        {            
            // Passed to the join builders below as the tables that the FROM clause already names.
            ArrayList requiredTables = new ArrayList();
            requiredTables.Add("Surveys - Properties");
            requiredTables.Add("Surveys - Maintenance - Cyclical Data");
            requiredTables.Add("Surveys - Maintenance - Header");
            
            string reportFilters = ReportFilters.BuildDatabaseQuery();
            // Brackets plus a trailing AND keep any OR inside the filters from spreading into the
            // conditions that follow.
            if (!String.IsNullOrEmpty(reportFilters))
                reportFilters = "(" + reportFilters + ") AND ";

            // update as required for Rates Items filter
            string rItemFilter = string.Empty;
            if (this.RatesItems != null && this.RatesItems.Count > 0)
            {
                // With codes 12 and 40 this yields "[...].[RatesItemCode] IN (12, 40) AND "; a
                // null or empty list adds no condition and so keeps every rates item.
                rItemFilter = " [Surveys - Maintenance - Header].[RatesItemCode] IN (";
                for (int i = 0; i < this.RatesItems.Count; i++)
                {
                    rItemFilter += this.RatesItems[i].RatesItemCode.ToString();
                    if (i != this.RatesItems.Count - 1)
                        rItemFilter += ", ";
                }
                rItemFilter += ") AND ";
            }
            // Filters on the calendar year of ScheduledDate, inclusive at both ends; unlike the
            // fragments that end with AND, this one begins with it.
            string dateFilter = " AND DATEPART(yy, [Surveys - Maintenance - Cyclical Data].[ScheduledDate]) between " + this.StartYear + " and " + this.EndYear + " ";

            // WHERE opens with the not-completed test, and each later fragment ending in AND needs
            // a condition after it. ORDER BY puts the grouping fields first, so all rows of one
            // property group arrive together, which the running sums in RunReportQuery depend on.
            // The SELECT list carries the groupings plus the extra address fields that
            // GetProgrammes reads back from reportData.
            string query = string.Format(@"
                SELECT {0} 
                    [Surveys - Maintenance - Header].[RatesItemCode],
                    [Surveys - Maintenance - Header].[MaintenanceGroupCode],
                    [Surveys - Maintenance - Cyclical Data].Cost as TotalCost,
                    [Surveys - Maintenance - Cyclical Data].ScheduledDate as StartDate,
                    [Surveys - Maintenance - Cyclical Data].CyclicalDataCode
                FROM [Surveys - Properties] 
                    INNER JOIN [Surveys - Maintenance - Header]
                    ON [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode] 
                    INNER JOIN [Surveys - Maintenance - Cyclical Data]
                    ON [Surveys - Maintenance - Header].[MaintenanceHeaderCode] = [Surveys - Maintenance - Cyclical Data].[MaintenanceHeaderCode]
                    {1}
                WHERE 
                ([Surveys - Maintenance - Cyclical Data].[IsCompleted] = 0 or [Surveys - Maintenance - Cyclical Data].[IsCompleted] is null) AND
                {2}
                {3}
                {4}
                {5}
                ORDER BY {6} [Surveys - Maintenance - Header].[RatesItemCode]",
                this.GetCustomGroupingsWithExtra().BuildSelectQueryFieldList(),
                /*1*/ this.GetCustomGroupingsWithExtra().BuildDatabaseQueryJoins(requiredTables) + ReportFilters.BuildDatabaseQueryJoins(requiredTables, false),
                /*2*/ reportFilters,
                /*3*/ rItemFilter,
                /*4*/ this.Exclusions.BuildDatabaseQuery(),
                /*5*/ dateFilter,
                /*6*/ this.ReportGroupings.BuildDatabaseQueryFieldList());
            return query;
        }

        /// <summary>
        /// Same shape as the cyclical query, but reads Maintenance Data, adds the works filter and
        /// derives StartDate from ActionYear.
        /// </summary>
        private String BuildPlannedMaintenanceQuery()
        {            
            ArrayList requiredTables = new ArrayList();
            requiredTables.Add("Surveys - Properties");
            requiredTables.Add("Surveys - Maintenance - Data");
            requiredTables.Add("Surveys - Maintenance - Header");
            
            // make sure the where is wrapped in pointies
            string reportFilters = ReportFilters.BuildDatabaseQuery();
            if (!String.IsNullOrEmpty(reportFilters))
                reportFilters = "(" + reportFilters + ") AND ";

            // update as required for works to include filter
            string worksFilter;
            // Any value other than these two, such as one meaning all works, adds no completion
            // test.
            if (this.WorksToInclude == IncludeWorksOptions.CompletedWorks)
                worksFilter = " [Surveys - Maintenance - Data].Completed = 1 AND ";
            else if (this.WorksToInclude == IncludeWorksOptions.OutstandingWorks)
                worksFilter = " [Surveys - Maintenance - Data].Completed = 0 AND ";
            else
                worksFilter = string.Empty;

            // update as required for Rates Items filter
            string rItemFilter = string.Empty;
            if (this.RatesItems != null && this.RatesItems.Count > 0)
            {
                rItemFilter = " [Surveys - Maintenance - Data].[RatesItemCode] IN (";
                for (int i = 0; i < this.RatesItems.Count; i++)
                {
                    rItemFilter += this.RatesItems[i].RatesItemCode.ToString();
                    if (i != this.RatesItems.Count - 1)
                        rItemFilter += ", ";
                }
                rItemFilter += ") AND ";
            }

            // Year Filter - if BringOverdueWorksForward is toggled, include all earlier work up to the End Year
            string yearFilter = string.Empty;
            if (this.BringOverdueWorksForward)
                yearFilter = " AND [Surveys - Maintenance - Data].ActionYear <= " + this.EndYear + " ";
            else
                yearFilter = " AND [Surveys - Maintenance - Data].ActionYear BETWEEN " + this.StartYear + " AND " + this.EndYear + " ";

            // what you want as the actual selected cost
            String costTable = "([Surveys - Maintenance - Data].Cost + dbo.[Surveys - Maintenance - Data].ScaffoldCost) AS TotalCost";

            // StartDate is the text '01/06/' plus ActionYear parsed with style 103 (dd/mm/yyyy),
            // so ActionYear Y becomes 1 June of Y, since the data holds only a year. TotalCost
            // adds Cost and ScaffoldCost, and in SQL a NULL in either makes that row's sum NULL.
            String query = string.Format(@"
                SELECT {0} [Surveys - Maintenance - Data].[RatesItemCode], 
                    [Surveys - Maintenance - Data].[MaintenanceGroupCode], 
                    CONVERT(datetime, '01/06/'+CAST([Surveys - Maintenance - Data].ActionYear AS varchar(5)), 103) as StartDate,
                    {1}
                FROM [Surveys - Properties]
                    INNER JOIN [Surveys - Maintenance - Data] ON [Surveys - Maintenance - Data].[PropertyCode] = [Surveys - Properties].[PropertyCode]
                    INNER JOIN [Surveys - Maintenance - Header] ON [Surveys - Maintenance - Header].[MaintenanceHeaderCode] = [Surveys - Maintenance - Data].[MaintenanceHeaderCode]
                    {2}
                WHERE {3}
                    {4}
                    {5}
                    {6}
                    {7}
                ORDER BY {8} [Surveys - Maintenance - Data].[RatesItemCode]",
                /*0*/ this.GetCustomGroupingsWithExtra().BuildSelectQueryFieldList(),
                /*1*/ costTable,
                /*2*/ this.GetCustomGroupingsWithExtra().BuildDatabaseQueryJoins(requiredTables) + ReportFilters.BuildDatabaseQueryJoins(requiredTables, false),
                /*3*/ reportFilters,
                /*4*/ worksFilter,
                /*5*/ rItemFilter,
                /*6*/ this.Exclusions.BuildDatabaseQuery(),
                /*7*/ yearFilter,
                /*8*/ this.ReportGroupings.BuildDatabaseQueryFieldList());
            return query;
        }

        /// <summary>
        /// Pivots the raw rows. A new ReportTable row starts whenever the grouping values change,
        /// costs are summed per rates item column in columnSums, and each finished row receives
        /// those sums before they reset to zero. This works only because rows arrive grouped, which
        /// the query's ORDER BY provides.
        /// </summary>
        public override void RunReportQuery()
        {
            SQLServer db = Utilities.CreateSqlServer();
            try
            {
                this.UpdateProgress("Loading Data...", false);
                String reportQuery = this.BuildReportQuery();
                DataTable report = db.GetDataTable(reportQuery);
                this.ReportTable = new DataTable();
                Hashtable columnSums = new Hashtable();
                // Reset on each run so that no grouping row from an earlier run carries over.
                this.LastGroupingRow = null;
                String colName = string.Empty;
                // SelectColumn must be column 0: the selection methods and the totals row address
                // it by position, and UPRN sits at index 1.
                this.ReportTable.Columns.Add("SelectColumn");

                // add the grouping columns
                this.InitialiseReportGroupings();

                // create Rates Item columns based on what is in the report DataTable when no specific rates items are selected
                if (RatesItems == null || RatesItems.Count == 0)
                {
                    // When no rates items were chosen, RatesItems is filled from the distinct
                    // codes in the results. After a run it is empty only if the query returned no
                    // rows, and a rerun then treats these items as if they had been chosen.
                    RatesItems = new List<RatesItem>();
                    // ToTable with true returns distinct RatesItemCode values, one row per code.
                    DataTable rItems = report.DefaultView.ToTable(true, new string[] { "RatesItemCode" });
                    RatesItem rItem;
                    Int32 rItemCode;
                    foreach (DataRow r in rItems.Rows)
                    {
                        rItem = null;
                        rItemCode = Convert.ToInt32(r[0]);
                        colName = GetFullyQualifiedDescriptionWithRatesItem(rItemCode, out rItem);
                        
                        // if the rates item has never been loaded before, create it manually so we can populate the report table with it
                        if (rItem == null)
                        {
                            rItem = new RatesItem();
                            rItem.RatesItemCode = rItemCode;
                            rItem.Item = colName;
                        }
                        
                        RatesItems.Add(rItem);
                        this.ReportTable.Columns.Add(colName);
                        // Hashtable.Add throws on a key already present, as Columns.Add does on a
                        // repeated name, so two codes sharing one description end in the catch
                        // below.
                        columnSums.Add(colName, 0);
                    }
                }
                // create Rates Item columns based on specific rates items selected
                else
                {
                    foreach (RatesItem r in RatesItems)
                    {
                        // Column names must match those used in the loops below and in
                        // GetDataGridColumns, which all call the same description method.
                        colName = GetFullyQualifiedDescription(r.RatesItemCode);
                        this.ReportTable.Columns.Add(colName);
                        columnSums.Add(colName, 0);
                    }
                }
                // AddressTotal comes last, after the rates item columns, matching the order
                // GetDataGridColumns uses.
                this.ReportTable.Columns.Add("AddressTotal");

                this.ResetProgress(report.Rows.Count, 1);
                for (Int32 i = 0; i < report.Rows.Count; i++)
                {
                    this.UpdateProgress("Compiling Report...", true);
                    
                    // add grouping 
                    if (!this.EqualsLastRow(report.Rows[i]))
                    {
                        // Before a new group starts, the sums gathered so far go into the previous
                        // group's row, which is the last row of ReportTable, and are zeroed; i > 0
                        // skips this for the first group, which has no earlier row.
                        if (i > 0)
                        {
                            foreach (RatesItem r in RatesItems)
                            {
                                colName = GetFullyQualifiedDescription(r.RatesItemCode);
                                this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][colName] = columnSums[colName];
                                columnSums[colName] = 0;
                            }
                        }

                        // generate the new grouping
                        GenerateGroupingRow(report.Rows[i]);

                        // select the row if need be
                        if (SelectedUPRNs.Count > 0)
                        {
                            // Reapplies a stored selection: a new row whose UPRN in column 1 is in
                            // SelectedUPRNs gets checked.
                            if (SelectedUPRNs.Contains(ReportTable.Rows[ReportTable.Rows.Count - 1][1].ToString()))
                                ReportTable.Rows[ReportTable.Rows.Count - 1]["SelectColumn"] = true;
                        }                     
                    }

                    // gather pricing based on item selected
                    colName = GetFullyQualifiedDescription(ConvertAdapter.ToInt32(report.Rows[i]["RatesItemCode"]));
                    // Adds this work item's TotalCost to the running sum of its rates item column;
                    // two rows for code 12 costing 100 and 250 leave 350 in that column.
                    columnSums[colName] = ConvertAdapter.ToDouble(columnSums[colName]) + ConvertAdapter.ToDouble(report.Rows[i]["TotalCost"]);
                }
               
                // Create the last row
                if (report.Rows.Count > 0)
                {
                    // The final group never meets a change of grouping inside the loop, so its
                    // sums are written here; the Count check avoids indexing an empty ReportTable.
                    foreach (RatesItem r in RatesItems)
                    {
                        colName = GetFullyQualifiedDescription(r.RatesItemCode);
                        this.ReportTable.Rows[this.ReportTable.Rows.Count - 1][colName] = columnSums[colName];
                        columnSums[colName] = 0;
                    }
                }

                // ReportTable.Rows[i]   0 = SelectColumn, 1 = UPRN, 2 = FullAddress, LAST = Address total

                double addressTotal = 0;
                //update the totals column and colulmnSums are the bottom
                for (int i = 0; i < this.ReportTable.Rows.Count; i++)
                {
                    addressTotal = 0; //reset 
                    foreach (RatesItem r in RatesItems)
                    {
                        addressTotal += ConvertAdapter.ToDouble(this.ReportTable.Rows[i][colName]); //sum heterogenous column
                        colName = GetFullyQualifiedDescription(r.RatesItemCode);
                        // The flushes above left columnSums at zero, so this pass rebuilds it as
                        // each column's total over all group rows for use in the totals row.
                        columnSums[colName] = ConvertAdapter.ToDouble(columnSums[colName]) + ConvertAdapter.ToDouble(this.ReportTable.Rows[i][colName]); //Sum each homogenous column
                    }
                    this.ReportTable.Rows[i]["AddressTotal"] = addressTotal;
                }

                // Create the totals row now
                DataRow totalRow = this.ReportTable.NewRow();
                // The totals row is marked selected and shows "Totals" under the UPRN column.
                // Inserting it at index 0 is why every selection method skips the first row.
                totalRow[1] = "Totals";
                totalRow[0] = true;
                // Index ReportGroupings.Count + 1 is the first column after SelectColumn and one
                // column per grouping; each later column takes its total from columnSums by column
                // name.
                for (int i = (this.ReportGroupings.Count + 1); i < this.ReportTable.Columns.Count; i++)
                    totalRow[i] = columnSums[this.ReportTable.Columns[i].ColumnName];
                this.ReportTable.Rows.InsertAt(totalRow, 0);

                // select All Rows
                if (SelectedUPRNs.Count == 0)
                    SelectAll(true);

                // store the data so we can recreate the Programmes much more easily
                this.reportData = report;

                // finish the report
                this.ReportFinished();
            }
            catch (Exception ex)
            {
                // An error whose message mentions a disposed object ends the run quietly without
                // HandleException; the finally block still runs.
                if (ex.Message.Contains("Cannot access a disposed object"))
                    return;
                Utilities.HandleException("Unable to Produce Report at this time.", ex);
            }
            finally
            {
                // Runs after both success and failure, so the connection is disposed in every
                // case.
                this.Cancelled();
                db.Dispose();
            }
        }
                
        /// <summary>The properties with works in the package: the report query from its FROM to its ORDER BY.</summary>
        public override string BuildPropertyCountQuery()
        {
            // Reuses the full report query so the filters stay identical; the result holds one row
            // per matching work item, so a property repeats once for each of its works.
            string query = BuildReportQuery();
            int from = query.IndexOf("FROM [Surveys - Properties]");
            // The Substring stops at the last ORDER BY, which drops the ordering clause.
            return "SELECT [Surveys - Properties].[PropertyCode] " + query.Substring(from, query.LastIndexOf("ORDER BY") - from);
        }

        /// <summary>
        /// Builds DataGrid Column Headers
        /// </summary>
        public override void GetDataGridColumns(DataGridView dgv)
        {
            // Columns are added in ReportTable's order: SelectColumn, groupings, rates items,
            // AddressTotal. Rates item names come from the same description method as in
            // RunReportQuery, so they match the table columns. When RatesItems is empty, only
            // RunReportQuery fills it, so the grid gets rates item columns only after a run.
            DataGridViewCheckBoxColumn column = new DataGridViewCheckBoxColumn();            
            column.HeaderText = "";
            column.Name = "SelectColumn";
            dgv.Columns.Add(column);
            this.InitialiseDataGridGroupings(dgv);
            if (this.RatesItems != null)
            {
                String itemDesc;
                foreach (RatesItem r in this.RatesItems)
                {
                    itemDesc = GetFullyQualifiedDescription(r.RatesItemCode);
                    dgv.Columns.Add(itemDesc, itemDesc);
                }
            }

            dgv.Columns.Add("AddressTotal", "Totals");
            
        }

        /// <summary>
        /// UPRN first and Address1 second: GetProgrammes reads ReportGroupings[0] and [1] as the
        /// UPRN and address fields, and the selection code reads the UPRN from table column 1.
        /// </summary>
        public override CustomGroupingCollection GetDefaultCustomGroupings()
        {
            CustomGroupingCollection cgc = new CustomGroupingCollection();
            DataDictionary.SurveyModuleItem myPrimaryModule = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
            cgc.Add(new ConventionalGrouping(myPrimaryModule, myPrimaryModule.GetFieldItem("UPRN")));
            cgc.Add(new ConventionalGrouping(myPrimaryModule, myPrimaryModule.GetFieldItem("Address1")));

            return cgc;
        }

        public override String SerialiseCustomReport(AbstractReport report)
        {
            // A report of another type reaches the serialiser as null through the as cast.
            return Utilities.SerializeObject<ProjectManagementPackageReport>(report as ProjectManagementPackageReport);
        }

        public override AbstractReport DeserialiseCustomReport(String xml)
        {
            xml = Utilities.FixDateTimeWrapperXml(xml);
            return Utilities.DeserializeObject<ProjectManagementPackageReport>(xml);
        }

        public override AbstractReport Clone()
        {
            // List.FindAll with an always-true test gives new lists holding the same RatesItem
            // objects, and DataTable.Clone copies ReportTable's columns without its rows.
            // reportData and the description cache are not carried over, so the copy needs
            // RunReportQuery before GetProgrammes.
            return new ProjectManagementPackageReport
            {
                DateCreated = this.DateCreated,
                DateLastRevised = this.DateLastRevised,
                EndYear = this.EndYear,
                Exclusions = this.Exclusions.Clone() as FilterAssetTypes,
                PreparedBy = this.PreparedBy,
                PreparedFor = this.PreparedFor,
                Purpose = this.Purpose,
                ReportFilters = this.ReportFilters.Clone(),
                ReportGroupings = this.ReportGroupings.Clone(),
                ReportName = this.ReportName,
                ReportTable = this.ReportTable.Clone(),
                ReportType = this.ReportType,
                SaveFormat = this.SaveFormat,
                StartYear = this.StartYear,
                WorksToInclude = this.WorksToInclude,
                RatesItems = this.RatesItems.FindAll(p => true),
                BringOverdueWorksForward = this.BringOverdueWorksForward,
                SelectedUPRNs = this.SelectedUPRNs.FindAll(p => true),
                ProjectName = this.ProjectName,
                IsCyclical = this.IsCyclical
            };
        }

        /// <summary>
        /// Reads every rates item joined to its group and type in one query and adds one lookup
        /// entry per row. It is called whenever itemLookup is empty, so an empty lookup table means
        /// it runs again on every description request. Any failure is rethrown wrapped with its
        /// cause.
        /// </summary>
        private void LoadItemDescriptionLookup()
        {
            SQLServer db = Utilities.CreateSqlServer();
            try
            {
                DataTable itemDescriptions = db.GetDataTable(@"
select 
[Type],
[Group],
[Lookup - Rates Items].*

from 
[Lookup - Rates Types]
inner join [Lookup - Rates Groups] on [Lookup - Rates Groups].[RatesTypeCode] = [Lookup - Rates Types].[RatesTypeCode] 
inner join [Lookup - Rates Items] on [Lookup - Rates Items].[RatesGroupCode] = [Lookup - Rates Groups].[RatesGroupCode]

");
                // The data access object turns each row into a RatesItem from the item columns
                // selected with [Lookup - Rates Items].*.
                Data_Access_Objects.RatesItemDao dao = new Data_Access_Objects.RatesItemDao();
                for (int i = 0; i < itemDescriptions.Rows.Count; i++)
                {
                    this.itemLookup.Add(new RatesItemLookup(
                        itemDescriptions.Rows[i]["Type"].ToString(), 
                        itemDescriptions.Rows[i]["Group"].ToString(), 
                        dao.DataRowToRatesItem(itemDescriptions.Rows[i])));
                }
            }
            catch (Exception ex)
            {
                throw new Exception("Unable to load the item description lookup", ex);
            }
            finally
            {
                db.Dispose();
            }
        }

        /// <summary>
        /// Pairs a rates item with the names of its type and group, used to build column headings.
        /// </summary>
        private class RatesItemLookup
        {
            public String Type;
            public String Group;
            public RatesItem RatesItem;
            
            public RatesItemLookup(String type, String group, RatesItem ratesItem)
            {
                this.Type = type;
                this.Group = group;
                this.RatesItem = ratesItem;
            }
            
            /// <summary>
            /// Type "Roof", group "Tiles" and item "Ridge" give "Roof - Tiles - Ridge".
            /// </summary>
            public String FullyQualifiedDescription()
            {
                return Type + " - " + Group + " - " + RatesItem.Item;
            }

        }
       
        /// <summary>
        /// No break, so with duplicate codes the last match wins; a code not found gives the code as text.
        /// </summary>
        private String GetFullyQualifiedDescription(Int32 ratesItemCode)
        {
            if (this.itemLookup.Count == 0)
                LoadItemDescriptionLookup();

            String desc = ratesItemCode.ToString();
            foreach (RatesItemLookup r in itemLookup)
            {
                if (r.RatesItem.RatesItemCode == ratesItemCode)
                    desc = r.FullyQualifiedDescription();
            }
            return desc;
        }

        /// <summary>
        /// Unlike the method above, this stops at the first matching code and also returns that
        /// entry's RatesItem. rItem stays null when nothing matches, which lets RunReportQuery
        /// create a RatesItem itself.
        /// </summary>
        private String GetFullyQualifiedDescriptionWithRatesItem(Int32 ratesItemCode, out RatesItem rItem)
        {
            if (this.itemLookup.Count == 0)
                LoadItemDescriptionLookup();

            rItem = null;
            String desc = ratesItemCode.ToString();
            foreach (RatesItemLookup r in itemLookup)
            {
                if (r.RatesItem.RatesItemCode == ratesItemCode)
                {
                    desc = r.FullyQualifiedDescription();
                    rItem = r.RatesItem;
                    break;
                }
            }
            return desc;
        }

        /// <summary>
        /// Drilldown logic when a row is clicked
        /// </summary>
        public void SelectRow(Int32 rowId, String UPRN, Boolean select)
        {
            // row is within a valid range
            if (rowId > 0 && rowId < this.ReportTable.Rows.Count)
            {
                // marry up UPRN's just in case the UPRN changes
                if (this.ReportTable.Rows[rowId][1].Equals(UPRN))
                    this.ReportTable.Rows[rowId]["SelectColumn"] = select;

                // determine if we should store in the selection array or not
                if (!select)
                {
                    // SelectedUPRNs is updated even when the row's UPRN differs from the argument,
                    // and the Contains checks keep each UPRN in it at most once. Row id 0, the
                    // totals row, and out-of-range ids change nothing.
                    if (this.SelectedUPRNs.Contains(UPRN))
                        this.SelectedUPRNs.Remove(UPRN);
                }
                else
                {
                    if (!this.SelectedUPRNs.Contains(UPRN))
                        this.SelectedUPRNs.Add(UPRN);
                }
            }
        }

        public void SelectAll(Boolean select)
        {
            // Clearing first means a deselect leaves SelectedUPRNs empty, and a select refills it
            // in row order. The totals row at index 0 gets its checkbox set but adds no UPRN.
            SelectedUPRNs.Clear();
            Boolean first = true;
            // ReportTable.Rows[i]    0 = SelectColumn, 1 = UPRN, 2 = FullAddress, LAST = Address total
            foreach (DataRow row in ReportTable.Rows)
            {
                row["SelectColumn"] = select;
                
                // if the row is not the totals row is selected add it to the list
                if (!first)
                {
                    if (select)
                        SelectedUPRNs.Add(row[1].ToString());
                }

                first = false;
            }
        }

        /// <summary>
        /// Work out which UPRN's are selected from the DataTable
        /// </summary>
        public List<String> GetSelectedUPRNs()
        {
            // Reads the checkbox state from ReportTable rather than SelectedUPRNs and skips the
            // totals row at index 0; a DBNull checkbox counts as unchecked.
            List<String> list = new List<String>();
            
            // ReportTable.Rows[i]   0 = SelectColumn, 1 = UPRN, 2 = FullAddress, LAST = Address total
            Boolean first = false;

            foreach (DataRow row in ReportTable.Rows)
            {
                if (first)
                    if (row["SelectColumn"] != DBNull.Value && Convert.ToBoolean(row["SelectColumn"]))
                        list.Add(row[1].ToString());
                first = true;
            }
            return list;
        }

        /// <summary>
        /// Build a collection of programmes based on our report
        /// </summary>
        public Transfer_Objects.ProgrammeCollection GetProgrammes(List<String> selectedUPRNs)
        {
            // Each raw work row in reportData for a given UPRN becomes one Programme, so a
            // property with five works yields five records. A null reportData, meaning no
            // RunReportQuery yet, throws at the Select below.
            Transfer_Objects.ProgrammeCollection programmes = new Transfer_Objects.ProgrammeCollection();
            String prefix = this.IsCyclical ? ProjectManagementPackageReport.CyclicalMaintenancePrefix : ProjectManagementPackageReport.PlannedMaintenancePrefix;

            // Maps each grouping's database field name to the column name it has in reportData, so
            // the extra address fields can be found. With no groupings the map is empty and the
            // Address2 lookup below throws KeyNotFoundException.
            Dictionary<String, String> gFields = new Dictionary<string, string>();
            foreach (CustomGrouping g in this.GetCustomGroupingsWithExtra())
                gFields[g.GroupingField.DatabaseFieldName] = g.FullyQualifiedName;

            // Relies on the first two groupings being UPRN and address, as
            // GetDefaultCustomGroupings sets them.
            String uprn = this.ReportGroupings[0].FullyQualifiedName;
            String address = this.ReportGroupings[1].FullyQualifiedName;

            DataRow[] filteredRows;
            Int32 ratesItemCode;
            Int32 grpCode;
            Double cost;
            DateTime startDate;
            String work, add2, county, town, post, estate, district, block;

            foreach (String u in selectedUPRNs)
            {
                // For UPRN 12'A the filter reads Col='12''A', because single quotes are doubled
                // for DataTable.Select syntax; a null UPRN becomes '' and matches empty values.
                filteredRows = this.reportData.Select(String.Format("{0}='{1}'", uprn, (u ?? string.Empty).Replace("'", "''")));
                foreach (DataRow r in filteredRows)
                {
                    ratesItemCode = Convert.ToInt32(r["RatesItemCode"]);
                    grpCode = Convert.ToInt32(r["MaintenanceGroupCode"]);
                    cost = Convert.ToDouble(r["TotalCost"]);
                    startDate = Convert.ToDateTime(r["StartDate"]);

                    // The description is taken before the cyclical branch below replaces
                    // ratesItemCode, so Work always names the rates item.
                    work = GetFullyQualifiedDescription(ratesItemCode);
                    add2 = Convert.ToString(r[gFields["Address2"]]);
                    town = Convert.ToString(r[gFields["Town"]]);
                    county = Convert.ToString(r[gFields["County"]]);
                    post = Convert.ToString(r[gFields["Postcode"]]);
                    district = Convert.ToString(r[gFields["DistrictCode"]]);
                    estate = Convert.ToString(r[gFields["EstateCode"]]);
                    block = Convert.ToString(r[gFields["BlockCode"]]);

                    // For cyclical reports the part after ^ is the CyclicalDataCode: group 7 with
                    // cyclical code 305 gives "CM7^305", while a planned row with rates item 12
                    // gives "PM7^12".
                    if (prefix.Equals(ProjectManagementPackageReport.CyclicalMaintenancePrefix))
                        ratesItemCode = Convert.ToInt32(r["CyclicalDataCode"]);

                    Transfer_Objects.Programme p = new Transfer_Objects.Programme
                    {
                         UPRN = r[uprn].ToString(),
                         Address1 = r[address].ToString(),
                         Cost = cost,
                         ExternalReference = String.Format("{0}{1}^{2}", prefix, grpCode, ratesItemCode),
                         Work = work,
                         Address2 = add2,
                         County = county,
                         Town = town,
                         Postcode = post,
                         Block = block,
                         Estate = estate,
                         District = district,
                         InstallationDate = null,
                         StartDate = startDate,
                         ActualCost = null
                    };

                    programmes.Add(p);
                }
            }
            return programmes;
        }

        private CustomGroupingCollection GetCustomGroupingsWithExtra()
        {
            // Works on a clone, so the report's own ReportGroupings is never extended.
            CustomGroupingCollection gs = this.ReportGroupings.Clone();
            // The copy PropertiesLeftOutByGroupings makes without groupings joins no extra either
            if (gs.Count == 0)
                return gs;

            // GetProgrammes reads these appended address fields back through their database field
            // names.
            DataDictionary.SurveyModuleItem spmi = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
            // important not to break compatibility with pre 6.6.5 so MUST add these as the last items to the end of the collection
            gs.Add(new ConventionalGrouping(spmi, spmi.GetFieldItem("EstateCode")));
            gs.Add(new ConventionalGrouping(spmi, spmi.GetFieldItem("DistrictCode")));
            gs.Add(new ConventionalGrouping(spmi, spmi.GetFieldItem("BlockCode")));
            gs.Add(new ConventionalGrouping(spmi, spmi.GetFieldItem("Address2")));
            gs.Add(new ConventionalGrouping(spmi, spmi.GetFieldItem("Postcode")));
            gs.Add(new ConventionalGrouping(spmi, spmi.GetFieldItem("Town")));
            gs.Add(new ConventionalGrouping(spmi, spmi.GetFieldItem("County")));
            return gs;
        }

    }
}
