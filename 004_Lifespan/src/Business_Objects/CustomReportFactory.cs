/*
 * Moves a report type between three forms: the ReportType enum, its member name as stored in a
 * saved report's XML, and the display label shown to users. GetReportTypeFromXML pulls the name
 * string out of the XML, ParseReportType turns it into the enum, and CreateCustomReport builds the
 * matching AbstractReport subclass. GetHumanReportType and GetComputerReportType are inverse
 * lookups between the enum and the display labels. GroupingDatasetMatchesReportType takes the
 * member-name string, not the display label, and decides whether a DataDictionary data set may be
 * grouped on for that report.
 */
using System;
using System.Xml;

namespace Lifespan.Business_Objects {
    public class CustomReportFactory {

        /// <summary>
        /// Members take implicit values 0 to 18 in declaration order, so reordering or inserting
        /// changes every later number, though parsing by name is unaffected.
        /// </summary>
        public enum ReportType {
            PlannedMaintenance,
            DecentHomes,
            WHQS,
            HHSRS,
            RdSAP,
            RdSAP2009,
            RdSAP2009_991,
            Asbestos,
            Ecohomes,
            Appraisal,
            Appliance,
            PropertyCount,
            History,
            MaintenanceModel,
            MaintenanceComponent,
            FireRiskAssessment,
            TotalMaintenance,
            MaintenanceCount,
            ProjectManagementReport
        };

        /// <summary>
        /// Returns the text of the ReportType child of the root element, in enum member-name form,
        /// e.g. &lt;Report&gt;&lt;ReportType&gt;Asbestos&lt;/ReportType&gt;&lt;/Report&gt; gives
        /// "Asbestos".
        /// </summary>
        public static string GetReportTypeFromXML (string xml) {
            XmlDocument doc = new XmlDocument();
            // Malformed XML throws from LoadXml here, outside the try block, so it is not wrapped
            // in the "Unable to get Report Type" exception.
            doc.LoadXml(xml);

            // The path starts with the root element's own name and runs from the document node, so
            // it matches ReportType only as a direct child of the root, whatever the root is
            // called.
            XmlNode node = doc.SelectSingleNode(doc.DocumentElement.Name + "/ReportType/text()");
            string reportType;

            // SelectSingleNode returns null when there is no ReportType element or it is empty,
            // like <ReportType/>, which has no text node, so reading Value throws and is rewrapped
            // with the original as inner exception.
            try {
                reportType = node.Value;
            }
            catch (Exception ex) {
                throw new Exception("Unable to get Report Type", ex);
            }

            return reportType;
        }

        /// <summary>
        /// Enum.Parse is case-sensitive and throws ArgumentException for an unknown name such as
        /// "Planned Maintenance"; it also accepts numeric strings, so "3" yields HHSRS, and an
        /// out-of-range number like "99" gives an undefined value without throwing.
        /// </summary>
        public static ReportType ParseReportType (string reporttype) {
            return (ReportType)Enum.Parse(typeof(ReportType), reporttype);
        }

        /// <summary>
        /// Maps every enum member to the label shown to users; most labels only add spaces, but
        /// History becomes "Data Tracker" and TotalMaintenance becomes "Cyclical Maintenance".
        /// </summary>
        public static string GetHumanReportType(ReportType reporttype) {
            switch (reporttype) {
                case ReportType.PlannedMaintenance:
                    return "Planned Maintenance";
                case ReportType.DecentHomes:
                    return "Decent Homes";
                case ReportType.WHQS:
                    return "WHQS";
                case ReportType.HHSRS:
                    return "HHSRS";
                case ReportType.RdSAP:
                    return "RdSAP";
                case ReportType.RdSAP2009:
                    return "RdSAP2009";
                case ReportType.RdSAP2009_991:
                    return "RdSAP2009_991";
                case ReportType.Asbestos:
                    return "Asbestos";
                case ReportType.Ecohomes:
                    return "Ecohomes";
                case ReportType.Appraisal:
                    return "Appraisal";
                case ReportType.PropertyCount:
                    return "Property Count";
                case ReportType.History:
                    return "Data Tracker";
                case ReportType.Appliance:
                    return "Appliance";
                case ReportType.MaintenanceModel:
                    return "Maintenance Model";
                case ReportType.MaintenanceComponent:
                    return "Maintenance Component";
                case ReportType.FireRiskAssessment:
                    return "Fire Risk Assessment";
                case ReportType.TotalMaintenance:
                    return "Cyclical Maintenance";
                case ReportType.MaintenanceCount:
                    return "Maintenance Count";
                case ReportType.ProjectManagementReport:
                    return "Project Management Package";
                // All 19 members have a case, so this is reached only for undefined numeric
                // values, such as one produced by ParseReportType from "99".
                default:
                    throw new Exception("Report Type not recognised");
            }
        }

        /// <summary>
        /// Inverse of GetHumanReportType; a new member needs a matching pair of cases in both
        /// switches, or round-tripping a label throws.
        /// </summary>
        public static ReportType GetComputerReportType(string reporttype) {
            // Matching is exact and case-sensitive, so "planned maintenance" or a label with
            // trailing spaces lands in the default and throws.
            switch (reporttype) {
                case "Planned Maintenance":
                    return ReportType.PlannedMaintenance;
                case "Decent Homes":
                    return ReportType.DecentHomes;
                case "WHQS":
                    return ReportType.WHQS;
                case "HHSRS":
                    return ReportType.HHSRS;
                case "RdSAP":
                    return ReportType.RdSAP;
                case "RdSAP2009":
                    return ReportType.RdSAP2009;
                case "RdSAP2009_991":
                    return ReportType.RdSAP2009_991;
                case "Asbestos":
                    return ReportType.Asbestos;
                case "Ecohomes":
                    return ReportType.Ecohomes;
                case "Appraisal":
                    return ReportType.Appraisal;
                case "Property Count":
                    return ReportType.PropertyCount;
                case "Data Tracker":
                    return ReportType.History;
                case "Appliance":
                    return ReportType.Appliance;
                case "Maintenance Model":
                    return ReportType.MaintenanceModel;
                case "Maintenance Component":
                    return ReportType.MaintenanceComponent;
                case "Fire Risk Assessment":
                    return ReportType.FireRiskAssessment;
                case "Cyclical Maintenance":
                    return ReportType.TotalMaintenance;
                case "Maintenance Count":
                    return ReportType.MaintenanceCount;
                case "Project Management Package":
                    return ReportType.ProjectManagementReport;
                default:
                    throw new Exception("Report Type not recognised");
            }
        }

        /// <summary>
        /// The reporttype argument must be the enum member name, e.g. "TotalMaintenance"; display
        /// labels such as "Cyclical Maintenance" match no case and throw.
        /// </summary>
        public static bool GroupingDatasetMatchesReportType(DataDictionary.LifespanDataSets GroupingDataset, string reporttype) {
            switch (reporttype) {
                // Several report types, namely PlannedMaintenance, MaintenanceModel,
                // MaintenanceComponent, MaintenanceCount and ProjectManagementReport, accept the
                // same two planned maintenance data sets.
                case "PlannedMaintenance":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.PlannedMaintenance ||
                        GroupingDataset == DataDictionary.LifespanDataSets.PlannedMaintenanceData) {
                        return true;
                    }
                    // Each break means the data set did not match, and control falls to the final
                    // return false rather than throwing.
                    break;
                case "DecentHomes":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.DecentHomes ||
                        GroupingDataset == DataDictionary.LifespanDataSets.DecentHomesAttributeList) {
                        return true;
                    }
                    break;
                case "WHQS":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.WHQS ||
                        GroupingDataset == DataDictionary.LifespanDataSets.WHQSAttributeList) {
                        return true;
                    }
                    break;
                case "HHSRS":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.HHSRS ||
                        GroupingDataset == DataDictionary.LifespanDataSets.HHSRSAttributeList) {
                        return true;
                    }
                    break;
                case "RdSAP":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.RdSAP2005 ||
                        GroupingDataset == DataDictionary.LifespanDataSets.RdSAP2005Improvements) {
                        return true;
                    }
                    break;
                case "RdSAP2009":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.RdSAP2009 ||
                        GroupingDataset == DataDictionary.LifespanDataSets.RdSAP2009Improvements) {
                        return true;
                    }
                    break;
                case "RdSAP2009_991":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.RdSAP2009_991_1 ||
                        GroupingDataset == DataDictionary.LifespanDataSets.RdSAP2009_991_2 ||
                        GroupingDataset == DataDictionary.LifespanDataSets.RdSAP2009_991_3 ||
                        GroupingDataset == DataDictionary.LifespanDataSets.RdSAP2009_991Improvements) {
                        return true;
                    }
                    break;
                case "Asbestos":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.Asbestos ||
                        GroupingDataset == DataDictionary.LifespanDataSets.AsbestosEvents ||
                        GroupingDataset == DataDictionary.LifespanDataSets.AsbestosSummary) {
                        return true;
                    }
                    break;
                case "Ecohomes":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.Ecohomes ||
                        GroupingDataset == DataDictionary.LifespanDataSets.EcohomesAttributeList) {
                        return true;
                    }
                    break;
                // Appraisal, PropertyCount and History accept any data set, so grouping for them
                // is never restricted here.
                case "Appraisal":
                    return true;
                case "PropertyCount":
                    return true;
                case "History":
                    return true;
                case "Appliance":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.ApplianceServicing) {
                        return true;
                    }
                    break;
                case "MaintenanceModel":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.PlannedMaintenance ||
                        GroupingDataset == DataDictionary.LifespanDataSets.PlannedMaintenanceData) {
                        return true;
                    }
                    break;
                case "MaintenanceComponent":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.PlannedMaintenance ||
                        GroupingDataset == DataDictionary.LifespanDataSets.PlannedMaintenanceData) {
                        return true;
                    }
                    break;
                case "FireRiskAssessment":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.FireSummary ||
                        GroupingDataset == DataDictionary.LifespanDataSets.FireProtectors ||
                        GroupingDataset == DataDictionary.LifespanDataSets.FireHazards ||
                        GroupingDataset == DataDictionary.LifespanDataSets.FireAssessments ||
                        GroupingDataset == DataDictionary.LifespanDataSets.FireSummaryEvents) {
                        return true;
                    }
                    break;
                case "TotalMaintenance":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.CyclicalHeader ||
                        GroupingDataset == DataDictionary.LifespanDataSets.CyclicalData) {
                        return true;
                    }
                    break;
                case "MaintenanceCount":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.PlannedMaintenance ||
                        GroupingDataset == DataDictionary.LifespanDataSets.PlannedMaintenanceData) {
                        return true;
                    }
                    break;
                case "ProjectManagementReport":
                    if (GroupingDataset == DataDictionary.LifespanDataSets.PlannedMaintenance ||
                        GroupingDataset == DataDictionary.LifespanDataSets.PlannedMaintenanceData) {
                        return true;
                    }
                    break;
                default:
                    // An unrecognised report type string throws instead of returning false, so
                    // callers cannot use a false result to detect a bad name.
                    throw new Exception("Report Type not recognised");
            }

            return false;
        }


        /// <summary>
        /// Every enum member has its own case; note that History builds a HistoryReport and
        /// TotalMaintenance a CyclicalMaintenanceComponentReport, following the enum names rather
        /// than their display labels.
        /// </summary>
        public static AbstractReport CreateCustomReport (ReportType reporttype) {
            switch (reporttype) {
                case ReportType.PlannedMaintenance:
                    return new PlannedMaintenanceReport();
                case ReportType.DecentHomes:
                    return new DecentHomesReport();
                case ReportType.WHQS:
                    return new WHQSReport();
                case ReportType.HHSRS:
                    return new HhsrsReport();
                case ReportType.RdSAP:
                    return new RdSAPReport();
                case ReportType.RdSAP2009:
                    return new RdSAP2009Report();
                case ReportType.RdSAP2009_991:
                    return new RdSAP2009_991Report();
                case ReportType.Asbestos:
                    return new AsbestosReport();
                case ReportType.Ecohomes:
                    return new EcohomesReport();
                case ReportType.Appraisal:
                    return new AppraisalReport();
                case ReportType.PropertyCount:
                    return new PropertyCountReport();
                case ReportType.History:
                    return new HistoryReport();
                case ReportType.Appliance:
                    return new ApplianceReport();
                case ReportType.MaintenanceModel:
                    return new MaintenanceModellingReport();
                case ReportType.MaintenanceComponent:
                    return new MaintenanceComponentReport();
                case ReportType.TotalMaintenance:
                    return new CyclicalMaintenanceComponentReport();
                case ReportType.MaintenanceCount:
                    return new MaintenanceCountReport();
                case ReportType.FireRiskAssessment:
                    return new FireRiskAssessmentReport();
                case ReportType.ProjectManagementReport:
                    return new ProjectManagementPackageReport();
                default:
                    // Unlike the other switches, an undefined enum value does not throw here but
                    // quietly yields a PlannedMaintenanceReport.
                    return new PlannedMaintenanceReport();
            }
        }

    }
}
