/*
 * Counts WHQS records per grouping and adds compliant and non-compliant columns to the base
 * property and record counts. Everything else is left to ModuleSummaryReport.
 */
using System;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// WHQS surveys: properties surveyed and how many comply.
    /// </summary>
    [Serializable]
    public class WHQSReport : ModuleSummaryReport
    {
        public WHQSReport()
        {
            ReportType = CustomReportFactory.ReportType.WHQS.ToString();
        }

        /// <summary>
        /// The base ModuleJoin uses this module to find the table joined to properties on
        /// PropertyCode.
        /// </summary>
        protected override DataDictionary.LifespanDataSets Module { get { return DataDictionary.LifespanDataSets.WHQS; } }

        protected override string[,] Measures
        {
            get
            {
                // A null Compliant is treated as 0, so it counts as Non-Compliant, and any
                // non-zero value counts as Compliant. Each record therefore falls in exactly one
                // of the two columns.
                return new string[,] {
                    { "sum(case when isnull([Surveys - WHQS].[Compliant], 0) <> 0 then 1 else 0 end)", "Compliant" },
                    { "sum(case when isnull([Surveys - WHQS].[Compliant], 0) = 0 then 1 else 0 end)", "Non-Compliant" }
                };
            }
        }

        public override AbstractReport Clone()
        {
            // The class has no fields of its own, so CloneInto alone copies the whole report
            // design.
            return CloneInto(new WHQSReport());
        }

        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Lifespan.Core.Utilities.SerializeObject<WHQSReport>((WHQSReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            // The XML goes through FixDateTimeWrapperXml before it is deserialised as a
            // WHQSReport.
            xml = Lifespan.Core.Utilities.FixDateTimeWrapperXml(xml);
            return Lifespan.Core.Utilities.DeserializeObject<WHQSReport>(xml);
        }
    }
}
