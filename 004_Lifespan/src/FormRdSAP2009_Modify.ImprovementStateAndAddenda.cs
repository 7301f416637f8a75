/*
 * Resets the improvement-measure rows A to V and the rating captions of the RdSAP modify form,
 * styles each row from its status, and moves the addenda checklist to and from the database.
 * ClearImprovements writes default values into every row's controls and then passes that row's
 * controls to ChangeImprovementState, which derives visibility and colours only from the status
 * text and the numeric labels, so the values must be set before the call. LoadAddenda ticks
 * Addenda list items whose Tag matches a reader column, and SaveAddenda packs the ticked Tags into
 * an array. Both methods share the Addenda list view and the intDimensionsExtension2Index bound,
 * which sets how many numbered addenda columns are read and how many slots are reset.
 */
using System;
using System.Drawing;
using System.Data.SqlClient;
using System.Windows.Forms;
using Lifespan.Custom_Controls;

namespace Lifespan
{
    public partial class FormRdSAP2009_Modify : Form
	{
		// Simple fields












        #region Clear Improvements

        private void ClearImprovements()
        {
            // Exact, case-sensitive match on the region text. Any other value, including an empty
            // box, is treated as not Scotland and selects the England potential-ratings panel
            // further down.
            bool isScotland = (RegionTextBox.Text == "Scotland");

            // Improvement field clear-down

            A_Selected.Checked = false;
            // Each row's text values are reset before ChangeImprovementState is called because
            // that method reads them. Calling it first would style the row from the previous
            // record's status.
            A_Status.Text = "Not Applicable";
            A_IndicativeCost.Text = "0";
            A_CostSaving.Text = "0";
            A_CO2reduction.Text = "0";
            A_SAPchange.Text = "0";
            A_EIchange.Text = "0";
            A_Cancelled.Text = "";
            // With status "Not Applicable" and every figure "0", this call hides the checkbox,
            // indicative cost, all four figures and the cancellation box, and greys the measure
            // and status labels.
            ChangeImprovementState(A_Selected, A_Measure, A_Status, A_IndicativeCost, A_CostSaving, A_CO2reduction, A_SAPchange, A_EIchange, A_Cancelled);

            // Rows B to V repeat row A's block exactly. A row added to the form needs the same
            // block here, or it keeps the previous record's values and styling.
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

            // Affects and rating fields clear-down

            A_Affects.Text         = "";    A_Affects.Visible = false;
            // Like A_Affects above, these labels are emptied and hidden. In this method only rows
            // A, B and Q are given Affects labels.
            B_Affects.Text         = "";    B_Affects.Visible = false;
            Q_Affects.Text         = "";    Q_Affects.Visible = false;

            // Rating labels are reset to their bare captions with no value after the colon. The
            // Current, Scotland-potential, potential and enhanced groups use the same four
            // captions.
            Current_SAPrating      .Text = "SAP Rating :";
            Current_EIrating       .Text = "EI Rating :";
            Current_CO2emissions   .Text = "CO₂ Emissions :";
            Current_EnergyCost     .Text = "Energy Cost :";

            S_Potential_SAPrating  .Text = "SAP Rating :";
            S_Potential_EIrating   .Text = "EI Rating :";
            S_Potential_CO2emissions.Text = "CO₂ Emissions :";
            S_Potential_EnergyCost .Text = "Energy Cost :";

            Potential_SAPrating    .Text = "SAP Rating :";
            Potential_EIrating     .Text = "EI Rating :";
            Potential_CO2emissions .Text = "CO₂ Emissions :";
            Potential_EnergyCost   .Text = "Energy Cost :";

            Enhanced_SAPrating     .Text = "SAP Rating :";
            Enhanced_EIrating      .Text = "EI Rating :";
            Enhanced_CO2emissions  .Text = "CO₂ Emissions :";
            Enhanced_EnergyCost    .Text = "Energy Cost :";

            // Unlike the rating labels, this control is cleared to an empty string rather than to
            // a caption.
            EnergyCost             .Text = "";

            // England potential ratings visibility

            dlEnglandTop           .Visible = !isScotland;
            // With dlEnglandTop above, the England potential-ratings group is shown whenever the
            // region is anything other than "Scotland".
            lblPotential           .Visible = !isScotland;
            Potential_SAPrating    .Visible = !isScotland;
            Potential_EIrating     .Visible = !isScotland;
            Potential_CO2emissions .Visible = !isScotland;
            Potential_EnergyCost   .Visible = !isScotland;
            dlEnglandBottom        .Visible = !isScotland;

            // Scotland potential ratings visibility

            dlScotlandTop               .Visible = isScotland;
            // Mirror of the England group, using the same flag un-negated, so exactly one of the
            // two potential-ratings groups is visible after a clear.
            lblS_Potential              .Visible = isScotland;
            S_Potential_SAPrating       .Visible = isScotland;
            S_Potential_EIrating        .Visible = isScotland;
            S_Potential_CO2emissions    .Visible = isScotland;
            S_Potential_EnergyCost      .Visible = isScotland;
            dlScotlandBottom            .Visible = isScotland;
        }

        #endregion

        #region Object State Changes

        /// <summary>
        /// Styles one improvement row from the current text of its status label and the numbers in
        /// its figure labels; it changes no text itself. Example: status "Recommendation Cancelled"
        /// shows the checkbox, colours the measure black and the status crimson, hides the
        /// indicative cost, and shows an enabled cancellation box. "Recommended" differs only in
        /// showing the indicative cost and disabling that box. "Already Installed" hides the
        /// checkbox and the cancellation box, greys the measure and colours the status dark green.
        /// </summary>
        private void ChangeImprovementState(CheckBox cbSelected,
                                            Label    lblMeasure,
                                            Label    lblStatus,
                                            Label    lblIndicativeCost,
                                            Label    lblCostSaving,
                                            Label    lblCO2reduction,
                                            Label    lblSAPchange,
                                            Label    lblEIchange,
                                            TextBox  tbCancelled)
        {
            // Visibility and colour scheme depend upon the improvement status
            if (lblStatus.Text == "Recommended" || lblStatus.Text == "Recommendation Cancelled")
            {
                // Only the two recommendation statuses let the user tick the measure. Every other
                // status hides the checkbox.
                cbSelected.Visible     = true;
            }
            else
            {
                cbSelected.Visible     = false;
            }
            if (lblStatus.Text == "Recommended" || lblStatus.Text == "Recommendation Cancelled")
            {
                // The measure name is black for the two recommendation statuses and grey for every
                // other status.
                lblMeasure.ForeColor   = Color.Black;
            }
            else 
            {
                lblMeasure.ForeColor   = Color.Gray;
            }
            if (lblStatus.Text == "Recommended" || lblStatus.Text == "Recommendation Cancelled")
            {
                // Status colours fall into four groups: crimson for the recommendation statuses,
                // dark green for installed ones, indigo for the four rejected-by-rule statuses,
                // and grey for the rest.
                lblStatus.ForeColor    = Color.Crimson;
            }
            else if (lblStatus.Text == "Already Installed" || lblStatus.Text == "Equivalent Already Installed")
            {
                lblStatus.ForeColor    = Color.DarkGreen;
            }
            else if (lblStatus.Text == "SAP Improvement Too Small" || lblStatus.Text == "Cost Saving Too Small" || lblStatus.Text == "Superseded" || lblStatus.Text == "Existing Unknown")
            {
                lblStatus.ForeColor    = Color.Indigo;
            }
            else
            {
                // Any status not listed above, including "Not Applicable" set by ClearImprovements
                // and any misspelt value, ends up grey.
                lblStatus.ForeColor    = Color.Gray;
            }
            if (lblStatus.Text == "Recommended")
            {
                // A cancelled recommendation no longer shows its indicative cost; only the plain
                // "Recommended" status does.
                lblIndicativeCost.Visible = true;
            }
            else
            {
                lblIndicativeCost.Visible = false;
            }
            // Each figure is shown only when it parses to a value above zero. For example "12.5"
            // is shown, while "0" or a negative value is hidden. The same test is repeated for CO2
            // reduction, SAP change and EI change.
            if (Common.ConvertAdapter.ToDouble(lblCostSaving.Text) > 0.0)
            {
                lblCostSaving     .Visible = true;
            }
            else
            {
                lblCostSaving     .Visible = false;
            }
            if (Common.ConvertAdapter.ToDouble(lblCO2reduction.Text) > 0.0)
            {
                lblCO2reduction.Visible = true;
            }
            else
            {
                lblCO2reduction.Visible = false;
            }
            if (Common.ConvertAdapter.ToDouble(lblSAPchange.Text) > 0.0)
            {
                lblSAPchange.Visible = true;
            }
            else
            {
                lblSAPchange.Visible = false;
            }
            if (Common.ConvertAdapter.ToDouble(lblEIchange.Text) > 0.0)
            {
                lblEIchange.Visible = true;
            }
            else
            {
                lblEIchange.Visible = false;
            }

            // Text box for Cancellation Reason, only visible for recommendations
            if (lblStatus.Text == "Recommended" || lblStatus.Text == "Recommendation Cancelled")
            {
                tbCancelled.Visible = true;
                // The reason box is visible for both recommendation statuses but editable only
                // once the recommendation is cancelled. For "Recommended" it is shown greyed out.
                tbCancelled.Enabled = lblStatus.Text == "Recommendation Cancelled";
            }
            else
            {
                // Only visibility changes here. The box's text is left as it is, so
                // ClearImprovements blanks it separately before calling this method.
                tbCancelled.Visible = false;
            }
        }

        #endregion

        #region Addenda

        /// <summary>
        /// Ticks each Addenda list item whose Tag equals the value in any of the numbered columns
        /// Addenda1 to AddendaN, where N is intDimensionsExtension2Index. The reader must already
        /// be positioned on a row, and every one of those columns is read once per list item.
        /// </summary>
        private void LoadAddenda(System.Data.SqlClient.SqlDataReader dr)
        {
            // Working variables for the column value being compared and the column number.
            int addendaReference = 0;
            int j = 0;

            // Clear the checked status of all the items
            foreach (ListViewItem lvi in Addenda.Items)
            {
                // Unticking first ensures an item ticked for a previous record does not stay
                // ticked when no column of this row matches it.
                lvi.Checked = false;

                // Check the item if any of the retrieved addenda matches it
                for (j = 1; j <= intDimensionsExtension2Index; j++)
                {
                    // The column name is built from the loop index; for example j = 3 reads column
                    // "Addenda3".
                    addendaReference = Convert.ToInt32(dr["Addenda" + Convert.ToString(j).Trim()]);
                    // Once a column matches, the item stays ticked. Later non-matching columns
                    // never untick it, so a Tag appearing in any column is enough.
                    if (addendaReference == Convert.ToInt32(lvi.Tag))
                    {
                        lvi.Checked = true;
                    }
                }
            }
        }

        /// <summary>
        /// Packs the Tags of the ticked Addenda items, in list order, into an int array starting at
        /// index 1 so that slot j lines up with column AddendaJ read by LoadAddenda. Index 0 is
        /// never written and stays 0.
        /// </summary>
        private int[] SaveAddenda()
        {
            // Array length comes from intDimensionsExtension3Index, while the reset loop below and
            // LoadAddenda use intDimensionsExtension2Index.
            int[] AddendaReferences = new int[intDimensionsExtension3Index];
            int j = 0; 

            // Resets slots 1 to intDimensionsExtension2Index to 0. A freshly created int array is
            // already all zeros, so these slots stay 0.
            for (j = 1; j <= intDimensionsExtension2Index; j++)
            {
                AddendaReferences[j] = 0;
            }       
            // Packing restarts at slot 1 after the reset loop has left j one past its bound.
            j = 1;

            foreach (ListViewItem lvi in Addenda.Items)
            {
                if (lvi.Checked)
                {
                    // Ticked Tags fill consecutive slots. For example, with items tagged 5, 9 and
                    // 12 and only 9 and 12 ticked, slot 1 holds 9, slot 2 holds 12 and the
                    // remaining slots stay 0.
                    AddendaReferences[j] = Convert.ToInt32(lvi.Tag);
                    j++;
                }
            }
            return AddendaReferences;
        }

        /// <summary>
        /// Unticks every addenda item without reading any database row. It is the counterpart of
        /// the reset step at the start of LoadAddenda.
        /// </summary>
        private void ClearAddenda()
        {
            // Clear the checked status of all the items
            foreach (ListViewItem lvi in Addenda.Items)
            {
                lvi.Checked = false;
            }
        }

        #endregion
	}
}
