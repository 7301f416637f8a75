using System;

namespace Lifespan.Transfer_Objects {
    /// <summary>
    /// A saved custom report ([Custom Reports]): its titles and the report's own XML, from which
    /// the report is rebuilt.
    /// </summary>
    public class CustomReportDesign : ICloneable {
        public int CustomReportCode;
        public string ReportType;
        public string ReportName;
        public string PreparedFor;
        public string PreparedBy;
        public string Purpose;
        public DateTime? DateCreated;
        public DateTime? DateLastRevised;
        public string ReportDesignXml;

        public object Clone() {
            return MemberwiseClone();
        }
    }
}
