/*
 * Counts properties and HHSRS records per grouping and adds no measures of its own. The query, the
 * totals row and the grid columns all come from ModuleSummaryReport.
 */
using System;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// HHSRS surveys: properties surveyed per grouping.
    /// </summary>
    [Serializable]
    public class HhsrsReport : ModuleSummaryReport
    {
        public HhsrsReport()
        {
            ReportType = CustomReportFactory.ReportType.HHSRS.ToString();
        }

        /// <summary>
        /// The base ModuleJoin uses this module to find the table joined to properties on
        /// PropertyCode.
        /// </summary>
        protected override DataDictionary.LifespanDataSets Module { get { return DataDictionary.LifespanDataSets.HHSRS; } }

        public override AbstractReport Clone()
        {
            // The class has no fields of its own, so CloneInto alone copies the whole report
            // design.
            return CloneInto(new HhsrsReport());
        }

        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Lifespan.Core.Utilities.SerializeObject<HhsrsReport>((HhsrsReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Lifespan.Core.Utilities.FixDateTimeWrapperXml(xml);
            return Lifespan.Core.Utilities.DeserializeObject<HhsrsReport>(xml);
        }
    }
}
