/*
 * Builds a report that counts each property grouping's appliances by how soon their next service
 * falls due: overdue, within 7 days, 8-14, 15-21, 22-28 days, or later. BuildReportQuery joins
 * properties to appliances under the user's filters and exclusions. RunReportQuery then walks the
 * rows in grouping order, adding a row whenever the grouping values change and counting each
 * appliance into a bucket. A totals row is put at the top. The same six bucket names are shared by
 * the query results, the report table, the hashtable counters and the grid columns, so renaming
 * one means renaming all of them.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using dotnetCHARTING.WinForms;
using static Lifespan.Business_Objects.DataDictionary;
using Lifespan.Common;
using Lifespan.Core;


namespace Lifespan.Business_Objects
{

    /// <summary>
    /// A report specific to Appliances and their Properties
    /// </summary>
    [Serializable()]
    public class ApplianceReport : AbstractReport
    {


        #region Constructors

        /// <summary>
        /// Basic Constructor
        /// </summary>
        public ApplianceReport()
        {
            // The report type is stored as the enum member's name, so it always matches the
            // factory's Appliance entry.
            ReportType = CustomReportFactory.ReportType.Appliance.ToString();
        }


        #endregion


        #region Behaviours

        public override string BuildReportQuery()
        {
            // These table names are handed to BuildQueryJoins, which adds the joins that the
            // groupings and filters need on top of the base join below.
            ArrayList QueryJoins = new ArrayList();
            QueryJoins.Add("Surveys - Properties");
            QueryJoins.Add("Surveys - Appliances");

            // The filter text is bracketed and given a trailing "and" so the exclusions clause can
            // always follow it. If there are no filters, the exclusions make up the whole where
            // clause.
            string FilterText = ReportFilters.BuildDatabaseQuery();
            // Put the Filters in brackets if they are not empty
            if (!string.IsNullOrEmpty(FilterText))
            {
                FilterText = "(" + FilterText + ") and ";
            }

            // The grouping field list goes straight in front of the date column with no separator
            // added here. SQL Server style 103 gives the date as dd/mm/yyyy text, which is the
            // format RunReportQuery parses back. Ordering by the grouping fields keeps rows of one
            // group next to each other, which the change detection in RunReportQuery relies on.
            return @"
                select " + ReportGroupings.BuildSelectQueryFieldList() + @" 
                    convert(varchar, [Surveys - Appliances].[NextServiceDate], 103) as NextServiceDate

                    from [Surveys - Properties] 
                    inner join [Surveys - Appliances] on 
                    [Surveys - Properties].[PropertyCode] = [Surveys - Appliances].[PropertyCode] " + BuildQueryJoins(QueryJoins) + @" 
                    where " + FilterText + Exclusions.BuildDatabaseQuery() + @" 
                    order by " + ReportGroupings.BuildDatabaseQueryFieldList() + "convert(varchar, [Surveys - Appliances].[NextServiceDate], 103)";
        }

        public override void RunReportQuery()
        {
            // A new connection is opened for each run and disposed in the finally block, whether
            // the run succeeds, fails or is cancelled.
            SQLServer sqlServer = Utilities.CreateSqlServer();  // Fresh Connection

            try
            {
                UpdateProgress("Loading Data...", false);

                DataTable dt = sqlServer.GetDataTable(BuildReportQuery());

                // The progress total is set to the row count, and each loop pass below moves
                // progress forward once.
                ResetProgress(dt.Rows.Count, 1);

                ReportTable = new DataTable();
                LastGroupingRow = null;

                // Holds the running count for each bucket in the current grouping. The counts are
                // written to the grouping's row when the grouping changes and again after the loop
                // ends.
                Hashtable ht = new Hashtable();

                // Add the Grouping columns
                foreach (CustomGrouping cg in ReportGroupings)
                {
                    // Only conventional groupings get a column here; other grouping kinds add no
                    // column to the table.
                    if (cg is ConventionalGrouping)
                    {
                        ReportTable.Columns.Add(cg.FullyQualifiedName);
                    }
                }

                // Add calculation columns
                ReportTable.Columns.Add("Overdue");
                ht.Add("Overdue", 0);
                ReportTable.Columns.Add("7 Days");
                ht.Add("7 Days", 0);
                ReportTable.Columns.Add("8-14 Days");
                ht.Add("8-14 Days", 0);
                ReportTable.Columns.Add("15-21 Days");
                ht.Add("15-21 Days", 0);
                ReportTable.Columns.Add("22-28 Days");
                ht.Add("22-28 Days", 0);
                ReportTable.Columns.Add("Future");
                ht.Add("Future", 0);

                // Because the rows arrive sorted, a change in grouping values means the previous
                // group is complete.
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    UpdateProgress("Compiling Report...", true);

                    // Only add a Grouping if the previous row was different
                    if (!EqualsLastRow(dt.Rows[i]))
                    {
                        // Complete the rolled-up values in the last Detail row.
                        if (i > 0)
                        {
                            // The finished group's counts are written to the last row of the
                            // table. On the first data row (i == 0) there is no earlier group, so
                            // the counts are not written or reset.
                            ReportTable.Rows[ReportTable.Rows.Count - 1]["Overdue"] = ConvertAdapter.ToInt32(ht["Overdue"]);
                            ReportTable.Rows[ReportTable.Rows.Count - 1]["7 Days"] = ConvertAdapter.ToInt32(ht["7 Days"]);
                            ReportTable.Rows[ReportTable.Rows.Count - 1]["8-14 Days"] = ConvertAdapter.ToInt32(ht["8-14 Days"]);
                            ReportTable.Rows[ReportTable.Rows.Count - 1]["15-21 Days"] = ConvertAdapter.ToInt32(ht["15-21 Days"]);
                            ReportTable.Rows[ReportTable.Rows.Count - 1]["22-28 Days"] = ConvertAdapter.ToInt32(ht["22-28 Days"]);
                            ReportTable.Rows[ReportTable.Rows.Count - 1]["Future"] = ConvertAdapter.ToInt32(ht["Future"]);

                            // Reset the report hashtable because we are starting a new Grouping.
                            ht["Overdue"] = 0;
                            ht["7 Days"] = 0;
                            ht["8-14 Days"] = 0;
                            ht["15-21 Days"] = 0;
                            ht["22-28 Days"] = 0;
                            ht["Future"] = 0;
                        }

                        // Adds the row for the new grouping; its bucket counts are filled in once
                        // that group ends.
                        GenerateGroupingRow(dt.Rows[i]);
                    }

                    // Count the appliance into the bucket of its next service date.
                    DateTime NextService;
                    // A date that is null, empty or not in dd/MM/yyyy form fails to parse, and
                    // that appliance is counted in no bucket.
                    if (DateTime.TryParseExact(ConvertAdapter.ToString(dt.Rows[i]["NextServiceDate"]), "dd/MM/yyyy", null, System.Globalization.DateTimeStyles.None, out NextService))
                    {
                        int Days = (NextService - DateTime.Today).Days;
                        // Days are counted from today. For example, 10 days ahead gives "8-14
                        // Days", 0 days (due today) gives "7 Days", -1 gives "Overdue" and 29
                        // gives "Future".
                        string Bucket = Days < 0 ? "Overdue" : Days <= 7 ? "7 Days" : Days <= 14 ? "8-14 Days" : Days <= 21 ? "15-21 Days" : Days <= 28 ? "22-28 Days" : "Future";
                        ht[Bucket] = ConvertAdapter.ToInt32(ht[Bucket]) + 1;
                    }
                }

                // Build the Totals row.
                if (dt.Rows.Count > 0)
                {
                    // The totals row is only built when the query returned rows. An empty result
                    // leaves a table with columns but no rows.
                    DataRow dr = ReportTable.NewRow();
                    // Column 0 is the first grouping column if there is one. Without grouping
                    // columns it is "Overdue", and this label is then overwritten by that bucket's
                    // total.
                    dr[0] = "Totals/Averages and Rank Weightings";

                    // Complete the last grouping row, then total each bucket.
                    foreach (string Bucket in new string[] { "Overdue", "7 Days", "8-14 Days", "15-21 Days", "22-28 Days", "Future" })
                    {
                        // The last group's counts are stored before the column is summed, so its
                        // counts are part of the total.
                        ReportTable.Rows[ReportTable.Rows.Count - 1][Bucket] = ConvertAdapter.ToInt32(ht[Bucket]);
                        int Total = 0;
                        // The totals row has not been added yet, so the sum covers only the
                        // grouping rows.
                        foreach (DataRow row in ReportTable.Rows)
                            Total += ConvertAdapter.ToInt32(row[Bucket]);
                        dr[Bucket] = Total;
                    }
                    // Putting the totals row at index 0 makes it the first row shown.
                    ReportTable.Rows.InsertAt(dr, 0);
                }

                // ReportFinished is only reached when compiling succeeds. Cancelled still runs in
                // the finally block.
                ReportFinished();
            }
            catch (Exception ex)
            {
                // This error is treated as the user cancelling, so it returns quietly instead of
                // showing an error.
                if (ex.Message.Contains("Cannot access a disposed object"))
                    return; // user cancelled
                else
                    Utilities.HandleException("Unable to Produce Report at this time.", ex);
            }
            finally
            {
                Cancelled();
                sqlServer.Dispose();
            }
        }

        /// <summary>
        /// Uses the same filter and exclusion handling as BuildReportQuery but joins only the
        /// properties table, returning one PropertyCode per matching property row.
        /// </summary>
        public override string BuildPropertyCountQuery()
        {
            ArrayList QueryJoins = new ArrayList();
            QueryJoins.Add("Surveys - Properties");

            string FilterText = ReportFilters.BuildDatabaseQuery();
            // Put the Filters in brackets if they are not empty
            if (!string.IsNullOrEmpty(FilterText))
            {
                FilterText = "(" + FilterText + ") and ";
            }


            return @"
                select [Surveys - Properties].[PropertyCode]

                from [Surveys - Properties] " + BuildQueryJoins(QueryJoins) + @" 
                where " + FilterText + Exclusions.BuildDatabaseQuery();
        }

        /// <summary>
        /// Filters and groupings are cloned, but ReportTable is the same DataTable object, so
        /// changes to it show in both reports.
        /// </summary>
        public override AbstractReport Clone()
        {
            ApplianceReport clonedReport = new ApplianceReport();
            clonedReport.DateCreated = this.DateCreated;
            clonedReport.DateLastRevised = this.DateLastRevised;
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
            return clonedReport;
        }

        public override string SerialiseCustomReport(AbstractReport report)
        {
            // The argument is cast to ApplianceReport, so passing any other AbstractReport subtype
            // throws an InvalidCastException.
            return Utilities.SerializeObject<ApplianceReport>((ApplianceReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            // The XML goes through FixDateTimeWrapperXml before it is deserialised.
            xml = Utilities.FixDateTimeWrapperXml(xml);
            return Utilities.DeserializeObject<ApplianceReport>(xml);
        }

        #endregion


        #region GUI Behaviours

        /// <summary>
        /// Grouping columns are added first and the six bucket columns after them, named to match
        /// the report table. HideUnwantedColumns runs last so it sees every column.
        /// </summary>
        public override void GetDataGridColumns(DataGridView dgv)
        {
            InitialiseDataGridGroupings(dgv);
            dgv.Columns.Add("Overdue", "Overdue");
            dgv.Columns.Add("7 Days", "7 Days");
            dgv.Columns.Add("8-14 Days", "8-14 Days");
            dgv.Columns.Add("15-21 Days", "15-21 Days");
            dgv.Columns.Add("22-28 Days", "22-28 Days");
            dgv.Columns.Add("Future", "Future");

            HideUnwantedColumns(dgv);
        }

        public override CustomGroupingCollection GetDefaultCustomGroupings()
        {
            // Offers the property address fields first, then the property attribute fields.
            CustomGroupingCollection reportGroupings = new CustomGroupingCollection();

            SurveyModuleItem smi;
            smi = new SurveyModuleItem(LifespanDataSets.PropertyAddress);
            reportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("DistrictCode")));
            reportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("EstateCode")));
            reportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("BlockCode")));
            reportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("ArchetypeCode")));
            reportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("Analysis1Code")));
            reportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("Analysis2Code")));
            reportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("Analysis3Code")));
            reportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("Analysis4Code")));
            reportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("UPRN")));
            reportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("Address1")));

            smi = new SurveyModuleItem(LifespanDataSets.PropertyAttributes);
            reportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("Attribute")));
            reportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("Value")));
            return reportGroupings;
        }

        public override List<ToolStripItem> GetStandardReportOptions(EventHandler Item_Click)
        {
            List<ToolStripItem> items = new List<ToolStripItem>();
            ToolStripMenuItem item;

            // The menu text must match a case in ApplyStandardReportTemplate, or choosing the item
            // throws.
            item = new ToolStripMenuItem("Property Ranking");
            item.Click += new System.EventHandler(Item_Click.Invoke);
            items.Add(item);

            return items;
        }

        /// <summary>
        /// Replaces the current exclusions, filters and groupings with the template's settings,
        /// discarding what was set before.
        /// </summary>
        public override void ApplyStandardReportTemplate(string TemplateName)
        {
            switch (TemplateName)
            {
                case "Property Ranking":

                    Exclusions.SetToDefaults();
                    ReportFilters.Clear();

                    // Clear and Create new Report Groupings
                    ReportGroupings.Clear();
                    SurveyModuleItem smi;
                    smi = new SurveyModuleItem(LifespanDataSets.PropertyAddress);
                    ReportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("UPRN")));
                    ReportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("Address1")));
                    ReportGroupings.Add(new ConventionalGrouping(smi, smi.GetFieldItem("Postcode")));

                    break;
                default:
                    // Any name without a case above, including one from another report type,
                    // throws.
                    throw new Exception("Standard Report Template '" + TemplateName + "' was not recognised.");
            }
        }

        #endregion


        #region Chart Functions

        /// <summary>
        /// Generates a Chart that represents the totals
        /// </summary>
        public override void GenerateTotalsChart(Chart dotNetChart)
        {
            // Do Nothing - Not supported
        }

        /// <summary>
        /// Generates a Chart based on the Results of the Report
        /// </summary>
        public override void GenerateReportChart(Chart dotNetChart)
        {
            // Do Nothing - Not supported
        }

        #endregion


        /// <summary>
        /// Adds a correlated subquery filter that keeps only properties with at least one row in
        /// the appliances table. The collection passed in is changed and then returned.
        /// </summary>
        public override CustomFilterCollection ApplyCorrectivePropertyListFilters(CustomFilterCollection customFilters)
        {
            SurveyModuleItem smi = new SurveyModuleItem(LifespanDataSets.PropertyAddress);
            customFilters.Add(new ConventionalFilter(smi, "(SELECT TOP 1 [Surveys - Appliances].PropertyCode FROM [Surveys - Appliances] WHERE [Surveys - Appliances].PropertyCode = [Surveys - Properties].PropertyCode) is not null ", "Appl"));
            return customFilters;
        }
    }
}
