/*
 * Counts properties and RdSAP records per grouping and adds no measures of its own. The query, the
 * totals row and the grid columns all come from ModuleSummaryReport.
 */
using System;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// RdSAP (2005) surveys: properties surveyed per grouping.
    /// </summary>
    [Serializable]
    public class RdSAPReport : ModuleSummaryReport
    {
        public RdSAPReport()
        {
            ReportType = CustomReportFactory.ReportType.RdSAP.ToString();
        }

        /// <summary>
        /// The report type is named RdSAP, but the dataset is RdSAP2005, which the base ModuleJoin
        /// uses to find its table.
        /// </summary>
        protected override DataDictionary.LifespanDataSets Module { get { return DataDictionary.LifespanDataSets.RdSAP2005; } }

        public override AbstractReport Clone()
        {
            // The class has no fields of its own, so CloneInto alone copies the whole report
            // design.
            return CloneInto(new RdSAPReport());
        }

        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Lifespan.Core.Utilities.SerializeObject<RdSAPReport>((RdSAPReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Lifespan.Core.Utilities.FixDateTimeWrapperXml(xml);
            return Lifespan.Core.Utilities.DeserializeObject<RdSAPReport>(xml);
        }
    }
}
