/*
 * An appraisal report over the property address data set. Its module join is an empty string
 * rather than null. Cloning, serialising and deserialising all use AppraisalReport as the concrete
 * type, so a saved design comes back as the same kind of report.
 */
using System;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Property appraisal: the properties of each grouping.
    /// </summary>
    [Serializable]
    public class AppraisalReport : ModuleSummaryReport
    {
        public AppraisalReport()
        {
            ReportType = CustomReportFactory.ReportType.Appraisal.ToString();
        }

        protected override DataDictionary.LifespanDataSets Module { get { return DataDictionary.LifespanDataSets.PropertyAddress; } }
        protected override string ModuleJoin { get { return string.Empty; } }

        public override AbstractReport Clone()
        {
            return CloneInto(new AppraisalReport());
        }

        public override string SerialiseCustomReport(AbstractReport report)
        {
            // The cast throws InvalidCastException when a report of any other type is passed in.
            return Lifespan.Core.Utilities.SerializeObject<AppraisalReport>((AppraisalReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Lifespan.Core.Utilities.FixDateTimeWrapperXml(xml);
            return Lifespan.Core.Utilities.DeserializeObject<AppraisalReport>(xml);
        }
    }
}
