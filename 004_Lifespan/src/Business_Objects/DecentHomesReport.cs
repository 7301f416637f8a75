/*
 * Counts Decent Homes records per grouping and adds compliant and non-compliant columns to the
 * base property and record counts. Building the query, summing totals and laying out the grid are
 * all left to ModuleSummaryReport.
 */
using System;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Decent Homes surveys: properties surveyed and how many comply.
    /// </summary>
    [Serializable]
    public class DecentHomesReport : ModuleSummaryReport
    {
        public DecentHomesReport()
        {
            // The report is tagged with the DecentHomes name from the factory's ReportType enum,
            // which the base filter later turns into a human-readable label.
            ReportType = CustomReportFactory.ReportType.DecentHomes.ToString();
        }

        protected override DataDictionary.LifespanDataSets Module { get { return DataDictionary.LifespanDataSets.DecentHomes; } }

        protected override string[,] Measures
        {
            get
            {
                // A null Compliant is treated as 0, so it counts as Non-Compliant, and any
                // non-zero value counts as Compliant. Each record therefore lands in exactly one
                // of the two columns.
                return new string[,] {
                    { "sum(case when isnull([Surveys - Decent Homes 2].[Compliant], 0) <> 0 then 1 else 0 end)", "Compliant" },
                    { "sum(case when isnull([Surveys - Decent Homes 2].[Compliant], 0) = 0 then 1 else 0 end)", "Non-Compliant" }
                };
            }
        }

        public override AbstractReport Clone()
        {
            return CloneInto(new DecentHomesReport());
        }

        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Lifespan.Core.Utilities.SerializeObject<DecentHomesReport>((DecentHomesReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Lifespan.Core.Utilities.FixDateTimeWrapperXml(xml);
            // The XML goes through FixDateTimeWrapperXml before it is deserialised as a
            // DecentHomesReport.
            return Lifespan.Core.Utilities.DeserializeObject<DecentHomesReport>(xml);
        }
    }
}
