/*
 * Counts properties per grouping straight from the property table. No module table is joined and
 * no measures are added.
 */
using System;

namespace Lifespan.Business_Objects
{
    /// <summary>
    /// Number of properties in each grouping.
    /// </summary>
    [Serializable]
    public class PropertyCountReport : ModuleSummaryReport
    {
        public PropertyCountReport()
        {
            ReportType = CustomReportFactory.ReportType.PropertyCount.ToString();
        }

        protected override DataDictionary.LifespanDataSets Module { get { return DataDictionary.LifespanDataSets.PropertyAddress; } }
        /// <summary>
        /// An empty join keeps the query to the property table alone. The base exists-filter then
        /// matches every property, so no property is removed from the list.
        /// </summary>
        protected override string ModuleJoin { get { return string.Empty; } }

        public override AbstractReport Clone()
        {
            // The class has no fields of its own, so CloneInto alone copies the whole report
            // design.
            return CloneInto(new PropertyCountReport());
        }

        public override string SerialiseCustomReport(AbstractReport report)
        {
            return Lifespan.Core.Utilities.SerializeObject<PropertyCountReport>((PropertyCountReport)report);
        }

        public override AbstractReport DeserialiseCustomReport(string xml)
        {
            xml = Lifespan.Core.Utilities.FixDateTimeWrapperXml(xml);
            return Lifespan.Core.Utilities.DeserializeObject<PropertyCountReport>(xml);
        }
    }
}
