/*
 * Menu handlers and callbacks for the main property form. The RdSAP comparison report builds a SQL
 * query from the chosen property scope and hands it to a spreadsheet generator on a worker thread,
 * with the generator's progress events wired to a progress window. The auto-rank handlers keep
 * SystemSettings, PropertyFilter and the address list's painted ranking column in step, and start
 * or stop the ranking thread through SetAutoRanking. ShowReviewNotification creates and subscribes
 * the review form, and Finished shows it after moving onto the UI thread, then unsubscribes. Other
 * handlers open dialogs, module controls or external pages.
 */
namespace Lifespan
{
    using Lifespan.Business_Objects;
    using Lifespan.Common;
    using Lifespan.Core;
    using Lifespan.Generic_Interface;
    using Lifespan.Transfer_Objects;
    using Lifespan.Properties;
    using System;
    using System.Collections;
    using System.Threading;
    using System.Windows.Forms;
    using System.Diagnostics;
    using static Lifespan.Core.Utilities;
    using paApply = Lifespan.Core.Utilities.paApply;

    public partial class PropertyAssets : Form
    {
        /// <summary>
        /// Asks for the report scope and output settings first; cancelling returns before the wait
        /// cursor is set or any query is built.
        /// </summary>
        private void rdSAP2005ComparisionToolStripMenuItem1_Click(object sender, EventArgs e)
        {
            FormReport_Cells form = new FormReport_Cells();
            form.LoadFormData("List");
            if (form.ShowDialog() == DialogResult.Cancel)
            {
                return;
            }
            string propertyQueryRestriction;
            // Names the three tables the base query already joins; the list goes to
            // BuildDatabaseQueryJoins below together with true.
            ArrayList componentList = new ArrayList();
            try
            {
                this.Cursor = Cursors.WaitCursor;
                componentList.Add("Surveys - Properties");
                componentList.Add("983 RdSAP2005-Surveys - Energy Survey - Improvement Measures");
                componentList.Add("Surveys - Energy Survey - Improvements Intermediate");
                // For paApplyAll the custom filter is wrapped in parentheses and ANDed with the
                // current asset filter, so a custom "A or B" gives "(A or B) and <asset filter>"
                // and the OR cannot escape the AND. An empty custom filter leaves just the asset
                // filter.
                if (form.intApply == paApply.paApplyAll)
                {
                    propertyQueryRestriction = PropertyFilter.CustomFilters.BuildDatabaseQuery();
                    if (!string.IsNullOrEmpty(propertyQueryRestriction))
                    {
                        propertyQueryRestriction = "(" + propertyQueryRestriction + ") and ";
                    }
                    propertyQueryRestriction = propertyQueryRestriction + PropertyFilter.CurrentAssetFilter.BuildDatabaseQuery();
                }
                else
                {
                    // Any other scope limits the report to the property codes that
                    // GetPropertyCodeInCriteria returns for that scope.
                    propertyQueryRestriction = "[Surveys - Properties].PropertyCode IN " + Utilities.GetPropertyCodeInCriteria(form.intApply);
                }
                // The parts are joined in this order: the fixed select with its two inner joins,
                // the extra joins from the custom filters, the where clause built above, and
                // ordering by UPRN. SAPvalue is rounded to a whole number in SQL.
                string dataQuery = string.Concat(new object[] { "select [Surveys - Properties].[UPRN], [Surveys - Properties].Address1, [Surveys - Properties].Address2, [Surveys - Properties].Town, [Surveys - Properties].County, [Surveys - Properties].Postcode, ROUND([Surveys - Energy Survey - Improvements Intermediate].[SAPvalue],0) As [SAP2001 Rating], [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Current_SAPrating] as [Current SAP Rating], [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Potential_SAPrating] as [Potential SAP Rating], [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Current_EIrating] as [Current EI Rating], [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[Potential_EIrating] as [Potential EI Rating] from [Surveys - Properties] inner join [Surveys - Energy Survey - Improvements Intermediate] ON [Surveys - Energy Survey - Improvements Intermediate].[PropertyCode]=[Surveys - Properties].[PropertyCode] inner join [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] ON [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures].[PropertyCode]=[Surveys - Properties].[PropertyCode]", PropertyFilter.CustomFilters.BuildDatabaseQueryJoins(componentList, true), "\r\n\r\n                            where ", propertyQueryRestriction, "\r\n\r\n                            order by [UPRN]" });

                var CW = new AsposeCellsWrapper(dataQuery, "RdSAP2005 & RdSAP2001 Comparision", true, true, form.SaveFormat);
                CW.CustomReportName = form.FilePath;
                var args = new PropertyAssetsProgressBar();
                args.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);
                // The handlers are attached before the thread starts, so progress raised early in
                // generation reaches the progress window.
                CW.ResetProgressEvent += args.ResetProgress;
                CW.UpdateProgressEvent += args.UpdateProgress;
                CW.CancelledEvent += args.Cancelled;
                args.Show();
                // t is a form field, so the thread outlives this method. GenerateExcelDocument
                // runs off the UI thread, so the catch below covers only building the query and
                // starting the thread, not failures during generation.
                t = new Thread(CW.GenerateExcelDocument);
                t.Name = "GenerateExcelDocument";
                t.Start();

            }
            catch (Exception ex)
            {
                Utilities.HandleException("Unable to produce the requested report at this time.", ex);
            }
            finally
            {
                // Runs as soon as the thread has started, so the wait cursor ends before the
                // report is done.
                this.Cursor = Cursors.Default;
            }
        }

        private void toolStripMenuItemReport_DropDownOpening(object sender, EventArgs e)
        {
            // Copies the parent menu's Enabled state onto every child item each time the menu
            // opens.
            for (int i = 0; i < toolStripMenuItemReport.DropDownItems.Count; i++)
            {
                toolStripMenuItemReport.DropDownItems[i].Enabled = toolStripMenuItemReport.Enabled;
            }
        }

        private void requestSurveysToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // This handler and the survey tracker handler open the same address.
            Utilities.OpenInProgram("http://www.surveyportal.example/members");
        }

        private void surveyTrackerToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Utilities.OpenInProgram("http://www.surveyportal.example/members");
        }

        private void ProgrammesRetrievedCallback(ProgrammeCollection programmes)
        {
            // A null or empty collection opens nothing.
            if (programmes != null && programmes.Count > 0)
            {
                ProjectManagementProgramme ProjectManagementProgrammes = new ProjectManagementProgramme(programmes);
                FormProjectManagementImport formPPI = new FormProjectManagementImport(ProjectManagementProgrammes);
                formPPI.Show();
            }
        }

        public void Finished()
        {
            // Finished may be raised off the UI thread. Invoke runs it again synchronously on the
            // form's thread, where the else branch shows the form.
            if (this.InvokeRequired)
            {
                FinishedEventCall d = new FinishedEventCall(Finished);
                this.Invoke(d, new object[] { });
                return;
            }
            else
            {
                ReviewForm.Show();
                // Unsubscribing after showing means a later FinishedEvent from the same form will
                // not call this again.
                ReviewForm.FinishedEvent -= Finished;
            }
        }

        public void ShowReviewNotification()
        {
            ReviewForm = new FormReviewNotification();
            // Subscribed before LoadFormData, so a FinishedEvent raised during loading still
            // reaches Finished.
            ReviewForm.FinishedEvent += Finished;
            ReviewForm.LoadFormData();
        }

        public bool ThumbnailCallback()
        {
            return true;
        }

        private void toolStripPropertyAppraissal_Click(object sender, EventArgs e)
        {
            UserControlPropertyAppraisal ppaUserControl = new UserControlPropertyAppraisal();
            AddModuleUserControl(ppaUserControl);         
        }

        private void autoRankToolStripMenuItem_Click(object sender, EventArgs e)
        {
          // Takes the menu item's Checked value as it stands when Click fires and passes that one
          // value to SystemSettings, the filter, the painted column and the ranking thread.
          ToolStripMenuItem myItem = (ToolStripMenuItem)sender;
          SystemSettings.AutoRank = myItem.Checked;
          PropertyFilter.AutoRank = myItem.Checked;
          FixAddressListForRanking(myItem.Checked);
          SetAutoRanking(myItem.Checked);
        }

        private void FixAddressListForRanking(bool add)
        {
          // The Contains check stops the ranking column index from being added twice when ranking
          // is turned on repeatedly.
          if (add)
          {
            if (!this.dynamicPropertyList.PaintBackground.Contains(this.propertyRankingColumnHeader.Index))
              this.dynamicPropertyList.PaintBackground.Add(this.propertyRankingColumnHeader.Index);
          }
          else
            this.dynamicPropertyList.PaintBackground.Remove(this.propertyRankingColumnHeader.Index);

        }

        private void SetAutoRanking(bool autoRank)
        {
          if (autoRank)
          {
            // Starts ranking into the ranking column using the filter's current query, passing
            // false and true as the two flags.
            PropertyFilter.StartPropertyRatingsThread(this.propertyRankingColumnHeader.Index, PropertyFilter.QueryFilter, false, true);
          }
          else
          {
            // Stops the thread before clearing the list's embedded controls, recomputing rankings
            // and repainting, then calls ge if it is assigned.
            PropertyFilter.StopPropertyRatingsThread();
            this.dynamicPropertyList.RemoveAllEmbeddedControls();
            PropertyFilter.RefreshRankings();
            this.dynamicPropertyList.Refresh();
            if (this.ge != null)
              this.ge();
          }

          // Only push one address in here
          if (PropertyFilter.AddressItemArray != null && PropertyFilter.AddressItemArray.Length > 0)
          {
            if (this.gd != null)
            {
              //Find first selected row
              if (this.dynamicPropertyList.SelectedIndices.Count > 0)
              {
                int i = this.dynamicPropertyList.SelectedIndices[0];
                this.gd(Convert.ToInt32(this.dynamicPropertyList.Items[i].Tag));
              }
            }
          }
        }

        private void refreshAutoToolStripMenuItem_Click(object sender, EventArgs e)
        {
          // Stops and then restarts ranking to force a fresh pass. Unlike the auto-rank toggle, it
          // sets PropertyFilter.AutoRank to true without touching SystemSettings.AutoRank or the
          // menu's Checked state.
          SetAutoRanking(false);
          PropertyFilter.AutoRank = true;
          FixAddressListForRanking(true);
          SetAutoRanking(true);
        }

        private void projectManagementToolStripMenuItem_Click(object sender, EventArgs e)
        {
          CustomReports_ProjectManagement cpp = new CustomReports_ProjectManagement();
          // IsEmpty is set before Show; Show(this) opens the report as a non-modal window owned by
          // this form.
          cpp.IsEmpty = true;
          cpp.Show(this);
        }

        private void projectManagementSettingsToolStripMenuItem_Click(object sender, EventArgs e)
        {
          FormSettingsProjectManagement fpp = new FormSettingsProjectManagement();
          fpp.ShowDialog(this);
        }

        public delegate void ClearHandler();
        private delegate void FinishedEventCall();
        private delegate void LoadFilterCall(CustomFilterDesign cfd, CustomFilterContainer cfc);
        private delegate void SetHumanReadableCallback(string msg);
        private delegate void StatsticsCalculatedCallback(AddressListStatistics.CurrentViewStats Current);
        public delegate void UpdateHandler(int PropertyCode);

        /// <summary>
        /// If no support email is stored, FormSupport is shown, and after OK the value is read
        /// again through a new SystemUserSettings. Cancelling, or an email that is still empty,
        /// ends the handler without opening anything.
        /// </summary>
        private void iTDataSupportToolStripMenuItem_Click(object sender, EventArgs e)
        {
          string emailAddress = string.Empty;
          SystemUserSettings userSettings = new SystemUserSettings();
          if (string.IsNullOrEmpty(userSettings.SupportEmail))
          {
            FormSupport supEmail = new FormSupport();
            DialogResult emailAddressDR = supEmail.ShowDialog();
            if (emailAddressDR == DialogResult.OK)
            {
              userSettings = new SystemUserSettings();
              emailAddress = userSettings.SupportEmail;
            }
          }
          else
            emailAddress = userSettings.SupportEmail;

          if (!string.IsNullOrEmpty(emailAddress))
          {
            UserAccountBusObj obj = new UserAccountBusObj();
            // The email and the decoded password of the current user are joined with a pipe,
            // encrypted as one string and sent as the e query parameter of the configured
            // SupportUrl.
            string encodedParm = Security.Encrypt(string.Format("{0}|{1}", emailAddress, obj.decode(SystemSettings.CurrentUser.Password)));
            string url = string.Format("{0}?e={1}", Settings.Default.SupportUrl, encodedParm);
            // The URL is started as a process, so the system's default handler for that kind of
            // address opens it.
            ProcessStartInfo psi = new ProcessStartInfo(url);
            System.Diagnostics.Process.Start(psi);
          }
        }
    }
}
