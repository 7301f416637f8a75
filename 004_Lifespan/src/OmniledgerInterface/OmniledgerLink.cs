/*
 * Exports outstanding planned-maintenance items from the database to an XML file, then imports
 * property addresses from the newest dated XML file in an import folder. DoWork runs the two in
 * that order. Each method resets SystemSettings.OrganisationSettings, opens its own SQLServer,
 * writes its own LogFile and disposes the connection in its finally block. The export writes XML
 * text by hand, escapes text values through SafeXmlString, and puts each property's UpdateProp
 * element ahead of that property's Update elements. The import picks its file with
 * CompareFileInfoByDate, trims fields with SafeSubString, and creates or updates addresses and
 * history rows inside one transaction.
 */
namespace Lifespan.OmniledgerInterface
{
    using System;
    using System.Collections;
    using System.Data;
    using System.IO;
    using System.Linq;
    using System.Xml;
    using Lifespan.Core;
    using Lifespan.Common;
    using DAO = Lifespan.Data_Access_Objects;
    using TO = Lifespan.Transfer_Objects;

    public class OmniledgerLink
    {

        /// <summary>
        /// Calling method for the entire import/export process
        /// </summary>
        public void DoWork()
        {
            // ExportPlannedMaintenance catches and logs its own exceptions, so a failed export
            // does not stop the import from running.
            ExportPlannedMaintenance();
            ImportProperties();
        }

        /// <summary>
        /// Method to Export Planned Maintenance Information
        /// </summary>
        public void ExportPlannedMaintenance()
        {
            SystemSettings.OrganisationSettings = new SystemOrganisationSettings();

            // The connection is disposed in the finally block whether the export completes or
            // throws.
            SQLServer SQL = Utilities.CreateSqlServer();
            StreamWriter sw;
            LogFile log = new LogFile("Omni Maintenance Export");
            try
            {
                log.WriteLogFileHeader();
                log.WriteSeparatorToLog();

                // The file name is fixed, so each run's StreamWriter overwrites the previous
                // export at this path.
                string omnifile = Path.Combine(SystemSettings.OmniledgerExportFolder, "PMUDate.XML");

                log.WriteToLog("PM Export File location: " + omnifile);
                log.WriteSeparatorToLog();

                //load pm data
                log.WriteToLog("Loading Export information from Lifespan database......");
                // One row per maintenance item whose Completed flag is 0 or null and whose
                // condition is not 'X'. The inner joins drop any item with no match in a lookup
                // table. Style 103 turns InstallationDate into dd/mm/yyyy text. The loop below
                // depends on the ordering by UPRN.
                string sql = @"
select 
[Surveys - Properties].[UPRN],
[Interface - OmniledgerRatesLookup].[OmniledgerElementCode],
[Interface - OmniledgerRatesLookup].[OmniledgerDescription],
[Lookup - Condition Codes].[Condition],
[Lookup - Priority Codes].[Priority],
convert(varchar, [Surveys - Maintenance - Header].[InstallationDate], 103) as [InstallationDate],
[Surveys - Maintenance - Data].[ActionYear],
[Lookup - Rates Data].[UOM],
[Surveys - Maintenance - Data].[Quantity],
[Lookup - Rates Data].[Cost] as [UnitCost],
[Surveys - Maintenance - Data].[Cost] as [TotalCost]

from [Surveys - Properties]
inner join [Surveys - Maintenance - Header] on [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode]
inner join [Surveys - Maintenance - Data] on [Surveys - Maintenance - Data].[MaintenanceHeaderCode] = [Surveys - Maintenance - Header].[MaintenanceHeaderCode]
inner join [Interface - OmniledgerRatesLookup] on [Interface - OmniledgerRatesLookup].[RatesHeaderCode] = [Surveys - Maintenance - Header].[RatesHeaderCode]
inner join [Lookup - Condition Codes] on [Lookup - Condition Codes].[ConditionCode] = [Surveys - Maintenance - Data].[ConditionCode]
inner join [Lookup - Priority Codes] on [Lookup - Priority Codes].[PriorityCode] = [Surveys - Maintenance - Data].[PriorityCode]
inner join [Lookup - Rates Data] on [Lookup - Rates Data].[RatesDataCode] = [Surveys - Maintenance - Data].[RatesDataCode]

where ([Surveys - Maintenance - Data].[Completed] = 0 or [Surveys - Maintenance - Data].[Completed] is null) 
and [Lookup - Condition Codes].[Condition] <> 'X'

order by 
[Surveys - Properties].[UPRN],
[Interface - OmniledgerRatesLookup].[OmniledgerElementCode]
";
                DataTable data = SQL.GetDataTable(sql);

                // Returns per-property extras for the same filtered items. ISNULL gives 0 when a
                // property has no decent homes, asbestos or SAP row. GROUP BY collapses the item
                // rows, but a property with several rows in a left-joined table still yields
                // several rows, and the loop reads only the first.
                string sql2 = @"
SELECT 
[Surveys - Properties].[UPRN],
ISNULL([Surveys - Decent Homes 2].Compliant, 0) AS DecentHomesCompliance,
ISNULL([Surveys - Asbestos - Header].PropertyCode, 0) As HasAsbestos,
ISNULL([991 RdSAP2009-P_Improvements_RDSAP].Current_SAPrating, 0) AS SAPRating
FROM [Surveys - Properties]
LEFT JOIN [Surveys - Decent Homes 2] ON [Surveys - Decent Homes 2].PropertyCode = [Surveys - Properties].PropertyCode
LEFT JOIN [Surveys - Asbestos - Header] ON [Surveys - Asbestos - Header].PropertyCode = [Surveys - Properties].PropertyCode
LEFT JOIN [991 RdSAP2009-P_Improvements_RDSAP] ON [991 RdSAP2009-P_Improvements_RDSAP].[PropertyCode] = [Surveys - Properties].PropertyCode
INNER JOIN [Surveys - Maintenance - Header] ON [Surveys - Maintenance - Header].[PropertyCode] = [Surveys - Properties].[PropertyCode]
INNER JOIN [Surveys - Maintenance - Data] ON [Surveys - Maintenance - Data].[MaintenanceHeaderCode] = [Surveys - Maintenance - Header].[MaintenanceHeaderCode]
INNER JOIN [Interface - OmniledgerRatesLookup] ON [Interface - OmniledgerRatesLookup].[RatesHeaderCode] = [Surveys - Maintenance - Header].[RatesHeaderCode]
INNER JOIN [Lookup - Condition Codes] ON [Lookup - Condition Codes].[ConditionCode] = [Surveys - Maintenance - Data].[ConditionCode]
INNER JOIN [Lookup - Rates Data] ON [Lookup - Rates Data].[RatesDataCode] = [Surveys - Maintenance - Data].[RatesDataCode]

WHERE ([Surveys - Maintenance - Data].[Completed] = 0 OR [Surveys - Maintenance - Data].[Completed] IS NULL) 
AND [Lookup - Condition Codes].[Condition] <> 'X'

GROUP BY [Surveys - Properties].[UPRN], 
		 [Surveys - Decent Homes 2].Compliant, 
		 [Surveys - Asbestos - Header].PropertyCode,
		 [991 RdSAP2009-P_Improvements_RDSAP].Current_SAPrating

ORDER BY
[Surveys - Properties].[UPRN]
";
                DataTable data2 = SQL.GetDataTable(sql2);

                // The count is of maintenance items (Update elements), not of properties.
                log.WriteToLog("Information Loaded - " + data.Rows.Count + " Rows to Export");

                //create export file
                sw = new StreamWriter(omnifile);
                sw.WriteLine("<?xml version=\"1.0\" encoding=\"iso-8859-1\"?>");
                sw.WriteLine("<PMUpDate>");
                log.WriteToLog("Export File Initialised");
                log.WriteSeparatorToLog();

                //export things!!

                log.WriteToLog("Exporting Data.......");

                // Starts empty so the first non-empty UPRN in the data triggers the UpdateProp
                // block.
                string currUPRN = string.Empty;

                for (int rateRow = 0; rateRow < data.Rows.Count; rateRow++)
                {
                    log.WriteToLog("Exporting Row " + rateRow.ToString());
                    DataRow dr = data.Rows[rateRow];

                    // Date as MM/YYYY only
                    DateTime? dt = ConvertAdapter.ToNullableDateTime(dr["InstallationDate"]);
                    string installationDate;
                    if (dt.HasValue)
                        installationDate = dt.Value.ToString("MM/yyyy");
                    else
                        installationDate = string.Empty;

                    string priority;
                    // A priority of "0" is sent as "1". Any other value, such as "3", is passed
                    // through unchanged.
                    if (dr["Priority"].ToString() == "0")
                        priority = "1";
                    else
                        priority = dr["Priority"].ToString();

                    string thisUPRN = dr["UPRN"].ToString();

                    // This block writes the UpdateProp element for the UPRN whose Update rows
                    // follow it. It runs when the UPRN changes, so once per UPRN, the last one
                    // included. Because rows are ordered by UPRN, each UPRN's Update rows are contiguous.
                    if (currUPRN != thisUPRN)
                    {
                        currUPRN = thisUPRN;
                        //an empty UPRN gets no UpdateProp
                        if (!string.IsNullOrEmpty(currUPRN))
                        {
                            // Include SAP, decent homes and asbestos data
                            if (SystemSettings.OmniledgerExportAsbestosFlag || SystemSettings.OmniledgerExportDecentHomesCompliance || SystemSettings.OmniledgerExportSAPScore)
                            {
                                // Single quotes are doubled so that a UPRN containing an
                                // apostrophe stays a valid DataTable filter, e.g. O'1 becomes
                                // 'O''1'. FirstOrDefault gives null when no extras row matches.
                                DataRow extradata = data2.Select(string.Format("UPRN = '{0}'", currUPRN.Replace("'", "''"))).FirstOrDefault();
                                // With no extras row, the property gets no UpdateProp, but its
                                // Update elements are still written below.
                                if (extradata != null)
                                {
                                    sw.WriteLine("<UpdateProp>");
                                    sw.WriteLine("<PKey>" + SafeXmlString(extradata["UPRN"].ToString()) + "</PKey>");

                                    if (SystemSettings.OmniledgerExportSAPScore)
                                        sw.WriteLine("<SAP>" + extradata["SAPRating"] + "</SAP>");
                                    if (SystemSettings.OmniledgerExportDecentHomesCompliance)
                                        sw.WriteLine("<DHCompliant>" + ((bool)extradata["DecentHomesCompliance"] ? "1" : "2") + "</DHCompliant>");
                                    if (SystemSettings.OmniledgerExportAsbestosFlag)
                                        sw.WriteLine("<Asbestos>" + ((int)extradata["HasAsbestos"] > 0 ? "Yes" : "No") + "</Asbestos>");



                                    sw.WriteLine("</UpdateProp>");
                                }

                            }
                        }
                    }

                    // One Update element per maintenance item. These follow the UpdateProp element
                    // written for the same UPRN.
                    sw.WriteLine("<Update>");
                    sw.WriteLine("<PKey>" + SafeXmlString(thisUPRN) + "</PKey>");
                    sw.WriteLine("<ElementType>" + SafeXmlString(dr["OmniledgerElementCode"].ToString()) + "</ElementType>");
                    sw.WriteLine("<Description1>" + SafeXmlString(dr["OmniledgerDescription"].ToString()) + "</Description1>");
                    sw.WriteLine("<Description2>" + SafeXmlString(dr["Condition"].ToString()) + "</Description2>");
                    // Description3 and Description4 are always written empty.
                    sw.WriteLine("<Description3></Description3>");
                    sw.WriteLine("<Description4></Description4>");
                    sw.WriteLine("<Priority>" + priority + "</Priority>");
                    sw.WriteLine("<LastPerfDate>" + installationDate + "</LastPerfDate>");
                    // The due month is always December of the action year; ActionYear 2025 gives
                    // "12/2025".
                    sw.WriteLine("<DueDate>12/" + dr["ActionYear"].ToString() + "</DueDate>");
                    sw.WriteLine("<UOM>" + SafeXmlString(dr["UOM"].ToString()) + "</UOM>");
                    // Numeric values are written with ToString and are not passed through
                    // SafeXmlString.
                    sw.WriteLine("<Qty>" + dr["Quantity"].ToString() + "</Qty>");
                    sw.WriteLine("<UnitCost>" + dr["UnitCost"].ToString() + "</UnitCost>");
                    sw.WriteLine("<TotalCost>" + dr["TotalCost"].ToString() + "</TotalCost>");
                    sw.WriteLine("</Update>");
                }

                // Closing the root element and the writer happen only on the success path.
                sw.WriteLine("</PMUpDate>");
                sw.Close();

                log.WriteToLog("Export Completed");
                log.WriteSeparatorToLog();
                log.WriteSuccessfulLogFileFooter();
            }
            catch (Exception ex)
            {
                // The failure is recorded in the log only; nothing is rethrown to DoWork.
                log.WriteExceptionToLog(ex.Message);
                log.WriteToLog(ex.StackTrace);
                log.WriteFatalExceptionLogFileFooter();
            }
            finally
            {
                SQL.Dispose();
            }
        }

        /// <summary>
        /// "&amp;" is replaced first so that the ampersands introduced by the later replacements
        /// are not escaped a second time. For example, "A&lt;B &amp; 5%" becomes "A&amp;lt;B
        /// &amp;amp; 5&amp;#37;". Quotes are left as they are, which is enough for element text.
        /// </summary>
        private string SafeXmlString(string stringIn)
        {
            stringIn = stringIn.Replace("&", "&amp;");
            stringIn = stringIn.Replace("<", "&lt;");
            stringIn = stringIn.Replace(">", "&gt;");
            stringIn = stringIn.Replace("%", "&#37;");

            return stringIn;
        }


        /// <summary>
        /// Method to Import Property Data
        /// </summary>
        public void ImportProperties()
        {
            SystemSettings.OrganisationSettings = new SystemOrganisationSettings();
            SQLServer SQL = Utilities.CreateSqlServer();
            DAO.AddressDao addDao = new Lifespan.Data_Access_Objects.AddressDao();
            DAO.HistoryDao histDao = new Lifespan.Data_Access_Objects.HistoryDao();
            LogFile log = new LogFile("Omni Property Import");
            try
            {
                log.WriteLogFileHeader();
                log.WriteSeparatorToLog();

                // Load Property File
                log.WriteToLog("Checking for Import Files in Folder" + SystemSettings.OmniledgerImportFolder + "...");

                // Only .xml files directly in the configured folder are considered.
                DirectoryInfo d = new DirectoryInfo(SystemSettings.OmniledgerImportFolder);
                FileInfo[] Files = d.GetFiles("*.xml");

                // An empty folder is logged as a fatal failure. The method returns before any
                // transaction starts, and the finally block still disposes the connection.
                if (Files.Length == 0)
                {
                    log.WriteExceptionToLog($"The specified import directory does not contain any .xml files");
                    log.WriteFatalExceptionLogFileFooter();
                    return;
                }

                // CompareFileInfoByDate reads each name's first six characters as YYMMDD, so after
                // sorting the last element carries the latest date. Files with the same date have
                // no guaranteed order.
                Array.Sort(Files, new CompareFileInfoByDate()); //Sorts the array by the date in the file name, ascending, so the latest file is last
                log.WriteToLog("Identified Latest File " + Files[Files.Length - 1].Name + " for Import.");

                log.WriteSeparatorToLog();

                // Valid Import found, proceed as normal...
                string omniFile = Path.Combine(SystemSettings.OmniledgerImportFolder, Files[Files.Length - 1].Name);

                log.WriteToLog("Property Import File location: " + omniFile);
                log.WriteSeparatorToLog();

                // The file was just listed, so this check only catches a file removed since then.
                // This return writes no log footer.
                if (!File.Exists(omniFile))
                {
                    log.WriteExceptionToLog("Property Import File (prop.XML) not found at expected location.  Please update configuration and try again.");
                    return;
                }

                log.WriteToLog("Loading Property Import File.......");

                XmlDocument xmlDoc = new XmlDocument();
                // Malformed XML makes Load throw, and the catch block below handles it.
                xmlDoc.Load(omniFile);

                log.WriteToLog("Property Import File Loaded");
                log.WriteSeparatorToLog();
                log.WriteToLog("Importing Properties.......");

                //get default locations...
                TO.LocationCategory defaultDistrict = addDao.SelectDefaultLocationCategory(Utilities.LocationDescription.District, SQL);
                TO.LocationCategory defaultEstate = addDao.SelectDefaultLocationCategory(Utilities.LocationDescription.Estate, SQL);
                TO.LocationCategory defaultBlock = addDao.SelectDefaultLocationCategory(Utilities.LocationDescription.Block, SQL);
                TO.LocationCategory defaultArchetype = addDao.SelectDefaultLocationCategory(Utilities.LocationDescription.Archetype, SQL);
                TO.LocationCategory defaultAnalysis1 = addDao.SelectDefaultLocationCategory(Utilities.LocationDescription.Analysis1, SQL);
                TO.LocationCategory defaultAnalysis2 = addDao.SelectDefaultLocationCategory(Utilities.LocationDescription.Analysis2, SQL);
                TO.LocationCategory defaultAnalysis3 = addDao.SelectDefaultLocationCategory(Utilities.LocationDescription.Analysis3, SQL);
                TO.LocationCategory defaultAnalysis4 = addDao.SelectDefaultLocationCategory(Utilities.LocationDescription.Analysis4, SQL);

                // Every create, update and history insert in the loop shares this transaction. One
                // exception rolls back the whole file.
                SQL.BeginTransaction();

                //loop through all the properties
                for (int c = 0; c < xmlDoc.DocumentElement.ChildNodes.Count; c++)
                {
                    XmlNode propertyNode = xmlDoc.DocumentElement.ChildNodes[c];

                    // A new struct per node keeps values from the previous property from carrying
                    // over. Fields stay null until a matching element sets them. Unknown element
                    // names are ignored, and a repeated element keeps its last value.
                    ImportedAddress thisProperty = new ImportedAddress();

                    foreach (XmlNode propNode in propertyNode.ChildNodes)
                    {
                        switch (propNode.Name)
                        {
                            case "UPRN":
                                thisProperty.UPRN = propNode.InnerText;
                                break;
                            case "Addr1":
                                thisProperty.Addr1 = propNode.InnerText;
                                break;
                            case "Addr2":
                                thisProperty.Addr2 = propNode.InnerText;
                                break;
                            case "Addr3":
                                thisProperty.Addr3 = propNode.InnerText;
                                break;
                            case "Addr4":
                                thisProperty.Addr4 = propNode.InnerText;
                                break;
                            case "PCode":
                                thisProperty.PCode = propNode.InnerText;
                                break;
                            case "LastSurvDate":
                                thisProperty.LastSurvDate = propNode.InnerText;
                                break;
                            default:
                                break;
                        }
                    }

                    // A missing or empty UPRN is logged with the node index and skipped; the other
                    // properties are still imported.
                    if (string.IsNullOrEmpty(thisProperty.UPRN))
                    {
                        log.WriteToLog("BLANK UPRN FOUND (unable to import at update node " + c.ToString() + ")");
                        continue;
                    }

                    //import property
                    TO.Address currAddress = addDao.SelectAddress(SafeSubString(thisProperty.UPRN, 0, 20), SQL);
                    TO.Address thisAddress;
                    if (currAddress == null)
                    {
                        // A new address gets fixed flags, names, dates and the default location
                        // codes. Its address text fields are filled in below.
                        thisAddress = new Lifespan.Transfer_Objects.Address();

                        thisAddress.UPRN = SafeSubString(thisProperty.UPRN, 0, 20);
                        thisAddress.AddressList = false;
                        thisAddress.Found = false;
                        thisAddress.Marked = false;
                        thisAddress.Resurvey = false;
                        thisAddress.SurveyTemplate = false;
                        thisAddress.Updated = false;
                        thisAddress.Validated = false;
                        thisAddress.DataValidationOverride = false;
                        thisAddress.NoAccess = false;
                        thisAddress.SurveyorName = "Omniledger";
                        thisAddress.ConsultantName = "Example Consultants";
                        thisAddress.ClonedFromUPRN = string.Empty;
                        thisAddress.Rent = 0.0;
                        // Replaced below by the imported LastSurvDate, as is the SurveyDate of
                        // existing addresses.
                        thisAddress.SurveyDate = DateTime.Now;
                        thisAddress.Comments = string.Empty;
                        thisAddress.CloneType = "Address Only";
                        thisAddress.SurveyType = "Dwelling";

                        thisAddress.DemolishedDate = null;
                        thisAddress.DemolishedProperty = false;
                        thisAddress.LeaseExpiryDate = null;
                        thisAddress.LeaseProperty = false;
                        thisAddress.SoldDate = null;
                        thisAddress.SoldProperty = false;
                        thisAddress.TransferedProperty = false;
                        thisAddress.TransferedDate = null;
                        thisAddress.ExpiredProperty1 = false;
                        thisAddress.ExpiredDate1 = null;
                        thisAddress.ExpiredProperty2 = false;
                        thisAddress.ExpiredDate2 = null;

                        thisAddress.DistrictCode = defaultDistrict.Code;
                        thisAddress.EstateCode = defaultEstate.Code;
                        thisAddress.BlockCode = defaultBlock.Code;
                        thisAddress.ArchetypeCode = defaultArchetype.Code;
                        thisAddress.Analysis1Code = defaultAnalysis1.Code;
                        thisAddress.Analysis2Code = defaultAnalysis2.Code;
                        thisAddress.Analysis3Code = defaultAnalysis3.Code;
                        thisAddress.Analysis4Code = defaultAnalysis4.Code;
                    }
                    else
                        thisAddress = (TO.Address)currAddress.Clone();

                    // Limits: Address1 and Address2 100 characters, Town and County 30, Postcode
                    // 10. Addr3 and Addr4 map to Town and County. A missing element stays null.
                    thisAddress.Address1 = SafeSubString(thisProperty.Addr1, 0, 100);
                    thisAddress.Address2 = SafeSubString(thisProperty.Addr2, 0, 100);
                    thisAddress.Town = SafeSubString(thisProperty.Addr3, 0, 30);
                    thisAddress.County = SafeSubString(thisProperty.Addr4, 0, 30);
                    thisAddress.Postcode = SafeSubString(thisProperty.PCode, 0, 10);
                    thisAddress.SurveyDate = ConvertAdapter.ToNullableDateTime(thisProperty.LastSurvDate);

                    TO.History currHist = new TO.History();
                    bool addHistory = false;

                    // New addresses are created. Existing ones are updated only when something
                    // differs. An unchanged address gets no write, no history and no log line.
                    if (currAddress == null)
                    {
                        addDao.CreateAddress(thisAddress, SQL);

                        currHist.Action = "Append";
                        currHist.ProcedureName = "Omniledger Link " + Environment.NewLine + "New Address";
                        addHistory = true;

                        log.WriteToLog("New Address Created with UPRN: " + thisProperty.UPRN);
                    }
                    else if (!currAddress.Equals(thisAddress))
                    {
                        addDao.UpdateAddress(thisAddress, SQL);

                        currHist.Action = "Update";
                        currHist.ProcedureName = "Omniledger Link " + Environment.NewLine + "Edit Address";
                        addHistory = true;

                        log.WriteToLog("Existing Address Updated at UPRN: " + thisProperty.UPRN);
                    }

                    if (addHistory)
                    {
                        currHist.TableName = "Surveys - Properties";
                        currHist.UPRN = thisAddress.UPRN;
                        currHist.Address = thisAddress.FormattedAddress;
                        currHist.RecordDescription = string.Empty;

                        // For a new address, currAddress is null here.
                        currHist.GetChangesAddress(currAddress, thisAddress);

                        histDao.CreateHistory(currHist, SQL);
                    }
                } //end of for row loop

                // Runs once after the loop, so skipped nodes do not prevent the others from being
                // committed.
                SQL.CommitTransaction();

                log.WriteToLog("Property Import Completed");
                log.WriteSeparatorToLog();
                log.WriteSuccessfulLogFileFooter();
            }
            catch (Exception ex)
            {
                log.WriteExceptionToLog(ex.Message);
                log.WriteToLog(ex.StackTrace);
                log.WriteFatalExceptionLogFileFooter();
                // Rollback follows logging, undoing every address and history row written in this
                // run.
                SQL.RollbackTransaction();
            }
            finally
            {
                SQL.Dispose();
            }
        }

        /// <summary>
        /// Holds the raw element text for one property node before it is trimmed and mapped onto an
        /// Address.
        /// </summary>
        struct ImportedAddress
        {
            public string UPRN;
            public string Addr1;
            public string Addr2;
            public string Addr3;
            public string Addr4;
            public string PCode;
            public string LastSurvDate;
        }

        /// <summary>
        /// Nested class to compare files by the date in their names
        /// </summary>
        public class CompareFileInfoByDate : IComparer
        {
            /// <summary>
            /// A file named "240315.xml" becomes 15 March 2024. A name shorter than six characters
            /// makes Substring throw; Array.Sort wraps that as InvalidOperationException, which the
            /// import's catch block logs.
            /// </summary>
            int IComparer.Compare(object x, object y)
            {
                FileInfo file1 = (FileInfo)x;
                FileInfo file2 = (FileInfo)y;

                string file1Name = Path.GetFileNameWithoutExtension(file1.Name);
                DateTime file1Date = new DateTime(ConvertAdapter.ToInt32("20" + file1Name.Substring(0, 2)), ConvertAdapter.ToInt32(file1Name.Substring(2, 2)), ConvertAdapter.ToInt32(file1Name.Substring(4, 2)));

                string file2Name = Path.GetFileNameWithoutExtension(file2.Name);
                DateTime file2Date = new DateTime(ConvertAdapter.ToInt32("20" + file2Name.Substring(0, 2)), ConvertAdapter.ToInt32(file2Name.Substring(2, 2)), ConvertAdapter.ToInt32(file2Name.Substring(4, 2)));

                return DateTime.Compare(file1Date, file2Date);
            }
        }

        /// <summary>
        /// StartIndex is not part of the length check. When Length exceeds the text, the whole
        /// string comes back unchanged; for example, "AB1 2CD" with length 10 stays "AB1 2CD".
        /// A node's missing element (null) comes back as null.
        /// </summary>
        private string SafeSubString(string str, int StartIndex, int Length)
        {
            if (str == null || Length > str.Length)
            {
                return str;
            }
            // Every caller passes StartIndex 0, so this keeps the first Length characters:
            // "ABCDEFGH" with length 5 gives "ABCDE".
            return str.Substring(StartIndex, Length);
        }
    }
}
