/*
 * An asbestos-survey report over the asbestos data set. It supplies one extra measure, a count of
 * reviews now due, and clones and serialises itself as its own concrete type.
 */
using System;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Asbestos surveys: properties surveyed and reviews now due.
    /// </summary>
    [Serializable]
    public class AsbestosReport : ModuleSummaryReport
    {
        public AsbestosReport()
        {
            ReportType = CustomReportFactory.ReportType.Asbestos.ToString();
        }

        protected override DataDictionary.LifespanDataSets Module { get { return DataDictionary.LifespanDataSets.Asbestos; } }

        protected override string[,] Measures
        {
            get
            {
                // Each row pairs a SQL expression with its caption. A row whose NextReviewDate is
                // on or before the server's current date and time adds 1; a later or null date
                // adds 0. Dates of yesterday, tomorrow and null therefore give 1.
                return new string[,] {
                    { "sum(case when [Surveys - Asbestos - Header].[NextReviewDate] <= getdate() then 1 else 0 end)", "Review Due" }
                };
            }
        }

        public override AbstractReport Clone()
        {
            return CloneInto(new AsbestosReport());
        }

        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Lifespan.Core.Utilities.SerializeObject<AsbestosReport>((AsbestosReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Lifespan.Core.Utilities.FixDateTimeWrapperXml(xml);
            return Lifespan.Core.Utilities.DeserializeObject<AsbestosReport>(xml);
        }
    }
}
