/*
 * Builds and runs a report that totals the cost of cyclical maintenance records not marked
 * completed, for a chosen list of rates items within a year range, with one cost column per item
 * and one row per grouping. BuildReportQuery assembles the SQL from the filters, groupings,
 * exclusions, item list and year range, ordered so that rows of one grouping arrive together.
 * RunReportQuery walks those rows, keeps a running sum per item column, writes the sums into the
 * current grouping row whenever the grouping changes, then inserts a Totals row at index 0. Every
 * column name comes from GetFullyQualifiedDescription plus " : Cyclical", so the table, grid
 * columns and charts match only while they all build names the same way. The charts read the
 * Totals row from index 0 and the grouping rows from index 1 on.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using Lifespan.Core;

namespace Lifespan.Business_Objects
{
    [Serializable]
    public class CyclicalMaintenanceComponentReport : AbstractReport
    {
        /// <summary>
        /// Defaults the range to the current year Y through Y + 29; because SQL BETWEEN is
        /// inclusive, that covers 30 calendar years.
        /// </summary>
        public CyclicalMaintenanceComponentReport()
        {
            ReportType = CustomReportFactory.ReportType.TotalMaintenance.ToString();
            StartYear = DateTime.Now.Year;
            EndYear = DateTime.Now.Year + 29;
            // Starts empty; the IN list of every query and the set of report columns are both
            // built straight from this list.
            RatesItems = new List<Lifespan.Transfer_Objects.RatesItem>();
        }

        public int StartYear;
        public int EndYear;
        public List<Lifespan.Transfer_Objects.RatesItem> RatesItems;
        /// <summary>
        /// Cache of type, group and item rows, filled from the database on the first call to
        /// GetFullyQualifiedDescription. Clone does not copy it, so a clone fills its own cache.
        /// </summary>
        private List<RatesItemLookup> itemLookup = new List<RatesItemLookup>();

        /// <summary>
        /// Build the SQL used to derive the grouping and filter parameters previously established
        /// </summary>
        public override string BuildReportQuery()
        {
            // tables required for query
            System.Collections.ArrayList tables = new System.Collections.ArrayList();
            // These three tables are joined explicitly in the FROM clause; the list goes to
            // BuildQueryJoins, whose text is appended after those joins.
            tables.Add("Surveys - Properties");
            tables.Add("Surveys - Maintenance - Cyclical Data");
            tables.Add("Surveys - Maintenance - Header");
            

            // User filters are wrapped in parentheses so any OR inside them cannot bind to the
            // fixed conditions; when there are none, nothing is added and the WHERE clause still
            // reads correctly.
            string filters = ReportFilters.BuildDatabaseQuery();
            if (!string.IsNullOrEmpty(filters))
                filters = "(" + filters + ") and ";
            
            // Produces text such as " [...].[RatesItemCode] IN (5, 12, 7) and " for codes 5, 12
            // and 7; the comma goes between codes only, never after the last.
            string itemFilter = " [Surveys - Maintenance - Header].[RatesItemCode] IN (";
            for (int i = 0; i < RatesItems.Count; i++)
            {
                itemFilter += RatesItems[i].RatesItemCode.ToString();
                if (i != RatesItems.Count - 1)
                    itemFilter += ", ";
            }

            itemFilter += ") and ";

            // DATEPART(yy) takes the year of the scheduled date, so a date anywhere inside EndYear
            // still qualifies.
            string dateLimit = " and DATEPART(yy, [Surveys - Maintenance - Cyclical Data].[ScheduledDate]) between " + StartYear + " and " + EndYear + " ";

            // The grouping select list is placed directly before RatesItemCode with no separator
            // added here. Sorting by the grouping fields matters because RunReportQuery starts a
            // new output row whenever EqualsLastRow returns false, so unsorted rows would split
            // one grouping across several rows.
            return "\r\n                select " + ReportGroupings.BuildSelectQueryFieldList() + " \r\n                    [Surveys - Maintenance - Header].[RatesItemCode],\r\n                    \r\n                    [Surveys - Maintenance - Cyclical Data].Cost as CyclicalCost\r\n                    \r\n                \r\n                from [Surveys - Properties] \r\n                    inner join [Surveys - Maintenance - Header]\r\n                    on [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode] \r\n                    inner join [Surveys - Maintenance - Cyclical Data]\r\n                    on [Surveys - Maintenance - Header].[MaintenanceHeaderCode] = [Surveys - Maintenance - Cyclical Data].[MaintenanceHeaderCode] " + BuildQueryJoins(tables) + " \r\n                where \r\n                    ([Surveys - Maintenance - Cyclical Data].[IsCompleted] = 0 or [Surveys - Maintenance - Cyclical Data].[IsCompleted] is null) and " + filters + itemFilter + Exclusions.BuildDatabaseQuery() + dateLimit + " \r\n                order by " + ReportGroupings.BuildDatabaseQueryFieldList() + "\r\n                    [Surveys - Maintenance - Header].[RatesItemCode]";
        }


        /// <summary>
        /// Run the established report query on the data contained within the current database
        /// </summary>
        public override void RunReportQuery()
        {
            // The connection is disposed in the finally block whatever the outcome.
            Common.SQLServer xcon = Utilities.CreateSqlServer();
            try
            {
                UpdateProgress("Loading Data...", false);
                System.Data.DataTable dt = xcon.GetDataTable(BuildReportQuery());


                // A fresh table each run. InitialiseReportGroupings adds its columns before the
                // item columns below, so grouping columns take indices 0 to ReportGroupings.Count
                // - 1 and item columns follow; the Totals loop depends on that order.
                ReportTable = new System.Data.DataTable();
                // Holds, per column name, the running cost for the grouping currently being read;
                // after the last flush it is reused to hold the grand totals.
                Hashtable tracking = new Hashtable();


                // Clearing the last row makes the first data row count as a new grouping.
                LastGroupingRow = null;
                InitialiseReportGroupings();
                string itemName;
                
                foreach (Lifespan.Transfer_Objects.RatesItem r in RatesItems)
                {
                    itemName = GetFullyQualifiedDescription(r.RatesItemCode);
                    ReportTable.Columns.Add(itemName + " : Cyclical");
                    // Both Columns.Add and Hashtable.Add throw on a duplicate name, so RatesItems
                    // must not yield the same description twice. An unknown code gives a null
                    // description and the name " : Cyclical".
                    tracking.Add(itemName + " : Cyclical", 0);
                }

                ResetProgress(dt.Rows.Count, 1);
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    UpdateProgress("Compiling Report...", true);
                    //if we encounter a new grouping set.
                    if (!EqualsLastRow(dt.Rows[i]))
                    {
                        // On the first row no grouping row exists yet, so there is nothing to
                        // flush. The sums belong to the row that is currently last, so they must
                        // be written before GenerateGroupingRow starts the next one.
                        if (i > 0)
                        {
                            foreach (Lifespan.Transfer_Objects.RatesItem r in RatesItems)
                            {
                                itemName = GetFullyQualifiedDescription(r.RatesItemCode);
                                ReportTable.Rows[ReportTable.Rows.Count - 1][itemName + " : Cyclical"] = tracking[itemName + " : Cyclical"];
                                tracking[itemName + " : Cyclical"] = 0;
                            }
                        }
                        GenerateGroupingRow(dt.Rows[i]);
                    }

                    itemName = GetFullyQualifiedDescription(Common.ConvertAdapter.ToInt32(dt.Rows[i]["RatesItemCode"]));
                    tracking[itemName + " : Cyclical"] = Common.ConvertAdapter.ToDouble(tracking[itemName + " : Cyclical"]) + Common.ConvertAdapter.ToDouble(dt.Rows[i]["CyclicalCost"]);
                }

                // Flushes the sums of the final grouping, which no later change of grouping would
                // write. With no data rows the table has no rows at all, so the guard keeps
                // Rows[Count - 1] from reaching index -1.
                if (dt.Rows.Count > 0)
                {
                    foreach (Lifespan.Transfer_Objects.RatesItem r in RatesItems)
                    {
                        itemName = GetFullyQualifiedDescription(r.RatesItemCode);
                        ReportTable.Rows[ReportTable.Rows.Count - 1][itemName + " : Cyclical"] = tracking[itemName + " : Cyclical"];
                        tracking[itemName + " : Cyclical"] = 0;
                    }
                }

                // Every tracking value is back at 0 here, so this pass adds each item column down
                // all grouping rows; groupings holding 350.5 and 200 give a total of 550.5.
                for (int i = 0; i < ReportTable.Rows.Count; i++)
                {
                    foreach (Lifespan.Transfer_Objects.RatesItem r in RatesItems)
                    {
                        itemName = GetFullyQualifiedDescription(r.RatesItemCode);
                        tracking[itemName + " : Cyclical"] = Common.ConvertAdapter.ToDouble(tracking[itemName + " : Cyclical"]) + Common.ConvertAdapter.ToDouble(ReportTable.Rows[i][itemName + " : Cyclical"]);
                    }
                }

                // The label goes in column 0 and the item columns take their grand totals by name.
                // With no groupings, column 0 is the first item column and the loop overwrites the
                // label with that item's total.
                System.Data.DataRow dr = ReportTable.NewRow();
                dr[0] = "Totals";
                for (int i = ReportGroupings.Count; i < ReportTable.Columns.Count; i++)
                {
                    dr[i] = tracking[ReportTable.Columns[i].ColumnName];
                }
                // Inserting at index 0 rather than appending is what lets both chart methods find
                // the totals in the first row.
                ReportTable.Rows.InsertAt(dr, 0);

                // need to turn off the loading gif and re-enable the menus here.
                ReportFinished();
            }
            catch (Exception e)
            {
                // An exception whose message contains this text ends the run without calling the
                // error handler; the finally block still runs.
                if(e.Message.Contains("Cannot access a disposed object"))
                    return;
                Utilities.HandleException("Unable to Produce Report at this time.", e);
            }
            finally
            {
                // Runs on every exit path, after success as well as failure, before the connection
                // is disposed.
                Cancelled();
                xcon.Dispose();
            }
        }


        /// <summary>
        /// Uses the same joins and WHERE conditions as BuildReportQuery but groups by property
        /// code, giving one row per property behind the report figures. A change to the conditions
        /// in one query has to be made in the other to keep them in step.
        /// </summary>
        public override string BuildPropertyCountQuery()
        {
            // tables required for query
            System.Collections.ArrayList tables = new System.Collections.ArrayList();
            tables.Add("Surveys - Properties");
            tables.Add("Surveys - Maintenance - Cyclical Data");
            tables.Add("Surveys - Maintenance - Header");
            

            string filters = ReportFilters.BuildDatabaseQuery();
            if (!string.IsNullOrEmpty(filters))
                filters = "(" + filters + ") and ";

            string itemFilter = " [Surveys - Maintenance - Header].[RatesItemCode] IN (";
            for (int i = 0; i < RatesItems.Count; i++)
            {
                itemFilter += RatesItems[i].RatesItemCode.ToString();
                if (i != RatesItems.Count - 1)
                    itemFilter += ", ";
            }

            itemFilter += ") and ";

            string dateLimit = " and DATEPART(yy, [Surveys - Maintenance - Cyclical Data].[ScheduledDate]) between " + StartYear + " and " + EndYear + " ";

            // individual components
            return "\r\n                select \r\n                    [Surveys - Properties].[PropertyCode]\r\n                \r\n                from [Surveys - Properties] \r\n                    inner join [Surveys - Maintenance - Header]\r\n                    on [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode] \r\n                    inner join [Surveys - Maintenance - Cyclical Data]\r\n                    on [Surveys - Maintenance - Header].[MaintenanceHeaderCode] = [Surveys - Maintenance - Cyclical Data].[MaintenanceHeaderCode] " + BuildQueryJoins(tables) + " \r\n                where \r\n                    ([Surveys - Maintenance - Cyclical Data].[IsCompleted] = 0 or [Surveys - Maintenance - Cyclical Data].[IsCompleted] is null) and " + filters + itemFilter + Exclusions.BuildDatabaseQuery() + dateLimit + " \r\n                group by \r\n                    [Surveys - Properties].[PropertyCode]";
        }

        /// <summary>
        /// Filters and groupings are cloned, but RatesItems and ReportTable are assigned by
        /// reference, so adding an item to the clone's list also changes this report's list.
        /// </summary>
        public override AbstractReport Clone()
        {
            CyclicalMaintenanceComponentReport clonedReport = new CyclicalMaintenanceComponentReport();
            clonedReport.DateCreated = this.DateCreated;
            clonedReport.DateLastRevised = this.DateLastRevised;
            clonedReport.EndYear = this.EndYear;
            clonedReport.Exclusions = this.Exclusions;
            clonedReport.PreparedBy = this.PreparedBy;
            clonedReport.PreparedFor = this.PreparedFor;
            clonedReport.Purpose = this.Purpose;
            clonedReport.ReportFilters = this.ReportFilters.Clone();
            clonedReport.ReportGroupings = this.ReportGroupings.Clone();
            clonedReport.ReportName = this.ReportName;
            clonedReport.ReportTable = this.ReportTable;
            clonedReport.ReportType = this.ReportType;
            clonedReport.SaveFormat = this.SaveFormat;
            clonedReport.StartYear = this.StartYear;
            clonedReport.RatesItems = this.RatesItems;
            return clonedReport;
        }

        /// <summary>
        /// The cast throws InvalidCastException if the report passed in is a different report
        /// class.
        /// </summary>
        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Utilities.SerializeObject<global::Lifespan.Business_Objects.CyclicalMaintenanceComponentReport>((global::Lifespan.Business_Objects.CyclicalMaintenanceComponentReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Utilities.FixDateTimeWrapperXml(xml);

            return (AbstractReport)Utilities.DeserializeObject<global::Lifespan.Business_Objects.CyclicalMaintenanceComponentReport>(xml);
        }


        /// <summary>
        /// Column names and headers are built the same way as the ReportTable columns, so each grid
        /// column matches a table column by name.
        /// </summary>
        public override void GetDataGridColumns(System.Windows.Forms.DataGridView dgv)
        {
            InitialiseDataGridGroupings(dgv);
            string itemName;

            foreach (Lifespan.Transfer_Objects.RatesItem r in RatesItems)
            {
                itemName = GetFullyQualifiedDescription(r.RatesItemCode);
                dgv.Columns.Add(itemName + " : Cyclical", itemName + " : Cyclical");
            }

            HideUnwantedColumns(dgv);
        }

        /// <summary>
        /// Offers property address fields, cyclical schedule and contractor fields, planned
        /// maintenance categories and property attributes as the default grouping choices.
        /// </summary>
        public override CustomGroupingCollection GetDefaultCustomGroupings()
        {
            CustomGroupingCollection cgc = new CustomGroupingCollection();

            DataDictionary.SurveyModuleItem propAddress = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
            cgc.Add(new ConventionalGrouping(propAddress, propAddress.GetFieldItem("DistrictCode")));
            cgc.Add(new ConventionalGrouping(propAddress, propAddress.GetFieldItem("EstateCode")));
            cgc.Add(new ConventionalGrouping(propAddress, propAddress.GetFieldItem("BlockCode")));
            cgc.Add(new ConventionalGrouping(propAddress, propAddress.GetFieldItem("ArchetypeCode")));
            cgc.Add(new ConventionalGrouping(propAddress, propAddress.GetFieldItem("Analysis1Code")));
            cgc.Add(new ConventionalGrouping(propAddress, propAddress.GetFieldItem("Analysis2Code")));
            cgc.Add(new ConventionalGrouping(propAddress, propAddress.GetFieldItem("Analysis3Code")));
            cgc.Add(new ConventionalGrouping(propAddress, propAddress.GetFieldItem("Analysis4Code")));
            cgc.Add(new ConventionalGrouping(propAddress, propAddress.GetFieldItem("UPRN")));
            cgc.Add(new ConventionalGrouping(propAddress, propAddress.GetFieldItem("Address1")));

            DataDictionary.SurveyModuleItem maintenance = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.CyclicalData);
            cgc.Add(new ConventionalGrouping(maintenance, maintenance.GetFieldItem("ScheduledDate")));
            cgc.Add(new ConventionalGrouping(maintenance, maintenance.GetFieldItem("ContractorID")));

            DataDictionary.SurveyModuleItem pMaint = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PlannedMaintenanceData);
            cgc.Add(new ConventionalGrouping(pMaint, pMaint.GetFieldItem("Category1Code")));
            cgc.Add(new ConventionalGrouping(pMaint, pMaint.GetFieldItem("Category2Code")));
            cgc.Add(new ConventionalGrouping(pMaint, pMaint.GetFieldItem("Category3Code")));
            cgc.Add(new ConventionalGrouping(pMaint, pMaint.GetFieldItem("Category4Code")));

            DataDictionary.SurveyModuleItem attributes = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAttributes);
            cgc.Add(new ConventionalGrouping(attributes, attributes.GetFieldItem("Attribute")));
            cgc.Add(new ConventionalGrouping(attributes, attributes.GetFieldItem("Value")));

            return cgc;
        }

        /// <summary>
        /// This report offers no standard report options, so the list is always empty.
        /// </summary>
        public override List<System.Windows.Forms.ToolStripItem> GetStandardReportOptions(System.EventHandler Item_Click)
        {
            List<System.Windows.Forms.ToolStripItem> ts = new List<System.Windows.Forms.ToolStripItem>();
            return ts;
        }

        public override void ApplyStandardReportTemplate(string TemplateName)
        {
        }

        /// <summary>
        /// Reads the Totals row at index 0 that RunReportQuery inserts. An empty
        /// DrillDownColumnsShown means no selection has been made, and then every item column is
        /// charted.
        /// </summary>
        public override void GenerateTotalsChart(dotnetCHARTING.WinForms.Chart dotNetChart)
        {
            dotnetCHARTING.WinForms.Series ts = new dotnetCHARTING.WinForms.Series();
            ts.Name = "Totals";
            string itemName;
            dotnetCHARTING.WinForms.Element te;
            foreach (Lifespan.Transfer_Objects.RatesItem r in RatesItems)
            {
                itemName = GetFullyQualifiedDescription(r.RatesItemCode);
                if (DrillDownColumnsShown.Contains(itemName + " : Cyclical") || DrillDownColumnsShown.Count == 0)
                {
                    te = new dotnetCHARTING.WinForms.Element();
                    te.YValue = Common.ConvertAdapter.ToDouble(ReportTable.Rows[0][itemName + " : Cyclical"]);
                    te.Name = itemName + " : Cyclical";
                    ts.Elements.Add(te);
                }
            }

            dotNetChart.ExtraChartAreas.Clear();
            dotNetChart.SeriesCollection.Clear();
            dotNetChart.SeriesCollection.Add(ts);
            dotNetChart.Refresh();
        }

        /// <summary>
        /// One series per grouping row, named after the value in the last grouping column, or
        /// "Overall" when there are no groupings.
        /// </summary>
        public override void GenerateReportChart(dotnetCHARTING.WinForms.Chart dotNetChart)
        {
            dotnetCHARTING.WinForms.SeriesCollection rseries = new dotnetCHARTING.WinForms.SeriesCollection();

            // RunReportQuery always puts the Totals row at index 0, so the grouping rows start at
            // 1.
            for (int i = 1; i < ReportTable.Rows.Count; i++) // we skip the top row as it'll be the totals line
            {
                dotnetCHARTING.WinForms.Series newSeries = new dotnetCHARTING.WinForms.Series();
                if (ReportGroupings.Count == 0)
                    newSeries.Name = "Overall";
                else
                    newSeries.Name = ReportTable.Rows[i][ReportGroupings.Count - 1].ToString();

                string itemName;
                dotnetCHARTING.WinForms.Element newElement;

                foreach (Lifespan.Transfer_Objects.RatesItem r in RatesItems)
                {
                    itemName = GetFullyQualifiedDescription(r.RatesItemCode);
                    if (DrillDownColumnsShown.Contains(itemName + " : Cyclical") || DrillDownColumnsShown.Count == 0)
                    {
                        newElement = new dotnetCHARTING.WinForms.Element();
                        newElement.YValue = Common.ConvertAdapter.ToDouble(ReportTable.Rows[i][itemName + " : Cyclical"]);
                        newElement.Name = itemName + " : Cyclical";
                        newSeries.Elements.Add(newElement);
                    }
                }

                rseries.Add(newSeries);
            }

            dotNetChart.ExtraChartAreas.Clear();
            dotNetChart.SeriesCollection.Clear();
            dotNetChart.SeriesCollection.Add(rseries);
            dotNetChart.Refresh();
        }

        public override CustomFilterCollection ApplyCorrectivePropertyListFilters(CustomFilterCollection customFilters)
        {
            // this reports relies only on those properties for which we HAVE planned maintenance data - so add on the coverage filter here !
            DataDictionary.SurveyModuleItem pMaint = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
            // The TOP 1 subquery is non-null only when the property has at least one maintenance
            // header row.
            customFilters.Add(new ConventionalFilter(pMaint, "(SELECT TOP 1 [Surveys - Maintenance - Header].PropertyCode FROM [Surveys - Maintenance - Header] WHERE [Surveys - Maintenance - Header].PropertyCode = [Surveys - Properties].PropertyCode) is not null ", "PM"));

            // Repeats the report's year range as a filter, with a readable label as its
            // description.
            customFilters.Add(new ConventionalFilter(new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.CyclicalData), " DATEPART(year, [Surveys - Maintenance - Cyclical Data].[ScheduledDate]) between " + StartYear + " and " + EndYear + " ", 
                " Maintenance Year between " + StartYear + " and " + EndYear + " "));

            // The same IN list as the report query but ending in ") " without a trailing "and",
            // because the filter stands on its own. For items A and B the description reads "
            // Components  | A | B".
            string iLabel = " [Surveys - Maintenance - Header].[RatesItemCode] IN (";
            string itemDescr = " Components ";
            for (int i = 0; i < RatesItems.Count; i++)
            {
                iLabel += RatesItems[i].RatesItemCode.ToString();
                if (i != RatesItems.Count - 1)
                    iLabel += ", ";
                itemDescr += " | " + RatesItems[i].Item;
            }

            iLabel += ") ";
            customFilters.Add(new ConventionalFilter(new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PlannedMaintenance), iLabel, itemDescr));

            return customFilters;
        }

        /// <summary>
        /// One query joins rates types to groups to items. Each row becomes a lookup entry with its
        /// type and group names and a RatesItem built by DataRowToRatesItem. Entries are appended
        /// without clearing, which holds only because the caller loads when the list is empty. Any
        /// failure is rethrown wrapped, with the original as its inner exception.
        /// </summary>
        private void LoadItemDescriptionLookup()
        {
            Common.SQLServer dbCon = Utilities.CreateSqlServer();
            try
            {
                System.Data.DataTable dtRates = dbCon.GetDataTable("\r\n" +
                    "select \r\n" +
                    "[Type],\r\n" +
                    "[Group],\r\n" +
                    "[Lookup - Rates Items].*\r\n" +
                    "\r\n" +
                    "from \r\n" +
                    "[Lookup - Rates Types]\r\n" +
                    "inner join [Lookup - Rates Groups] on [Lookup - Rates Groups].[RatesTypeCode] = [Lookup - Rates Types].[RatesTypeCode] \r\n" +
                    "inner join [Lookup - Rates Items] on [Lookup - Rates Items].[RatesGroupCode] = [Lookup - Rates Groups].[RatesGroupCode]\r\n" +
                    "\r\n");

                Lifespan.Data_Access_Objects.RatesItemDao dataDao = new Lifespan.Data_Access_Objects.RatesItemDao();
                for (int i = 0; i < dtRates.Rows.Count; i++)
                {
                    itemLookup.Add(new RatesItemLookup(dtRates.Rows[i]["Type"].ToString(), dtRates.Rows[i]["Group"].ToString(), dataDao.DataRowToRatesItem(dtRates.Rows[i])));
                }
            }
            catch (Exception e)
            {
                throw new Exception("Unable to load the item description lookup", e);
            }
            finally
            {
                dbCon.Dispose();
            }
        }

        /// <summary>
        /// Scans the whole list and keeps the last match, so a code listed twice takes its last
        /// description. An unknown code returns null, and if the lookup tables are empty the query
        /// runs again on every call.
        /// </summary>
        private string GetFullyQualifiedDescription(int ratesItemCode)
        {
            if (itemLookup.Count == 0)
                LoadItemDescriptionLookup();

            string fq = null;
            foreach (RatesItemLookup l in itemLookup)
            {
                if (l.RatesItem.RatesItemCode == ratesItemCode)
                    fq = l.FullyQualifiedDescription();
            }

            return fq;
        }

        /// <summary>
        /// Pairs a rates item with the names of its type and group so that a full description can
        /// be built without another query.
        /// </summary>
        private class RatesItemLookup
        {
            public string Type;
            public string Group;
            public Lifespan.Transfer_Objects.RatesItem RatesItem;

            public RatesItemLookup(string type, string group, Lifespan.Transfer_Objects.RatesItem ratesItem)
            {
                Type = type;
                Group = group;
                RatesItem = ratesItem;
            }

            /// <summary>
            /// For type "External", group "Roofs" and item "Gutters" this returns "External - Roofs
            /// - Gutters", which then becomes the stem of the report column name.
            /// </summary>
            public string FullyQualifiedDescription()
            {
                return Type + " - " + Group + " - " + RatesItem.Item;
            }
        }

    }
}
