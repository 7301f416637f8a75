/*
 * Counts properties and Ecohomes records per grouping and adds no measures of its own. The query,
 * the totals row and the grid columns all come from ModuleSummaryReport.
 */
using System;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Ecohomes assessments: properties assessed per grouping.
    /// </summary>
    [Serializable]
    public class EcohomesReport : ModuleSummaryReport
    {
        public EcohomesReport()
        {
            ReportType = CustomReportFactory.ReportType.Ecohomes.ToString();
        }

        /// <summary>
        /// The base ModuleJoin uses this module to look up the joined table, whose rows are matched
        /// to properties on PropertyCode.
        /// </summary>
        protected override DataDictionary.LifespanDataSets Module { get { return DataDictionary.LifespanDataSets.Ecohomes; } }

        public override AbstractReport Clone()
        {
            // The class has no fields of its own, so CloneInto alone copies the whole report
            // design.
            return CloneInto(new EcohomesReport());
        }

        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Lifespan.Core.Utilities.SerializeObject<EcohomesReport>((EcohomesReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Lifespan.Core.Utilities.FixDateTimeWrapperXml(xml);
            return Lifespan.Core.Utilities.DeserializeObject<EcohomesReport>(xml);
        }
    }
}
