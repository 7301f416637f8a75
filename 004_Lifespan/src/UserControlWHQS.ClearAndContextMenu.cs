/*
 * Resets the WHQS assessment control and handles its context menu. Clear blanks the assessment's
 * classification, cost, override and compliance fields and then hides the control.
 * OnHandleDestroyed removes the handlers that link the control to its parent PropertyAssets form.
 * The menu's Opening handler enables items based on whether panelWHQS is visible and on the
 * current user's ModulesDecentHomes setting. The New, Edit, Copy, Delete, Calculate and Filter
 * items open dialogs or call data access, and Delete and Filter refresh afterwards. The three
 * report handlers share one pattern: an options dialog, a SQL query limited by
 * GetPropertyCodeInCriteria, an Aspose wrapper whose progress events drive a progress form, and
 * generation on a new thread.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Threading;
using Lifespan.Data_Access_Objects;
using Lifespan.Business_Objects;
using Lifespan.Core;
using static Lifespan.Core.Utilities;
using static Lifespan.Business_Objects.DataDictionary;
using Aspose.Words;
using Aspose.Words.Reporting;

namespace Lifespan
{
    public partial class UserControlWHQS : UserControl
    {
        #region Clear

        /// <summary>
        /// Resets the display before another assessment is shown or when there is none. All the
        /// Class boxes across groups R1 to R7 are blanked first. Then each item's Cost and Override
        /// pair is reset, followed by the group's Compliant flag and total Cost. A new item needs
        /// its own Class, Cost and Override lines here, or its old values carry over to the next
        /// property.
        /// </summary>
        private void Clear()
        {
            // Whole-assessment fields are cleared before the per-group fields.
            Comments.Text = string.Empty;
            Compliant.Checked = false;
            CompliantOverride.Checked = false;
            CompliantOverrideReason.Text = string.Empty;
            Cost.Text = string.Empty;

            // Class boxes for all seven groups; their names match the [Rn_xClass] columns selected
            // by the summary report below.
            R1_1Class.Text = string.Empty;
            R1_2Class.Text = string.Empty;
            R1_3Class.Text = string.Empty;
            R1_4Class.Text = string.Empty;
            R1_5Class.Text = string.Empty;
            R1_6Class.Text = string.Empty;
            R1_7Class.Text = string.Empty;
            R1_8Class.Text = string.Empty;
            R1_9Class.Text = string.Empty;
            R1_10Class.Text = string.Empty;

            R2_1Class.Text = string.Empty;
            R2_2Class.Text = string.Empty;
            R2_3Class.Text = string.Empty;
            R2_4Class.Text = string.Empty;
            R2_5Class.Text = string.Empty;
            R2_6Class.Text = string.Empty;
            R2_7Class.Text = string.Empty;
            R2_7aClass.Text = string.Empty;
            R2_8Class.Text = string.Empty;
            R2_9Class.Text = string.Empty;
            R2_10Class.Text = string.Empty;
            R2_11Class.Text = string.Empty;
            R2_12Class.Text = string.Empty;
            R2_13Class.Text = string.Empty;
            R2_14Class.Text = string.Empty;
            R2_15Class.Text = string.Empty;
            R2_16Class.Text = string.Empty;
            R2_17Class.Text = string.Empty;

            R3_1Class.Text = string.Empty;
            R3_2Class.Text = string.Empty;
            R3_3Class.Text = string.Empty;
            R3_4Class.Text = string.Empty;
            R3_5Class.Text = string.Empty;
            R3_6Class.Text = string.Empty;
            R3_7Class.Text = string.Empty;
            R3_8Class.Text = string.Empty;
            R3_9Class.Text = string.Empty;
            R3_10Class.Text = string.Empty;
            R3_10aClass.Text = string.Empty;

            R4_1Class.Text = string.Empty;
            R4_2Class.Text = string.Empty;
            R4_3Class.Text = string.Empty;
            R4_4Class.Text = string.Empty;
            R4_5Class.Text = string.Empty;
            R4_6Class.Text = string.Empty;
            R4_7Class.Text = string.Empty;
            R4_8Class.Text = string.Empty;
            R4_9Class.Text = string.Empty;
            R4_10Class.Text = string.Empty;
            R4_11Class.Text = string.Empty;

            R5_1Class.Text = string.Empty;

            R6_1Class.Text = string.Empty;
            R6_2Class.Text = string.Empty;
            R6_3Class.Text = string.Empty;
            R6_4Class.Text = string.Empty;
            R6_5Class.Text = string.Empty;
            R6_6Class.Text = string.Empty;
            R6_7Class.Text = string.Empty;
            R6_8Class.Text = string.Empty;

            R7_1Class.Text = string.Empty;
            R7_2Class.Text = string.Empty;
            R7_3Class.Text = string.Empty;
            R7_4Class.Text = string.Empty;
            R7_5Class.Text = string.Empty;
            R7_6Class.Text = string.Empty;
            R7_7Class.Text = string.Empty;
            R7_8Class.Text = string.Empty;
            R7_9Class.Text = string.Empty;

            // Each assignment stands alone, so the order of the pairs within a group has no effect
            // on the result.
            R1_10Cost.Text = string.Empty;
            R1_10Override.Checked = false;

            R1_1Cost.Text = string.Empty;
            R1_1Override.Checked = false;

            R1_2Cost.Text = string.Empty;
            R1_2Override.Checked = false;

            R1_3Cost.Text = string.Empty;
            R1_3Override.Checked = false;

            R1_4Cost.Text = string.Empty;
            R1_4Override.Checked = false;

            R1_5Cost.Text = string.Empty;
            R1_5Override.Checked = false;

            R1_6Cost.Text = string.Empty;
            R1_6Override.Checked = false;

            R1_7Cost.Text = string.Empty;
            R1_7Override.Checked = false;

            R1_8Cost.Text = string.Empty;
            R1_8Override.Checked = false;

            R1_9Cost.Text = string.Empty;
            R1_9Override.Checked = false;

            // Group-level compliance flag and total cost for R1. Each later group ends the same
            // way.
            R1Compliant.Checked = false;
            R1Cost.Text = string.Empty;

            R2_10Cost.Text = string.Empty;
            R2_10Override.Checked = false;

            R2_11Cost.Text = string.Empty;
            R2_11Override.Checked = false;

            R2_12Cost.Text = string.Empty;
            R2_12Override.Checked = false;

            R2_13Cost.Text = string.Empty;
            R2_13Override.Checked = false;

            R2_14Cost.Text = string.Empty;
            R2_14Override.Checked = false;

            R2_15Cost.Text = string.Empty;
            R2_15Override.Checked = false;

            R2_16Cost.Text = string.Empty;
            R2_16Override.Checked = false;

            R2_17Cost.Text = string.Empty;
            R2_17Override.Checked = false;

            R2_1Cost.Text = string.Empty;
            R2_1Override.Checked = false;

            R2_2Cost.Text = string.Empty;
            R2_2Override.Checked = false;

            R2_3Cost.Text = string.Empty;
            R2_3Override.Checked = false;

            R2_4Cost.Text = string.Empty;
            R2_4Override.Checked = false;

            R2_5Cost.Text = string.Empty;
            R2_5Override.Checked = false;

            R2_6Cost.Text = string.Empty;
            R2_6Override.Checked = false;

            R2_7Cost.Text = string.Empty;
            R2_7Override.Checked = false;

            R2_7aCost.Text = string.Empty;
            R2_7aOverride.Checked = false;

            R2_8Cost.Text = string.Empty;
            R2_8Override.Checked = false;

            R2_9Cost.Text = string.Empty;
            R2_9Override.Checked = false;

            R2Compliant.Checked = false;
            R2Cost.Text = string.Empty;

            R3_10Cost.Text = string.Empty;
            R3_10Override.Checked = false;

            R3_10aCost.Text = string.Empty;
            R3_10aOverride.Checked = false;

            R3_1Cost.Text = string.Empty;
            R3_1Override.Checked = false;

            R3_2Cost.Text = string.Empty;
            R3_2Override.Checked = false;

            R3_3Cost.Text = string.Empty;
            R3_3Override.Checked = false;

            R3_4Cost.Text = string.Empty;
            R3_4Override.Checked = false;

            R3_5Cost.Text = string.Empty;
            R3_5Override.Checked = false;

            R3_6Cost.Text = string.Empty;
            R3_6Override.Checked = false;

            R3_7Cost.Text = string.Empty;
            R3_7Override.Checked = false;

            R3_8Cost.Text = string.Empty;
            R3_8Override.Checked = false;

            R3_9Cost.Text = string.Empty;
            R3_9Override.Checked = false;

            // R3_SAP is the only field outside the Class, Cost and Override pattern, and it is
            // cleared with the R3 totals.
            R3_SAP.Text = string.Empty;
            R3Compliant.Checked = false;
            R3Cost.Text = string.Empty;

            R4_10Cost.Text = string.Empty;
            R4_10Override.Checked = false;

            R4_11Cost.Text = string.Empty;
            R4_11Override.Checked = false;

            R4_1Cost.Text = string.Empty;
            R4_1Override.Checked = false;

            R4_2Cost.Text = string.Empty;
            R4_2Override.Checked = false;

            R4_3Cost.Text = string.Empty;
            R4_3Override.Checked = false;

            R4_4Cost.Text = string.Empty;
            R4_4Override.Checked = false;

            R4_5Cost.Text = string.Empty;
            R4_5Override.Checked = false;

            R4_6Cost.Text = string.Empty;
            R4_6Override.Checked = false;

            R4_7Cost.Text = string.Empty;
            R4_7Override.Checked = false;

            R4_8Cost.Text = string.Empty;
            R4_8Override.Checked = false;

            R4_9Cost.Text = string.Empty;
            R4_9Override.Checked = false;

            R4Compliant.Checked = false;
            R4Cost.Text = string.Empty;

            R5_1Cost.Text = string.Empty;
            R5_1Override.Checked = false;

            R5Compliant.Checked = false;
            R5Cost.Text = string.Empty;

            R6_1Cost.Text = string.Empty;
            R6_1Override.Checked = false;

            R6_2Cost.Text = string.Empty;
            R6_2Override.Checked = false;

            R6_3Cost.Text = string.Empty;
            R6_3Override.Checked = false;

            R6_4Cost.Text = string.Empty;
            R6_4Override.Checked = false;

            R6_5Cost.Text = string.Empty;
            R6_5Override.Checked = false;

            R6_6Cost.Text = string.Empty;
            R6_6Override.Checked = false;

            R6_7Cost.Text = string.Empty;
            R6_7Override.Checked = false;

            R6_8Cost.Text = string.Empty;
            R6_8Override.Checked = false;

            R6Compliant.Checked = false;
            R6Cost.Text = string.Empty;

            R7_1Cost.Text = string.Empty;
            R7_1Override.Checked = false;

            R7_2Cost.Text = string.Empty;
            R7_2Override.Checked = false;

            R7_3Cost.Text = string.Empty;
            R7_3Override.Checked = false;

            R7_4Cost.Text = string.Empty;
            R7_4Override.Checked = false;

            R7_5Cost.Text = string.Empty;
            R7_5Override.Checked = false;

            R7_6Cost.Text = string.Empty;
            R7_6Override.Checked = false;

            R7_7Cost.Text = string.Empty;
            R7_7Override.Checked = false;

            R7_8Cost.Text = string.Empty;
            R7_8Override.Checked = false;

            R7_9Cost.Text = string.Empty;
            R7_9Override.Checked = false;
            R7Compliant.Checked = false;

            R7Cost.Text = string.Empty;
            SurveyDate.Text = string.Empty;

            // Hiding the control comes last, so the control is already blank before anything makes
            // it visible again.
            Visible = false;
        }

        #endregion

        #region OnHandleDestroyed

        /// <summary>
        /// Assumes the control is hosted on a PropertyAssets form, because the cast below depends
        /// on it. The three detachments undo subscriptions made when the control was attached to
        /// that form.
        /// </summary>
        protected override void OnHandleDestroyed(EventArgs e)
        {
            // Detach the update handlers to avoid a leak of memory if the control is parented again
            PropertyAssets frmparent = (PropertyAssets)ParentForm;

            // Removing with a freshly created delegate works because delegate removal matches on
            // target and method, not on the delegate instance.
            frmparent.UpdateModules -= new PropertyAssets.UpdateHandler(updateControl);
            frmparent.ClearModules -= new PropertyAssets.ClearHandler(clearControl);

            // Stops ReloadAddressList from calling the parent's LoadPropertyAddressList after this
            // control's handle is gone.
            ReloadAddressList -= new ReloadAddressListDelegate(frmparent.LoadPropertyAddressList);

            // The base call comes after the detachments, so the normal handle teardown still runs.
            base.OnHandleDestroyed(e);
        }

        #endregion

        #region Context Menu Events

        #region FormWHQS_Modify_Show

        /// <summary>
        /// Shared by New and Edit: editmode alone decides whether the dialog creates or updates an
        /// assessment for PropertyCode. UpdateParentControl is wired to updateControl before the
        /// data is loaded, so the control can refresh when the dialog reports a change.
        /// </summary>
        private void FormWHQS_Modify_Show(EditMode editmode)
        {
            // Create an instance of the form, and pass to screen the source data
            FormWHQS_Modify frm = new FormWHQS_Modify();

            // Attach the event
            frm.UpdateParentControl += new FormWHQS_Modify.UpdateHandler(updateControl);

            // Pass screen data
            frm.LoadFormData(PropertyCode, editmode);
            // The dialog is placed using the control's Location after converting it with
            // PointToScreen.
            frm.Location = this.PointToScreen(this.Location);
            // Modal, so this method returns only after the dialog closes.
            frm.ShowDialog();

        }

        #endregion

        #region contextMenuStripWHQS_Opening

        /// <summary>
        /// Rebuilds the enabled state every time the menu opens, so it always matches the current
        /// panel and user. Example: a user whose ModulesDecentHomes is 0, with panelWHQS visible,
        /// gets only Filter By Selection and Report enabled. With the panel hidden, that user gets
        /// no enabled items at all.
        /// </summary>
        private void contextMenuStripWHQS_Opening(object sender, CancelEventArgs e)
        {
            // Decent Homes user can only perform the following functions.
            bool viewmode = (SystemSettings.CurrentUser.ModulesDecentHomes == 1);

            // The panel's visibility decides which set applies. While it is shown, New is always
            // off and Edit, Copy, Delete and Calculate follow viewmode.
            if (panelWHQS.Visible)
            {
                ToolStripMenuItemNewWHQSAssessment.Enabled = false;
                ToolStripMenuItemEditWHQSAssessment.Enabled = viewmode;
                ToolStripMenuItemCopyWHQSAssessment.Enabled = viewmode;
                ToolStripMenuItemDeleteWHQSAssessment.Enabled = viewmode;
                ToolStripMenuItemCalculateALLWHQSRatings.Enabled = viewmode;
                ToolStripMenuItemFilterBySelection.Enabled = true;
                toolStripMenuItemReport.Enabled = true;
            }
            else
            {
                // With the panel hidden, only New can be enabled, and only when viewmode is true.
                ToolStripMenuItemNewWHQSAssessment.Enabled = viewmode;
                ToolStripMenuItemEditWHQSAssessment.Enabled = false;
                ToolStripMenuItemCopyWHQSAssessment.Enabled = false;
                ToolStripMenuItemDeleteWHQSAssessment.Enabled = false;
                ToolStripMenuItemCalculateALLWHQSRatings.Enabled = false;
                ToolStripMenuItemFilterBySelection.Enabled = false;
                toolStripMenuItemReport.Enabled = false;
            }
        }

        #endregion

        #region ToolStripMenuItemNew_Click

        private void ToolStripMenuItemNew_Click(object sender, EventArgs e)
        {
            // EditMode.Create makes the shared dialog start a new assessment for PropertyCode.
            FormWHQS_Modify_Show(EditMode.Create);
        }

        #endregion

        #region ToolStripMenuItemEdit_Click

        private void ToolStripMenuItemEdit_Click(object sender, EventArgs e)
        {
            // Same dialog as New, opened in update mode.
            FormWHQS_Modify_Show(EditMode.Update);
        }

        #endregion

        #region ToolStripMenuItemCopy_Click

        /// <summary>
        /// Opens the copy dialog for this property. No reload follows here, so this control is not
        /// refreshed by this handler.
        /// </summary>
        private void ToolStripMenuItemCopy_Click(object sender, EventArgs e)
        {
            // Create an instance of the form, and pass to screen the source data
            FormCopyComponents frm = new FormCopyComponents();

            // Pass screen data
            FormCopyComponents.CopyOptions copyoptions = new FormCopyComponents.CopyOptions(false);
            // Only CopyWHQS is set explicitly, on options built with the false constructor
            // argument.
            copyoptions.CopyWHQS = true;

            frm.LoadFormData(PropertyCode, copyoptions);
            frm.ShowDialog();
        }

        #endregion

        #region ToolStripMenuItemDelete_Click

        /// <summary>
        /// Deletes only after the user answers Yes; any other answer leaves the data and the
        /// display unchanged.
        /// </summary>
        private void ToolStripMenuItemDelete_Click(object sender, EventArgs e)
        {
            DialogResult result = MessageBox.Show("You have Chosen to Delete a WHQS Assessment.\r\n\r\nWould you like to continue?",
                "Confirm delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question);

            if (result == DialogResult.Yes)
            {
                WHQSDao whqsdata = new WHQSDao();

                // The delete is keyed on the loaded WHQS object's PropertyCode, while the reload
                // below uses the control's PropertyCode.
                whqsdata.DeleteWhqs(WHQS.PropertyCode);
                // Reloading after the delete refreshes the control from the data source.
                LoadFormData(PropertyCode);
            }
        }

        #endregion

        #region ToolStripMenuItemCalculate_Click

        /// <summary>
        /// The recalculation is done by FormReCalculate. This handler only passes the property and
        /// the WHQS application mode, then shows the dialog modally.
        /// </summary>
        private void ToolStripMenuItemCalculate_Click(object sender, EventArgs e)
        {
            // Create an instance of the form
            FormReCalculate frm = new FormReCalculate();
            frm.LoadFormData(PropertyCode, SystemSettings.ApplicationMode.WHQS);

            frm.ShowDialog();
        }

        #endregion

        #region ToolStripMenuItemFliter_Click

        private void ToolStripMenuItemFliter_Click(object sender, EventArgs e)
        {
            // The survey item names the WHQS data set. SourceControl is the control the menu was
            // opened on, so the filter is built from that control.
            SurveyModuleItem smi = new SurveyModuleItem(LifespanDataSets.WHQS);
            // The filter is added before the reload below, so the reloaded address list already
            // reflects it.
            PropertyFilter.AddFilterBySelection(smi, contextMenuStripWHQS.SourceControl);

            // Raise Reload Address List Event
            ReloadAddressList();
        }

        #endregion

        #region helpToolStripMenuItem_Click

        private void helpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // The key passed to ShowHelp is this control's type name.
            ShowHelp("UserControlWHQS");
        }

        #endregion

        #region toolStripMenuItemReport_Click

        /// <summary>
        /// Produces the WHQS assessment Word report. Cancel on the options dialog returns before
        /// any query or document work. After that, only setup runs on the UI thread; the merge
        /// itself runs on a new thread. The catch covers only this setup, not exceptions raised
        /// inside GenerateWordDocument on the other thread.
        /// </summary>
        private void toolStripMenuItemReport_Click(object sender, EventArgs e)
        {
            FormReport_Words frm = new FormReport_Words();

            frm.LoadFormData("WHQS", false);

            if (frm.ShowDialog() == DialogResult.Cancel)
                return;

            try
            {
                // Cursor will remain this way until form closes
                Cursor = Cursors.WaitCursor;

                // Joins each property to its WHQS row and adds the database-formatted address.
                // Because it is an inner join, properties without a WHQS row produce no record.
                string query = "select [UPRN],dbo.fnFormatAddress(Address1, Address2, Town, County, Postcode) AS Address, [Surveys - WHQS].* from [Surveys - Properties] inner join [Surveys - WHQS] on [Surveys - Properties].[PropertyCode] = [Surveys - WHQS].[PropertyCode] ";
                // The criteria text is appended straight after IN, so it must be a complete SQL
                // list expression. Its contents depend on the intApply choice from the dialog.
                query += " where [Surveys - Properties].[PropertyCode] IN " + GetPropertyCodeInCriteria(frm.intApply);
                // Rows come out in UPRN order, which gives the order of the merged records.
                query += " order by [UPRN]";

                // Apply the license
                Aspose.Words.License isLicense = new Aspose.Words.License();
                // The license is applied before the template Document is created from the manifest
                // resource.
                isLicense.SetLicense(AsposeLicense);

                // Create and Initialise The Document Class                
                AsposeWordsWrapper wrapper = new AsposeWordsWrapper(new Aspose.Words.Document(GetManifestResource("WHQS Assessment.docx")), query, null, string.Empty, true,
                    new HandleMergeField(), frm.LaunchAfterExport, frm.SaveFormat);
                // The output name comes from the path chosen in the dialog.
                wrapper.CustomReportName = frm.FilePath;

                // Add an event to manage the progress of the physical generation
                PropertyAssetsProgressBar frmProgress = new PropertyAssetsProgressBar();
                // The progress form shows only a progress bar for this operation.
                frmProgress.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);

                // All three events are wired before the thread starts, so the first reset or
                // progress update cannot be missed.
                wrapper.ResetProgressEvent += new AsposeWordsWrapper.ResetProgressEventDelegate(frmProgress.ResetProgress);
                wrapper.UpdateProgressEvent += new AsposeWordsWrapper.UpdateProgressEventDelegate(frmProgress.UpdateProgress);
                wrapper.CancelledEvent += new AsposeWordsWrapper.CancelledEventDelegate(frmProgress.Cancelled);

                // Show rather than ShowDialog, so this method can go on to start the thread.
                frmProgress.Show();

                // Launch thread to generate the Word Document as a physical file
                Thread t;

                // GenerateWordDocument runs on its own thread so the UI thread stays free while
                // the document is built.
                t = new Thread(new ThreadStart(wrapper.GenerateWordDocument));
                t.Name = "GenerateWordDocument";
                // The finally block runs as soon as the thread has started, so the wait cursor
                // covers only the setup, not the generation.
                t.Start();
            }
            catch (Exception ex)
            {
                // Setup failures, such as a missing resource or a license error, are reported with
                // this message, and no thread is started.
                HandleException("Unable to produce the requested report at this time.", ex);
            }
            finally
            {
                // Change the cursor back to the default cursor
                Cursor = Cursors.Default;
            }
        }

        #endregion

        #region toolStripMenuItem2_Click

        /// <summary>
        /// Same flow as the assessment report above, except the template is the "WHQS Assessment
        /// Classification.docx" manifest resource. The query and the progress wiring are the same.
        /// </summary>
        private void toolStripMenuItem2_Click(object sender, EventArgs e)
        {
            FormReport_Words frm = new FormReport_Words();

            frm.LoadFormData("WHQS", false);

            if (frm.ShowDialog() == DialogResult.Cancel)
                return;

            try
            {
                // Cursor will remain this way until form closes
                Cursor = Cursors.WaitCursor;

                // The same query as the assessment report, so both Word reports cover the same
                // properties in the same order.
                string query = "select [UPRN],dbo.fnFormatAddress(Address1, Address2, Town, County, Postcode) AS Address, [Surveys - WHQS].* from [Surveys - Properties] inner join [Surveys - WHQS] on [Surveys - Properties].[PropertyCode] = [Surveys - WHQS].[PropertyCode] ";
                query += " where [Surveys - Properties].[PropertyCode] IN " + GetPropertyCodeInCriteria(frm.intApply);
                query += " order by [UPRN]";

                // Apply the license
                Aspose.Words.License isLicense = new Aspose.Words.License();
                // The license is applied before the Document below is constructed.
                isLicense.SetLicense(AsposeLicense);

                // Create and Initialise The Document Class                
                AsposeWordsWrapper wrapper = new AsposeWordsWrapper(new Aspose.Words.Document(GetManifestResource("WHQS Assessment Classification.docx")), query, null, string.Empty, true,
                    new HandleMergeField(), frm.LaunchAfterExport, frm.SaveFormat);
                wrapper.CustomReportName = frm.FilePath;

                // Add an event to manage the progress of the physical generation
                PropertyAssetsProgressBar frmProgress = new PropertyAssetsProgressBar();
                // Same progress-bar-only setup as the other reports.
                frmProgress.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);

                // Progress handlers are attached before the generation thread starts.
                wrapper.ResetProgressEvent += new AsposeWordsWrapper.ResetProgressEventDelegate(frmProgress.ResetProgress);
                wrapper.UpdateProgressEvent += new AsposeWordsWrapper.UpdateProgressEventDelegate(frmProgress.UpdateProgress);
                wrapper.CancelledEvent += new AsposeWordsWrapper.CancelledEventDelegate(frmProgress.Cancelled);

                frmProgress.Show();

                // Launch thread to generate the Word Document as a physical file
                Thread t;

                // Generation runs off the UI thread, and exceptions inside it are not caught by
                // this method's catch.
                t = new Thread(new ThreadStart(wrapper.GenerateWordDocument));
                t.Name = "GenerateWordDocument";
                t.Start();
            }
            catch (Exception ex)
            {
                HandleException("Unable to produce the requested report at this time.", ex);
            }
            finally
            {
                // Change the cursor back to the default cursor
                Cursor = Cursors.Default;
            }
        }

        #endregion

        #region summaryCompliantClassificationToolStripMenuItem_Click

        /// <summary>
        /// Builds the Excel summary through AsposeCellsWrapper instead of a Word template. Apart
        /// from this, the flow matches the Word reports: the options dialog, the property criteria,
        /// progress events and a background thread.
        /// </summary>
        private void summaryCompliantClassificationToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormReport_Cells frm = new FormReport_Cells();

            frm.LoadFormData("Summary");

            if (frm.ShowDialog() == DialogResult.Cancel)
                return;

            try
            {
                // Cursor will remain this way until form closes
                Cursor = Cursors.WaitCursor;

                // Lists the columns one by one rather than using *, so the sheet holds the address
                // parts, the two compliance flags and the Class columns only.
                string query = "select [Surveys - Properties].[UPRN], [Surveys - Properties].[Address1], [Surveys - Properties].[Address2], [Surveys - Properties].[Town], [Surveys - Properties].[County], [Surveys - Properties].[Postcode], [Surveys - WHQS].Compliant, [Surveys - WHQS].CompliantOverride, ";
                // There are 68 Class columns in total: R1 10, R2 18 (including 7a), R3 11
                // (including 10a), R4 11, R5 1, R6 8 and R7 9. These are the same Class fields
                // that Clear resets.
                query += "[R1_1Class],[R1_2Class],[R1_3Class],[R1_4Class],[R1_5Class],[R1_6Class],[R1_7Class],[R1_8Class],[R1_9Class],[R1_10Class],";
                query += "[R2_1Class],[R2_2Class],[R2_3Class],[R2_4Class],[R2_5Class],[R2_6Class],[R2_7Class],[R2_7aClass],[R2_8Class],[R2_9Class],[R2_10Class],[R2_11Class],[R2_12Class],[R2_13Class],[R2_14Class],[R2_15Class],[R2_16Class],[R2_17Class],";
                query += "[R3_1Class],[R3_2Class],[R3_3Class],[R3_4Class],[R3_5Class],[R3_6Class],[R3_7Class],[R3_8Class],[R3_9Class],[R3_10Class],[R3_10aClass],";
                query += "[R4_1Class],[R4_2Class],[R4_3Class],[R4_4Class],[R4_5Class],[R4_6Class],[R4_7Class],[R4_8Class],[R4_9Class],[R4_10Class],[R4_11Class],";
                query += "[R5_1Class],";
                query += "[R6_1Class],[R6_2Class],[R6_3Class],[R6_4Class],[R6_5Class],[R6_6Class],[R6_7Class],[R6_8Class],";
                query += "[R7_1Class],[R7_2Class],[R7_3Class],[R7_4Class],[R7_5Class],[R7_6Class],[R7_7Class],[R7_8Class],[R7_9Class]";
                // WHQS is the left table here, but with an inner join the rows are the same as in
                // the Word reports' query.
                query += " from [Surveys - WHQS] inner join [Surveys - Properties] on [Surveys - Properties].[PropertyCode] = [Surveys - WHQS].[PropertyCode] ";
                // The same IN criteria as the Word reports, built from the dialog's intApply.
                query += " where [Surveys - Properties].[PropertyCode] IN " + GetPropertyCodeInCriteria(frm.intApply);
                query += " order by [UPRN]";

                // Create the Apose wrapper for the Excel Document
                AsposeCellsWrapper wrapper = new AsposeCellsWrapper(query, "WHQS Summary", true, frm.LaunchAfterExport, frm.SaveFormat, true,
                    LifespanDataSets.WHQS);
                // The output path comes from the Cells options dialog.
                wrapper.CustomReportName = frm.FilePath;

                // Add an event to manage the progress of the physical generation
                PropertyAssetsProgressBar frmProgress = new PropertyAssetsProgressBar();
                // Progress-bar-only mode, as for the Word reports.
                frmProgress.LoadFormData(PropertyAssetsProgressBar.OperationType.ProgressBarOnly);

                // Event wiring comes before Show and before the thread start, so no progress
                // updates are lost.
                wrapper.ResetProgressEvent += new AsposeCellsWrapper.ResetProgressEventDelegate(frmProgress.ResetProgress);
                wrapper.UpdateProgressEvent += new AsposeCellsWrapper.UpdateProgressEventDelegate(frmProgress.UpdateProgress);
                wrapper.CancelledEvent += new AsposeCellsWrapper.CancelledEventDelegate(frmProgress.Cancelled);

                // Non-modal, so the thread can be started straight after.
                frmProgress.Show();

                // Launch thread to generate the Excel Document as a physical file
                t = new Thread(new ThreadStart(wrapper.GenerateExcelDocument));
                // Naming the thread after its entry method makes it easy to identify while
                // debugging.
                t.Name = "GenerateExcelDocument";
                t.Start();
            }
            catch (Exception ex)
            {
                // Only failures during setup reach this handler; failures inside
                // GenerateExcelDocument happen on the other thread.
                HandleException("Unable to produce the requested report at this time.", ex);
            }
            finally
            {
                // Change the cursor back to the default cursor
                Cursor = Cursors.Default;
            }
        }

        #endregion

        #endregion
    }
}
