/*
 * Starts a browser-based RdSAP 9.91 editing session for the property held in intPropertyCode and
 * sets which RdSAP menu items are enabled. The session runs in order: a GET asks the transfer
 * service for a session ID, a PUT sends the project address and, unless the mode is "New", the
 * assessment data and improvement measures, then a modal browser form is shown and the control's
 * data is reloaded. ReadRdData and ReadImprovementMeasures read the assessment from SQL Server
 * tables keyed by PropertyCode, and BuildProject fills the address part from the address record.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Aspose.Words;
using Aspose.Words.Reporting;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Core;
using Lifespan.Common;
using static RdSAP2009.SAP2009Calculations;
using static RdSAP2009.SAP2009;
using Lifespan.Properties;


namespace Lifespan
{
    public partial class UserControlRdSAP2009_991 : UserControl
    {
        /// <summary>
        /// mode is passed on as the Mode query parameter, and only the value "New" stops the
        /// assessment data and improvements from being pushed.
        /// </summary>
        private void BeginWebEditSession(string mode)
        {
            // Each call opens its own log, which is disposed on the success path and on both error
            // branches below.
            Log = new LogFile("RdSAP 9.91 Edit Session");
            Log.WriteLogFileHeader();
            Log.WriteSeparatorToLog();

            // The same variant string goes into the session URL, the push URL and the browser
            // form, so all three address one service variant.
            string rdVariant = "991";

            AddressDao address = new AddressDao();
            string uprn = address.GetUprn(intPropertyCode);
            Core.HttpWrapper edit = new Core.HttpWrapper();
            edit.UseNamespaces = false;
            edit.logfile = Log;
            Log.WriteToLog("Start a new editing session with http request:" + Core.HttpMethod.GET.ToString());
            Log.WriteSeparatorToLog();

            //Call the service to get a session ID
            Core.HttpWrapperRequest sessionRequest = new Core.HttpWrapperRequest(Core.HttpMethod.GET);

            // If setting the credentials throws, the failure is logged and the method returns
            // before any request is sent.
            try
            {
                Log.WriteToLog("Start setting new Credentials with user name:" + "RDSAP_EDIT_USER");
                Log.WriteSeparatorToLog();
                sessionRequest.SetCredentials("RDSAP_EDIT_USER", "RDSAP_EDIT_PASSWORD");
            }
            catch (Exception e)
            {
                Log.WriteExceptionToLog("The new credentials not set with user name :" + "RDSAP_EDIT_USER " + e.Message);
                return;
            }

            Log.WriteToLog("http send request start...");
            // For property code 42 and mode "Edit" the URL ends in
            // "Session/991?UPRN=<uprn>&PropertyCode=42&Mode=Edit", after the configured service
            // base address.
            Core.HttpWrapperResponse sessionResponse = edit.Send(sessionRequest, string.Format("{0}Session/{1}?UPRN={2}&PropertyCode={3}&Mode={4}", Lifespan.Properties.Settings.Default.Lifespan_RdSAPDataTransfer_Service, rdVariant, uprn, intPropertyCode, mode));
            Log.WriteToLog("http send request finish...");

            // Only a 200 OK goes on to parse a session ID; any other status shows and logs the
            // status, the exception code and the exception.
            if (sessionResponse.StatusCode == System.Net.HttpStatusCode.OK)
            {
                // The pattern captures exactly 36 characters of letters, digits and hyphens
                // between <SessionID> and the next "<", the length of a GUID in its hyphenated
                // text form; the capture is later parsed with new Guid.
                Match match = Regex.Match(sessionResponse.Content, "<SessionID>([0-9a-zA-Z-]{36})<");

                if (match.Success)
                {
                    bool success = true;
                    // "New" gives false, so only the project is pushed; any other mode, such as
                    // "Edit", also sends the data and improvements.
                    bool includeDetails = !mode.Equals("New");
                    string guid = match.Groups[1].Value;

                    //Create the properties to pass to the service
                    Log.WriteToLog("Start reading RdSAP data for property code :" + intPropertyCode);
                    DataRow dr = ReadRdData(intPropertyCode);

                    RdSAP2009Data rdSapData = default(RdSAP2009Data);

                    // When no row comes back, rdSapData keeps its default value before the two
                    // fields below are set.
                    if (dr != null)
                    {
                        rdSapData = RdSapDataRowReaders.ToRdSAP2009Data(dr);
                    }

                    // These system and version labels are set whether or not a row was read.
                    rdSapData.SAPSystem = "Existing Dwelling";
                    rdSapData.SAPversion = "RdSAP 2009 (Worksheet 9.91)";
                    Log.WriteToLog("RdSAP reading data finish...");
                    Log.WriteToLog("start pushing data to service...");
                    //Push the data to the service
                    Core.HttpWrapperRequest pushRequest = new Core.HttpWrapperRequest(Core.HttpMethod.PUT);
                    pushRequest.SetCredentials("RDSAP_EDIT_USER", "RDSAP_EDIT_PASSWORD");
                    RdSAPDataTransfer transfer = new RdSAPDataTransfer();
                    // The project (address, UPRN, survey date) is sent in every mode.
                    transfer.Project = BuildProject(intPropertyCode);

                    if (includeDetails)
                    {
                        transfer.Data = rdSapData;
                        transfer.Improvements = ReadImprovementMeasures(intPropertyCode);
                    }

                    pushRequest.AddBody<RdSAPDataTransfer>(transfer);

                    // The PUT goes to the base address followed by "Session/991/<guid>", reusing
                    // the ID taken from the session response.
                    Core.HttpWrapperResponse pushResponse = edit.Send(pushRequest, string.Format(Lifespan.Properties.Settings.Default.Lifespan_RdSAPDataTransfer_Service + "Session/{0}/{1}", rdVariant, guid));

                    // A non-OK push is shown and logged and clears success, so the browser is not
                    // opened and the data is not reloaded.
                    if (pushResponse.StatusCode != System.Net.HttpStatusCode.OK)
                    {
                        MessageBox.Show("Failed to push the data for editing.  Result was: " + pushResponse.StatusCode.ToString() + ", " + pushResponse.Content);
                        Log.WriteExceptionToLog("Failed to push the data for editing.  Result was: " + pushResponse.StatusCode.ToString() + ", " + pushResponse.Content);
                        success = false;
                    }

                    // This is the only path that writes the successful log footer.
                    if (success)
                    {
                        //Open the browser
                        FormRdSAPBrowser browser = new FormRdSAPBrowser(new Guid(guid), intPropertyCode, rdVariant);
                        // ShowDialog blocks until the browser form closes, so LoadFormData runs
                        // only after editing has ended and picks up what the session saved.
                        browser.ShowDialog();

                        //Reload the data
                        LoadFormData(intPropertyCode);
                        Log.WriteToLog("Process complete..");
                        Log.WriteSeparatorToLog();
                        Log.WriteSuccessfulLogFileFooter();
                        Log.Dispose();
                    }
                }
                else
                {
                    // The body is cut to its first 100 characters for the message; a 250-character
                    // response shows only characters 0 to 99.
                    string resp = sessionResponse.Content;

                    if (resp != null && resp.Length > 100)
                    {
                        resp = resp.Substring(0, 100);
                    }

                    MessageBox.Show(string.Format("The response returned from the edit service was not valid.\n\nResponse: {0}", resp));
                    Log.WriteExceptionToLog(string.Format("The response returned from the edit service was not valid.\n\nResponse: {0}", resp));
                    Log.Dispose();
                }
            }
            else
            {
                MessageBox.Show(string.Format("Failed to connect to the RdSAP edit service.  The response returned was {0}.\n\nException: ({1}) {2}", sessionResponse.StatusCode, sessionResponse.ExceptionCode, sessionResponse.Exception));
                Log.WriteExceptionToLog(string.Format("Failed to connect to the RdSAP edit service.  The response returned was {0}.\n\nException: ({1}) {2}", sessionResponse.StatusCode, sessionResponse.ExceptionCode, sessionResponse.Exception));
                Log.Dispose();
            }
        }

        /// <summary>
        /// SurveyDate is nullable, so the project gets null when there is no survey date and
        /// otherwise the date as a short date string in the current culture.
        /// </summary>
        private SAP2009Project BuildProject(int propCode)
        {
            SAP2009Project Project = new SAP2009Project();
            Lifespan.Data_Access_Objects.AddressDao addressDao = new Lifespan.Data_Access_Objects.AddressDao();
            Address address = addressDao.SelectAddress(propCode);

            Project.Address1 = address.Address1;
            Project.Address2 = address.Address2;
            Project.Town = address.Town;
            Project.PostCode = address.Postcode;
            Project.PropertyCode = propCode;
            Project.UPRN = address.UPRN;
            Project.SurveyDate = address.SurveyDate?.ToShortDateString();
            Project.County = address.County;

            return Project;
        }

        /// <summary>
        /// Reads the single improvements row for the property and converts it with the shared row
        /// reader.
        /// </summary>
        private SAP2009Improvements ReadImprovementMeasures(int propCode)
        {
            SQLServer clerk = Core.Utilities.CreateSqlServer();
            string qry = string.Format(@"
SELECT [991 RdSAP2009-P_Improvements_RDSAP].*
FROM [991 RdSAP2009-P_Improvements_RDSAP]
WHERE [991 RdSAP2009-P_Improvements_RDSAP].[PropertyCode] = {0}", propCode);
            DataRow dr = clerk.GetDataRow(qry); 
            return RdSapDataRowReaders.ToSAP2009Improvements(dr);
        }

        /// <summary>
        /// Inner joins on PropertyCode merge the three data tables into one wide row, so a property
        /// missing from any one of them gives no joined row.
        /// </summary>
        private DataRow ReadRdData(int propCode)
        {
            SQLServer clerk = Core.Utilities.CreateSqlServer();
            string qry = string.Format(@"
select 
    [991 RdSAP2009-P_Data_RDSAP_991_1].*,
    [991 RdSAP2009-P_Data_RDSAP_991_2].*,
    [991 RdSAP2009-P_Data_RDSAP_991_3].*

from [991 RdSAP2009-P_Data_RDSAP_991_1]
    inner join [991 RdSAP2009-P_Data_RDSAP_991_2]
    on [991 RdSAP2009-P_Data_RDSAP_991_2].[PropertyCode] = [991 RdSAP2009-P_Data_RDSAP_991_1].[PropertyCode]
    inner join [991 RdSAP2009-P_Data_RDSAP_991_3]
    on [991 RdSAP2009-P_Data_RDSAP_991_3].[PropertyCode] = [991 RdSAP2009-P_Data_RDSAP_991_1].[PropertyCode]

where [991 RdSAP2009-P_Data_RDSAP_991_1].[PropertyCode] = {0}", propCode);
            return clerk.GetDataRow(qry);
        }

        /// <summary>
        /// Runs as the menu opens. It enables items from two things: whether the user has the 9.91
        /// module (value 1) and whether an assessment already exists.
        /// </summary>
        private void menuRdSAP2009_991_Opening(object sender, CancelEventArgs e)
        {
            if (SystemSettings.CurrentUser.ModulesRdSAP2009_991 == 1)
            {
                // With no assessment only New and manual RRN assignment are offered. With one,
                // Edit, Copy and Delete are offered, and the posting and manual RRN items keep
                // whatever state they already had.
                if (!isRdSAP991Present)
                {
                    ToolStripMenuItemNew.Enabled = true;
                    ToolStripMenuItemEdit.Enabled = false;
                    ToolStripMenuItemCopy.Enabled = false;
                    ToolStripMenuItemDelete.Enabled = false;
                    postAssessmentToCompanyAccountToolStripMenuItem.Enabled = false;
                    manuallyAssignRRNToolStripMenuItem.Enabled = true;
                }
                else
                {
                    ToolStripMenuItemNew.Enabled = false;
                    ToolStripMenuItemEdit.Enabled = true;
                    ToolStripMenuItemCopy.Enabled = true;
                    ToolStripMenuItemDelete.Enabled = true;
                }

                // Viewing the last lodged EPC needs a non-empty RRN text, and this same rule
                // applies in both branches.
                viewLastLodgedEPCToolStripMenuItem.Enabled = !String.IsNullOrEmpty(RRN.Text);
                synchroniseToolStripMenuItem.Enabled = true;
            }
            else
            {
                // Without the module every item is disabled except the lodged EPC view, which
                // still follows the RRN text.
                ToolStripMenuItemNew.Enabled = false;
                ToolStripMenuItemEdit.Enabled = false;
                ToolStripMenuItemDelete.Enabled = false;
                ToolStripMenuItemCopy.Enabled = false;
                postAssessmentToCompanyAccountToolStripMenuItem.Enabled = false;
                viewLastLodgedEPCToolStripMenuItem.Enabled = !String.IsNullOrEmpty(RRN.Text);
                manuallyAssignRRNToolStripMenuItem.Enabled = false;
                synchroniseToolStripMenuItem.Enabled = false;
                calculateOutstandingsurveysToolStripMenuItem.Enabled = false;
                bulkAddressMatchingToolStripMenuItem.Enabled = false;
            }
        }

        /// <summary>
        /// Disposes the designer's component container when disposing is true, then the base
        /// control.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
