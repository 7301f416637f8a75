/*
 * Counts properties and RdSAP 2009 records per grouping and adds no measures of its own. The
 * query, the totals row and the grid columns all come from ModuleSummaryReport.
 */
using System;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// RdSAP 2009 surveys: properties surveyed per grouping.
    /// </summary>
    [Serializable]
    public class RdSAP2009Report : ModuleSummaryReport
    {
        public RdSAP2009Report()
        {
            ReportType = CustomReportFactory.ReportType.RdSAP2009.ToString();
        }

        /// <summary>
        /// The base ModuleJoin uses this module to find the table joined to properties on
        /// PropertyCode.
        /// </summary>
        protected override DataDictionary.LifespanDataSets Module { get { return DataDictionary.LifespanDataSets.RdSAP2009; } }

        public override AbstractReport Clone()
        {
            // The class has no fields of its own, so CloneInto alone copies the whole report
            // design.
            return CloneInto(new RdSAP2009Report());
        }

        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Lifespan.Core.Utilities.SerializeObject<RdSAP2009Report>((RdSAP2009Report)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Lifespan.Core.Utilities.FixDateTimeWrapperXml(xml);
            return Lifespan.Core.Utilities.DeserializeObject<RdSAP2009Report>(xml);
        }
    }
}
