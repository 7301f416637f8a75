/*
 * Reads one stored row of improvement measures and rating figures for the current property and
 * copies it into the control's checkboxes, text fields and labels. Control passes through a static
 * database helper. A connection is opened, then a reader is requested with a filter built from
 * intPropertyCode. Only when that request succeeds are the values copied and the reader closed,
 * and the connection is closed afterwards in every normal case. Inside the successful branch,
 * thirty-three measure blocks each fill eight fields and then call ChangeImprovementState; three
 * Affects labels are then set from status text already loaded; and finally the current, potential
 * and enhanced rating texts are built, with the isScotland field choosing which potential columns
 * are read.
 */
using System.Drawing;
using System.Windows.Forms;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using System.Xml.XPath;
using System.Xml.Xsl;
using System.Xml.Schema;
using Lifespan.Common;

namespace Lifespan
{
    public partial class UserControlRdSAP2009_991 : System.Windows.Forms.UserControl
    {
        /// <summary>
        /// Loads the stored improvement measures and rating summary for the property in
        /// intPropertyCode and copies them into this control. Each measure has a letter or
        /// letter-and-digit prefix, and its columns and controls share that prefix: A_Status is
        /// filled from column "A_Status". A new measure needs matching columns, controls and its
        /// own block here. If no row is read, nothing on the control is written, so values from an
        /// earlier load stay on screen.
        /// </summary>
        public void LoadImprovementMeasures()
        {
            RdSAP2009.SAP2009sqlInterface sqlProcedures_JSON = new RdSAP2009.SAP2009sqlInterface();
            // The reader starts as null and is handed to sqlOpenDR by ref, so that call can set
            // it. Every read from it below sits inside the branch taken when that call returns
            // true, and the same variable is passed by ref again to sqlCloseDR.
            SqlDataReader drMeasures = null;
            // The connection is opened before the reader is requested and closed by
            // sqlCloseConnection at the end of the method, outside the if, so the open and close
            // stay paired even when no row comes back. For example, with intPropertyCode 1234 the
            // filter passed next is the text PropertyCode = 1234.
            RdSAP2009.SAP2009sqlInterface.sqlOpenConnection();

            // Everything up to sqlCloseDR runs only when this call returns true. The reader is
            // therefore closed only inside that branch, and the connection is closed separately
            // after it. The property code is joined into the filter text as a number, so this
            // depends on intPropertyCode being an integer field.
            if (RdSAP2009.SAP2009sqlInterface.sqlOpenDR(ref drMeasures, "991 RdSAP2009-P_Improvements_RdSAP",
                "", "PropertyCode = " + intPropertyCode, null, 0, 1))
            {
                // The checkbox is set from the stored selection flag. Its state is passed into
                // ChangeImprovementState below together with the rest of the row.
                A_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["A_Selected"]);
                // The status text is read later by the Affects colour rule for measures A, B and
                // Q, so it has to be assigned first.
                A_Status.Text = ConvertAdapter.ToString(drMeasures["A_Status"]);
                // The figure fields are copied as text through ConvertAdapter.ToString, with no
                // parsing or range check in this method, so the field shows whatever text the
                // stored value converts to.
                A_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["A_IndicativeCost"]);
                // Each column is looked up by name when it is read. A name missing from the
                // reader's result makes the SqlDataReader indexer throw, which stops the load
                // partway: fields assigned before that point hold the new row, and later ones keep
                // their earlier values.
                A_CostSaving.Text = ConvertAdapter.ToString(drMeasures["A_CostSaving"]);
                // This per-measure CO2 reduction is a separate column from the Current_,
                // Potential_ and Enhanced_ CO2 emissions columns read at the end of the method.
                A_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["A_CO2reduction"]);
                // The SAP and EI change values go into two separate fields. Neither is joined with
                // a band column the way the summary ratings at the end are, so each field shows
                // only its own column.
                A_SAPchange.Text = ConvertAdapter.ToString(drMeasures["A_SAPchange"]);
                A_EIchange.Text = ConvertAdapter.ToString(drMeasures["A_EIchange"]);
                // Cancelled is read through ToString into a Text property. Only Selected in each
                // block is converted with ToBoolean and set on Checked, so the two flag-like
                // values are handled differently.
                A_Cancelled.Text = ConvertAdapter.ToString(drMeasures["A_Cancelled"]);
                // ChangeImprovementState runs only after all eight values for the measure are set,
                // so it sees this row's selection, status and figures. If it is moved above the
                // assignments, it will act on the values left from the previous load or from the
                // designer. Every later measure block keeps the same order for the same reason.
                ChangeImprovementState(A_Selected, A_Measure, A_Status, A_IndicativeCost, A_CostSaving, A_CO2reduction, A_SAPchange, A_EIchange, A_Cancelled);
                // A2 is a separate measure with its own A2_ columns and controls. Sharing the
                // letter A does not link it to the A_Affects colour rule, which reads only
                // A_Status.
                A2_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["A2_Selected"]);
                A2_Status.Text = ConvertAdapter.ToString(drMeasures["A2_Status"]);
                A2_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["A2_IndicativeCost"]);
                A2_CostSaving.Text = ConvertAdapter.ToString(drMeasures["A2_CostSaving"]);
                A2_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["A2_CO2reduction"]);
                A2_SAPchange.Text = ConvertAdapter.ToString(drMeasures["A2_SAPchange"]);
                A2_EIchange.Text = ConvertAdapter.ToString(drMeasures["A2_EIchange"]);
                A2_Cancelled.Text = ConvertAdapter.ToString(drMeasures["A2_Cancelled"]);
                // A2_Measure is passed to ChangeImprovementState but is never written from the row
                // in this method. The same holds for every measure's _Measure control, so its text
                // is whatever it held before this call.
                ChangeImprovementState(A2_Selected, A2_Measure, A2_Status, A2_IndicativeCost, A2_CostSaving, A2_CO2reduction, A2_SAPchange, A2_EIchange, A2_Cancelled);
                // A3 follows A2 directly and, like it, has no Affects column read. Its block keeps
                // the same eight-assignments-then-state order.
                A3_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["A3_Selected"]);
                A3_Status.Text = ConvertAdapter.ToString(drMeasures["A3_Status"]);
                A3_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["A3_IndicativeCost"]);
                A3_CostSaving.Text = ConvertAdapter.ToString(drMeasures["A3_CostSaving"]);
                A3_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["A3_CO2reduction"]);
                A3_SAPchange.Text = ConvertAdapter.ToString(drMeasures["A3_SAPchange"]);
                A3_EIchange.Text = ConvertAdapter.ToString(drMeasures["A3_EIchange"]);
                A3_Cancelled.Text = ConvertAdapter.ToString(drMeasures["A3_Cancelled"]);
                ChangeImprovementState(A3_Selected, A3_Measure, A3_Status, A3_IndicativeCost, A3_CostSaving, A3_CO2reduction, A3_SAPchange, A3_EIchange, A3_Cancelled);
                // B_Status set in this block is read again near the end of the method by the
                // B_Affects colour rule, so this assignment must stay ahead of that rule.
                B_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["B_Selected"]);
                B_Status.Text = ConvertAdapter.ToString(drMeasures["B_Status"]);
                B_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["B_IndicativeCost"]);
                B_CostSaving.Text = ConvertAdapter.ToString(drMeasures["B_CostSaving"]);
                B_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["B_CO2reduction"]);
                B_SAPchange.Text = ConvertAdapter.ToString(drMeasures["B_SAPchange"]);
                B_EIchange.Text = ConvertAdapter.ToString(drMeasures["B_EIchange"]);
                B_Cancelled.Text = ConvertAdapter.ToString(drMeasures["B_Cancelled"]);
                ChangeImprovementState(B_Selected, B_Measure, B_Status, B_IndicativeCost, B_CostSaving, B_CO2reduction, B_SAPchange, B_EIchange, B_Cancelled);
                // From C through P no later statement in this method reads the block's controls,
                // so each of these blocks depends only on its own eight columns.
                C_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["C_Selected"]);
                C_Status.Text = ConvertAdapter.ToString(drMeasures["C_Status"]);
                C_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["C_IndicativeCost"]);
                C_CostSaving.Text = ConvertAdapter.ToString(drMeasures["C_CostSaving"]);
                C_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["C_CO2reduction"]);
                C_SAPchange.Text = ConvertAdapter.ToString(drMeasures["C_SAPchange"]);
                C_EIchange.Text = ConvertAdapter.ToString(drMeasures["C_EIchange"]);
                C_Cancelled.Text = ConvertAdapter.ToString(drMeasures["C_Cancelled"]);
                ChangeImprovementState(C_Selected, C_Measure, C_Status, C_IndicativeCost, C_CostSaving, C_CO2reduction, C_SAPchange, C_EIchange, C_Cancelled);
                // Each ChangeImprovementState call receives nine controls in a fixed order:
                // Selected, Measure, Status, IndicativeCost, CostSaving, CO2reduction, SAPchange,
                // EIchange, Cancelled. A new block must pass its own prefix's controls in that
                // same order.
                D_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["D_Selected"]);
                D_Status.Text = ConvertAdapter.ToString(drMeasures["D_Status"]);
                D_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["D_IndicativeCost"]);
                D_CostSaving.Text = ConvertAdapter.ToString(drMeasures["D_CostSaving"]);
                D_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["D_CO2reduction"]);
                D_SAPchange.Text = ConvertAdapter.ToString(drMeasures["D_SAPchange"]);
                D_EIchange.Text = ConvertAdapter.ToString(drMeasures["D_EIchange"]);
                D_Cancelled.Text = ConvertAdapter.ToString(drMeasures["D_Cancelled"]);
                ChangeImprovementState(D_Selected, D_Measure, D_Status, D_IndicativeCost, D_CostSaving, D_CO2reduction, D_SAPchange, D_EIchange, D_Cancelled);
                // Each block sets one checkbox and seven text values from eight columns, so the
                // single row read holds the columns for all thirty-three measures side by side.
                E_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["E_Selected"]);
                E_Status.Text = ConvertAdapter.ToString(drMeasures["E_Status"]);
                E_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["E_IndicativeCost"]);
                E_CostSaving.Text = ConvertAdapter.ToString(drMeasures["E_CostSaving"]);
                E_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["E_CO2reduction"]);
                E_SAPchange.Text = ConvertAdapter.ToString(drMeasures["E_SAPchange"]);
                E_EIchange.Text = ConvertAdapter.ToString(drMeasures["E_EIchange"]);
                E_Cancelled.Text = ConvertAdapter.ToString(drMeasures["E_Cancelled"]);
                ChangeImprovementState(E_Selected, E_Measure, E_Status, E_IndicativeCost, E_CostSaving, E_CO2reduction, E_SAPchange, E_EIchange, E_Cancelled);
                // Within this method, F's assignments read only F_ columns and write only F_
                // controls, so the position of a plain block like this one in the sequence changes
                // only when its ChangeImprovementState call runs.
                F_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["F_Selected"]);
                F_Status.Text = ConvertAdapter.ToString(drMeasures["F_Status"]);
                F_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["F_IndicativeCost"]);
                F_CostSaving.Text = ConvertAdapter.ToString(drMeasures["F_CostSaving"]);
                F_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["F_CO2reduction"]);
                F_SAPchange.Text = ConvertAdapter.ToString(drMeasures["F_SAPchange"]);
                F_EIchange.Text = ConvertAdapter.ToString(drMeasures["F_EIchange"]);
                F_Cancelled.Text = ConvertAdapter.ToString(drMeasures["F_Cancelled"]);
                ChangeImprovementState(F_Selected, F_Measure, F_Status, F_IndicativeCost, F_CostSaving, F_CO2reduction, F_SAPchange, F_EIchange, F_Cancelled);
                // Setting Checked from code raises the checkbox's CheckedChanged event when the
                // value changes. A handler attached to it would run while this block's other
                // fields still hold earlier values, because Selected is assigned first.
                G_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["G_Selected"]);
                G_Status.Text = ConvertAdapter.ToString(drMeasures["G_Status"]);
                G_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["G_IndicativeCost"]);
                G_CostSaving.Text = ConvertAdapter.ToString(drMeasures["G_CostSaving"]);
                G_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["G_CO2reduction"]);
                G_SAPchange.Text = ConvertAdapter.ToString(drMeasures["G_SAPchange"]);
                G_EIchange.Text = ConvertAdapter.ToString(drMeasures["G_EIchange"]);
                G_Cancelled.Text = ConvertAdapter.ToString(drMeasures["G_Cancelled"]);
                ChangeImprovementState(G_Selected, G_Measure, G_Status, G_IndicativeCost, G_CostSaving, G_CO2reduction, G_SAPchange, G_EIchange, G_Cancelled);
                // H has no Affects label, so the status text set here is passed only to
                // ChangeImprovementState.
                H_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["H_Selected"]);
                H_Status.Text = ConvertAdapter.ToString(drMeasures["H_Status"]);
                H_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["H_IndicativeCost"]);
                H_CostSaving.Text = ConvertAdapter.ToString(drMeasures["H_CostSaving"]);
                H_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["H_CO2reduction"]);
                H_SAPchange.Text = ConvertAdapter.ToString(drMeasures["H_SAPchange"]);
                H_EIchange.Text = ConvertAdapter.ToString(drMeasures["H_EIchange"]);
                H_Cancelled.Text = ConvertAdapter.ToString(drMeasures["H_Cancelled"]);
                ChangeImprovementState(H_Selected, H_Measure, H_Status, H_IndicativeCost, H_CostSaving, H_CO2reduction, H_SAPchange, H_EIchange, H_Cancelled);
                // Neighbouring blocks differ only in the prefix letter. A slip such as an I_
                // column name on a J_ line would copy another measure's value without any error,
                // since both columns exist in the row.
                I_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["I_Selected"]);
                I_Status.Text = ConvertAdapter.ToString(drMeasures["I_Status"]);
                I_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["I_IndicativeCost"]);
                I_CostSaving.Text = ConvertAdapter.ToString(drMeasures["I_CostSaving"]);
                I_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["I_CO2reduction"]);
                I_SAPchange.Text = ConvertAdapter.ToString(drMeasures["I_SAPchange"]);
                I_EIchange.Text = ConvertAdapter.ToString(drMeasures["I_EIchange"]);
                I_Cancelled.Text = ConvertAdapter.ToString(drMeasures["I_Cancelled"]);
                ChangeImprovementState(I_Selected, I_Measure, I_Status, I_IndicativeCost, I_CostSaving, I_CO2reduction, I_SAPchange, I_EIchange, I_Cancelled);
                // J has a second measure, J2, which is loaded much later, after Q2. The two share
                // nothing in this method except the first letter.
                J_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["J_Selected"]);
                J_Status.Text = ConvertAdapter.ToString(drMeasures["J_Status"]);
                J_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["J_IndicativeCost"]);
                J_CostSaving.Text = ConvertAdapter.ToString(drMeasures["J_CostSaving"]);
                J_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["J_CO2reduction"]);
                J_SAPchange.Text = ConvertAdapter.ToString(drMeasures["J_SAPchange"]);
                J_EIchange.Text = ConvertAdapter.ToString(drMeasures["J_EIchange"]);
                J_Cancelled.Text = ConvertAdapter.ToString(drMeasures["J_Cancelled"]);
                ChangeImprovementState(J_Selected, J_Measure, J_Status, J_IndicativeCost, J_CostSaving, J_CO2reduction, J_SAPchange, J_EIchange, J_Cancelled);
                // A missing control named in this block fails when the code is built, but a
                // missing column fails only when the row is read at run time.
                K_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["K_Selected"]);
                K_Status.Text = ConvertAdapter.ToString(drMeasures["K_Status"]);
                K_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["K_IndicativeCost"]);
                K_CostSaving.Text = ConvertAdapter.ToString(drMeasures["K_CostSaving"]);
                K_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["K_CO2reduction"]);
                K_SAPchange.Text = ConvertAdapter.ToString(drMeasures["K_SAPchange"]);
                K_EIchange.Text = ConvertAdapter.ToString(drMeasures["K_EIchange"]);
                K_Cancelled.Text = ConvertAdapter.ToString(drMeasures["K_Cancelled"]);
                ChangeImprovementState(K_Selected, K_Measure, K_Status, K_IndicativeCost, K_CostSaving, K_CO2reduction, K_SAPchange, K_EIchange, K_Cancelled);
                // Each of the eight loaded fields is assigned here, so once a row is found none of
                // them keeps a value from an earlier property.
                L_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["L_Selected"]);
                L_Status.Text = ConvertAdapter.ToString(drMeasures["L_Status"]);
                L_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["L_IndicativeCost"]);
                L_CostSaving.Text = ConvertAdapter.ToString(drMeasures["L_CostSaving"]);
                L_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["L_CO2reduction"]);
                L_SAPchange.Text = ConvertAdapter.ToString(drMeasures["L_SAPchange"]);
                L_EIchange.Text = ConvertAdapter.ToString(drMeasures["L_EIchange"]);
                L_Cancelled.Text = ConvertAdapter.ToString(drMeasures["L_Cancelled"]);
                ChangeImprovementState(L_Selected, L_Measure, L_Status, L_IndicativeCost, L_CostSaving, L_CO2reduction, L_SAPchange, L_EIchange, L_Cancelled);
                // M follows the standard pattern, with no Affects label and no later use in this
                // method.
                M_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["M_Selected"]);
                M_Status.Text = ConvertAdapter.ToString(drMeasures["M_Status"]);
                M_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["M_IndicativeCost"]);
                M_CostSaving.Text = ConvertAdapter.ToString(drMeasures["M_CostSaving"]);
                M_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["M_CO2reduction"]);
                M_SAPchange.Text = ConvertAdapter.ToString(drMeasures["M_SAPchange"]);
                M_EIchange.Text = ConvertAdapter.ToString(drMeasures["M_EIchange"]);
                M_Cancelled.Text = ConvertAdapter.ToString(drMeasures["M_Cancelled"]);
                ChangeImprovementState(M_Selected, M_Measure, M_Status, M_IndicativeCost, M_CostSaving, M_CO2reduction, M_SAPchange, M_EIchange, M_Cancelled);
                // This method sets no positions or layout, so the order of these blocks only
                // decides the order in which the ChangeImprovementState calls run.
                N_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["N_Selected"]);
                N_Status.Text = ConvertAdapter.ToString(drMeasures["N_Status"]);
                N_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["N_IndicativeCost"]);
                N_CostSaving.Text = ConvertAdapter.ToString(drMeasures["N_CostSaving"]);
                N_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["N_CO2reduction"]);
                N_SAPchange.Text = ConvertAdapter.ToString(drMeasures["N_SAPchange"]);
                N_EIchange.Text = ConvertAdapter.ToString(drMeasures["N_EIchange"]);
                N_Cancelled.Text = ConvertAdapter.ToString(drMeasures["N_Cancelled"]);
                ChangeImprovementState(N_Selected, N_Measure, N_Status, N_IndicativeCost, N_CostSaving, N_CO2reduction, N_SAPchange, N_EIchange, N_Cancelled);
                // No value in this block is tested for emptiness, unlike the Affects labels later,
                // so an empty column simply leaves an empty field.
                O_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["O_Selected"]);
                O_Status.Text = ConvertAdapter.ToString(drMeasures["O_Status"]);
                O_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["O_IndicativeCost"]);
                O_CostSaving.Text = ConvertAdapter.ToString(drMeasures["O_CostSaving"]);
                O_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["O_CO2reduction"]);
                O_SAPchange.Text = ConvertAdapter.ToString(drMeasures["O_SAPchange"]);
                O_EIchange.Text = ConvertAdapter.ToString(drMeasures["O_EIchange"]);
                O_Cancelled.Text = ConvertAdapter.ToString(drMeasures["O_Cancelled"]);
                ChangeImprovementState(O_Selected, O_Measure, O_Status, O_IndicativeCost, O_CostSaving, O_CO2reduction, O_SAPchange, O_EIchange, O_Cancelled);
                // P is the last plain block before Q, whose status is read again by a later
                // Affects rule.
                P_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["P_Selected"]);
                P_Status.Text = ConvertAdapter.ToString(drMeasures["P_Status"]);
                P_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["P_IndicativeCost"]);
                P_CostSaving.Text = ConvertAdapter.ToString(drMeasures["P_CostSaving"]);
                P_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["P_CO2reduction"]);
                P_SAPchange.Text = ConvertAdapter.ToString(drMeasures["P_SAPchange"]);
                P_EIchange.Text = ConvertAdapter.ToString(drMeasures["P_EIchange"]);
                P_Cancelled.Text = ConvertAdapter.ToString(drMeasures["P_Cancelled"]);
                ChangeImprovementState(P_Selected, P_Measure, P_Status, P_IndicativeCost, P_CostSaving, P_CO2reduction, P_SAPchange, P_EIchange, P_Cancelled);
                // Q_Status assigned here is read again by the Q_Affects colour rule near the end.
                // Q2, loaded after Y, has its own Q2_Status and plays no part in that rule.
                Q_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["Q_Selected"]);
                Q_Status.Text = ConvertAdapter.ToString(drMeasures["Q_Status"]);
                Q_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["Q_IndicativeCost"]);
                Q_CostSaving.Text = ConvertAdapter.ToString(drMeasures["Q_CostSaving"]);
                Q_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["Q_CO2reduction"]);
                Q_SAPchange.Text = ConvertAdapter.ToString(drMeasures["Q_SAPchange"]);
                Q_EIchange.Text = ConvertAdapter.ToString(drMeasures["Q_EIchange"]);
                Q_Cancelled.Text = ConvertAdapter.ToString(drMeasures["Q_Cancelled"]);
                ChangeImprovementState(Q_Selected, Q_Measure, Q_Status, Q_IndicativeCost, Q_CostSaving, Q_CO2reduction, Q_SAPchange, Q_EIchange, Q_Cancelled);
                // R follows the standard pattern and is not read again later in this method.
                R_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["R_Selected"]);
                R_Status.Text = ConvertAdapter.ToString(drMeasures["R_Status"]);
                R_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["R_IndicativeCost"]);
                R_CostSaving.Text = ConvertAdapter.ToString(drMeasures["R_CostSaving"]);
                R_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["R_CO2reduction"]);
                R_SAPchange.Text = ConvertAdapter.ToString(drMeasures["R_SAPchange"]);
                R_EIchange.Text = ConvertAdapter.ToString(drMeasures["R_EIchange"]);
                R_Cancelled.Text = ConvertAdapter.ToString(drMeasures["R_Cancelled"]);
                ChangeImprovementState(R_Selected, R_Measure, R_Status, R_IndicativeCost, R_CostSaving, R_CO2reduction, R_SAPchange, R_EIchange, R_Cancelled);
                // Measure S's columns share the S_ prefix with the Scotland potential columns read
                // at the end, such as S_Potential_SAPband. The two groups are told apart only by
                // the rest of the name, so a new S_ measure column must not reuse those names.
                S_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["S_Selected"]);
                S_Status.Text = ConvertAdapter.ToString(drMeasures["S_Status"]);
                S_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["S_IndicativeCost"]);
                S_CostSaving.Text = ConvertAdapter.ToString(drMeasures["S_CostSaving"]);
                S_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["S_CO2reduction"]);
                S_SAPchange.Text = ConvertAdapter.ToString(drMeasures["S_SAPchange"]);
                S_EIchange.Text = ConvertAdapter.ToString(drMeasures["S_EIchange"]);
                S_Cancelled.Text = ConvertAdapter.ToString(drMeasures["S_Cancelled"]);
                ChangeImprovementState(S_Selected, S_Measure, S_Status, S_IndicativeCost, S_CostSaving, S_CO2reduction, S_SAPchange, S_EIchange, S_Cancelled);
                // T is loaded just before its companion T2, and the two read separate T_ and T2_
                // columns.
                T_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["T_Selected"]);
                T_Status.Text = ConvertAdapter.ToString(drMeasures["T_Status"]);
                T_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["T_IndicativeCost"]);
                T_CostSaving.Text = ConvertAdapter.ToString(drMeasures["T_CostSaving"]);
                T_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["T_CO2reduction"]);
                T_SAPchange.Text = ConvertAdapter.ToString(drMeasures["T_SAPchange"]);
                T_EIchange.Text = ConvertAdapter.ToString(drMeasures["T_EIchange"]);
                T_Cancelled.Text = ConvertAdapter.ToString(drMeasures["T_Cancelled"]);
                ChangeImprovementState(T_Selected, T_Measure, T_Status, T_IndicativeCost, T_CostSaving, T_CO2reduction, T_SAPchange, T_EIchange, T_Cancelled);
                // T2_ names do not contain the text T_, so a search for T_ misses them. A change
                // meant for both T and T2 has to be made in each block.
                T2_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["T2_Selected"]);
                T2_Status.Text = ConvertAdapter.ToString(drMeasures["T2_Status"]);
                T2_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["T2_IndicativeCost"]);
                T2_CostSaving.Text = ConvertAdapter.ToString(drMeasures["T2_CostSaving"]);
                T2_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["T2_CO2reduction"]);
                T2_SAPchange.Text = ConvertAdapter.ToString(drMeasures["T2_SAPchange"]);
                T2_EIchange.Text = ConvertAdapter.ToString(drMeasures["T2_EIchange"]);
                T2_Cancelled.Text = ConvertAdapter.ToString(drMeasures["T2_Cancelled"]);
                ChangeImprovementState(T2_Selected, T2_Measure, T2_Status, T2_IndicativeCost, T2_CostSaving, T2_CO2reduction, T2_SAPchange, T2_EIchange, T2_Cancelled);
                // U through Y are plain blocks in alphabetical order. After them the order breaks,
                // with Q2 and J2 placed next.
                U_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["U_Selected"]);
                U_Status.Text = ConvertAdapter.ToString(drMeasures["U_Status"]);
                U_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["U_IndicativeCost"]);
                U_CostSaving.Text = ConvertAdapter.ToString(drMeasures["U_CostSaving"]);
                U_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["U_CO2reduction"]);
                U_SAPchange.Text = ConvertAdapter.ToString(drMeasures["U_SAPchange"]);
                U_EIchange.Text = ConvertAdapter.ToString(drMeasures["U_EIchange"]);
                U_Cancelled.Text = ConvertAdapter.ToString(drMeasures["U_Cancelled"]);
                ChangeImprovementState(U_Selected, U_Measure, U_Status, U_IndicativeCost, U_CostSaving, U_CO2reduction, U_SAPchange, U_EIchange, U_Cancelled);
                // V follows the standard pattern and is not read again later in this method.
                V_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["V_Selected"]);
                V_Status.Text = ConvertAdapter.ToString(drMeasures["V_Status"]);
                V_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["V_IndicativeCost"]);
                V_CostSaving.Text = ConvertAdapter.ToString(drMeasures["V_CostSaving"]);
                V_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["V_CO2reduction"]);
                V_SAPchange.Text = ConvertAdapter.ToString(drMeasures["V_SAPchange"]);
                V_EIchange.Text = ConvertAdapter.ToString(drMeasures["V_EIchange"]);
                V_Cancelled.Text = ConvertAdapter.ToString(drMeasures["V_Cancelled"]);
                ChangeImprovementState(V_Selected, V_Measure, V_Status, V_IndicativeCost, V_CostSaving, V_CO2reduction, V_SAPchange, V_EIchange, V_Cancelled);
                // W follows the standard pattern, including passing W_Measure to
                // ChangeImprovementState without loading it.
                W_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["W_Selected"]);
                W_Status.Text = ConvertAdapter.ToString(drMeasures["W_Status"]);
                W_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["W_IndicativeCost"]);
                W_CostSaving.Text = ConvertAdapter.ToString(drMeasures["W_CostSaving"]);
                W_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["W_CO2reduction"]);
                W_SAPchange.Text = ConvertAdapter.ToString(drMeasures["W_SAPchange"]);
                W_EIchange.Text = ConvertAdapter.ToString(drMeasures["W_EIchange"]);
                W_Cancelled.Text = ConvertAdapter.ToString(drMeasures["W_Cancelled"]);
                ChangeImprovementState(W_Selected, W_Measure, W_Status, W_IndicativeCost, W_CostSaving, W_CO2reduction, W_SAPchange, W_EIchange, W_Cancelled);
                // X follows the standard pattern and is not read again later in this method.
                X_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["X_Selected"]);
                X_Status.Text = ConvertAdapter.ToString(drMeasures["X_Status"]);
                X_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["X_IndicativeCost"]);
                X_CostSaving.Text = ConvertAdapter.ToString(drMeasures["X_CostSaving"]);
                X_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["X_CO2reduction"]);
                X_SAPchange.Text = ConvertAdapter.ToString(drMeasures["X_SAPchange"]);
                X_EIchange.Text = ConvertAdapter.ToString(drMeasures["X_EIchange"]);
                X_Cancelled.Text = ConvertAdapter.ToString(drMeasures["X_Cancelled"]);
                ChangeImprovementState(X_Selected, X_Measure, X_Status, X_IndicativeCost, X_CostSaving, X_CO2reduction, X_SAPchange, X_EIchange, X_Cancelled);
                // Y is the last single-letter measure in the sequence.
                Y_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["Y_Selected"]);
                Y_Status.Text = ConvertAdapter.ToString(drMeasures["Y_Status"]);
                Y_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["Y_IndicativeCost"]);
                Y_CostSaving.Text = ConvertAdapter.ToString(drMeasures["Y_CostSaving"]);
                Y_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["Y_CO2reduction"]);
                Y_SAPchange.Text = ConvertAdapter.ToString(drMeasures["Y_SAPchange"]);
                Y_EIchange.Text = ConvertAdapter.ToString(drMeasures["Y_EIchange"]);
                Y_Cancelled.Text = ConvertAdapter.ToString(drMeasures["Y_Cancelled"]);
                ChangeImprovementState(Y_Selected, Y_Measure, Y_Status, Y_IndicativeCost, Y_CostSaving, Y_CO2reduction, Y_SAPchange, Y_EIchange, Y_Cancelled);
                // Q2 is loaded after Y rather than next to Q. No later step in this method reads
                // Q2's controls, so its position here matters only for when its
                // ChangeImprovementState call runs.
                Q2_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["Q2_Selected"]);
                Q2_Status.Text = ConvertAdapter.ToString(drMeasures["Q2_Status"]);
                Q2_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["Q2_IndicativeCost"]);
                Q2_CostSaving.Text = ConvertAdapter.ToString(drMeasures["Q2_CostSaving"]);
                Q2_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["Q2_CO2reduction"]);
                Q2_SAPchange.Text = ConvertAdapter.ToString(drMeasures["Q2_SAPchange"]);
                Q2_EIchange.Text = ConvertAdapter.ToString(drMeasures["Q2_EIchange"]);
                Q2_Cancelled.Text = ConvertAdapter.ToString(drMeasures["Q2_Cancelled"]);
                ChangeImprovementState(Q2_Selected, Q2_Measure, Q2_Status, Q2_IndicativeCost, Q2_CostSaving, Q2_CO2reduction, Q2_SAPchange, Q2_EIchange, Q2_Cancelled);
                // J2 likewise sits after Q2 rather than next to J, and it has no Affects label.
                J2_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["J2_Selected"]);
                J2_Status.Text = ConvertAdapter.ToString(drMeasures["J2_Status"]);
                J2_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["J2_IndicativeCost"]);
                J2_CostSaving.Text = ConvertAdapter.ToString(drMeasures["J2_CostSaving"]);
                J2_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["J2_CO2reduction"]);
                J2_SAPchange.Text = ConvertAdapter.ToString(drMeasures["J2_SAPchange"]);
                J2_EIchange.Text = ConvertAdapter.ToString(drMeasures["J2_EIchange"]);
                J2_Cancelled.Text = ConvertAdapter.ToString(drMeasures["J2_Cancelled"]);
                ChangeImprovementState(J2_Selected, J2_Measure, J2_Status, J2_IndicativeCost, J2_CostSaving, J2_CO2reduction, J2_SAPchange, J2_EIchange, J2_Cancelled);
                // Z1, Z2 and Z3 close the sequence. Unlike these, A has no A1 block and goes
                // straight from A to A2.
                Z1_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["Z1_Selected"]);
                Z1_Status.Text = ConvertAdapter.ToString(drMeasures["Z1_Status"]);
                Z1_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["Z1_IndicativeCost"]);
                Z1_CostSaving.Text = ConvertAdapter.ToString(drMeasures["Z1_CostSaving"]);
                Z1_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["Z1_CO2reduction"]);
                Z1_SAPchange.Text = ConvertAdapter.ToString(drMeasures["Z1_SAPchange"]);
                Z1_EIchange.Text = ConvertAdapter.ToString(drMeasures["Z1_EIchange"]);
                Z1_Cancelled.Text = ConvertAdapter.ToString(drMeasures["Z1_Cancelled"]);
                ChangeImprovementState(Z1_Selected, Z1_Measure, Z1_Status, Z1_IndicativeCost, Z1_CostSaving, Z1_CO2reduction, Z1_SAPchange, Z1_EIchange, Z1_Cancelled);
                // Z2 follows the standard pattern and is not read again later in this method.
                Z2_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["Z2_Selected"]);
                Z2_Status.Text = ConvertAdapter.ToString(drMeasures["Z2_Status"]);
                Z2_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["Z2_IndicativeCost"]);
                Z2_CostSaving.Text = ConvertAdapter.ToString(drMeasures["Z2_CostSaving"]);
                Z2_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["Z2_CO2reduction"]);
                Z2_SAPchange.Text = ConvertAdapter.ToString(drMeasures["Z2_SAPchange"]);
                Z2_EIchange.Text = ConvertAdapter.ToString(drMeasures["Z2_EIchange"]);
                Z2_Cancelled.Text = ConvertAdapter.ToString(drMeasures["Z2_Cancelled"]);
                ChangeImprovementState(Z2_Selected, Z2_Measure, Z2_Status, Z2_IndicativeCost, Z2_CostSaving, Z2_CO2reduction, Z2_SAPchange, Z2_EIchange, Z2_Cancelled);
                // Z3 is the last measure block. The Affects labels and rating summaries that
                // follow are set only after all thirty-three ChangeImprovementState calls have
                // run.
                Z3_Selected.Checked = ConvertAdapter.ToBoolean(drMeasures["Z3_Selected"]);
                Z3_Status.Text = ConvertAdapter.ToString(drMeasures["Z3_Status"]);
                Z3_IndicativeCost.Text = ConvertAdapter.ToString(drMeasures["Z3_IndicativeCost"]);
                Z3_CostSaving.Text = ConvertAdapter.ToString(drMeasures["Z3_CostSaving"]);
                Z3_CO2reduction.Text = ConvertAdapter.ToString(drMeasures["Z3_CO2reduction"]);
                Z3_SAPchange.Text = ConvertAdapter.ToString(drMeasures["Z3_SAPchange"]);
                Z3_EIchange.Text = ConvertAdapter.ToString(drMeasures["Z3_EIchange"]);
                Z3_Cancelled.Text = ConvertAdapter.ToString(drMeasures["Z3_Cancelled"]);
                ChangeImprovementState(Z3_Selected, Z3_Measure, Z3_Status, Z3_IndicativeCost, Z3_CostSaving, Z3_CO2reduction, Z3_SAPchange, Z3_EIchange, Z3_Cancelled);

                // Only A, B and Q have an Affects label. The other measures have no "_Affects"
                // column read here. A new measure with an Affects label needs its own block like
                // this one.
                A_Affects.Text = ConvertAdapter.ToString(drMeasures["A_Affects"]);
                // The label is shown only when the stored text is non-empty. For an empty value it
                // is hidden rather than shown blank.
                if (A_Affects.Text != "") { A_Affects.Visible = true; }
                else { A_Affects.Visible = false; }
                // This test reads A_Status.Text, which was set from the same row earlier in the
                // method, so the status assignment must stay before this block. The comparison is
                // exact and case-sensitive. Only the two statuses "Recommended" and
                // "Recommendation Cancelled" give black text, and any other value, including an
                // empty one, gives gray.
                if (A_Status.Text == "Recommended" || A_Status.Text == "Recommendation Cancelled") { A_Affects.ForeColor = System.Drawing.Color.Black; }
                else { A_Affects.ForeColor = System.Drawing.Color.Gray; }

                // B_Affects is the second of the three Affects columns, and its visibility and
                // colour rules match those for A.
                B_Affects.Text = ConvertAdapter.ToString(drMeasures["B_Affects"]);
                // Both branches set Visible, so a label hidden for an earlier property with empty
                // text is shown again when the new row has text.
                if (B_Affects.Text != "") { B_Affects.Visible = true; }
                else { B_Affects.Visible = false; }
                // Uses the same colour rule as measure A, based on B_Status.Text, which was set
                // earlier from this row.
                if (B_Status.Text == "Recommended" || B_Status.Text == "Recommendation Cancelled") { B_Affects.ForeColor = System.Drawing.Color.Black; }
                else { B_Affects.ForeColor = System.Drawing.Color.Gray; }

                // Q_Affects is the third and last Affects label set in this method; Q2 has none.
                Q_Affects.Text = ConvertAdapter.ToString(drMeasures["Q_Affects"]);
                // The test compares only with the empty string. For example, an empty Q_Affects
                // value hides the label, while any other text, even a single space, shows it.
                if (Q_Affects.Text != "") { Q_Affects.Visible = true; }
                else { Q_Affects.Visible = false; }
                // Uses the same colour rule as measure A, based on Q_Status.Text, which was set
                // earlier from this row.
                if (Q_Status.Text == "Recommended" || Q_Status.Text == "Recommendation Cancelled") { Q_Affects.ForeColor = System.Drawing.Color.Black; }
                else { Q_Affects.ForeColor = System.Drawing.Color.Gray; }

                // The band and the rating are joined with no separator. For example, a band "C"
                // and a rating "72" display as "SAP Rating : C72". Both parts come from separate
                // columns, so either one can appear alone if the other converts to empty text.
                Current_SAPrating.Text = "SAP Rating : " + ConvertAdapter.ToString(drMeasures["Current_SAPband"]) + ConvertAdapter.ToString(drMeasures["Current_SAPrating"]);
                // The EI caption is built like the SAP caption. For example, band "D" and rating
                // "60" give "EI Rating : D60".
                Current_EIrating.Text = "EI Rating : " + ConvertAdapter.ToString(drMeasures["Current_EIband"]) + ConvertAdapter.ToString(drMeasures["Current_EIrating"]);
                // The CO2 caption uses one column and no band, so it shows only the stored
                // emissions value after the caption text.
                Current_CO2emissions.Text = "CO₂ Emissions : " + ConvertAdapter.ToString(drMeasures["Current_CO2emissions"]);
                // These show the same current values as the labelled captions above, but without
                // the caption text. Both places have to be changed together to keep them in step.
                SAPRatingCurrent.Text = ConvertAdapter.ToString(drMeasures["Current_SAPband"]) + ConvertAdapter.ToString(drMeasures["Current_SAPrating"]);
                // EIRatingCurrent repeats the Current_EI band and rating without the caption, so
                // the same band "D" and rating "60" give "D60".
                EIRatingCurrent.Text = ConvertAdapter.ToString(drMeasures["Current_EIband"]) + ConvertAdapter.ToString(drMeasures["Current_EIrating"]);
                // CO2emissionsCurrent has no caption, so it is blank whenever the column converts
                // to empty text.
                CO2emissionsCurrent.Text = ConvertAdapter.ToString(drMeasures["Current_CO2emissions"]);
                // isScotland chooses which set of potential columns is shown: the plain Potential_
                // columns, or the S_Potential_ columns when it is true. Current and enhanced
                // figures come from the same columns in both cases. The flag must already be set
                // before this method runs, because it is read only here.
                if (!isScotland)
                {
                    // The potential band and rating are joined in the same way as the current
                    // ones. For example, band "B" and rating "85" give "B85".
                    SAPRatingPotential.Text = ConvertAdapter.ToString(drMeasures["Potential_SAPband"]) + ConvertAdapter.ToString(drMeasures["Potential_SAPrating"]);
                    // The EI potential pair is joined in the same way. For example, band "C" and
                    // rating "70" give "C70".
                    EIRatingPotential.Text = ConvertAdapter.ToString(drMeasures["Potential_EIband"]) + ConvertAdapter.ToString(drMeasures["Potential_EIrating"]);
                    // The potential CO2 figure, like the current one, has no band part.
                    CO2emissionsPotential.Text = ConvertAdapter.ToString(drMeasures["Potential_CO2emissions"]);
                }
                else
                {
                    // These are the Scotland potential figures. Like the other figures, the band
                    // is placed directly in front of the rating.
                    SAPRatingPotential.Text = ConvertAdapter.ToString(drMeasures["S_Potential_SAPband"]) + ConvertAdapter.ToString(drMeasures["S_Potential_SAPrating"]);
                    // The Scotland EI potential figure fills the same EIRatingPotential field as
                    // the other branch, so only one set of potential values is on screen at a
                    // time.
                    EIRatingPotential.Text = ConvertAdapter.ToString(drMeasures["S_Potential_EIband"]) + ConvertAdapter.ToString(drMeasures["S_Potential_EIrating"]);
                    // S_Potential_CO2emissions fills the same field as Potential_CO2emissions. The
                    // set of columns not chosen by isScotland is not read at all.
                    CO2emissionsPotential.Text = ConvertAdapter.ToString(drMeasures["S_Potential_CO2emissions"]);
                }
                // Enhanced figures do not depend on isScotland and always come from the Enhanced_
                // columns.
                SAPRatingEnhanced.Text = ConvertAdapter.ToString(drMeasures["Enhanced_SAPband"]) + ConvertAdapter.ToString(drMeasures["Enhanced_SAPrating"]);
                // The enhanced EI figure joins Enhanced_EIband and Enhanced_EIrating with no
                // separator. For example, band "B" and rating "88" give "B88".
                EIRatingEnhanced.Text = ConvertAdapter.ToString(drMeasures["Enhanced_EIband"]) + ConvertAdapter.ToString(drMeasures["Enhanced_EIrating"]);
                // This is the last value read from the row. Any new summary field has to be read
                // above this point, before sqlCloseDR releases the reader.
                CO2emissionsEnhanced.Text = ConvertAdapter.ToString(drMeasures["Enhanced_CO2emissions"]);

                // The reader is closed here, before the connection is closed below. It is reached
                // only when a row was read.
                RdSAP2009.SAP2009sqlInterface.sqlCloseDR(ref drMeasures);
            }


            // This runs whether or not a row was found, so the connection opened at the start of
            // the method is always released on the normal path.
            RdSAP2009.SAP2009sqlInterface.sqlCloseConnection();
        }
    }
}
