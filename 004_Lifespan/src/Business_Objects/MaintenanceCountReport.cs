/*
 * Sums the quantities of planned maintenance items that are not yet completed, per grouping. A
 * Quantity column is added after the base property and record counts, and only incomplete rows are
 * kept.
 */
using System;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Number of outstanding planned maintenance works in each grouping.
    /// </summary>
    [Serializable]
    public class MaintenanceCountReport : ModuleSummaryReport
    {
        public MaintenanceCountReport()
        {
            ReportType = CustomReportFactory.ReportType.MaintenanceCount.ToString();
        }

        protected override DataDictionary.LifespanDataSets Module { get { return DataDictionary.LifespanDataSets.PlannedMaintenanceData; } }

        protected override string[,] Measures
        {
            get
            {
                // Records counts rows, while Quantity adds up their quantities with null read as
                // 0. For example, two items with quantities 3 and null give Records 2 and Quantity
                // 3.
                return new string[,] {
                    { "sum(isnull([Surveys - Maintenance - Data].[Quantity], 0))", "Quantity" }
                };
            }
        }
        /// <summary>
        /// Only rows with Completed = 0 reach the counts. The trailing "and " joins this condition
        /// onto the filter clause that follows it.
        /// </summary>
        protected override string ModuleCondition { get { return "[Surveys - Maintenance - Data].[Completed] = 0 and "; } }

        public override AbstractReport Clone()
        {
            // The class has no fields of its own, so CloneInto alone copies the whole report
            // design.
            return CloneInto(new MaintenanceCountReport());
        }

        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Lifespan.Core.Utilities.SerializeObject<MaintenanceCountReport>((MaintenanceCountReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Lifespan.Core.Utilities.FixDateTimeWrapperXml(xml);
            return Lifespan.Core.Utilities.DeserializeObject<MaintenanceCountReport>(xml);
        }
    }
}
