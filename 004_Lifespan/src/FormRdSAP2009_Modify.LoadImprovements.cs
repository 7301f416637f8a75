/*
 * Copies one SAP2009Improvements result onto this form's controls, writing values only and reading
 * back just the texts it needs. For each of the 22 lettered recommendation rows, A to V, it sets
 * the row's checkbox and texts and then passes that row's controls to ChangeImprovementState. Rows
 * A, B and Q also get an Affects label whose visibility depends on its text and whose colour
 * depends on the row's status. It then fills the summary texts for four rating sets, using one of
 * two number sources chosen by fTestVersion. Last, it shows either the England or the Scotland
 * potential set, based on the region text box.
 */
using System.Drawing;
using System.Windows.Forms;
using System.DirectoryServices;
using System.Data.SqlServerCe;
using RdSAP2009;
using Aspose.Words;

namespace Lifespan
{
    #region FormRdSAP2009_Modify

    public partial class FormRdSAP2009_Modify : System.Windows.Forms.Form
    {
        /// <summary>
        /// Every step dereferences objIM, and the first read of it comes before any control is
        /// changed, so a null argument throws before the form is touched. Calling the method again
        /// with another result overwrites every control it sets. Controls it never assigns, such as
        /// the _Measure ones, keep whatever they held before.
        /// </summary>
        private void LoadImprovements(RdSAP2009.SAP2009Calculations.SAP2009Improvements objIM)
        {
            #region Recommendation Details

            // This is an exact, case-sensitive string comparison, so "scotland" or "Scotland "
            // count as not Scotland. The region is read once here and used only at the end to
            // switch the potential panels, so RegionTextBox must already hold the region when this
            // runs.
            bool isScotland = RegionTextBox.Text == "Scotland";

            // Row A shows the pattern that all 22 rows repeat: the Selected checkbox and Status
            // text are copied as they are, and the numeric results are turned into text with
            // ToString.
            A_Selected.Checked = objIM.A_Selected;
            // Status is read back further down for row A, when the colour of the Affects label is
            // chosen.
            A_Status.Text = objIM.A_Status;
            // Unlike the results below, IndicativeCost is assigned with no ToString, so the result
            // object already holds it as display text.
            A_IndicativeCost.Text = objIM.A_IndicativeCost;
            A_CostSaving.Text = objIM.A_CostSaving.ToString();
            A_CO2reduction.Text = objIM.A_CO2reduction.ToString();
            A_SAPchange.Text = objIM.A_SAPchange.ToString();
            A_EIchange.Text = objIM.A_EIchange.ToString();
            A_Cancelled.Text = objIM.A_Cancelled.ToString();
            // This call comes after all eight values of the row are written, so anything it reads
            // from these controls is the newly loaded result and not the previous contents.
            // A_Measure is passed along even though this method never sets it.
            ChangeImprovementState(
                A_Selected, A_Measure, A_Status, A_IndicativeCost, A_CostSaving,
                A_CO2reduction, A_SAPchange, A_EIchange, A_Cancelled
            );

            // Row B uses the same sequence as row A. Any change to the row pattern has to be
            // copied into all 22 blocks to keep the rows consistent.
            B_Selected.Checked = objIM.B_Selected;
            B_Status.Text = objIM.B_Status;
            B_IndicativeCost.Text = objIM.B_IndicativeCost;
            B_CostSaving.Text = objIM.B_CostSaving.ToString();
            B_CO2reduction.Text = objIM.B_CO2reduction.ToString();
            B_SAPchange.Text = objIM.B_SAPchange.ToString();
            B_EIchange.Text = objIM.B_EIchange.ToString();
            B_Cancelled.Text = objIM.B_Cancelled.ToString();
            ChangeImprovementState(
                B_Selected, B_Measure, B_Status, B_IndicativeCost, B_CostSaving,
                B_CO2reduction, B_SAPchange, B_EIchange, B_Cancelled
            );

            C_Selected.Checked = objIM.C_Selected;
            C_Status.Text = objIM.C_Status;
            C_IndicativeCost.Text = objIM.C_IndicativeCost;
            C_CostSaving.Text = objIM.C_CostSaving.ToString();
            C_CO2reduction.Text = objIM.C_CO2reduction.ToString();
            C_SAPchange.Text = objIM.C_SAPchange.ToString();
            C_EIchange.Text = objIM.C_EIchange.ToString();
            C_Cancelled.Text = objIM.C_Cancelled.ToString();
            ChangeImprovementState(
                C_Selected, C_Measure, C_Status, C_IndicativeCost, C_CostSaving,
                C_CO2reduction, C_SAPchange, C_EIchange, C_Cancelled
            );

            D_Selected.Checked = objIM.D_Selected;
            D_Status.Text = objIM.D_Status;
            D_IndicativeCost.Text = objIM.D_IndicativeCost;
            D_CostSaving.Text = objIM.D_CostSaving.ToString();
            D_CO2reduction.Text = objIM.D_CO2reduction.ToString();
            D_SAPchange.Text = objIM.D_SAPchange.ToString();
            D_EIchange.Text = objIM.D_EIchange.ToString();
            D_Cancelled.Text = objIM.D_Cancelled.ToString();
            ChangeImprovementState(
                D_Selected, D_Measure, D_Status, D_IndicativeCost, D_CostSaving,
                D_CO2reduction, D_SAPchange, D_EIchange, D_Cancelled
            );

            E_Selected.Checked = objIM.E_Selected;
            E_Status.Text = objIM.E_Status;
            E_IndicativeCost.Text = objIM.E_IndicativeCost;
            E_CostSaving.Text = objIM.E_CostSaving.ToString();
            E_CO2reduction.Text = objIM.E_CO2reduction.ToString();
            E_SAPchange.Text = objIM.E_SAPchange.ToString();
            E_EIchange.Text = objIM.E_EIchange.ToString();
            E_Cancelled.Text = objIM.E_Cancelled.ToString();
            ChangeImprovementState(
                E_Selected, E_Measure, E_Status, E_IndicativeCost, E_CostSaving,
                E_CO2reduction, E_SAPchange, E_EIchange, E_Cancelled
            );

            F_Selected.Checked = objIM.F_Selected;
            F_Status.Text = objIM.F_Status;
            F_IndicativeCost.Text = objIM.F_IndicativeCost;
            F_CostSaving.Text = objIM.F_CostSaving.ToString();
            F_CO2reduction.Text = objIM.F_CO2reduction.ToString();
            F_SAPchange.Text = objIM.F_SAPchange.ToString();
            F_EIchange.Text = objIM.F_EIchange.ToString();
            F_Cancelled.Text = objIM.F_Cancelled.ToString();
            ChangeImprovementState(
                F_Selected, F_Measure, F_Status, F_IndicativeCost, F_CostSaving,
                F_CO2reduction, F_SAPchange, F_EIchange, F_Cancelled
            );

            G_Selected.Checked = objIM.G_Selected;
            G_Status.Text = objIM.G_Status;
            G_IndicativeCost.Text = objIM.G_IndicativeCost;
            G_CostSaving.Text = objIM.G_CostSaving.ToString();
            G_CO2reduction.Text = objIM.G_CO2reduction.ToString();
            G_SAPchange.Text = objIM.G_SAPchange.ToString();
            G_EIchange.Text = objIM.G_EIchange.ToString();
            G_Cancelled.Text = objIM.G_Cancelled.ToString();
            ChangeImprovementState(
                G_Selected, G_Measure, G_Status, G_IndicativeCost, G_CostSaving,
                G_CO2reduction, G_SAPchange, G_EIchange, G_Cancelled
            );

            H_Selected.Checked = objIM.H_Selected;
            H_Status.Text = objIM.H_Status;
            H_IndicativeCost.Text = objIM.H_IndicativeCost;
            H_CostSaving.Text = objIM.H_CostSaving.ToString();
            H_CO2reduction.Text = objIM.H_CO2reduction.ToString();
            H_SAPchange.Text = objIM.H_SAPchange.ToString();
            H_EIchange.Text = objIM.H_EIchange.ToString();
            H_Cancelled.Text = objIM.H_Cancelled.ToString();
            ChangeImprovementState(
                H_Selected, H_Measure, H_Status, H_IndicativeCost, H_CostSaving,
                H_CO2reduction, H_SAPchange, H_EIchange, H_Cancelled
            );

            I_Selected.Checked = objIM.I_Selected;
            I_Status.Text = objIM.I_Status;
            I_IndicativeCost.Text = objIM.I_IndicativeCost;
            I_CostSaving.Text = objIM.I_CostSaving.ToString();
            I_CO2reduction.Text = objIM.I_CO2reduction.ToString();
            I_SAPchange.Text = objIM.I_SAPchange.ToString();
            I_EIchange.Text = objIM.I_EIchange.ToString();
            I_Cancelled.Text = objIM.I_Cancelled.ToString();
            ChangeImprovementState(
                I_Selected, I_Measure, I_Status, I_IndicativeCost, I_CostSaving,
                I_CO2reduction, I_SAPchange, I_EIchange, I_Cancelled
            );

            J_Selected.Checked = objIM.J_Selected;
            J_Status.Text = objIM.J_Status;
            J_IndicativeCost.Text = objIM.J_IndicativeCost;
            J_CostSaving.Text = objIM.J_CostSaving.ToString();
            J_CO2reduction.Text = objIM.J_CO2reduction.ToString();
            J_SAPchange.Text = objIM.J_SAPchange.ToString();
            J_EIchange.Text = objIM.J_EIchange.ToString();
            J_Cancelled.Text = objIM.J_Cancelled.ToString();
            ChangeImprovementState(
                J_Selected, J_Measure, J_Status, J_IndicativeCost, J_CostSaving,
                J_CO2reduction, J_SAPchange, J_EIchange, J_Cancelled
            );

            K_Selected.Checked = objIM.K_Selected;
            K_Status.Text = objIM.K_Status;
            K_IndicativeCost.Text = objIM.K_IndicativeCost;
            K_CostSaving.Text = objIM.K_CostSaving.ToString();
            K_CO2reduction.Text = objIM.K_CO2reduction.ToString();
            K_SAPchange.Text = objIM.K_SAPchange.ToString();
            K_EIchange.Text = objIM.K_EIchange.ToString();
            K_Cancelled.Text = objIM.K_Cancelled.ToString();
            ChangeImprovementState(
                K_Selected, K_Measure, K_Status, K_IndicativeCost, K_CostSaving,
                K_CO2reduction, K_SAPchange, K_EIchange, K_Cancelled
            );

            L_Selected.Checked = objIM.L_Selected;
            L_Status.Text = objIM.L_Status;
            L_IndicativeCost.Text = objIM.L_IndicativeCost;
            L_CostSaving.Text = objIM.L_CostSaving.ToString();
            L_CO2reduction.Text = objIM.L_CO2reduction.ToString();
            L_SAPchange.Text = objIM.L_SAPchange.ToString();
            L_EIchange.Text = objIM.L_EIchange.ToString();
            L_Cancelled.Text = objIM.L_Cancelled.ToString();
            ChangeImprovementState(
                L_Selected, L_Measure, L_Status, L_IndicativeCost, L_CostSaving,
                L_CO2reduction, L_SAPchange, L_EIchange, L_Cancelled
            );

            M_Selected.Checked = objIM.M_Selected;
            M_Status.Text = objIM.M_Status;
            M_IndicativeCost.Text = objIM.M_IndicativeCost;
            M_CostSaving.Text = objIM.M_CostSaving.ToString();
            M_CO2reduction.Text = objIM.M_CO2reduction.ToString();
            M_SAPchange.Text = objIM.M_SAPchange.ToString();
            M_EIchange.Text = objIM.M_EIchange.ToString();
            M_Cancelled.Text = objIM.M_Cancelled.ToString();
            ChangeImprovementState(
                M_Selected, M_Measure, M_Status, M_IndicativeCost, M_CostSaving,
                M_CO2reduction, M_SAPchange, M_EIchange, M_Cancelled
            );

            N_Selected.Checked = objIM.N_Selected;
            N_Status.Text = objIM.N_Status;
            N_IndicativeCost.Text = objIM.N_IndicativeCost;
            N_CostSaving.Text = objIM.N_CostSaving.ToString();
            N_CO2reduction.Text = objIM.N_CO2reduction.ToString();
            N_SAPchange.Text = objIM.N_SAPchange.ToString();
            N_EIchange.Text = objIM.N_EIchange.ToString();
            N_Cancelled.Text = objIM.N_Cancelled.ToString();
            ChangeImprovementState(
                N_Selected, N_Measure, N_Status, N_IndicativeCost, N_CostSaving,
                N_CO2reduction, N_SAPchange, N_EIchange, N_Cancelled
            );

            O_Selected.Checked = objIM.O_Selected;
            O_Status.Text = objIM.O_Status;
            O_IndicativeCost.Text = objIM.O_IndicativeCost;
            O_CostSaving.Text = objIM.O_CostSaving.ToString();
            O_CO2reduction.Text = objIM.O_CO2reduction.ToString();
            O_SAPchange.Text = objIM.O_SAPchange.ToString();
            O_EIchange.Text = objIM.O_EIchange.ToString();
            O_Cancelled.Text = objIM.O_Cancelled.ToString();
            ChangeImprovementState(
                O_Selected, O_Measure, O_Status, O_IndicativeCost, O_CostSaving,
                O_CO2reduction, O_SAPchange, O_EIchange, O_Cancelled
            );

            P_Selected.Checked = objIM.P_Selected;
            P_Status.Text = objIM.P_Status;
            P_IndicativeCost.Text = objIM.P_IndicativeCost;
            P_CostSaving.Text = objIM.P_CostSaving.ToString();
            P_CO2reduction.Text = objIM.P_CO2reduction.ToString();
            P_SAPchange.Text = objIM.P_SAPchange.ToString();
            P_EIchange.Text = objIM.P_EIchange.ToString();
            P_Cancelled.Text = objIM.P_Cancelled.ToString();
            ChangeImprovementState(
                P_Selected, P_Measure, P_Status, P_IndicativeCost, P_CostSaving,
                P_CO2reduction, P_SAPchange, P_EIchange, P_Cancelled
            );

            // Row Q is loaded like the others and is one of the three rows, with A and B, whose
            // Affects label is set further down.
            Q_Selected.Checked = objIM.Q_Selected;
            Q_Status.Text = objIM.Q_Status;
            Q_IndicativeCost.Text = objIM.Q_IndicativeCost;
            Q_CostSaving.Text = objIM.Q_CostSaving.ToString();
            Q_CO2reduction.Text = objIM.Q_CO2reduction.ToString();
            Q_SAPchange.Text = objIM.Q_SAPchange.ToString();
            Q_EIchange.Text = objIM.Q_EIchange.ToString();
            Q_Cancelled.Text = objIM.Q_Cancelled.ToString();
            ChangeImprovementState(
                Q_Selected, Q_Measure, Q_Status, Q_IndicativeCost, Q_CostSaving,
                Q_CO2reduction, Q_SAPchange, Q_EIchange, Q_Cancelled
            );

            R_Selected.Checked = objIM.R_Selected;
            R_Status.Text = objIM.R_Status;
            R_IndicativeCost.Text = objIM.R_IndicativeCost;
            R_CostSaving.Text = objIM.R_CostSaving.ToString();
            R_CO2reduction.Text = objIM.R_CO2reduction.ToString();
            R_SAPchange.Text = objIM.R_SAPchange.ToString();
            R_EIchange.Text = objIM.R_EIchange.ToString();
            R_Cancelled.Text = objIM.R_Cancelled.ToString();
            ChangeImprovementState(
                R_Selected, R_Measure, R_Status, R_IndicativeCost, R_CostSaving,
                R_CO2reduction, R_SAPchange, R_EIchange, R_Cancelled
            );

            S_Selected.Checked = objIM.S_Selected;
            S_Status.Text = objIM.S_Status;
            S_IndicativeCost.Text = objIM.S_IndicativeCost;
            S_CostSaving.Text = objIM.S_CostSaving.ToString();
            S_CO2reduction.Text = objIM.S_CO2reduction.ToString();
            S_SAPchange.Text = objIM.S_SAPchange.ToString();
            S_EIchange.Text = objIM.S_EIchange.ToString();
            S_Cancelled.Text = objIM.S_Cancelled.ToString();
            ChangeImprovementState(
                S_Selected, S_Measure, S_Status, S_IndicativeCost, S_CostSaving,
                S_CO2reduction, S_SAPchange, S_EIchange, S_Cancelled
            );

            T_Selected.Checked = objIM.T_Selected;
            T_Status.Text = objIM.T_Status;
            T_IndicativeCost.Text = objIM.T_IndicativeCost;
            T_CostSaving.Text = objIM.T_CostSaving.ToString();
            T_CO2reduction.Text = objIM.T_CO2reduction.ToString();
            T_SAPchange.Text = objIM.T_SAPchange.ToString();
            T_EIchange.Text = objIM.T_EIchange.ToString();
            T_Cancelled.Text = objIM.T_Cancelled.ToString();
            ChangeImprovementState(
                T_Selected, T_Measure, T_Status, T_IndicativeCost, T_CostSaving,
                T_CO2reduction, T_SAPchange, T_EIchange, T_Cancelled
            );

            U_Selected.Checked = objIM.U_Selected;
            U_Status.Text = objIM.U_Status;
            U_IndicativeCost.Text = objIM.U_IndicativeCost;
            U_CostSaving.Text = objIM.U_CostSaving.ToString();
            U_CO2reduction.Text = objIM.U_CO2reduction.ToString();
            U_SAPchange.Text = objIM.U_SAPchange.ToString();
            U_EIchange.Text = objIM.U_EIchange.ToString();
            U_Cancelled.Text = objIM.U_Cancelled.ToString();
            ChangeImprovementState(
                U_Selected, U_Measure, U_Status, U_IndicativeCost, U_CostSaving,
                U_CO2reduction, U_SAPchange, U_EIchange, U_Cancelled
            );

            // Row V is the last row loaded. The Affects labels follow it because their colour test
            // reads Status texts set in these row blocks.
            V_Selected.Checked = objIM.V_Selected;
            V_Status.Text = objIM.V_Status;
            V_IndicativeCost.Text = objIM.V_IndicativeCost;
            V_CostSaving.Text = objIM.V_CostSaving.ToString();
            V_CO2reduction.Text = objIM.V_CO2reduction.ToString();
            V_SAPchange.Text = objIM.V_SAPchange.ToString();
            V_EIchange.Text = objIM.V_EIchange.ToString();
            V_Cancelled.Text = objIM.V_Cancelled.ToString();
            ChangeImprovementState(
                V_Selected, V_Measure, V_Status, V_IndicativeCost, V_CostSaving,
                V_CO2reduction, V_SAPchange, V_EIchange, V_Cancelled
            );

            // The label text comes straight from the result object. The label is shown only when
            // that text is non-empty, so a recommendation with no Affects text shows no label.
            A_Affects.Text = objIM.A_Affects;
            if (A_Affects.Text != "")
            {
                A_Affects.Visible = true;
            }
            else
            {
                A_Affects.Visible = false;
            }
            // Only the two exact status strings give black, and any other status, including an
            // empty one, gives gray. For example, a status of "Recommendation Cancelled" gives
            // black, while an empty status gives gray. This step must stay after row A's
            // assignments, because it reads A_Status.Text as set from objIM.A_Status.
            if (A_Status.Text == "Recommended" || A_Status.Text == "Recommendation Cancelled")
            {
                A_Affects.ForeColor = Color.Black;
            }
            else
            {
                A_Affects.ForeColor = Color.Gray;
            }
            // Row B's Affects label follows the same visibility and colour rules as row A, using
            // B_Status.
            B_Affects.Text = objIM.B_Affects;
            if (B_Affects.Text != "")
            {
                B_Affects.Visible = true;
            }
            else
            {
                B_Affects.Visible = false;
            }
            if (B_Status.Text == "Recommended" || B_Status.Text == "Recommendation Cancelled")
            {
                B_Affects.ForeColor = Color.Black;
            }
            else
            {
                B_Affects.ForeColor = Color.Gray;
            }
            // Row Q's Affects label is handled the same way and is the last of the three set here.
            Q_Affects.Text = objIM.Q_Affects;
            if (Q_Affects.Text != "")
            {
                Q_Affects.Visible = true;
            }
            else
            {
                Q_Affects.Visible = false;
            }
            if (Q_Status.Text == "Recommended" || Q_Status.Text == "Recommendation Cancelled")
            {
                Q_Affects.ForeColor = Color.Black;
            }
            else
            {
                Q_Affects.ForeColor = Color.Gray;
            }
            #endregion
            #region SAP Rating
            // fTestVersion decides where the SAP and EI numbers come from. When it is set, each
            // band is followed by its _SAPvalue or _EIvalue field passed through
            // objGeneral.RoundUp with 4. Otherwise each band is followed by the _SAPrating or
            // _EIrating field. The CO₂ and energy cost texts are built the same way in both
            // branches.
            if (fTestVersion)
            {
                // The band and the number are joined with no separator, so a band of "C" and a
                // number of 72 give "SAP Rating : C72".
                Current_SAPrating.Text = "SAP Rating : " + objIM.Current_SAPband + objGeneral.RoundUp(objIM.Current_SAPvalue, 4).ToString();
                Current_EIrating.Text  = "EI Rating : " + objIM.Current_EIband + objGeneral.RoundUp(objIM.Current_EIvalue, 4).ToString();
                // No format string is given here, unlike for energy cost, so the emissions value
                // appears in its default ToString form with whatever digits it carries.
                Current_CO2emissions.Text = "CO₂ Emissions : " + objIM.Current_CO2emissions.ToString();
                // "N0" gives group separators and no decimals and rounds off the fraction. For
                // example, 1234.56 shows as "1,235" under an English culture; the separators
                // follow the current culture.
                Current_EnergyCost.Text = "Energy Cost : " + objIM.Current_EnergyCost.ToString("N0");

                // The S_Potential set is filled even when the region is not Scotland. Only its
                // visibility is decided at the end, so both potential sets always hold the current
                // result.
                S_Potential_SAPrating.Text = "SAP Rating : " + objIM.S_Potential_SAPband + objGeneral.RoundUp(objIM.S_Potential_SAPvalue, 4).ToString();
                S_Potential_EIrating.Text  = "EI Rating : " + objIM.S_Potential_EIband + objGeneral.RoundUp(objIM.S_Potential_EIvalue, 4).ToString();
                S_Potential_CO2emissions.Text = "CO₂ Emissions : " + objIM.S_Potential_CO2emissions.ToString();
                S_Potential_EnergyCost.Text = "Energy Cost : " + objIM.S_Potential_EnergyCost.ToString("N0");

                // The Potential set is written whatever the region, just like S_Potential above,
                // and is shown or hidden at the end.
                Potential_SAPrating.Text = "SAP Rating : " + objIM.Potential_SAPband + objGeneral.RoundUp(objIM.Potential_SAPvalue, 4).ToString();
                Potential_EIrating.Text  = "EI Rating : " + objIM.Potential_EIband + objGeneral.RoundUp(objIM.Potential_EIvalue, 4).ToString();
                Potential_CO2emissions.Text = "CO₂ Emissions : " + objIM.Potential_CO2emissions.ToString();
                Potential_EnergyCost.Text = "Energy Cost : " + objIM.Potential_EnergyCost.ToString("N0");

                // The Enhanced set has no region switch below, so its labels stay visible as they
                // were for either region.
                Enhanced_SAPrating.Text = "SAP Rating : " + objIM.Enhanced_SAPband + objGeneral.RoundUp(objIM.Enhanced_SAPvalue, 4).ToString();
                Enhanced_EIrating.Text  = "EI Rating : " + objIM.Enhanced_EIband + objGeneral.RoundUp(objIM.Enhanced_EIvalue, 4).ToString();
                Enhanced_CO2emissions.Text = "CO₂ Emissions : " + objIM.Enhanced_CO2emissions.ToString();
                Enhanced_EnergyCost.Text = "Energy Cost : " + objIM.Enhanced_EnergyCost.ToString("N0");
            }
            else
            {
                // In this branch the rating fields are used as they are, with no call to RoundUp.
                // Both branches fill the same sixteen labels, so nothing left over from an earlier
                // call survives either path.
                Current_SAPrating.Text = "SAP Rating : " + objIM.Current_SAPband + objIM.Current_SAPrating.ToString();
                Current_EIrating.Text  = "EI Rating : " + objIM.Current_EIband + objIM.Current_EIrating.ToString();
                Current_CO2emissions.Text = "CO₂ Emissions : " + objIM.Current_CO2emissions.ToString();
                Current_EnergyCost.Text = "Energy Cost : " + objIM.Current_EnergyCost.ToString("N0");

                S_Potential_SAPrating.Text = "SAP Rating : " + objIM.S_Potential_SAPband + objIM.S_Potential_SAPrating.ToString();
                S_Potential_EIrating.Text  = "EI Rating : " + objIM.S_Potential_EIband + objIM.S_Potential_EIrating.ToString();
                S_Potential_CO2emissions.Text = "CO₂ Emissions : " + objIM.S_Potential_CO2emissions.ToString();
                S_Potential_EnergyCost.Text = "Energy Cost : " + objIM.S_Potential_EnergyCost.ToString("N0");

                Potential_SAPrating.Text = "SAP Rating : " + objIM.Potential_SAPband + objIM.Potential_SAPrating.ToString();
                Potential_EIrating.Text  = "EI Rating : " + objIM.Potential_EIband + objIM.Potential_EIrating.ToString();
                Potential_CO2emissions.Text = "CO₂ Emissions : " + objIM.Potential_CO2emissions.ToString();
                Potential_EnergyCost.Text = "Energy Cost : " + objIM.Potential_EnergyCost.ToString("N0");

                Enhanced_SAPrating.Text = "SAP Rating : " + objIM.Enhanced_SAPband + objIM.Enhanced_SAPrating.ToString();
                Enhanced_EIrating.Text  = "EI Rating : " + objIM.Enhanced_EIband + objIM.Enhanced_EIrating.ToString();
                Enhanced_CO2emissions.Text = "CO₂ Emissions : " + objIM.Enhanced_CO2emissions.ToString();
                Enhanced_EnergyCost.Text = "Energy Cost : " + objIM.Enhanced_EnergyCost.ToString("N0");
            }
            #endregion
            // The current energy cost appears a second time here without the "Energy Cost : "
            // prefix. It is set outside the fTestVersion branch, so it is the same in both modes.
            EnergyCost.Text = objIM.Current_EnergyCost.ToString("N0");

            // For Scotland, the England set is hidden: its two divider controls, heading and four
            // Potential labels.
            dlEnglandTop.Visible = !isScotland;
            lblPotential.Visible = !isScotland;
            Potential_SAPrating.Visible = !isScotland;
            Potential_EIrating.Visible = !isScotland;
            Potential_CO2emissions.Visible = !isScotland;
            Potential_EnergyCost.Visible = !isScotland;
            dlEnglandBottom.Visible = !isScotland;

            // The Scotland set is the exact inverse, so exactly one of the two potential sets is
            // visible. Any region text other than "Scotland", including an empty one, shows the
            // England set.
            dlScotlandTop.Visible = isScotland;
            lblS_Potential.Visible = isScotland;
            S_Potential_SAPrating.Visible = isScotland;
            S_Potential_EIrating.Visible = isScotland;
            S_Potential_CO2emissions.Visible = isScotland;
            S_Potential_EnergyCost.Visible = isScotland;
            dlScotlandBottom.Visible = isScotland;

        }
    }
    #endregion
}
