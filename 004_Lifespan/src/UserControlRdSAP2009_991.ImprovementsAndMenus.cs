/*
 * Drives the improvement-measure rows and the context menu of an RdSAP 2009 (9.91) assessment
 * control. Each row's look comes from its status text and numeric labels; ChangeImprovementState
 * applies those rules, and ClearImprovementMeasures resets every row to a "Not Applicable"
 * baseline before calling it. contextMenuStrip_Mode enables New, Edit and Delete from the edit
 * mode and the user's module flag. The click handlers open modal dialogs, delete the assessment,
 * add a property filter, or open PDFs and web pages. They share intPropertyCode,
 * objRdSAP2009Lodged, strOutputPathName and the RRN label, and several reload through LoadFormData
 * afterwards.
 */
namespace Lifespan
{
    using Lifespan.Business_Objects;
    using Lifespan.Common;
    using Lifespan.Core;
    using System;
    using System.ComponentModel;
    using System.Data;
    using System.Diagnostics;
    using System.Drawing;
    using System.IO;
    using System.Windows.Forms;

    public partial class UserControlRdSAP2009_991 : UserControl
    {
        /// <summary>
        /// Sets how one improvement row looks, using only the Text of its status and value labels;
        /// it never reads or changes cbSelected.Checked or tbCancelled.Text. Example: status
        /// "Already Installed" with cost saving "12.5" and the other values "0" hides the checkbox,
        /// greys the measure, makes the status dark green, hides the indicative cost, shows only
        /// the cost saving and hides the cancel box.
        /// </summary>
        private void ChangeImprovementState(CheckBox cbSelected, Label lblMeasure, Label lblStatus, Label lblIndicativeCost, Label lblCostSaving, Label lblCO2reduction, Label lblSAPchange, Label lblEIchange, TextBox tbCancelled)
        {
            // Status checks are exact, case-sensitive string comparisons, so any status not
            // listed, such as "Not Applicable", falls into the hidden or grey branches. Only the
            // two recommendation statuses let the user tick the row.
            if ((lblStatus.Text == "Recommended") || (lblStatus.Text == "Recommendation Cancelled"))
            {
                cbSelected.Visible = true;
            }
            else
            {
                cbSelected.Visible = false;
            }
            // The measure caption stays black only for rows that can still be selected; every
            // other status greys it out.
            if ((lblStatus.Text == "Recommended") || (lblStatus.Text == "Recommendation Cancelled"))
            {
                lblMeasure.ForeColor = Color.Black;
            }
            else
            {
                lblMeasure.ForeColor = Color.Gray;
            }
            // The status colour groups the statuses into four bands: crimson for recommendation
            // statuses, dark green for installed ones, indigo for the four rejection-type
            // statuses, and grey for anything else.
            if ((lblStatus.Text == "Recommended") || (lblStatus.Text == "Recommendation Cancelled"))
            {
                lblStatus.ForeColor = Color.Crimson;
            }
            else if ((lblStatus.Text == "Already Installed") || (lblStatus.Text == "Equivalent Already Installed"))
            {
                lblStatus.ForeColor = Color.DarkGreen;
            }
            else if (((lblStatus.Text == "SAP Improvement Too Small") || (lblStatus.Text == "Cost Saving Too Small")) || ((lblStatus.Text == "Superseded") || (lblStatus.Text == "Existing Unknown")))
            {
                lblStatus.ForeColor = Color.Indigo;
            }
            else
            {
                // Reached for every unlisted status, including "Not Applicable" as written by
                // ClearImprovementMeasures.
                lblStatus.ForeColor = Color.Gray;
            }
            // Unlike the checkbox, the indicative cost shows only for "Recommended", not for
            // "Recommendation Cancelled".
            if (lblStatus.Text == "Recommended")
            {
                lblIndicativeCost.Visible = true;
            }
            else
            {
                lblIndicativeCost.Visible = false;
            }
            // Each value label is shown only when its parsed number is strictly greater than zero,
            // so "0" and negative values such as "-3" are hidden whatever the status is.
            if (ConvertAdapter.ToDouble(lblCostSaving.Text) > 0.0)
            {
                lblCostSaving.Visible = true;
            }
            else
            {
                lblCostSaving.Visible = false;
            }
            // Uses the same strictly-positive rule as the cost saving, applied to the CO₂
            // reduction label.
            if (ConvertAdapter.ToDouble(lblCO2reduction.Text) > 0.0)
            {
                lblCO2reduction.Visible = true;
            }
            else
            {
                lblCO2reduction.Visible = false;
            }
            // Uses the same strictly-positive rule, applied to the SAP change label.
            if (ConvertAdapter.ToDouble(lblSAPchange.Text) > 0.0)
            {
                lblSAPchange.Visible = true;
            }
            else
            {
                lblSAPchange.Visible = false;
            }
            // Uses the same strictly-positive rule, applied to the EI change label.
            if (ConvertAdapter.ToDouble(lblEIchange.Text) > 0.0)
            {
                lblEIchange.Visible = true;
            }
            else
            {
                lblEIchange.Visible = false;
            }
            // The cancellation box is shown for both recommendation statuses so a reason stays
            // visible, but it is hidden for all others.
            if ((lblStatus.Text == "Recommended") || (lblStatus.Text == "Recommendation Cancelled"))
            {
                tbCancelled.Visible = true;
                // The box is editable only once the recommendation is cancelled; for plain
                // "Recommended" it is shown but disabled.
                tbCancelled.Enabled = lblStatus.Text == "Recommendation Cancelled";
            }
            else
            {
                tbCancelled.Visible = false;
            }
        }
        /// <summary>
        /// Resets every improvement row and then the rating summary labels. Each row's texts are
        /// written before its ChangeImprovementState call because that method reads them. With
        /// status "Not Applicable" and all values "0", every row ends with the checkbox, cost,
        /// value labels and cancel box hidden, and the measure and status grey. A new row must get
        /// its own block here, or it keeps its previous state.
        /// </summary>
        public void ClearImprovementMeasures()
        {
            // ChangeImprovementState does not touch the checkbox state, so it has to be cleared
            // here; otherwise a hidden row could still count as ticked.
            A_Selected.Checked = false;
            A_Status.Text = "Not Applicable";
            A_IndicativeCost.Text = "0";
            A_CostSaving.Text = "0";
            A_CO2reduction.Text = "0";
            A_SAPchange.Text = "0";
            A_EIchange.Text = "0";
            // Cleared so that a stale cancellation reason does not reappear if the row is later
            // set back to a recommendation status.
            A_Cancelled.Text = "";
            // Called after all the row's texts are set, so visibility and colours match the reset
            // values.
            ChangeImprovementState(A_Selected, A_Measure, A_Status, A_IndicativeCost, A_CostSaving, A_CO2reduction, A_SAPchange, A_EIchange, A_Cancelled);
            A2_Selected.Checked = false;
            A2_Status.Text = "Not Applicable";
            A2_IndicativeCost.Text = "0";
            A2_CostSaving.Text = "0";
            A2_CO2reduction.Text = "0";
            A2_SAPchange.Text = "0";
            A2_EIchange.Text = "0";
            A2_Cancelled.Text = "";
            ChangeImprovementState(A2_Selected, A2_Measure, A2_Status, A2_IndicativeCost, A2_CostSaving, A2_CO2reduction, A2_SAPchange, A2_EIchange, A2_Cancelled);
            A3_Selected.Checked = false;
            A3_Status.Text = "Not Applicable";
            A3_IndicativeCost.Text = "0";
            A3_CostSaving.Text = "0";
            A3_CO2reduction.Text = "0";
            A3_SAPchange.Text = "0";
            A3_EIchange.Text = "0";
            A3_Cancelled.Text = "";
            ChangeImprovementState(A3_Selected, A3_Measure, A3_Status, A3_IndicativeCost, A3_CostSaving, A3_CO2reduction, A3_SAPchange, A3_EIchange, A3_Cancelled);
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
            T2_Selected.Checked = false;
            T2_Status.Text = "Not Applicable";
            T2_IndicativeCost.Text = "0";
            T2_CostSaving.Text = "0";
            T2_CO2reduction.Text = "0";
            T2_SAPchange.Text = "0";
            T2_EIchange.Text = "0";
            T2_Cancelled.Text = "";
            ChangeImprovementState(T2_Selected, T2_Measure, T2_Status, T2_IndicativeCost, T2_CostSaving, T2_CO2reduction, T2_SAPchange, T2_EIchange, T2_Cancelled);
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
            W_Selected.Checked = false;
            W_Status.Text = "Not Applicable";
            W_IndicativeCost.Text = "0";
            W_CostSaving.Text = "0";
            W_CO2reduction.Text = "0";
            W_SAPchange.Text = "0";
            W_EIchange.Text = "0";
            W_Cancelled.Text = "";
            ChangeImprovementState(W_Selected, W_Measure, W_Status, W_IndicativeCost, W_CostSaving, W_CO2reduction, W_SAPchange, W_EIchange, W_Cancelled);
            X_Selected.Checked = false;
            X_Status.Text = "Not Applicable";
            X_IndicativeCost.Text = "0";
            X_CostSaving.Text = "0";
            X_CO2reduction.Text = "0";
            X_SAPchange.Text = "0";
            X_EIchange.Text = "0";
            X_Cancelled.Text = "";
            ChangeImprovementState(X_Selected, X_Measure, X_Status, X_IndicativeCost, X_CostSaving, X_CO2reduction, X_SAPchange, X_EIchange, X_Cancelled);
            Y_Selected.Checked = false;
            Y_Status.Text = "Not Applicable";
            Y_IndicativeCost.Text = "0";
            Y_CostSaving.Text = "0";
            Y_CO2reduction.Text = "0";
            Y_SAPchange.Text = "0";
            Y_EIchange.Text = "0";
            Y_Cancelled.Text = "";
            ChangeImprovementState(Y_Selected, Y_Measure, Y_Status, Y_IndicativeCost, Y_CostSaving, Y_CO2reduction, Y_SAPchange, Y_EIchange, Y_Cancelled);
            Q2_Selected.Checked = false;
            Q2_Status.Text = "Not Applicable";
            Q2_IndicativeCost.Text = "0";
            Q2_CostSaving.Text = "0";
            Q2_CO2reduction.Text = "0";
            Q2_SAPchange.Text = "0";
            Q2_EIchange.Text = "0";
            Q2_Cancelled.Text = "";
            ChangeImprovementState(Q2_Selected, Q2_Measure, Q2_Status, Q2_IndicativeCost, Q2_CostSaving, Q2_CO2reduction, Q2_SAPchange, Q2_EIchange, Q2_Cancelled);
            J2_Selected.Checked = false;
            J2_Status.Text = "Not Applicable";
            J2_IndicativeCost.Text = "0";
            J2_CostSaving.Text = "0";
            J2_CO2reduction.Text = "0";
            J2_SAPchange.Text = "0";
            J2_EIchange.Text = "0";
            J2_Cancelled.Text = "";
            ChangeImprovementState(J2_Selected, J2_Measure, J2_Status, J2_IndicativeCost, J2_CostSaving, J2_CO2reduction, J2_SAPchange, J2_EIchange, J2_Cancelled);
            Z1_Selected.Checked = false;
            Z1_Status.Text = "Not Applicable";
            Z1_IndicativeCost.Text = "0";
            Z1_CostSaving.Text = "0";
            Z1_CO2reduction.Text = "0";
            Z1_SAPchange.Text = "0";
            Z1_EIchange.Text = "0";
            Z1_Cancelled.Text = "";
            ChangeImprovementState(Z1_Selected, Z1_Measure, Z1_Status, Z1_IndicativeCost, Z1_CostSaving, Z1_CO2reduction, Z1_SAPchange, Z1_EIchange, Z1_Cancelled);
            Z2_Selected.Checked = false;
            Z2_Status.Text = "Not Applicable";
            Z2_IndicativeCost.Text = "0";
            Z2_CostSaving.Text = "0";
            Z2_CO2reduction.Text = "0";
            Z2_SAPchange.Text = "0";
            Z2_EIchange.Text = "0";
            Z2_Cancelled.Text = "";
            ChangeImprovementState(Z2_Selected, Z2_Measure, Z2_Status, Z2_IndicativeCost, Z2_CostSaving, Z2_CO2reduction, Z2_SAPchange, Z2_EIchange, Z2_Cancelled);
            Z3_Selected.Checked = false;
            Z3_Status.Text = "Not Applicable";
            Z3_IndicativeCost.Text = "0";
            Z3_CostSaving.Text = "0";
            Z3_CO2reduction.Text = "0";
            Z3_SAPchange.Text = "0";
            Z3_EIchange.Text = "0";
            Z3_Cancelled.Text = "";
            ChangeImprovementState(Z3_Selected, Z3_Measure, Z3_Status, Z3_IndicativeCost, Z3_CostSaving, Z3_CO2reduction, Z3_SAPchange, Z3_EIchange, Z3_Cancelled);
            // Only rows A, B and Q have an "Affects" label. It is both blanked and hidden, because
            // ChangeImprovementState does not manage it.
            A_Affects.Text = "";
            A_Affects.Visible = false;
            B_Affects.Text = "";
            B_Affects.Visible = false;
            Q_Affects.Text = "";
            Q_Affects.Visible = false;
            // Heading labels get back their fixed captions, while the current, potential and
            // enhanced value labels are emptied.
            Current_SAPrating.Text = "SAP Rating :";
            Current_EIrating.Text = "EI Rating :";
            Current_CO2emissions.Text = "CO₂ Emissions :";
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
        /// New is enabled only in Create mode and when the current user's ModulesEnergyEfficiency
        /// flag equals 1. Edit and Delete always take the opposite of New, so in Update mode New is
        /// off and Edit and Delete are on.
        /// </summary>
        private void contextMenuStrip_Mode(Lifespan.Core.Utilities.EditMode EditMode)
        {
            if ((EditMode) == (global::Lifespan.Core.Utilities.EditMode.Create))
            {
                this.ToolStripMenuItemNew.Enabled = (Lifespan.SystemSettings.CurrentUser.ModulesEnergyEfficiency) == (1);
            }
            else
            {
                this.ToolStripMenuItemNew.Enabled = false;
            }
            // Both items are computed from New after it is set, so this line must stay after the
            // branch above.
            this.ToolStripMenuItemEdit.Enabled = !(this.ToolStripMenuItemNew.Enabled);
            this.ToolStripMenuItemDelete.Enabled = !(this.ToolStripMenuItemNew.Enabled);
        }
        /// <summary>
        /// Opens the synchronise dialog modally for the current property. LoadFormData is
        /// subscribed to its UpdateParentControl event before ShowDialog, because ShowDialog blocks
        /// until the dialog closes and the dialog can only ask this control to reload while it is
        /// open.
        /// </summary>
        private void synchroniseToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormRdSAP2005Synchronise frmRdSAP2005Synchronise = new FormRdSAP2005Synchronise();
            frmRdSAP2005Synchronise.LoadFormData(this.intPropertyCode);
            frmRdSAP2005Synchronise.Location = this.PointToScreen(this.Location);
            frmRdSAP2005Synchronise.UpdateParentControl += new FormRdSAP2005Synchronise.UpdateHandler(this.LoadFormData);
            frmRdSAP2005Synchronise.ShowDialog();
        }
        /// <summary>
        /// Opens the calculation dialog modally. No property code is passed in and nothing is
        /// reloaded afterwards.
        /// </summary>
        private void calculateOutstandingsurveysToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormRdSAP2009_991Calculate frmRdSAP2009_991Calculate = new FormRdSAP2009_991Calculate();
            frmRdSAP2009_991Calculate.ShowDialog();
        }
        /// <summary>
        /// Posting needs a non-empty username and password in the system settings. If either is
        /// missing, the user may open the login settings dialog. Declining, or closing that dialog
        /// with anything but OK, ends the handler. After OK, the flow continues without checking
        /// the settings again. It then needs a property selection confirmed with OK before the post
        /// dialog opens with that selection.
        /// </summary>
        private void postAssessmentToCompanyAccountToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormSettingsRdSAP2005Login frmRdSAP2005Login;
            // Either value being null or empty is enough to send the user into the setup prompt.
            if ((string.IsNullOrEmpty(Lifespan.SystemSettings.RdSap2005Username)) || (string.IsNullOrEmpty(Lifespan.SystemSettings.RdSap2005Password)))
            {
                if (DialogResult.Yes == MessageBox.Show("Before you can use this feature you must specify a LifespanSAP company username and password, would you like to set this up now?", "Missing logon details", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk))
                {
                    frmRdSAP2005Login = new FormSettingsRdSAP2005Login();
                    frmRdSAP2005Login.Location = this.PointToScreen(this.Location);
                    if (DialogResult.OK != frmRdSAP2005Login.ShowDialog())
                    {
                        return;
                    }
                }
                else
                {
                    return;
                }
            }
            // The selection dialog's ApplySetting is read only when it returns OK; on cancel
            // nothing is posted.
            FormGenericPropertySelection frmGenericPropertySelection = new FormGenericPropertySelection();
            if (frmGenericPropertySelection.ShowDialog() == DialogResult.OK)
            {
                FormRdSAP2005PostToCompany frmRdSAP2005PostToCompany = new FormRdSAP2005PostToCompany();
                frmRdSAP2005PostToCompany.LoadFormData(frmGenericPropertySelection.ApplySetting);
                frmRdSAP2005PostToCompany.ShowDialog();
            }
        }
        /// <summary>
        /// Shows a wait cursor while a "New" web edit session begins, then restores the cursor that
        /// was saved before the call.
        /// </summary>
        private void ToolStripMenuItemNew_Click(object sender, EventArgs e)
        {
            Cursor cursor = this.Cursor;
            this.Cursor = Cursors.WaitCursor;
            this.BeginWebEditSession("New");
            this.Cursor = cursor;
        }
        /// <summary>
        /// Does nothing unless the user's ModulesRdSAP2009_991 flag equals 1. The assign dialog is
        /// opened in Update mode when a lodged record is already loaded and in Create mode when
        /// objRdSAP2009Lodged is null. The form reloads only if the dialog returns OK, which picks
        /// up the new lodgement.
        /// </summary>
        private void manuallyAssignRRNToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if ((SystemSettings.CurrentUser.ModulesRdSAP2009_991) == (1))
            {
                Lifespan.Core.Utilities.EditMode EditMode = Lifespan.Core.Utilities.EditMode.Update;
                if (objRdSAP2009Lodged == null)
                {
                    EditMode = Lifespan.Core.Utilities.EditMode.Create;
                }
                FormRdSAP2005AssignRRN frmRdSAP2005AssignRRN = new FormRdSAP2005AssignRRN();
                frmRdSAP2005AssignRRN.LoadFormData(intPropertyCode, EditMode, false, true);
                if (DialogResult.OK == frmRdSAP2005AssignRRN.ShowDialog())
                {
                    this.LoadFormData(intPropertyCode);
                }
            }
        }
        /// <summary>
        /// Opens the product website in the program the system assigns to it.
        /// </summary>
        private void visitLifespansapcomToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Lifespan.Core.Utilities.OpenInProgram("http://www.sapsurveys.example/");
        }
        /// <summary>
        /// Address matching runs only after the user confirms a property selection with OK. The
        /// lookup dialog receives that selection's ApplySetting.
        /// </summary>
        private void bulkAddressMatchingToolStripMenuItem_Click(object sender, EventArgs e)
        {
            FormGenericPropertySelection frmGenericPropertySelection = new FormGenericPropertySelection();
            if (frmGenericPropertySelection.ShowDialog() == DialogResult.OK)
            {
                FormAddress_Lookup frmAddress_Lookup = new FormAddress_Lookup();
                frmAddress_Lookup.LoadFormData(frmGenericPropertySelection.ApplySetting);
                frmAddress_Lookup.ShowDialog();
            }
        }
        /// <summary>
        /// Adds an equality filter on the field behind the control the context menu was opened on.
        /// Six rating display names are mapped to their dataset field names, and any other name
        /// passes through unchanged. Example: opening the menu on SAPRatingPotential, showing "65",
        /// adds Potential_SAPrating = 65 joined with And. An empty field name or value adds nothing
        /// and returns before cd is invoked.
        /// </summary>
        private void ToolStripMenuItemFilterBySelection_Click(object sender, EventArgs e)
        {
            // SourceControl is the control that opened the context menu; this name is read but the
            // holder below works from the control itself.
            string NameOfControl = this.menuRdSAP2009_991.SourceControl.Name;
            Lifespan.Business_Objects.DataDictionary.SurveyModuleItem objModuleRdSAP2005_991 = new Lifespan.Business_Objects.DataDictionary.SurveyModuleItem(Lifespan.Business_Objects.DataDictionary.LifespanDataSets.RdSAP2009_991Improvements);
            Lifespan.Core.Utilities.FilterBySelectionHolder objHolder = new Lifespan.Core.Utilities.FilterBySelectionHolder(this.menuRdSAP2009_991.SourceControl);
            string FldName = objHolder.FieldName;
            // The display controls are named rating-first, such as SAPRatingCurrent, while the
            // improvements dataset uses period-first names, such as Current_SAPrating. A control
            // missing from this chain keeps its own name, which must then exist as a field.
            if ((FldName) == ("SAPRatingCurrent"))
            {
                FldName = "Current_SAPrating";
            }
            else if ((FldName) == ("SAPRatingPotential"))
            {
                FldName = "Potential_SAPrating";
            }
            else if ((FldName) == ("SAPRatingEnhanced"))
            {
                FldName = "Enhanced_SAPrating";
            }
            else if ((FldName) == ("EIRatingCurrent"))
            {
                FldName = "Current_EIrating";
            }
            else if ((FldName) == ("EIRatingPotential"))
            {
                FldName = "Potential_EIrating";
            }
            else if ((FldName) == ("EIRatingEnhanced"))
            {
                FldName = "Enhanced_EIrating";
            }
            string FldValue = objHolder.FieldValue;
            // Checked after the mapping, so a control with no value or no field name adds no
            // filter.
            if ((string.IsNullOrEmpty(FldValue)) || (string.IsNullOrEmpty(FldName)))
            {
                return;
            }
            // The field item is looked up twice by the same name. The raw text is converted
            // through that field's GetFieldValue so that the filter compares typed values.
            Lifespan.Core.Utilities.PropertyFilter.CustomFilters.Add(new Lifespan.Business_Objects.ConventionalFilter(Lifespan.Business_Objects.DataDictionary.And, objModuleRdSAP2005_991, objModuleRdSAP2005_991.GetFieldItem(FldName), Lifespan.Business_Objects.DataDictionary.EqualTo, objModuleRdSAP2005_991.GetFieldItem(FldName).GetFieldValue(FldValue)));
            // cd is invoked only after the filter has been added to CustomFilters.
            cd.Invoke();
        }
        /// <summary>
        /// Opens help at a topic key that differs from this control's own class name.
        /// </summary>
        private void helpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Lifespan.Core.Utilities.ShowHelp("UserControlRdSAP2005");
        }
        /// <summary>
        /// Shows a wait cursor while an "Edit" web edit session begins, then restores the cursor
        /// that was saved before the call.
        /// </summary>
        private void ToolStripMenuItemEdit_Click(object sender, EventArgs e)
        {
            Cursor cursor = this.Cursor;
            this.Cursor = Cursors.WaitCursor;
            this.BeginWebEditSession("Edit");
            this.Cursor = cursor;
        }
        /// <summary>
        /// After a Yes confirmation, removes every stored record of this assessment for the current
        /// property. Five DELETE statements are sent as one batch inside one transaction, so either
        /// all tables are cleared or the rollback in the catch block restores them. After the
        /// commit, the form is cleared and reloaded from the now-empty data. The service is
        /// disposed in finally on both paths.
        /// </summary>
        private void ToolStripMenuItemDelete_Click(object sender, EventArgs e)
        {
            // Any answer other than Yes, including closing the box, leaves the data untouched.
            if (DialogResult.Yes != MessageBox.Show("You have chosen to delete the current RdSAP 2009 (9.91) assessment, would you like to continue?", "Confirm delete", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk))
            {
                return;
            }
            Lifespan.Common.SQLServer objService = Lifespan.Core.Utilities.CreateSqlServer();
            // The property code is written into each statement as a quoted literal. The batch
            // clears three data tables, the improvements table and the lodged-record table for
            // that property, and is kept whole for the exception message.
            string strSQL = "DELETE FROM [991 RdSAP2009-P_Data_RdSAP_991_1] WHERE [PropertyCode]='" + intPropertyCode + "';" +
                            "DELETE FROM [991 RdSAP2009-P_Data_RdSAP_991_2] WHERE [PropertyCode]='" + intPropertyCode + "';" +
                            "DELETE FROM [991 RdSAP2009-P_Data_RdSAP_991_3] WHERE [PropertyCode]='" + intPropertyCode + "';" +
                            "DELETE FROM [991 RdSAP2009-P_Improvements_RdSAP] WHERE [PropertyCode]='" + intPropertyCode + "';" +
                            "DELETE FROM [Sap - Lodged] WHERE [PropertyCode]='" + intPropertyCode + "'";
            try
            {
                // The transaction must start before Execute so that the multi-statement batch can
                // be undone as a unit.
                objService.BeginTransaction();
                objService.Execute(strSQL);
                objService.CommitTransaction();
                this.ClearFormData();
                this.LoadFormData(intPropertyCode);
            }
            catch (Exception Ex)
            {
                // Failure rolls back the batch and rethrows it as a DataAccessException carrying
                // the SQL text and the original exception.
                objService.RollbackTransaction();
                throw new Lifespan.Common.DataAccessException(strSQL, Ex);
            }
            finally
            {
                // Runs on success and failure alike, so the service is released even when the
                // exception propagates.
                objService.Dispose();
            }
        }
        /// <summary>
        /// Opens the copy dialog for this property. The options come from the constructor with
        /// false, and only the RdSAP 2009 (9.91) flag is then set here.
        /// </summary>
        private void ToolStripMenuItemCopy_Click(object sender, EventArgs e)
        {
            FormCopyComponents.CopyOptions objCopyOptions = new FormCopyComponents.CopyOptions(false);
            objCopyOptions.CopySAP2009_991 = true;
            FormCopyComponents frmCopyComponents = new FormCopyComponents();
            frmCopyComponents.LoadFormData(this.intPropertyCode, objCopyOptions);
            frmCopyComponents.ShowDialog();
        }
        /// <summary>
        /// Opens a fixed-name PDF in strOutputPathName through the shell's file association. The
        /// path is joined with a literal backslash rather than Path.Combine, and no existence check
        /// is made before Process.Start.
        /// </summary>
        private void miRdInputData_Click(object sender, EventArgs e)
        {
            string RdInputFilePath = strOutputPathName + "\\RdInputData.pdf";
            System.Diagnostics.Process.Start(RdInputFilePath);
        }
        /// <summary>
        /// Builds and opens the EPC data PDF path in the same way as the input-data report, with no
        /// existence check.
        /// </summary>
        private void miEPCData_Click(object sender, EventArgs e)
        {
            string EPCFilePath = strOutputPathName + "\\EPCData.pdf";
            System.Diagnostics.Process.Start(EPCFilePath);
        }
        /// <summary>
        /// Shows the last lodged certificate for the RRN on display. It returns early when the menu
        /// item is disabled or no lodged record is loaded. A record added by the user is opened
        /// straight from the online register search. Otherwise a local copy in the temporary
        /// directory is opened when present, with the register search as the fallback.
        /// </summary>
        private void viewLastLodgedEPCToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // Guards against the handler running while the item is disabled, for example if Click
            // is raised in code.
            if (this.viewLastLodgedEPCToolStripMenuItem.Enabled == false)
            {
                return;
            }
            if (objRdSAP2009Lodged == null)
            {
                return;
            }
            // For user-added lodgements, the online register search by RRN is opened directly; the
            // temporary directory is never checked.
            if (objRdSAP2009Lodged.AddedByUser)
            {
                Lifespan.Core.Utilities.OpenInProgram("https://www.hcrregister.com/searchReport.html?RRN=" + RRN.Text);
            }
            else
            {
                // A local copy needs an existing temporary directory. Declining the prompt, or
                // leaving the folder dialog without OK, ends the handler. After OK, the directory
                // is not checked again before the path is built.
                if (!Directory.Exists(Lifespan.SystemSettings.TempPath))
                {
                    if (DialogResult.Yes == MessageBox.Show("This feature requires the temporary directory to point to a valid location, as the energy performance certificate will be stored here.\nWould you like to setup the application path now?", "Invalid temporary directory", MessageBoxButtons.YesNo, MessageBoxIcon.Hand))
                    {
                        FormSettingsApplicationFolder objFrmAppFolder = new FormSettingsApplicationFolder();
                        if (DialogResult.OK != objFrmAppFolder.ShowDialog())
                        {
                            return;
                        }
                    }
                    else
                    {
                        return;
                    }
                }
                // Example: with RRN "ABC", the copy is expected at TempPath\ABC.pdf. An empty RRN
                // would give TempPath\.pdf.
                string FilePath = Path.Combine(Lifespan.SystemSettings.TempPath, RRN.Text + ".pdf");
                // A local copy wins when it exists; otherwise the same RRN is searched online, as
                // in the user-added branch.
                if (File.Exists(FilePath))
                {
                    Lifespan.Core.Utilities.OpenInProgram(FilePath);
                }
                else
                {
                    Lifespan.Core.Utilities.OpenInProgram("https://www.hcrregister.com/searchReport.html?RRN=" + RRN.Text);
                }
            }
        }
    }
}
