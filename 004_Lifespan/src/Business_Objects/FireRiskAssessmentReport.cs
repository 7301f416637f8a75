/*
 * Counts properties and fire risk assessment records per grouping and adds no measures of its own.
 * The query, the totals row and the grid columns all come from ModuleSummaryReport.
 */
using System;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Fire risk assessments: properties assessed per grouping.
    /// </summary>
    [Serializable]
    public class FireRiskAssessmentReport : ModuleSummaryReport
    {
        public FireRiskAssessmentReport()
        {
            ReportType = CustomReportFactory.ReportType.FireRiskAssessment.ToString();
        }

        /// <summary>
        /// This is the FireAssessments dataset, and the base ModuleJoin uses it to find the table
        /// joined to properties on PropertyCode.
        /// </summary>
        protected override DataDictionary.LifespanDataSets Module { get { return DataDictionary.LifespanDataSets.FireAssessments; } }

        public override AbstractReport Clone()
        {
            // The class has no fields of its own, so CloneInto alone copies the whole report
            // design.
            return CloneInto(new FireRiskAssessmentReport());
        }

        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Lifespan.Core.Utilities.SerializeObject<FireRiskAssessmentReport>((FireRiskAssessmentReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Lifespan.Core.Utilities.FixDateTimeWrapperXml(xml);
            return Lifespan.Core.Utilities.DeserializeObject<FireRiskAssessmentReport>(xml);
        }
    }
}
