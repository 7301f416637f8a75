/*
 * Reports the outstanding planned maintenance cost per grouping, with one column per year from
 * StartYear to EndYear and a Total Cost column. The year range and the overdue option feed both
 * Measures and ModuleCondition, so they must be set before the query is built. Clone copies them
 * before handing over to CloneInto.
 */
using System;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Outstanding planned maintenance: the cost of each year from StartYear to EndYear per
    /// grouping. With BringOverdueWorksForward, works of earlier years count in StartYear.
    /// </summary>
    [Serializable]
    public class PlannedMaintenanceReport : ModuleSummaryReport
    {
        public int StartYear;
        public int EndYear;
        public bool BringOverdueWorksForward;

        public PlannedMaintenanceReport()
        {
            ReportType = CustomReportFactory.ReportType.PlannedMaintenance.ToString();
            // By default the report spans ten years: the current year and the nine after it.
            StartYear = DateTime.Now.Year;
            EndYear = DateTime.Now.Year + 9;
        }

        protected override DataDictionary.LifespanDataSets Module { get { return DataDictionary.LifespanDataSets.PlannedMaintenanceData; } }

        protected override string[,] Measures
        {
            get
            {
                // There is one slot per year plus one for Total Cost, so the defaults give 11.
                // EndYear must be at least StartYear - 1, because lower values make the array too
                // small or give it a negative size, and an exception is thrown.
                string[,] measures = new string[EndYear - StartYear + 2, 2];
                for (int year = StartYear; year <= EndYear; year++)
                {
                    // Only the first year may use "<=". With BringOverdueWorksForward set, the
                    // first column therefore also holds the cost of every earlier year.
                    string test = (year == StartYear && BringOverdueWorksForward) ? "<= " + year : "= " + year;
                    measures[year - StartYear, 0] = "sum(case when [Surveys - Maintenance - Data].[ActionYear] " + test + " then isnull([Surveys - Maintenance - Data].[Cost], 0) else 0 end)";
                    measures[year - StartYear, 1] = year.ToString();
                }
                // Total Cost has no year test of its own. The where clause already limits rows to
                // those the year columns cover, so Total Cost equals the sum of the year columns.
                measures[EndYear - StartYear + 1, 0] = "sum(isnull([Surveys - Maintenance - Data].[Cost], 0))";
                measures[EndYear - StartYear + 1, 1] = "Total Cost";
                return measures;
            }
        }

        protected override string ModuleCondition
        {
            get
            {
                // Without the option, rows are limited to the reported range. With it, overdue
                // rows from any earlier year are kept so the first column can include them.
                return "[Surveys - Maintenance - Data].[Completed] = 0 and [Surveys - Maintenance - Data].[ActionYear] "
                    + (BringOverdueWorksForward ? "<= " + EndYear : "between " + StartYear + " and " + EndYear) + " and ";
            }
        }

        public override AbstractReport Clone()
        {
            // The year range and the option are copied here because CloneInto copies only the
            // shared report fields.
            PlannedMaintenanceReport clonedReport = new PlannedMaintenanceReport();
            clonedReport.StartYear = this.StartYear;
            clonedReport.EndYear = this.EndYear;
            clonedReport.BringOverdueWorksForward = this.BringOverdueWorksForward;
            return CloneInto(clonedReport);
        }

        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Lifespan.Core.Utilities.SerializeObject<PlannedMaintenanceReport>((PlannedMaintenanceReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Lifespan.Core.Utilities.FixDateTimeWrapperXml(xml);
            return Lifespan.Core.Utilities.DeserializeObject<PlannedMaintenanceReport>(xml);
        }
    }
}
