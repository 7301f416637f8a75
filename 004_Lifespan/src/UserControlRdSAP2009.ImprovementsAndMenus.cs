/*
 * Drives the improvements panel and context-menu actions of the RdSAP 2009 assessment control.
 * ChangeImprovementState turns a measure row's status text and numeric labels into visibility and
 * colour, and ClearImprovementMeasures resets rows A to V to "Not Applicable" with zero values and
 * passes each row through it. It also blanks the rating labels and switches the potential-rating
 * block between its England and Scotland layouts. The menu Opening handler enables actions from
 * the user's energy-efficiency module flag and from whether tcMain is visible. Click handlers open
 * modal forms that call back into this control, delete the property's assessment rows in one
 * transaction, add a filter and reload the address list, or download a lodged certificate into the
 * temp folder and open it. OnHandleDestroyed detaches the delegates shared with the parent form.
 */
using System;
using System.IO;
using System.Net;
using System.Linq;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data.SqlServerCe;

using Lifespan;
using Lifespan.Core;
using Lifespan.Data_Access_Objects;
using Lifespan.Business_Objects;
using static Lifespan.Business_Objects.DataDictionary;
using Lifespan.Transfer_Objects;
using Lifespan.Common;
using Aspose.Cells;
using Aspose.Words;

using dotnetCHARTING.WinForms;
using Label = System.Windows.Forms.Label;
using System.Data;
using System.DirectoryServices;


namespace Lifespan
{
    /// <summary>
    /// Displays the RdSAP 2009 energy performance data of a property
    /// </summary>
    public partial class UserControlRdSAP2009 : System.Windows.Forms.UserControl
    {
        /// <summary>
        /// Styles one improvement row from the text already in its labels, so callers must set the
        /// texts before calling it. "Recommended" and "Recommendation Cancelled" are the only
        /// statuses that show the selection checkbox and the cancel box and draw the measure in
        /// black. The indicative cost shows only for "Recommended", and each numeric label shows
        /// only when its value is above zero. Example: status "Superseded" with cost saving "12.5"
        /// gives a hidden checkbox, a gray measure, an indigo status, a hidden cost, a visible
        /// saving and a hidden cancel box.
        /// </summary>
        private void ChangeImprovementState(CheckBox cbSelected, Label lblMeasure, Label lblStatus, Label lblIndicativeCost, Label lblCostSaving, Label lblCO2reduction,
            Label lblSAPchange, Label lblEIchange, TextBox tbCancelled)
        {
            // The same two-status test is repeated in the blocks below, so a new selectable status
            // has to be added to each of them.
            if (lblStatus.Text == "Recommended" || lblStatus.Text == "Recommendation Cancelled")
                cbSelected.Visible = true;
            else
                cbSelected.Visible = false;

            if (lblStatus.Text == "Recommended" || lblStatus.Text == "Recommendation Cancelled")
                lblMeasure.ForeColor = System.Drawing.Color.Black;
            else
                lblMeasure.ForeColor = System.Drawing.Color.Gray;

            // Status colour groups: red for selectable statuses, dark green for installed ones,
            // indigo for the four rejection reasons, and gray for any other text, including "Not
            // Applicable".
            if (lblStatus.Text == "Recommended" || lblStatus.Text == "Recommendation Cancelled")
                lblStatus.ForeColor = System.Drawing.Color.Crimson;
            else if (lblStatus.Text == "Already Installed" || lblStatus.Text == "Equivalent Already Installed")
                lblStatus.ForeColor = System.Drawing.Color.DarkGreen;
            else if (lblStatus.Text == "SAP Improvement Too Small" || lblStatus.Text == "Cost Saving Too Small" || lblStatus.Text == "Superseded" || lblStatus.Text == "Existing Unknown")
                lblStatus.ForeColor = System.Drawing.Color.Indigo;
            else
                lblStatus.ForeColor = System.Drawing.Color.Gray;

            if (lblStatus.Text == "Recommended")
                lblIndicativeCost.Visible = true;
            else
                lblIndicativeCost.Visible = false;

            // These four checks depend only on the numeric value and not on the status, so a row
            // with any status still shows a positive saving or change. Zero and negative values
            // are hidden alike.
            if (ConvertAdapter.ToDouble(lblCostSaving.Text) > 0)
                lblCostSaving.Visible = true;
            else
                lblCostSaving.Visible = false;

            if (ConvertAdapter.ToDouble(lblCO2reduction.Text) > 0)
                lblCO2reduction.Visible = true;
            else
                lblCO2reduction.Visible = false;

            if (ConvertAdapter.ToDouble(lblSAPchange.Text) > 0)
                lblSAPchange.Visible = true;
            else
                lblSAPchange.Visible = false;

            if (ConvertAdapter.ToDouble(lblEIchange.Text) > 0)
                lblEIchange.Visible = true;
            else
                lblEIchange.Visible = false;

            // Support for recommenation cancelling
                if (lblStatus.Text == "Recommended" || lblStatus.Text == "Recommendation Cancelled")
                {
                    // The cancel box is visible for both selectable statuses but can be edited
                    // only once the status is "Recommendation Cancelled". A plain recommendation
                    // shows it read-only.
                    tbCancelled.Visible = true;

                    if (lblStatus.Text == "Recommendation Cancelled")
                        tbCancelled.Enabled = true;
                    else
                        tbCancelled.Enabled = false;
                }
                else
                {
                    tbCancelled.Visible = false;
                }
        }

        /// <summary>
        /// Puts every measure row A to V into its empty state and clears the current, potential and
        /// enhanced rating displays. The regional flag is read once at the start and decides which
        /// potential-rating block stays visible.
        /// </summary>
        public void ClearImprovementMeasures()
        {
            // Check what region we are dealing with
            bool isScotland = RegionTextBox.Text == "Scotland";

            // Unchecks the box before the row is restyled, so a row that was selected does not
            // stay checked once its checkbox is hidden.
            A_Selected.Checked = false;
            // "Not Applicable" matches none of the named statuses in ChangeImprovementState, so
            // the measure and status both end up gray and the checkbox and cancel box are hidden.
            A_Status.Text = "Not Applicable";
            // Writing "0" instead of an empty string makes every "> 0" test in
            // ChangeImprovementState false, so all of the row's figures are hidden.
            A_IndicativeCost.Text = "0";
            A_CostSaving.Text = "0";
            A_CO2reduction.Text = "0";
            A_SAPchange.Text = "0";
            A_EIchange.Text = "0";
            A_Cancelled.Text = "";
            // Must follow the text assignments above, because ChangeImprovementState reads the
            // status and values straight from these labels.
            ChangeImprovementState(A_Selected, A_Measure, A_Status, A_IndicativeCost, A_CostSaving, A_CO2reduction, A_SAPchange, A_EIchange, A_Cancelled);

            B_Selected.Checked = false;
            B_Status.Text = "Not Applicable";
            B_IndicativeCost.Text = "0";
            B_CostSaving.Text = "0";
            B_CO2reduction.Text = "0";
            B_SAPchange.Text = "0";
            B_EIchange.Text = "0";
            B_Cancelled.Text = "";
            ChangeImprovementState(B_Selected, B_Measure, B_Status, B_IndicativeCost, B_CostSaving, B_CO2reduction, B_SAPchange, B_EIchange, B_Cancelled);

            C_Selected.Checked = false;
            C_Status.Text = "Not Applicable";
            C_IndicativeCost.Text = "0";
            C_CostSaving.Text = "0";
            C_CO2reduction.Text = "0";
            C_SAPchange.Text = "0";
            C_EIchange.Text = "0";
            C_Cancelled.Text = "";
            ChangeImprovementState(C_Selected, C_Measure, C_Status, C_IndicativeCost, C_CostSaving, C_CO2reduction, C_SAPchange, C_EIchange, C_Cancelled);

            D_Selected.Checked = false;
            D_Status.Text = "Not Applicable";
            D_IndicativeCost.Text = "0";
            D_CostSaving.Text = "0";
            D_CO2reduction.Text = "0";
            D_SAPchange.Text = "0";
            D_EIchange.Text = "0";
            D_Cancelled.Text = "";
            ChangeImprovementState(D_Selected, D_Measure, D_Status, D_IndicativeCost, D_CostSaving, D_CO2reduction, D_SAPchange, D_EIchange, D_Cancelled);

            E_Selected.Checked = false;
            E_Status.Text = "Not Applicable";
            E_IndicativeCost.Text = "0";
            E_CostSaving.Text = "0";
            E_CO2reduction.Text = "0";
            E_SAPchange.Text = "0";
            E_EIchange.Text = "0";
            E_Cancelled.Text = "";
            ChangeImprovementState(E_Selected, E_Measure, E_Status, E_IndicativeCost, E_CostSaving, E_CO2reduction, E_SAPchange, E_EIchange, E_Cancelled);

            F_Selected.Checked = false;
            F_Status.Text = "Not Applicable";
            F_IndicativeCost.Text = "0";
            F_CostSaving.Text = "0";
            F_CO2reduction.Text = "0";
            F_SAPchange.Text = "0";
            F_EIchange.Text = "0";
            F_Cancelled.Text = "";
            ChangeImprovementState(F_Selected, F_Measure, F_Status, F_IndicativeCost, F_CostSaving, F_CO2reduction, F_SAPchange, F_EIchange, F_Cancelled);

            G_Selected.Checked = false;
            G_Status.Text = "Not Applicable";
            G_IndicativeCost.Text = "0";
            G_CostSaving.Text = "0";
            G_CO2reduction.Text = "0";
            G_SAPchange.Text = "0";
            G_EIchange.Text = "0";
            G_Cancelled.Text = "";
            ChangeImprovementState(G_Selected, G_Measure, G_Status, G_IndicativeCost, G_CostSaving, G_CO2reduction, G_SAPchange, G_EIchange, G_Cancelled);

            H_Selected.Checked = false;
            H_Status.Text = "Not Applicable";
            H_IndicativeCost.Text = "0";
            H_CostSaving.Text = "0";
            H_CO2reduction.Text = "0";
            H_SAPchange.Text = "0";
            H_EIchange.Text = "0";
            H_Cancelled.Text = "";
            ChangeImprovementState(H_Selected, H_Measure, H_Status, H_IndicativeCost, H_CostSaving, H_CO2reduction, H_SAPchange, H_EIchange, H_Cancelled);

            I_Selected.Checked = false;
            I_Status.Text = "Not Applicable";
            I_IndicativeCost.Text = "0";
            I_CostSaving.Text = "0";
            I_CO2reduction.Text = "0";
            I_SAPchange.Text = "0";
            I_EIchange.Text = "0";
            I_Cancelled.Text = "";
            ChangeImprovementState(I_Selected, I_Measure, I_Status, I_IndicativeCost, I_CostSaving, I_CO2reduction, I_SAPchange, I_EIchange, I_Cancelled);

            J_Selected.Checked = false;
            J_Status.Text = "Not Applicable";
            J_IndicativeCost.Text = "0";
            J_CostSaving.Text = "0";
            J_CO2reduction.Text = "0";
            J_SAPchange.Text = "0";
            J_EIchange.Text = "0";
            J_Cancelled.Text = "";
            ChangeImprovementState(J_Selected, J_Measure, J_Status, J_IndicativeCost, J_CostSaving, J_CO2reduction, J_SAPchange, J_EIchange, J_Cancelled);

            K_Selected.Checked = false;
            K_Status.Text = "Not Applicable";
            K_IndicativeCost.Text = "0";
            K_CostSaving.Text = "0";
            K_CO2reduction.Text = "0";
            K_SAPchange.Text = "0";
            K_EIchange.Text = "0";
            K_Cancelled.Text = "";
            ChangeImprovementState(K_Selected, K_Measure, K_Status, K_IndicativeCost, K_CostSaving, K_CO2reduction, K_SAPchange, K_EIchange, K_Cancelled);

            L_Selected.Checked = false;
            L_Status.Text = "Not Applicable";
            L_IndicativeCost.Text = "0";
            L_CostSaving.Text = "0";
            L_CO2reduction.Text = "0";
            L_SAPchange.Text = "0";
            L_EIchange.Text = "0";
            L_Cancelled.Text = "";
            ChangeImprovementState(L_Selected, L_Measure, L_Status, L_IndicativeCost, L_CostSaving, L_CO2reduction, L_SAPchange, L_EIchange, L_Cancelled);

            M_Selected.Checked = false;
            M_Status.Text = "Not Applicable";
            M_IndicativeCost.Text = "0";
            M_CostSaving.Text = "0";
            M_CO2reduction.Text = "0";
            M_SAPchange.Text = "0";
            M_EIchange.Text = "0";
            M_Cancelled.Text = "";
            ChangeImprovementState(M_Selected, M_Measure, M_Status, M_IndicativeCost, M_CostSaving, M_CO2reduction, M_SAPchange, M_EIchange, M_Cancelled);

            N_Selected.Checked = false;
            N_Status.Text = "Not Applicable";
            N_IndicativeCost.Text = "0";
            N_CostSaving.Text = "0";
            N_CO2reduction.Text = "0";
            N_SAPchange.Text = "0";
            N_EIchange.Text = "0";
            N_Cancelled.Text = "";
            ChangeImprovementState(N_Selected, N_Measure, N_Status, N_IndicativeCost, N_CostSaving, N_CO2reduction, N_SAPchange, N_EIchange, N_Cancelled);

            O_Selected.Checked = false;
            O_Status.Text = "Not Applicable";
            O_IndicativeCost.Text = "0";
            O_CostSaving.Text = "0";
            O_CO2reduction.Text = "0";
            O_SAPchange.Text = "0";
            O_EIchange.Text = "0";
            O_Cancelled.Text = "";
            ChangeImprovementState(O_Selected, O_Measure, O_Status, O_IndicativeCost, O_CostSaving, O_CO2reduction, O_SAPchange, O_EIchange, O_Cancelled);

            P_Selected.Checked = false;
            P_Status.Text = "Not Applicable";
            P_IndicativeCost.Text = "0";
            P_CostSaving.Text = "0";
            P_CO2reduction.Text = "0";
            P_SAPchange.Text = "0";
            P_EIchange.Text = "0";
            P_Cancelled.Text = "";
            ChangeImprovementState(P_Selected, P_Measure, P_Status, P_IndicativeCost, P_CostSaving, P_CO2reduction, P_SAPchange, P_EIchange, P_Cancelled);

            Q_Selected.Checked = false;
            Q_Status.Text = "Not Applicable";
            Q_IndicativeCost.Text = "0";
            Q_CostSaving.Text = "0";
            Q_CO2reduction.Text = "0";
            Q_SAPchange.Text = "0";
            Q_EIchange.Text = "0";
            Q_Cancelled.Text = "";
            ChangeImprovementState(Q_Selected, Q_Measure, Q_Status, Q_IndicativeCost, Q_CostSaving, Q_CO2reduction, Q_SAPchange, Q_EIchange, Q_Cancelled);

            R_Selected.Checked = false;
            R_Status.Text = "Not Applicable";
            R_IndicativeCost.Text = "0";
            R_CostSaving.Text = "0";
            R_CO2reduction.Text = "0";
            R_SAPchange.Text = "0";
            R_EIchange.Text = "0";
            R_Cancelled.Text = "";
            ChangeImprovementState(R_Selected, R_Measure, R_Status, R_IndicativeCost, R_CostSaving, R_CO2reduction, R_SAPchange, R_EIchange, R_Cancelled);

            S_Selected.Checked = false;
            S_Status.Text = "Not Applicable";
            S_IndicativeCost.Text = "0";
            S_CostSaving.Text = "0";
            S_CO2reduction.Text = "0";
            S_SAPchange.Text = "0";
            S_EIchange.Text = "0";
            S_Cancelled.Text = "";
            ChangeImprovementState(S_Selected, S_Measure, S_Status, S_IndicativeCost, S_CostSaving, S_CO2reduction, S_SAPchange, S_EIchange, S_Cancelled);

            T_Selected.Checked = false;
            T_Status.Text = "Not Applicable";
            T_IndicativeCost.Text = "0";
            T_CostSaving.Text = "0";
            T_CO2reduction.Text = "0";
            T_SAPchange.Text = "0";
            T_EIchange.Text = "0";
            T_Cancelled.Text = "";
            ChangeImprovementState(T_Selected, T_Measure, T_Status, T_IndicativeCost, T_CostSaving, T_CO2reduction, T_SAPchange, T_EIchange, T_Cancelled);

            U_Selected.Checked = false;
            U_Status.Text = "Not Applicable";
            U_IndicativeCost.Text = "0";
            U_CostSaving.Text = "0";
            U_CO2reduction.Text = "0";
            U_SAPchange.Text = "0";
            U_EIchange.Text = "0";
            U_Cancelled.Text = "";
            ChangeImprovementState(U_Selected, U_Measure, U_Status, U_IndicativeCost, U_CostSaving, U_CO2reduction, U_SAPchange, U_EIchange, U_Cancelled);

            V_Selected.Checked = false;
            V_Status.Text = "Not Applicable";
            V_IndicativeCost.Text = "0";
            V_CostSaving.Text = "0";
            V_CO2reduction.Text = "0";
            V_SAPchange.Text = "0";
            V_EIchange.Text = "0";
            V_Cancelled.Text = "";
            ChangeImprovementState(V_Selected, V_Measure, V_Status, V_IndicativeCost, V_CostSaving, V_CO2reduction, V_SAPchange, V_EIchange, V_Cancelled);

            // Affects labels
            A_Affects.Text = "";
            // Only rows A, B and Q have an Affects label. Both its text and its visibility are
            // reset here.
            A_Affects.Visible = false;

            B_Affects.Text = "";
            B_Affects.Visible = false;

            Q_Affects.Text = "";
            Q_Affects.Visible = false;

            // Currrent rating labels
            Current_SAPrating.Text = "SAP Rating :";
            // Resets the captions to their bare form, with no value after the colon. The separate
            // value labels are blanked further down.
            Current_EIrating.Text = "EI Rating :";
            Current_CO2emissions.Text = "CO₂ Emissions :";

            Potential_SAPrating.Text = "SAP Rating :";
            Potential_EIrating.Text = "EI Rating :";
            Potential_CO2emissions.Text = "CO₂ Emissions :";

            S_Potential_SAPrating.Text = "SAP Rating :";
            S_Potential_EIrating.Text = "EI Rating :";
            S_Potential_CO2emissions.Text = "CO₂ Emissions :";

            Enhanced_SAPrating.Text = "SAP Rating :";
            Enhanced_EIrating.Text = "EI Rating :";
            Enhanced_CO2emissions.Text = "CO₂ Emissions :";

            // Potential values
            dlEnglandTop.Visible = !isScotland;
            // The England block is shown for any region text other than exactly "Scotland",
            // including an empty box. It is always the opposite of the Scotland block below.
            lblPotential.Visible = !isScotland;
            Potential_SAPrating.Visible = !isScotland;
            Potential_EIrating.Visible = !isScotland;
            Potential_CO2emissions.Visible = !isScotland;
            dlEnglandBottom.Visible = !isScotland;

            // Scotland values
            dlScotlandTop.Visible = isScotland;
            // The Scotland block mirrors the England block, so exactly one potential-rating layout
            // is visible after a clear.
            lblS_Potential.Visible = isScotland; 
            S_Potential_SAPrating.Visible = isScotland;
            S_Potential_EIrating.Visible = isScotland;
            S_Potential_CO2emissions.Visible = isScotland;
            dlScotlandBottom.Visible = isScotland;

            // Blanks the rating values for all three scenarios, separately from the captions reset
            // above.
            SAPRatingCurrent.Text = "";
            EIRatingCurrent.Text = "";
            CO2emissionsCurrent.Text = "";

            SAPRatingPotential.Text = "";
            EIRatingPotential.Text = "";
            CO2emissionsPotential.Text = "";

            SAPRatingEnhanced.Text = "";
            EIRatingEnhanced.Text = "";
            CO2emissionsEnhanced.Text = "";
        }

        /// <summary>
        /// Recomputes the menu state each time the menu opens. tcMain visibility decides whether
        /// the create actions or the actions on an existing assessment are enabled. Only a module
        /// flag of 1 unlocks the editing items; any other value disables them and synchronise.
        /// </summary>
        private void contextMenuStripRdSAP2005_Opening(object sender, System.ComponentModel.CancelEventArgs e)
        {
            if (SystemSettings.CurrentUser.ModulesEnergyEfficiency == 1)
            {
                // New is enabled only while tcMain is hidden, and Edit, Copy and Delete only while
                // it is visible, so the two groups are never enabled together.
                ToolStripMenuItemNew.Enabled = !this.tcMain.Visible;
                ToolStripMenuItemEdit.Enabled = this.tcMain.Visible;
                ToolStripMenuItemCopy.Enabled = this.tcMain.Visible;
                ToolStripMenuItemDelete.Enabled = this.tcMain.Visible;
                // Post-to-account and view-last-lodged get the same values in both branches, so
                // they do not depend on the module flag.
                this.postAssessmentToCompanyAccountToolStripMenuItem.Enabled = this.tcMain.Visible;
                // Enabled only when the RRN box has text. The click handler checks this same
                // Enabled state before doing anything.
                viewLastLodgedEPCToolStripMenuItem.Enabled = !string.IsNullOrEmpty(RRN.Text);
                manuallyAssignRRNToolStripMenuItem.Enabled = !this.tcMain.Visible;
                synchroniseToolStripMenuItem.Enabled = true;
            }
            else
            {
                ToolStripMenuItemNew.Enabled = false;
                ToolStripMenuItemEdit.Enabled = false;
                ToolStripMenuItemDelete.Enabled = false;
                ToolStripMenuItemCopy.Enabled = false;
                // Same rule as the licensed branch: it follows tcMain visibility whatever the
                // module flag says.
                this.postAssessmentToCompanyAccountToolStripMenuItem.Enabled = this.tcMain.Visible;
                viewLastLodgedEPCToolStripMenuItem.Enabled = !string.IsNullOrEmpty(RRN.Text);
                manuallyAssignRRNToolStripMenuItem.Enabled = false;
                synchroniseToolStripMenuItem.Enabled = false;
            }
        }

        // Implements a new RdSAP assessment
        private void ToolStripMenuItemNew_Click(object sender, System.EventArgs e)
        {
            // Subscribes updateControl before ShowDialog, so the modal form can refresh this
            // control while it is still open.
            FormRdSAP2009_Modify frmModify = new FormRdSAP2009_Modify();
            frmModify.UpdateParentControl += new FormRdSAP2009_Modify.UpdateHandler(updateControl);
            frmModify.SetMode_Normal();
            // true tells the form to load the property for a new assessment. The Edit handler
            // passes false for the same property code.
            frmModify.LoadData(intPropertyCode, true);
            // Places the dialog at this control's Location converted to screen coordinates, with a
            // fixed 800 by 700 size.
            frmModify.Location = this.PointToScreen(this.Location);
            frmModify.Size = new System.Drawing.Size(800, 700);
            frmModify.ShowDialog();
        }

        // Edit an existing RdSAP assessment
        private void ToolStripMenuItemEdit_Click(object sender, System.EventArgs e)
        {
            // Same set-up as New, except that LoadData receives false so the existing assessment
            // is loaded.
            FormRdSAP2009_Modify frmModify = new FormRdSAP2009_Modify();
            frmModify.UpdateParentControl += new FormRdSAP2009_Modify.UpdateHandler(updateControl);
            frmModify.SetMode_Normal();
            frmModify.LoadData(intPropertyCode, false);
            frmModify.Location = this.PointToScreen(this.Location);
            frmModify.Size = new System.Drawing.Size(800, 700);
            frmModify.ShowDialog();
        }

        // Delete current EPC
        private void ToolStripMenuItemDelete_Click(object sender, System.EventArgs e)
        {
            // Any answer other than Yes returns before a database connection is created.
            if (DialogResult.Yes != MessageBox.Show("You have chosen to delete the current RdSAP 2009 assessment, " + 
                "would you like to continue?", "Confirm delete", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk))
                return;

            // Delete from all related tables
            SQLServer CmdSql = Utilities.CreateSqlServer();
            // Five DELETE statements sent as one batch, each keyed on the same quoted property
            // code. For example, property code 42 gives "WHERE [PropertyCode]='42'" in every
            // statement.
            string Sql = "DELETE FROM [P_Data_RdSAP] WHERE [PropertyCode]='" + intPropertyCode + "';" +
                         "DELETE FROM [P_Data_RdSAP_Reference] WHERE [PropertyCode]='" + intPropertyCode + "';" +
                         "DELETE FROM [P_Data_RdSAP_Actual] WHERE [PropertyCode]='" + intPropertyCode + "';" +
                         "DELETE FROM [P_Improvements_RdSAP] WHERE [PropertyCode]='" + intPropertyCode + "';" +
                         "DELETE FROM [Sap - Lodged] WHERE [PropertyCode]='" + intPropertyCode + "'";

            try
            {
                // The transaction makes the five deletes succeed or fail together, so no table is
                // left with orphaned rows for the property.
                CmdSql.BeginTransaction();
                CmdSql.Execute(Sql);
                CmdSql.CommitTransaction();

                // The form is cleared and reloaded only after the commit, so on-screen data is not
                // dropped when the delete fails.
                ClearFormData();
                LoadFormData(intPropertyCode); // Reload form, which implicitly clears all data
            }
            catch (Exception ex)
            {
                // On any failure the batch is rolled back and rethrown inside a
                // DataAccessException that carries the SQL text.
                CmdSql.RollbackTransaction();
                throw new DataAccessException(Sql, ex);
            }
            finally
            {
                // Disposes the connection whether the delete succeeded or failed.
                CmdSql.Dispose();
            }
        }

        /// <summary>
        /// Adds an equality filter built from the control the menu was opened on, then reloads the
        /// address list. The dataset is chosen from the control name or the active tab, and rating
        /// label names are mapped to their stored field names.
        /// </summary>
        private void ToolStripMenuItemFilterBySelection_Click(object sender, System.EventArgs e)
        {
            SurveyModuleItem surveyModuleItem;
            // SourceControl is the control the user right-clicked, so its name decides which
            // dataset the filter searches.
            String controlName = menuRdSAP2009.SourceControl.Name;

            // Address1 and Postcode use the address dataset. The Improvements tab or any of the
            // six rating labels uses the improvements dataset, and every other control uses the
            // main RdSAP 2009 dataset.
            if (controlName == "Address1" || controlName == "Postcode")
                surveyModuleItem = new SurveyModuleItem(LifespanDataSets.PropertyAddress);
            else if (tcMain.SelectedTab.Text == "Improvements" ||
                     controlName == "SAPRatingCurrent" || controlName == "SAPRatingPotential" || controlName == "SAPRatingEnhanced" ||
                     controlName == "EIRatingCurrent" || controlName == "EIRatingPotential" || controlName == "EIRatingEnhanced")
                surveyModuleItem = new SurveyModuleItem(LifespanDataSets.RdSAP2009Improvements);
            else
                surveyModuleItem = new SurveyModuleItem(LifespanDataSets.RdSAP2009);

            // The holder takes both the field name and the value from the same source control.
            Utilities.FilterBySelectionHolder filterBySelectionHolder = new Utilities.FilterBySelectionHolder(menuRdSAP2009.SourceControl);

            String FieldName = filterBySelectionHolder.FieldName;

            // Rating labels have names that differ from their fields, so they are renamed. For
            // example "EIRatingPotential" becomes "Potential_EIrating", while other names pass
            // through unchanged.
            if (FieldName == "SAPRatingCurrent")
                FieldName = "Current_SAPrating";
            else if (FieldName == "SAPRatingPotential")
                FieldName = "Potential_SAPrating";
            else if (FieldName == "SAPRatingEnhanced")
                FieldName = "Enhanced_SAPrating";
            else if (FieldName == "EIRatingCurrent")
                FieldName = "Current_EIrating";
            else if (FieldName == "EIRatingPotential")
                FieldName = "Potential_EIrating";
            else if (FieldName == "EIRatingEnhanced")
                FieldName = "Enhanced_EIrating";

            // Build filter and apply it
            String FieldValue = filterBySelectionHolder.FieldValue;
            // Adds an AND, equal-to filter to the shared property filter. The selected text is
            // converted through the field item, so the comparison uses the field's own value type.
            Utilities.PropertyFilter.CustomFilters.Add(new ConventionalFilter(DataDictionary.And, surveyModuleItem, surveyModuleItem.GetFieldItem(FieldName), DataDictionary.EqualTo, surveyModuleItem.GetFieldItem(FieldName).GetFieldValue(FieldValue)));
            // Invokes the delegate set up by the parent form, so the address list is rebuilt with
            // the new filter applied.
            ReloadAddressList();
        }

        // Produces an EPC report from the current assessment
        private void ToolStripMenuItemEPCReport_Click(object sender, System.EventArgs e)
        {
            // We must have imported data
            if (objRdSAP2009Data == null)
                return;

            // We require a temp path to remove any temportary files
            if (!Directory.Exists(SystemSettings.TempPath))
            {
                // When the temp folder is missing, the user is offered the folder settings form.
                // The handler continues only after that form returns OK, and either refusal
                // returns without producing a report.
                if (DialogResult.Yes == MessageBox.Show("This feature requires the temporary directory to point to a valid location, as the energy performance certificate will be stored here.\nWould you like to setup the application path now?",
                    "Invalid temporary directory", MessageBoxButtons.YesNo, MessageBoxIcon.Error))
                {
                    FormSettingsApplicationFolder frmFolder = new FormSettingsApplicationFolder();
                    if (DialogResult.OK != frmFolder.ShowDialog())
                        return;
                }
                else
                    return;
            }

            try
            {
                // The wait cursor is restored in the finally block, including on the early return
                // for a missing address.
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;

                // Retrieve UPRN to form local filename
                AddressDao objAddress = new AddressDao();
                // The address supplies the UPRN used in the local filename. A null result is
                // reported as a probably deleted address.
                Address addrProperty = objAddress.SelectAddress(intPropertyCode);

                if (addrProperty == null)
                {
                    MessageBox.Show("The selected property address could not be loaded at this time.\r\nHas this address recently been deleted", "Cant find address", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }

                // Formulate filename
                string filename = SystemSettings.TempPath + "\\" + Utilities.RemoveIllegalFilenameCharacters(addrProperty.UPRN + "_estimate.pdf");

                // Prepare the file transfer classes
                FormFileTransfer.FileTransfer objFileTransfer = new FormFileTransfer.FileTransfer();
                FormFileTransfer frmTransfer = new FormFileTransfer();
                frmTransfer.LoadFormData("Downloading energy performance certificate for " + this.Address1.Text + " please wait.", objFileTransfer, true);

                // The file opens only when the transfer dialog returns OK and the file is actually
                // on disk.
                if (DialogResult.OK == frmTransfer.ShowDialog() && File.Exists(filename))
                {
                    Utilities.OpenInProgram(filename);
                }
            }
            catch (WebException ex)
            {
                // Connection failures get their own message with the exception text. Any other
                // exception goes to the shared handler in the next catch.
                MessageBox.Show("A connection error was detected when attempting to connect to assessor-portal.example.\r\nPlease ensure you are connected to the internet.\r\n\r\n" + ex.Message,
                    "Connection Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            catch (Exception ex)
            {
                Utilities.HandleException("RdSAP 2009 unable to preview local EPC", ex);
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = Cursors.Default;
            }
        }

        #region SAP 2005 Synchroniser

        private void helpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Opens help under the RdSAP 2005 control topic.
            Utilities.ShowHelp("UserControlRdSAP2005");
        }

        private void buttonSynchronies_Click(object sender, EventArgs e)
        {
            // Shows the synchronise form for the current property. Its update event is wired to
            // LoadFormData, so the control reloads whenever the form raises it.
            FormRdSAP2005Synchronise frmSync = new FormRdSAP2005Synchronise();
            frmSync.LoadFormData(intPropertyCode);
            frmSync.Location = this.PointToScreen(this.Location);
            frmSync.UpdateParentControl += new FormRdSAP2005Synchronise.UpdateHandler(this.LoadFormData);
            frmSync.ShowDialog();
        }

        #endregion

        #region SAP 2005 Submit/Input

        private void buttonPostForLodgement_Click(object sender, EventArgs e)
        {
            // Both the username and the password settings must be filled in. If either is empty,
            // the user can enter them, and posting continues only after that form returns OK.
            if (string.IsNullOrEmpty(SystemSettings.RdSap2005Username) || string.IsNullOrEmpty(SystemSettings.RdSap2005Password))
            {
                if (DialogResult.Yes == MessageBox.Show("Before you can use this feature you must specify a LifespanSAP company username and password, would you like to set this up now?",
                    "Missing logon details", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk))
                {
                    FormSettingsRdSAP2005Login frmSettings = new FormSettingsRdSAP2005Login();
                    frmSettings.Location = this.PointToScreen(this.Location);

                    if (DialogResult.OK != frmSettings.ShowDialog())
                        return;
                }
                else
                    return;
            }

            // The user first picks properties. ApplySetting from that selection is handed to the
            // posting form only when the selection dialog returns OK.
            FormGenericPropertySelection frmSearch = new FormGenericPropertySelection();
            if (frmSearch.ShowDialog() == DialogResult.OK)
            {
                FormRdSAP2005PostToCompany frmMerge = new FormRdSAP2005PostToCompany();
                frmMerge.LoadFormData(frmSearch.ApplySetting);
                frmMerge.ShowDialog();
            }


        }

        #endregion

        private void AddressMatchingToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Uses the same selection-then-form pattern as posting, passing the selection to the
            // address lookup form.
            FormGenericPropertySelection frmSearch = new FormGenericPropertySelection();
            if (frmSearch.ShowDialog() == DialogResult.OK)
            {
                FormAddress_Lookup frmLookup = new FormAddress_Lookup();
                frmLookup.LoadFormData(frmSearch.ApplySetting);
                frmLookup.ShowDialog();
            }
        }

        /// <summary>
        /// Each of these output handlers stores a fixed file name under strOutputPathName in the
        /// shared strOutputFileName field and opens it with the shell's default program for its
        /// extension.
        /// </summary>
        private void miEPC_Click(object sender, System.EventArgs e)
        {
            strOutputFileName = strOutputPathName + @"\EPC.pdf";
            System.Diagnostics.Process.Start(strOutputFileName);
        }

        private void miRdInputData_Click(object sender, System.EventArgs e)
        {
            strOutputFileName = strOutputPathName + @"\RdInputData.pdf";
            System.Diagnostics.Process.Start(strOutputFileName);
        }

        private void miRdInputDataI_Click(object sender, System.EventArgs e)
        {
            strOutputFileName = strOutputPathName + @"\RdInputDataI.pdf";
            System.Diagnostics.Process.Start(strOutputFileName);
        }

        private void miInputData_Click(object sender, System.EventArgs e)
        {
            strOutputFileName = strOutputPathName + @"\InputData.pdf";
            System.Diagnostics.Process.Start(strOutputFileName);
        }

        private void miInputDataI_Click(object sender, System.EventArgs e)
        {
            strOutputFileName = strOutputPathName + @"\InputDataI.pdf";
            System.Diagnostics.Process.Start(strOutputFileName);
        }

        private void miRHI_Click(object sender, System.EventArgs e)
        {
            strOutputFileName = strOutputPathName + @"\RHI.pdf";
            System.Diagnostics.Process.Start(strOutputFileName);
        }

        private void miSAP_Click(object sender, System.EventArgs e)
        {
            strOutputFileName = strOutputPathName + @"\SAP.pdf";
            System.Diagnostics.Process.Start(strOutputFileName);
        }

        private void miSAPI_Click(object sender, System.EventArgs e)
        {
            strOutputFileName = strOutputPathName + @"\SAPI.pdf";
            System.Diagnostics.Process.Start(strOutputFileName);
        }

        private void miImprovements_Click(object sender, System.EventArgs e)
        {
            strOutputFileName = strOutputPathName + @"\Improvements.pdf";
            System.Diagnostics.Process.Start(strOutputFileName);
        }

        private void miXML_Click(object sender, System.EventArgs e)
        {
            // This is the only output that is XML, so it opens with whatever program handles .xml
            // files.
            strOutputFileName = strOutputPathName + @"\LodgeData.xml";
            System.Diagnostics.Process.Start(strOutputFileName);
        }

        private void miEPCData_Click(object sender, System.EventArgs e)
        {
            strOutputFileName = strOutputPathName + @"\EPCData.pdf";
            System.Diagnostics.Process.Start(strOutputFileName);
        }

        /// <summary>
        /// Removes the handlers that were attached to the parent form, so the parent does not keep
        /// calling into a destroyed control or keep it alive. The cast requires the parent form to
        /// be a PropertyAssets.
        /// </summary>
        protected override void OnHandleDestroyed(EventArgs e)
        {
            PropertyAssets objParent;
            objParent = (PropertyAssets)this.ParentForm;

            // Detach delegates
            objParent.UpdateModules -= new PropertyAssets.UpdateHandler(this.updateControl);
            objParent.ClearModules -= new PropertyAssets.ClearHandler(this.clearControl);
            this.ReloadAddressList -= new UserControlRdSAP2009.ReloadAddressListDelegate(objParent.LoadPropertyAddressList);

            base.OnHandleDestroyed(e);
        }

        /// <summary>
        /// Opens the lodged certificate for the RRN shown. User-added records open a web search
        /// instead, and other records reuse a cached PDF in the temp folder or download it first.
        /// </summary>
        private void viewLastLodgedEPCToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Check SAP ID has been assigned
            if (!viewLastLodgedEPCToolStripMenuItem.Enabled)
                return;

            // Confirm registered RdSAP 2009
            if (objRdSAP2009Lodged == null)
                return;

            // Check user defined EPC if user-defined then manufacture web address
            if (objRdSAP2009Lodged.AddedByUser)
            {
                // Certificates added by the user are not fetched from the service; the RRN is sent
                // to a public register search page instead.
                Utilities.OpenInProgram("https://www.hcrregister.com/searchReport.html?RRN=" + RRN.Text);
                return;
            }

            // We require a temp path to remove any temportary files
            if (!Directory.Exists(SystemSettings.TempPath))
            {
                if (DialogResult.Yes == MessageBox.Show("This feature requires the temporary directory to point to a valid location, as the energy performance certificate will be stored here.\nWould you like to setup the application path now?",
                    "Invalid temporary directory", MessageBoxButtons.YesNo, MessageBoxIcon.Error))
                {
                    FormSettingsApplicationFolder frmFolder = new FormSettingsApplicationFolder();
                    if (DialogResult.OK != frmFolder.ShowDialog())
                        return;
                }
                else
                    return;
            }

            // Formulate filename
            string filename = Path.Combine(SystemSettings.TempPath, this.RRN.Text + ".pdf");

            // Check if the file has been downloaded recently, if so open
            if (File.Exists(filename))
            {
                Utilities.OpenInProgram(filename);
                return;
            }

            // File download controller and transfer dialog
            FormFileTransfer.FileTransfer objFileTransfer = new FormFileTransfer.FileTransfer();
            // The download address is the configured service base plus the RetrieveReport page
            // with the RRN as its query parameter. The target is the filename computed above.
            objFileTransfer.AppendDownload(Lifespan.Properties.Settings.Default.Lifespan_LodgedReports_Service + "RetrieveReport.aspx?rrn=" + this.RRN.Text, filename, null);

            FormFileTransfer frmTransfer = new FormFileTransfer();
            frmTransfer.LoadFormData("Downloading lodged energy performance certificate for " + this.Address1.Text + " surveyed on " + this.SurveyDate.Text, objFileTransfer, true);

            // As with the report preview, the file opens only after a successful transfer that
            // left it on disk.
            if (DialogResult.OK == frmTransfer.ShowDialog() && File.Exists(filename))
            {
                Utilities.OpenInProgram(filename);
            }
        }

        private void visitLifespansapcomToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Opens the portal home page in the system's default program.
            Utilities.OpenInProgram("http://www.assessor-portal.example/");
        }
    }
}
