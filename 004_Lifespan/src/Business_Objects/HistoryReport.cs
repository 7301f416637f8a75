/*
 * Counts, per grouping, the properties that have history records and the number of those records.
 * It replaces only the base join.
 */
using System;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Data tracker: changes recorded against the properties of each grouping.
    /// </summary>
    [Serializable]
    public class HistoryReport : ModuleSummaryReport
    {
        public HistoryReport()
        {
            ReportType = CustomReportFactory.ReportType.History.ToString();
        }

        protected override DataDictionary.LifespanDataSets Module { get { return DataDictionary.LifespanDataSets.HistoryData; } }
        /// <summary>
        /// History rows are matched on UPRN rather than PropertyCode. The base property-list filter
        /// reuses this join with [Surveys - Properties] swapped for the alias p, which yields "...
        /// = p.[UPRN]".
        /// </summary>
        protected override string ModuleJoin { get { return "inner join [History Data] on [History Data].[UPRN] = [Surveys - Properties].[UPRN] "; } }

        public override AbstractReport Clone()
        {
            // The class has no fields of its own, so CloneInto alone copies the whole report
            // design.
            return CloneInto(new HistoryReport());
        }

        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Lifespan.Core.Utilities.SerializeObject<HistoryReport>((HistoryReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Lifespan.Core.Utilities.FixDateTimeWrapperXml(xml);
            return Lifespan.Core.Utilities.DeserializeObject<HistoryReport>(xml);
        }
    }
}
