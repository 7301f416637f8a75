/*
 * Drives the RdSAP2005 survey context menu and the improvement measures display for one property,
 * identified by PropertyCode. Each time the menu opens, its items are enabled from the user's
 * access level, from whether a survey is loaded (shown by InputTabControl being visible) and from
 * whether a report reference is present. The click handlers open modal dialogs that call back into
 * this control to refresh it, delete the survey in one transaction, add an equality filter built
 * from the clicked control, or fetch and open an energy certificate through the file transfer
 * dialog. load_Improvement_Data copies the stored measure rows and ratings from SAP2005WSEdit onto
 * the screen and passes each row to StateLoad, which sets its colours and visibility.
 * SAP2005WSEdit and SAP2005DataReduced are shared by the measures editor, the row display and the
 * report, and a null SAP2005WSEdit stops both the editor and the row display.
 */
using System;
using System.IO;
using System.Drawing;
using System.Windows.Forms;
using System.Net;
using System.ComponentModel;
using System.Data.SqlServerCe;

using Lifespan;
using Lifespan.Common;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Transfer_Objects;
using Lifespan.Business_Objects;

namespace Lifespan
{
    public partial class UserControlRdSAP2005 : UserControl
    {
        /// <summary>
        /// Runs each time the context menu is about to show, so the Enabled flags it sets are
        /// recomputed from the current state on every opening. The filter and help items are not
        /// touched here and keep whatever state they already have.
        /// </summary>
        private void contextMenuStripRdSAP2005_Opening(object sender, CancelEventArgs e)
        {
            // A value of 1 gives full access. Any other value gives view-only access, where only
            // the certificate, posting and last-lodged items can be enabled.
            if (SystemSettings.CurrentUser.ModulesEnergyEfficiency == 1) // create none view
            {
                // InputTabControl is visible only while a survey is loaded. So New is offered only
                // when there is none, and Edit, Copy and Delete only when there is one.
                this.ToolStripMenuItemNew.Enabled = !this.InputTabControl.Visible;
                // Edit needs an existing survey to open in Update mode, so it follows the same
                // visibility test as Copy and Delete.
                this.ToolStripMenuItemEdit.Enabled = this.InputTabControl.Visible;
                this.ToolStripMenuItemCopy.Enabled = this.InputTabControl.Visible;
                this.ToolStripMenuItemDelete.Enabled = this.InputTabControl.Visible;
                
                // Editing the measures also needs a loaded survey. The click handler then checks
                // separately that the assessment has been calculated.
                this.toolStripMenuItemEditSAP2005ImprovementMeasures.Enabled = this.InputTabControl.Visible;
                
                // The report and the posting item need a loaded survey at both access levels, so
                // the view-only branch repeats these two lines.
                this.ToolStripMenuItemEPCReport.Enabled = this.InputTabControl.Visible;
                this.postAssessmentToCompanyAccountToolStripMenuItem.Enabled = this.InputTabControl.Visible;
                // Viewing the last lodged certificate needs a report reference in textBoxRRN,
                // whatever the access level.
                this.viewLastLodgedEPCToolStripMenuItem.Enabled = !string.IsNullOrEmpty(this.textBoxRRN.Text);
                // With full access, synchronising is offered even when no survey is loaded. The
                // view-only branch always switches it off.
                this.synchroniseToolStripMenuItem.Enabled = true;
            }
            else // view only
            {
                // View-only users can change nothing, so every item that creates, edits, copies or
                // deletes is off whether or not a survey is loaded.
                this.ToolStripMenuItemNew.Enabled = false;
                this.ToolStripMenuItemEdit.Enabled = false;
                this.ToolStripMenuItemDelete.Enabled = false;
                this.ToolStripMenuItemCopy.Enabled = false;
                
                // The measures editor saves changes, so view-only users never reach it from this
                // menu.
                this.toolStripMenuItemEditSAP2005ImprovementMeasures.Enabled = false;
                
                // These three lines match the full-access branch, so reading the certificate,
                // posting and viewing the last lodged one stay the same for view-only users.
                this.ToolStripMenuItemEPCReport.Enabled = this.InputTabControl.Visible;
                this.postAssessmentToCompanyAccountToolStripMenuItem.Enabled = this.InputTabControl.Visible;
                this.viewLastLodgedEPCToolStripMenuItem.Enabled = !string.IsNullOrEmpty(this.textBoxRRN.Text);
                // Synchronising can change stored data, so it is withheld from view-only users.
                this.synchroniseToolStripMenuItem.Enabled = false;
            }
        }

        /// <summary>
        /// Opens the survey editor for a new survey and waits for it to close.
        /// </summary>
        private void ToolStripMenuItemNew_Click(object sender, EventArgs e)
        {
            // A new dialog is built on each click, so no state carries over from an earlier
            // opening.
            FormRdSAP2005_Modify formRdSAP2005_Modify = new FormRdSAP2005_Modify();
            // The handler is attached before ShowDialog, so any update the dialog raises while
            // open reaches updateControl.
            formRdSAP2005_Modify.UpdateParentControl += new FormRdSAP2005_Modify.UpdateHandler(updateControl);
            // Create mode starts a new survey for this property. updateControl is the callback
            // that refreshes this control after the dialog saves.
            formRdSAP2005_Modify.LoadFormData(this.PropertyCode, Lifespan.Core.Utilities.EditMode.Create);
            // The dialog is placed at the screen point returned by PointToScreen for this
            // control's Location.
            formRdSAP2005_Modify.Location = this.PointToScreen(this.Location);
            // ShowDialog blocks until the dialog closes, so any refresh the dialog triggered has
            // run by the time this method returns.
            formRdSAP2005_Modify.ShowDialog();
        }

        /// <summary>
        /// Follows the same steps as the New handler, differing only in the edit mode passed to the
        /// dialog.
        /// </summary>
        private void ToolStripMenuItemEdit_Click(object sender, EventArgs e)
        {
            // A fresh dialog per click keeps the edit from reusing state left by an earlier
            // session.
            FormRdSAP2005_Modify formRdSAP2005_Modify = new FormRdSAP2005_Modify();
            formRdSAP2005_Modify.UpdateParentControl += new FormRdSAP2005_Modify.UpdateHandler(updateControl);
            // Update mode opens the existing survey of this property. The same callback refreshes
            // the control once the modal dialog reports a change.
            formRdSAP2005_Modify.LoadFormData(this.PropertyCode, Lifespan.Core.Utilities.EditMode.Update);
            // Same placement rule as the New dialog, so both open at the same point.
            formRdSAP2005_Modify.Location = this.PointToScreen(this.Location);
            // Blocks until the editor closes. The refresh, if any, comes through the callback and
            // not from this call.
            formRdSAP2005_Modify.ShowDialog();
        }

        /// <summary>
        /// Removes every stored row of this property's survey after the user confirms, then redraws
        /// the control in its empty state.
        /// </summary>
        private void ToolStripMenuItemDelete_Click(object sender, EventArgs e)
        {
            // Any answer other than Yes, including closing the box, leaves the data untouched.
            if (DialogResult.Yes != MessageBox.Show("You have chosen to delete the current RdSAP2005 survey, would you like to continue?", "Confirm delete", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk))
            {
                // Returning before the command is created means nothing is opened or disposed on a
                // declined delete.
                return;
            }

            
            // All three deletes run as one batch inside one transaction, so the survey, its
            // improvement measures and its lodged rows are removed together or not at all. The
            // single @PropertyCode parameter serves all three statements.
            SQLServer cmd = Lifespan.Core.Utilities.CreateSqlServer();
            // The table names contain spaces and hyphens, so each is wrapped in square brackets to
            // be read as one identifier.
            string cmdText =
                    "DELETE FROM [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] WHERE [PropertyCode]=@PropertyCode;" +
                    "DELETE FROM [983 RdSAP2005-Surveys - Energy Survey - Improvement Measures] WHERE [PropertyCode]=@PropertyCode;" +
                    "DELETE FROM [Sap - Lodged] WHERE [PropertyCode]=@PropertyCode";
            
            // The transaction begins inside the try, so a failure in BeginTransaction also reaches
            // the rollback and the wrapped rethrow.
            try
            {
                // Opens the transaction that the batch below runs in.
                cmd.BeginTransaction();
                // The parameter value comes from PropertyCode, so only rows of the current
                // property match the three WHERE clauses.
                cmd.Execute(cmdText, new System.Data.SqlClient.SqlParameter("@PropertyCode", this.PropertyCode));
                // Nothing is final until this commit. An exception from the commit itself is
                // handled by the catch like any other.
                cmd.CommitTransaction();

                // The control is cleared and reloaded only after a successful commit. Reloading
                // the same property code then shows it with no survey.
                this.Clear();
                // Reloading after Clear repopulates the control from the database for the same
                // property.
                this.LoadFormData(this.PropertyCode);
            }
            catch (Exception Ex)
            {
                // Any failure in the batch undoes every delete. The error is rethrown with the
                // command text attached, and the command is still disposed in finally.
                cmd.RollbackTransaction();
                // Because the exception is rethrown, the Clear and reload above are skipped on
                // failure and the control keeps showing the old survey.
                throw new DataAccessException(cmdText, Ex);
            }
            finally
            {
                // Runs on success, on failure and on the rethrow, so the command is released on
                // every path.
                cmd.Dispose();
            }
            
        }

        /// <summary>
        /// Adds an equality filter taken from the control the menu was opened on, and tells
        /// listeners through Finished.
        /// </summary>
        private void ToolStripMenuItemFilterBySelection_Click(object sender, EventArgs e)
        {
            #region - atmos dd -
            // Chooses which data set the filter field belongs to. The field item and its value are
            // then looked up inside that set.
            DataDictionary.SurveyModuleItem surveyModuleItem;
            // SourceControl is the control the user right-clicked to open the menu. Its Name
            // decides the data set below.
            string controlName = this.contextMenuStripRdSAP2005.SourceControl.Name;
            // The address check comes first, so Address1 and Postcode filter on the address data
            // set even when the Improvement Measures tab is open. The rating controls and that tab
            // use the improvements data set, and everything else uses the survey data set.
            if (controlName == "Address1" || controlName == "Postcode")
            {
                // Address fields live in the property address data set rather than in the survey,
                // so they are tested before the tab check.
                surveyModuleItem = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.PropertyAddress);
            }
            else if (this.InputTabControl.SelectedTab.Text == "Improvement Measures" || controlName == "RdSAP2005_SAPCurrent" || controlName == "RdSAP2005_SAPPotential" || controlName == "RdSAP2005_EICurrent" || controlName == "RdSAP2005_EIPotential")
            {
                // For example, with the Improvement Measures tab open, any control other than
                // Address1 or Postcode is looked up in the improvements data set.
                surveyModuleItem = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.RdSAP2005Improvements);
            }
            else
            {
                // Every remaining control on the survey tabs filters against the main RdSAP2005
                // data set.
                surveyModuleItem = new DataDictionary.SurveyModuleItem(DataDictionary.LifespanDataSets.RdSAP2005);
            }
            #endregion

            // The holder is built from the same source control and supplies the FieldName and
            // FieldValue used below.
            Lifespan.Core.Utilities.FilterBySelectionHolder selectionResult = new Lifespan.Core.Utilities.FilterBySelectionHolder(this.contextMenuStripRdSAP2005.SourceControl);
            // A local copy is taken so the rating names can be replaced without changing
            // selectionResult.FieldName, which later checks still read.
            string fieldName = selectionResult.FieldName;

                    // The four rating control names differ from their column names, so each is
                    // mapped to the column the filter matches on. Every other field name passes
                    // through unchanged.
                    if (fieldName == "RdSAP2005_SAPCurrent")
                fieldName = "Current_SAPrating";

            // Same mapping for the potential SAP rating control.
            if (fieldName == "RdSAP2005_SAPPotential")
                fieldName = "Potential_SAPrating";

            // Same mapping for the current EI rating control.
            if (fieldName == "RdSAP2005_EICurrent")
                fieldName = "Current_EIrating";

            // Same mapping for the potential EI rating control, the last of the four.
            if (fieldName == "RdSAP2005_EIPotential")
                fieldName = "Potential_EIrating";

            // For ordinary fields the value is the text taken from the control. Only the four
            // rating controls replace it below.
            string fieldValue = selectionResult.FieldValue;

            // These checks test selectionResult.FieldName, not fieldName, because fieldName has
            // already been renamed above. Testing fieldName here would never match the control
            // names.
            if(selectionResult.FieldName == "RdSAP2005_SAPCurrent")
                fieldValue = sap2005improvements.Current_SAPrating.ToString();

            // The rating values come from sap2005improvements and not from the control text. For
            // example, a right-click on RdSAP2005_SAPPotential with a stored Potential_SAPrating
            // of 72 gives the field Potential_SAPrating, the value "72" and the improvements data
            // set.
            if (selectionResult.FieldName == "RdSAP2005_SAPPotential")
                fieldValue = sap2005improvements.Potential_SAPrating.ToString();

            // Current EI rating value, taken from the same improvements object.
            if (selectionResult.FieldName == "RdSAP2005_EICurrent")
                fieldValue = sap2005improvements.Current_EIrating.ToString();

            // Potential EI rating value, taken from the same improvements object.
            if (selectionResult.FieldName == "RdSAP2005_EIPotential")
                fieldValue = sap2005improvements.Potential_EIrating.ToString();

            // The filter joins the existing custom filters with And and compares with EqualTo. The
            // field item is looked up by the possibly renamed fieldName, and its GetFieldValue
            // receives the text value to compare against.
            Lifespan.Core.Utilities.PropertyFilter.CustomFilters.Add(
                    new ConventionalFilter(
                                        DataDictionary.And,
                                        surveyModuleItem,
                                        surveyModuleItem.GetFieldItem(fieldName),
                                        DataDictionary.EqualTo,
                                        surveyModuleItem.GetFieldItem(fieldName).GetFieldValue(fieldValue)
                                        )
                                    );

            // Finished is raised only after the filter is added, so whatever handles it already
            // sees the new filter in CustomFilters.
            this.Finished.Invoke();
        }

        /// <summary>
        /// Opens the measures editor for the current calculation. It is refused with a message
        /// while the assessment has not been calculated.
        /// </summary>
        private void toolStripMenuItemEditSAP2005ImprovementMeasures_Click(object sender, EventArgs e)
        {
            // A null SAP2005WSEdit means the assessment has not been calculated, and there are no
            // measures to edit yet.
            if (this.SAP2005WSEdit == null)
            {
                MessageBox.Show("You cannot edit the improvement measures until the energy assessment has been fully calculated.", "Energy survey not calculated", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                // Returning here skips the wait cursor, so the cursor is never left changed on
                // this path.
                return;
            }

            // The wait cursor covers the conversion and dialog setup below, and is reset only
            // after the modal dialog returns.
            Cursor.Current = Cursors.WaitCursor;

            // A new editor per click, with updateControl attached so the control can be refreshed
            // when the editor reports a change.
            FormRdSAP2005ImprovementMeasures formRdSAP2005ImprovementMeasures = new FormRdSAP2005ImprovementMeasures();
            formRdSAP2005ImprovementMeasures.UpdateParentControl += new FormRdSAP2005ImprovementMeasures.UpdateHandler(updateControl);
            
            // convert SAP2005Data_Reduced back into _WS because cant select directly from DB witch each property caused a reference error when updating
            this.SAP2005WSEdit.SAP2005DataReducedWS = this.SAP2005WSEdit.SAP2005DataReduced_ConvertTo_SAP2005DataReducedWS(this.SAP2005DataReduced);
            // The whole SAP2005WSEdit object is passed, so the editor sees the converted reduced
            // data assigned just above.
            formRdSAP2005ImprovementMeasures.LoadFormData(SAP2005WSEdit, Lifespan.Core.Utilities.EditMode.Update);
            // Blocks until the editor closes. Any refresh arrives through the callback attached
            // above.
            formRdSAP2005ImprovementMeasures.ShowDialog();

            // Restored only on normal return. An exception from the conversion or the dialog skips
            // this line.
            Cursor.Current = Cursors.Default;

           

        }

        

        #region ( public ) void load_Improvement_Data()
        /// <summary>
        /// Fills the twenty-one measure rows, A to U, and the potential and enhanced ratings. If
        /// either the calculation or its improvements is null, nothing changes and the previous
        /// values stay on screen.
        /// </summary>
        public void load_Improvement_Data()
        {
            // Both levels are checked because each row reads through SAP2005ImprovementsWS, and
            // either being null would fail on the first row.
            if (this.SAP2005WSEdit != null && this.SAP2005WSEdit.SAP2005ImprovementsWS != null)
            {
                #region - a -
                /***** A *****/
                this.A_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.A_CostSaving.ToString();
                // Each row's values must be set before its StateLoad call, because StateLoad
                // decides colours and visibility from the Text just assigned.
                this.A_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.A_SAPchange.ToString();
                // The numeric values become label text through ToString, which StateLoad later
                // reads back as numbers to decide visibility.
                this.A_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.A_EIchange.ToString();
                // Checked copies the stored selection. StateLoad changes only the box's visibility
                // and Enabled, never this value.
                this.A_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.A_Selected;
                // The status text is assigned as stored. It must match StateLoad's phrases exactly
                // to get a colour other than grey.
                this.A_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.A_Status;
                // The cancellation reason is copied even when StateLoad later hides its box, so
                // the text is kept for the row.
                this.A_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.A_Cancelled;


                // The argument order must match StateLoad's parameters: selection box, status,
                // measure name, cost saving, SAP change, EI change, then the cancellation box.
                StateLoad(
                    this.A_Selected, 
                    this.A_Status,
                    this.A_Measure,
                    this.A_CostSaving,
                    this.A_SAPchange,
                    this.A_EIchange,
                     this.A_Cancelled
                    );

                /***** B *****/
                this.B_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.B_CostSaving.ToString();
                // Row B repeats row A's pattern with the B controls and the B fields of the same
                // improvements object.
                this.B_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.B_SAPchange.ToString();
                this.B_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.B_EIchange.ToString();
                this.B_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.B_Selected;
                this.B_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.B_Status;
                // As for every row, StateLoad must follow these assignments, because it reads the
                // Status text just set.
                this.B_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.B_Cancelled;


                StateLoad(
                    this.B_Selected,
                    this.B_Status,
                    this.B_Measure,
                    this.B_CostSaving,
                    this.B_SAPchange,
                    this.B_EIchange,
                    this.B_Cancelled
                    );

                /***** C *****/
                this.C_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.C_CostSaving.ToString();
                this.C_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.C_SAPchange.ToString();
                this.C_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.C_EIchange.ToString();
                this.C_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.C_Selected;
                this.C_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.C_Status;
                this.C_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.C_Cancelled;
                
                // Row C, passed in the same parameter order as the rows before it.
                StateLoad(
                          this.C_Selected,
                          this.C_Status,
                          this.C_Measure,
                          this.C_CostSaving,
                          this.C_SAPchange,
                          this.C_EIchange,
                          this.C_Cancelled
                              );

                /***** D *****/
                this.D_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.D_CostSaving.ToString();
                this.D_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.D_SAPchange.ToString();
                this.D_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.D_EIchange.ToString();
                this.D_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.D_Selected;
                this.D_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.D_Status;
                this.D_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.D_Cancelled;

                // Row D. Mixing one row's controls into another's StateLoad call would colour and
                // hide the wrong row, so each call uses only its own letter.
                StateLoad(
                          this.D_Selected,
                          this.D_Status,
                          this.D_Measure,
                          this.D_CostSaving,
                          this.D_SAPchange,
                          this.D_EIchange,
                          this.D_Cancelled
                              );

                /***** E *****/
                this.E_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.E_CostSaving.ToString();
                this.E_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.E_SAPchange.ToString();
                this.E_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.E_EIchange.ToString();
                this.E_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.E_Selected;
                this.E_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.E_Status;
                this.E_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.E_Cancelled;

                StateLoad(
                          this.E_Selected,
                          this.E_Status,
                          this.E_Measure,
                          this.E_CostSaving,
                          this.E_SAPchange,
                          this.E_EIchange,
                          this.E_Cancelled
                              );

                /***** F *****/
                this.F_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.F_CostSaving.ToString();
                this.F_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.F_SAPchange.ToString();
                this.F_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.F_EIchange.ToString();
                this.F_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.F_Selected;
                this.F_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.F_Status;
                this.F_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.F_Cancelled;

                // Row F, same pattern.
                StateLoad(
                          this.F_Selected,
                          this.F_Status,
                          this.F_Measure,
                          this.F_CostSaving,
                          this.F_SAPchange,
                          this.F_EIchange,
                          this.F_Cancelled
                              );

                /***** G *****/
                this.G_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.G_CostSaving.ToString();
                this.G_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.G_SAPchange.ToString();
                this.G_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.G_EIchange.ToString();
                this.G_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.G_Selected;
                this.G_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.G_Status;
                this.G_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.G_Cancelled;

                StateLoad(
                          this.G_Selected,
                          this.G_Status,
                          this.G_Measure,
                          this.G_CostSaving,
                          this.G_SAPchange,
                          this.G_EIchange,
                          this.G_Cancelled
                              );

                /***** H *****/
                this.H_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.H_CostSaving.ToString();
                this.H_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.H_SAPchange.ToString();
                this.H_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.H_EIchange.ToString();
                this.H_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.H_Selected;
                this.H_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.H_Status;
                this.H_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.H_Cancelled;

                // Row H, same pattern.
                StateLoad(
                          this.H_Selected,
                          this.H_Status,
                          this.H_Measure,
                          this.H_CostSaving,
                          this.H_SAPchange,
                          this.H_EIchange,
                          this.H_Cancelled
                              );

                /***** I *****/
                this.I_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.I_CostSaving.ToString();
                this.I_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.I_SAPchange.ToString();
                this.I_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.I_EIchange.ToString();
                this.I_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.I_Selected;
                this.I_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.I_Status;
                this.I_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.I_Cancelled;

                StateLoad(
                          this.I_Selected,
                          this.I_Status,
                          this.I_Measure,
                          this.I_CostSaving,
                          this.I_SAPchange,
                          this.I_EIchange,
                          this.I_Cancelled
                              );

                /***** J *****/
                this.J_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.J_CostSaving.ToString();
                this.J_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.J_SAPchange.ToString();
                this.J_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.J_EIchange.ToString();
                this.J_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.J_Selected;
                this.J_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.J_Status;
                this.J_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.J_Cancelled;

                // Row J, same pattern.
                StateLoad(
                          this.J_Selected,
                          this.J_Status,
                          this.J_Measure,
                          this.J_CostSaving,
                          this.J_SAPchange,
                          this.J_EIchange,
                          this.J_Cancelled
                              );

                /***** K *****/
                this.K_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.K_CostSaving.ToString();
                this.K_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.K_SAPchange.ToString();
                this.K_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.K_EIchange.ToString();
                this.K_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.K_Selected;
                this.K_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.K_Status;
                this.K_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.K_Cancelled;

                StateLoad(
                           this.K_Selected,
                           this.K_Status,
                           this.K_Measure,
                           this.K_CostSaving,
                           this.K_SAPchange,
                           this.K_EIchange,
                           this.K_Cancelled
                               );

                /***** L *****/
                this.L_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.L_CostSaving.ToString();
                this.L_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.L_SAPchange.ToString();
                this.L_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.L_EIchange.ToString();
                this.L_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.L_Selected;
                this.L_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.L_Status;
                this.L_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.L_Cancelled;

                // Row L, same pattern.
                StateLoad(
                           this.L_Selected,
                           this.L_Status,
                           this.L_Measure,
                           this.L_CostSaving,
                           this.L_SAPchange,
                           this.L_EIchange,
                           this.L_Cancelled
                               );

                /***** M *****/
                this.M_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.M_CostSaving.ToString();
                this.M_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.M_SAPchange.ToString();
                this.M_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.M_EIchange.ToString();
                this.M_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.M_Selected;
                this.M_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.M_Status;
                this.M_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.M_Cancelled;

                StateLoad(
                           this.M_Selected,
                           this.M_Status,
                           this.M_Measure,
                           this.M_CostSaving,
                           this.M_SAPchange,
                           this.M_EIchange,
                           this.M_Cancelled
                               );

                /***** N *****/
                this.N_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.N_CostSaving.ToString();
                this.N_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.N_SAPchange.ToString();
                this.N_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.N_EIchange.ToString();
                this.N_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.N_Selected;
                this.N_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.N_Status;
                this.N_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.N_Cancelled;

                // Row N, same pattern.
                StateLoad(
                           this.N_Selected,
                           this.N_Status,
                           this.N_Measure,
                           this.N_CostSaving,
                           this.N_SAPchange,
                           this.N_EIchange,
                           this.N_Cancelled
                               );

                /***** O *****/
                this.O_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.O_CostSaving.ToString();
                this.O_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.O_SAPchange.ToString();
                this.O_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.O_EIchange.ToString();
                this.O_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.O_Selected;
                this.O_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.O_Status;
                this.O_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.O_Cancelled;

                StateLoad(
                           this.O_Selected,
                           this.O_Status,
                           this.O_Measure,
                           this.O_CostSaving,
                           this.O_SAPchange,
                           this.O_EIchange,
                           this.O_Cancelled
                               );

                /***** P *****/
                this.P_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.P_CostSaving.ToString();
                this.P_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.P_SAPchange.ToString();
                this.P_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.P_EIchange.ToString();
                this.P_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.P_Selected;
                this.P_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.P_Status;
                this.P_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.P_Cancelled;

                // Row P, same pattern.
                StateLoad(
                           this.P_Selected,
                           this.P_Status,
                           this.P_Measure,
                           this.P_CostSaving,
                           this.P_SAPchange,
                           this.P_EIchange,
                           this.P_Cancelled
                               );

                /***** Q *****/
                this.Q_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.Q_CostSaving.ToString();
                this.Q_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.Q_SAPchange.ToString();
                this.Q_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.Q_EIchange.ToString();
                this.Q_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.Q_Selected;
                this.Q_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.Q_Status;
                this.Q_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.Q_Cancelled;

                StateLoad(
                          this.Q_Selected,
                          this.Q_Status,
                          this.Q_Measure,
                          this.Q_CostSaving,
                          this.Q_SAPchange,
                          this.Q_EIchange,
                          this.Q_Cancelled
                              );

                /***** R *****/
                this.R_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.R_CostSaving.ToString();
                this.R_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.R_SAPchange.ToString();
                this.R_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.R_EIchange.ToString();
                this.R_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.R_Selected;
                this.R_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.R_Status;
                this.R_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.R_Cancelled;

                // Row R, same pattern.
                StateLoad(
                           this.R_Selected,
                           this.R_Status,
                           this.R_Measure,
                           this.R_CostSaving,
                           this.R_SAPchange,
                           this.R_EIchange,
                           this.R_Cancelled
                               );

                /***** S *****/
                this.S_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.S_CostSaving.ToString();
                this.S_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.S_SAPchange.ToString();
                this.S_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.S_EIchange.ToString();
                this.S_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.S_Selected;
                this.S_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.S_Status;
                this.S_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.S_Cancelled;

                StateLoad(
                           this.S_Selected,
                           this.S_Status,
                           this.S_Measure,
                           this.S_CostSaving,
                           this.S_SAPchange,
                           this.S_EIchange,
                           this.S_Cancelled
                               );

                /***** T *****/
                this.T_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.T_CostSaving.ToString();
                this.T_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.T_SAPchange.ToString();
                this.T_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.T_EIchange.ToString();
                this.T_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.T_Selected;
                this.T_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.T_Status;
                this.T_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.T_Cancelled;

                // Row T, same pattern.
                StateLoad(
                           this.T_Selected,
                           this.T_Status,
                           this.T_Measure,
                           this.T_CostSaving,
                           this.T_SAPchange,
                           this.T_EIchange,
                           this.T_Cancelled
                               );

                /***** U *****/
                this.U_CostSaving.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.U_CostSaving.ToString();
                this.U_SAPchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.U_SAPchange.ToString();
                this.U_EIchange.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.U_EIchange.ToString();
                this.U_Selected.Checked = this.SAP2005WSEdit.SAP2005ImprovementsWS.U_Selected;
                this.U_Status.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.U_Status;
                this.U_Cancelled.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.U_Cancelled;

                // Row U is the last of the twenty-one rows. The rating labels below are filled
                // only after every row has been styled.
                StateLoad(
                           this.U_Selected,
                           this.U_Status,
                           this.U_Measure,
                           this.U_CostSaving,
                           this.U_SAPchange,
                           this.U_EIchange,
                           this.U_Cancelled
                               );

               
                #endregion

                /***** EPC Rating Information *****/
                this.Potential_SAPrating.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.Potential_SAPband + this.SAP2005WSEdit.SAP2005ImprovementsWS.Potential_SAPrating;
                // Each rating label shows the band field joined with + to the rating field, both
                // from the same improvements object as the rows.
                this.Potential_EIrating.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.Potential_EIband + this.SAP2005WSEdit.SAP2005ImprovementsWS.Potential_EIrating;

                // The enhanced ratings follow the same rule as the potential ones and are
                // refreshed in the same pass.
                this.Enhanced_SAPrating.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.Enhanced_SAPband + this.SAP2005WSEdit.SAP2005ImprovementsWS.Enhanced_SAPrating;
                this.Enhanced_EIrating.Text = this.SAP2005WSEdit.SAP2005ImprovementsWS.Enhanced_EIband + this.SAP2005WSEdit.SAP2005ImprovementsWS.Enhanced_EIrating;


            }
        }
        #endregion

        #region ( private ) void StateLoad(CheckBox Selected, Label Status, Label Measure, Label CostSaving, Label SAPchange, Label EIchange, TextBox Cancelled)

        /// <summary>
        /// Sets one measure row's look from its status text. The comparisons are exact and
        /// case-sensitive, so a status spelled any other way falls through to the grey defaults.
        /// </summary>
        private void StateLoad(CheckBox Selected, Label Status, Label Measure, Label CostSaving, Label SAPchange, Label EIchange, TextBox Cancelled)
        {
            // These phrases are the only status values the method treats specially, and each
            // comparison below uses them as exact strings.
            string Recommended = "Recommended";
            string RecommendationCancelled = "Recommendation Cancelled";

            // Together with TooSmall and Obsolete, these are the statuses shown in magenta.
            string ExistingUnknown = "Existing Unknown";
            string Already = "Already Installed";
            string AlreadyEquivalent = "Equivalent Already Installed";
            string Obsolete = "Superseded";
            string TooSmall = "Effect Too Small";

            // The single | evaluates both comparisons, which gives the same result as || for these
            // plain string tests.
            if (Status.Text == Recommended | Status.Text == RecommendationCancelled)
            {
                // A selection box appears only for a measure that is or was recommended. Other
                // statuses have nothing to select.
                Selected.Visible = true;
            }
            else
            {
                Selected.Visible = false;
            }

            // The selection box is read-only on this screen. Selections are changed through the
            // improvement measures dialog.
            Selected.Enabled = false;
           

            // Red marks the two recommendation statuses, dark green marks measures already in
            // place, and magenta marks those left out for size, being superseded or an unknown
            // existing state. Any other status is grey.
            if (Status.Text == Recommended | Status.Text == RecommendationCancelled)
            {
                // For example, "Recommendation Cancelled" turns the status red, while
                // "recommended" in lower case matches nothing here and turns grey.
                Status.ForeColor = Color.Red;
            }
            else if (Status.Text == Already | Status.Text == AlreadyEquivalent)
            {
                // Both installed statuses share dark green.
                Status.ForeColor = Color.DarkGreen;
            }
            else if (Status.Text == TooSmall | Status.Text == Obsolete | Status.Text == ExistingUnknown)
            {
                // Three statuses share magenta here: too small, superseded and unknown existing.
                Status.ForeColor = Color.DarkMagenta;
            }
            else
            {
                // Any text not listed, including an empty status, falls to grey.
                Status.ForeColor = Color.Gray;
            }

           
            // The measure name is black only for the two recommendation statuses and grey for all
            // others, matching the selection box rule.
            if (Status.Text == Recommended | Status.Text == RecommendationCancelled)
            {
                Measure.ForeColor = Color.Black;
            }
            else
            {
                Measure.ForeColor = Color.Gray;
            }

            // Zero, negative and unparsable-to-positive values hide the figure, so only a positive
            // saving or change is shown.
            if (ConvertAdapter.ToDouble(CostSaving.Text) > 0)
            {
                // For example, a cost saving text of "0" or "-5" hides the label, while "120"
                // shows it.
                CostSaving.Visible = true;
            }
            else
            {
                CostSaving.Visible = false;
            }

            // The SAP change follows the same positive-only rule as the cost saving.
            if (ConvertAdapter.ToDouble(SAPchange.Text) > 0)
            {
                SAPchange.Visible = true;
            }
            else
            {
                SAPchange.Visible = false;
            }

            // The EI change follows the same rule, so a row can show some figures and hide others.
            if (ConvertAdapter.ToDouble(EIchange.Text) > 0)
            {
                EIchange.Visible = true;
            }
            else
            {
                EIchange.Visible = false;
            }


            // The cancellation reason box appears only for the two recommendation statuses.
            if (Status.Text == Recommended | Status.Text == RecommendationCancelled)
            {
                // The box appears for both recommendation statuses, so an existing cancellation
                // reason stays visible when the measure is recommended again.
                Cancelled.Visible = true;
                
                if (Status.Text == RecommendationCancelled)
                {
                    Cancelled.Enabled = true;
                }
                else
                {
                    Cancelled.Enabled = false;
                }
            }
            else
            {
                // For every other status the box is hidden, whatever text load_Improvement_Data
                // put in it.
                Cancelled.Visible = false;
            }

            Cancelled.Enabled = false;

        }
        #endregion

        /// <summary>
        /// Builds the certificate for the current survey, downloads the PDF into the temporary
        /// folder and opens it when the download succeeds.
        /// </summary>
        private void ToolStripMenuItemEPCReport_Click(object sender, EventArgs e)
        {
            // Without reduced survey data there is nothing to report on, so the menu item silently
            // does nothing.
            if (this.SAP2005DataReduced == null)
                return;

            #region - check current setting - 
            // The certificate is saved in TempPath. If that folder is missing, the user must
            // either set it now or abandon the report.
            if (!Directory.Exists(SystemSettings.TempPath))
            {
                // Hand icon with Yes and No buttons. Answering No ends the method before the
                // cursor or any object is touched.
                if (DialogResult.Yes == MessageBox.Show("This feature requires the temporary directory to point to a valid location, as the energy performance certificate will be stored here.\nWould you like to setup the application path now?"
                    , "Invalid temporary directory", MessageBoxButtons.YesNo, MessageBoxIcon.Hand))
                {
                    // The settings dialog is shown modally. Whatever path it saves is used through
                    // SystemSettings.TempPath when the file path is built below.
                    FormSettingsApplicationFolder formSettingsApplicationFolder = new FormSettingsApplicationFolder();
                    // Once the settings dialog returns OK, the report goes ahead without checking
                    // the folder again.
                    if (DialogResult.OK == formSettingsApplicationFolder.ShowDialog())
                    {
                        // user is confident that there settings are what they want continue
                    }
                    else
                    {
                        // Cancelling the settings dialog abandons the report without any message.
                        return;
                    }
                }
                else
                {
                    // Declining the offer ends the method with no report.
                    return;
                }
            }
            #endregion

            // The try starts after the folder checks, so the cursor is set and restored only once
            // the report actually begins.
            try
            {
                Cursor.Current = Cursors.WaitCursor;

                // The address is read fresh from the database rather than from the controls on
                // screen.
                AddressDao AddressDao = new AddressDao();
                // The result is checked for null straight away, because both the certificate and
                // the file name use it.
                Address Address = AddressDao.SelectAddress(this.PropertyCode);

                // A missing address ends the report, because the file name and the certificate
                // both depend on it.
                if (Address == null)
                {
                    MessageBox.Show("The selected property address could not be loaded at this time.\r\nHas this address recently been deleted", "Cant find address", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                    // This return is inside the try, so the finally block still restores the
                    // cursor.
                    return;
                }

                // The improvements are read from the database for this property and passed to the
                // certificate call together with the reduced data and the address.
                SAP2005ImprovementMeasures sap2005improvementmeasures = new SAP2005ImprovementMeasures();
                Lifespan.RdSAP2005WS.SAP2005Improvements sap2005improvementswF = sap2005improvementmeasures.SelectSAP2005Improvements(this.PropertyCode);
                

                // The returned string is used below as the source of the download.
                string RRnEPC = this.SAP2005WSEdit.RdSAP2005_Improvement_EPCReport(this.SAP2005DataReduced, Address, sap2005improvementswF);
                // The file is named from the UPRN, with illegal file name characters removed. For
                // example, UPRN 100 gives "100_estimate.pdf" inside TempPath, and each new
                // download reuses that same name.
                string RRnEPCLocalPath = SystemSettings.TempPath + "\\" + Lifespan.Core.Utilities.RemoveIllegalFilenameCharacters(Address.UPRN + "_estimate.pdf");
                

                #region - threaded download -
                // A single download is queued, from the returned source to the local path, with
                // null as its third argument.
                FormFileTransfer.FileTransfer Preview_FileTransfer = new FormFileTransfer.FileTransfer();
                Preview_FileTransfer.AppendDownload(RRnEPC, RRnEPCLocalPath, null);

               

                FormFileTransfer formFileTransfer = new FormFileTransfer();
                // The message names the address shown in Address1, so the user sees which property
                // is being downloaded.
                formFileTransfer.LoadFormData(
                    "Downloading energy performance certificate for " + this.Address1.Text + " please wait."
                    , Preview_FileTransfer, true);

                // The PDF is opened only when the transfer dialog returns OK and the file is
                // actually on disk.
                if (DialogResult.OK == formFileTransfer.ShowDialog())
                {
                    // Checking the file guards against an OK result that left nothing at the path,
                    // in which case nothing is opened.
                    if (File.Exists(RRnEPCLocalPath))
                    {
                        // OpenInProgram receives the local file path of the downloaded PDF.
                        Lifespan.Core.Utilities.OpenInProgram(RRnEPCLocalPath);
                    }
                }
                #endregion
            }
            catch (WebException webEx)
            {
                // WebException is caught before the general handler. The order matters, since the
                // general catch would otherwise take it, and the user is told to check the
                // connection along with the exception's message.
                MessageBox.Show("A connection error was detected when attempting to connect to epc-service.example.\r\nPlease ensure you are connected to the internet.\r\n\r\n" + webEx.Message, "Connection Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
            }
            catch (Exception ex)
            {
                // Every other failure goes to the shared handler with a label naming this action,
                // and is not rethrown.
                Lifespan.Core.Utilities.HandleException("RdSAP 2005 unable to preview local EPC", ex);
            }
            finally
            {
                // restore cursor
                Cursor.Current = Cursors.Default;
            }

           
        }

 
        /// <summary>
        /// Opens help under the key "UserControlRdSAP2005".
        /// </summary>
        private void helpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Lifespan.Core.Utilities.ShowHelp("UserControlRdSAP2005");
        }

        /// <summary>
        /// Opens the synchronise dialog for this property and reloads the control if the dialog
        /// reports an update.
        /// </summary>
        private void buttonSynchronies_Click(object sender, EventArgs e)
        {
            
            FormRdSAP2005Synchronise formRdSAP2005Synchronise = new FormRdSAP2005Synchronise();
            // The dialog is loaded with the property code before the handler is attached, so only
            // updates raised from here on reach LoadFormData.
            formRdSAP2005Synchronise.LoadFormData(this.PropertyCode);
            formRdSAP2005Synchronise.Location = this.PointToScreen(this.Location);
            // LoadFormData is the callback, so the whole control reloads from the database after a
            // synchronisation reports an update.
            formRdSAP2005Synchronise.UpdateParentControl += new FormRdSAP2005Synchronise.UpdateHandler(LoadFormData);
            // Blocks until synchronisation finishes or is closed. The refresh, if any, has run
            // through the callback by then.
            formRdSAP2005Synchronise.ShowDialog();
        }
    }
}
