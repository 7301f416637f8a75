/*
 * Loads one property's improvement-measure data into this form in a single pass over a data
 * reader. LoadImprovementMeasures opens the reader on P_Improvements_RdSAP, filtered by the
 * intPropertyCode field, and copies columns into controls only if that open succeeds. It fills the
 * per-measure controls for the letters A to V first, handing each letter's group to
 * ChangeImprovementState. It then fills the Affects labels for A, B and Q, the summary rating
 * labels, the region-dependent visibility, and the hidden copies of the current, potential and
 * enhanced values. The reader is closed at the end of the successful branch, after every column
 * read.
 */
using System.Windows.Forms;
using System.Data.SqlClient;
using System.Drawing;

using RdSAP2009;
using Lifespan.Common;

namespace Lifespan
{
    public partial class UserControlRdSAP2009 : UserControl
    {
        /// <summary>
        /// Reads the intPropertyCode field and RegionTextBox.Text, so both must be set before this
        /// is called. It returns nothing and reports no failure: when the reader cannot be opened,
        /// the form keeps whatever it showed before.
        /// </summary>
        public void LoadImprovementMeasures()
        {
            // Set only inside the success branch, from the region text. It picks which potential
            // columns go into the hidden copies and which of the two groups of summary controls is
            // shown.
            bool isScotland;
            // A new interface object is created on each call. It both opens the reader and closes
            // it again at the end of the success branch.
            SAP2005SqlInterface sdi = new SAP2005SqlInterface();
            // Starts as null and is filled through the ref argument of sqlOpenDR. The same
            // variable is passed by ref to sqlCloseDR once all columns have been read.
            SqlDataReader objSQLDR = null;
            // Holds the result of sqlOpenDR and is only used by the test that follows.
            bool rv;

            // The filter is built by joining text, so a property code of 123 gives the condition
            // "PropertyCode = 123". No Read call appears in this method, so every column below
            // comes from whatever row the reader is on when sqlOpenDR returns.
            rv = sdi.sqlOpenDR(ref objSQLDR, "P_Improvements_RdSAP", "", "PropertyCode = " + intPropertyCode);

            // When rv is false nothing below runs, so no text, checkbox, colour or visibility is
            // changed by this call.
            if (rv)
            {
                // The comparison is exact and case-sensitive: only "Scotland" gives true.
                // "scotland", or "Scotland" with a trailing space, gives false, and the England
                // layout is then used.
                isScotland = RegionTextBox.Text == "Scotland";

                // Each measure letter owns a group of controls whose names match its column names,
                // so A_Status is filled from the column A_Status. The checkbox takes a boolean
                // conversion and the other seven controls take string conversions.
                this.A_Selected.Checked = ConvertAdapter.ToBoolean( objSQLDR["A_Selected"]);
                this.A_Status.Text = ConvertAdapter.ToString(objSQLDR["A_Status"]);
                this.A_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["A_IndicativeCost"]);
                this.A_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["A_CostSaving"]);
                this.A_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["A_CO2reduction"]);
                this.A_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["A_SAPchange"]);
                this.A_EIchange.Text = ConvertAdapter.ToString(objSQLDR["A_EIchange"]);
                this.A_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["A_Cancelled"]);
                // Called only after all eight values for the letter are in place, so whatever it
                // works from sees this row's data rather than what was shown before. A_Measure is
                // passed in but is not filled from the reader here.
                ChangeImprovementState(this.A_Selected, this.A_Measure, this.A_Status, this.A_IndicativeCost, this.A_CostSaving, this.A_CO2reduction, this.A_SAPchange, this.A_EIchange, this.A_Cancelled);

                // B repeats the A pattern. Adding a letter needs its eight columns in the result
                // and its nine controls, with the reads placed before that letter's
                // ChangeImprovementState call.
                this.B_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["B_Selected"]);
                this.B_Status.Text = ConvertAdapter.ToString(objSQLDR["B_Status"]);
                this.B_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["B_IndicativeCost"]);
                this.B_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["B_CostSaving"]);
                this.B_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["B_CO2reduction"]);
                this.B_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["B_SAPchange"]);
                this.B_EIchange.Text = ConvertAdapter.ToString(objSQLDR["B_EIchange"]);
                this.B_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["B_Cancelled"]);
                ChangeImprovementState(this.B_Selected, this.B_Measure, this.B_Status, this.B_IndicativeCost, this.B_CostSaving, this.B_CO2reduction, this.B_SAPchange, this.B_EIchange, this.B_Cancelled);


                this.C_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["C_Selected"]);
                this.C_Status.Text = ConvertAdapter.ToString(objSQLDR["C_Status"]);
                this.C_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["C_IndicativeCost"]);
                this.C_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["C_CostSaving"]);
                this.C_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["C_CO2reduction"]);
                this.C_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["C_SAPchange"]);
                this.C_EIchange.Text = ConvertAdapter.ToString(objSQLDR["C_EIchange"]);
                this.C_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["C_Cancelled"]);
                // The argument order is the same for every letter: the checkbox, the Measure
                // control, then the seven text controls in the order they were filled.
                ChangeImprovementState(this.C_Selected, this.C_Measure, this.C_Status, this.C_IndicativeCost, this.C_CostSaving, this.C_CO2reduction, this.C_SAPchange, this.C_EIchange, this.C_Cancelled);

                this.D_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["D_Selected"]);
                this.D_Status.Text = ConvertAdapter.ToString(objSQLDR["D_Status"]);
                this.D_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["D_IndicativeCost"]);
                this.D_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["D_CostSaving"]);
                this.D_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["D_CO2reduction"]);
                this.D_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["D_SAPchange"]);
                this.D_EIchange.Text = ConvertAdapter.ToString(objSQLDR["D_EIchange"]);
                this.D_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["D_Cancelled"]);
                ChangeImprovementState(this.D_Selected, this.D_Measure, this.D_Status, this.D_IndicativeCost, this.D_CostSaving, this.D_CO2reduction, this.D_SAPchange, this.D_EIchange, this.D_Cancelled);

                this.E_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["E_Selected"]);
                this.E_Status.Text = ConvertAdapter.ToString(objSQLDR["E_Status"]);
                this.E_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["E_IndicativeCost"]);
                this.E_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["E_CostSaving"]);
                this.E_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["E_CO2reduction"]);
                this.E_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["E_SAPchange"]);
                this.E_EIchange.Text = ConvertAdapter.ToString(objSQLDR["E_EIchange"]);
                this.E_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["E_Cancelled"]);
                ChangeImprovementState(this.E_Selected, this.E_Measure, this.E_Status, this.E_IndicativeCost, this.E_CostSaving, this.E_CO2reduction, this.E_SAPchange, this.E_EIchange, this.E_Cancelled);

                this.F_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["F_Selected"]);
                this.F_Status.Text = ConvertAdapter.ToString(objSQLDR["F_Status"]);
                this.F_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["F_IndicativeCost"]);
                this.F_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["F_CostSaving"]);
                this.F_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["F_CO2reduction"]);
                this.F_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["F_SAPchange"]);
                this.F_EIchange.Text = ConvertAdapter.ToString(objSQLDR["F_EIchange"]);
                this.F_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["F_Cancelled"]);
                ChangeImprovementState(this.F_Selected, this.F_Measure, this.F_Status, this.F_IndicativeCost, this.F_CostSaving, this.F_CO2reduction, this.F_SAPchange, this.F_EIchange, this.F_Cancelled);

                this.G_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["G_Selected"]);
                this.G_Status.Text = ConvertAdapter.ToString(objSQLDR["G_Status"]);
                this.G_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["G_IndicativeCost"]);
                this.G_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["G_CostSaving"]);
                this.G_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["G_CO2reduction"]);
                this.G_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["G_SAPchange"]);
                this.G_EIchange.Text = ConvertAdapter.ToString(objSQLDR["G_EIchange"]);
                this.G_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["G_Cancelled"]);
                ChangeImprovementState(this.G_Selected, this.G_Measure, this.G_Status, this.G_IndicativeCost, this.G_CostSaving, this.G_CO2reduction, this.G_SAPchange, this.G_EIchange, this.G_Cancelled);

                this.H_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["H_Selected"]);
                this.H_Status.Text = ConvertAdapter.ToString(objSQLDR["H_Status"]);
                this.H_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["H_IndicativeCost"]);
                this.H_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["H_CostSaving"]);
                this.H_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["H_CO2reduction"]);
                this.H_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["H_SAPchange"]);
                this.H_EIchange.Text = ConvertAdapter.ToString(objSQLDR["H_EIchange"]);
                this.H_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["H_Cancelled"]);
                ChangeImprovementState(this.H_Selected, this.H_Measure, this.H_Status, this.H_IndicativeCost, this.H_CostSaving, this.H_CO2reduction, this.H_SAPchange, this.H_EIchange, this.H_Cancelled);

                this.I_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["I_Selected"]);
                this.I_Status.Text = ConvertAdapter.ToString(objSQLDR["I_Status"]);
                this.I_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["I_IndicativeCost"]);
                this.I_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["I_CostSaving"]);
                this.I_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["I_CO2reduction"]);
                this.I_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["I_SAPchange"]);
                this.I_EIchange.Text = ConvertAdapter.ToString(objSQLDR["I_EIchange"]);
                this.I_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["I_Cancelled"]);
                ChangeImprovementState(this.I_Selected, this.I_Measure, this.I_Status, this.I_IndicativeCost, this.I_CostSaving, this.I_CO2reduction, this.I_SAPchange, this.I_EIchange, this.I_Cancelled);

                this.J_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["J_Selected"]);
                this.J_Status.Text = ConvertAdapter.ToString(objSQLDR["J_Status"]);
                this.J_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["J_IndicativeCost"]);
                this.J_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["J_CostSaving"]);
                this.J_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["J_CO2reduction"]);
                this.J_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["J_SAPchange"]);
                this.J_EIchange.Text = ConvertAdapter.ToString(objSQLDR["J_EIchange"]);
                this.J_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["J_Cancelled"]);
                ChangeImprovementState(this.J_Selected, this.J_Measure, this.J_Status, this.J_IndicativeCost, this.J_CostSaving, this.J_CO2reduction, this.J_SAPchange, this.J_EIchange, this.J_Cancelled);

                this.K_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["K_Selected"]);
                this.K_Status.Text = ConvertAdapter.ToString(objSQLDR["K_Status"]);
                this.K_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["K_IndicativeCost"]);
                this.K_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["K_CostSaving"]);
                this.K_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["K_CO2reduction"]);
                this.K_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["K_SAPchange"]);
                this.K_EIchange.Text = ConvertAdapter.ToString(objSQLDR["K_EIchange"]);
                this.K_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["K_Cancelled"]);
                ChangeImprovementState(this.K_Selected, this.K_Measure, this.K_Status, this.K_IndicativeCost, this.K_CostSaving, this.K_CO2reduction, this.K_SAPchange, this.K_EIchange, this.K_Cancelled);

                this.L_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["L_Selected"]);
                this.L_Status.Text = ConvertAdapter.ToString(objSQLDR["L_Status"]);
                this.L_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["L_IndicativeCost"]);
                this.L_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["L_CostSaving"]);
                this.L_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["L_CO2reduction"]);
                this.L_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["L_SAPchange"]);
                this.L_EIchange.Text = ConvertAdapter.ToString(objSQLDR["L_EIchange"]);
                this.L_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["L_Cancelled"]);
                ChangeImprovementState(this.L_Selected, this.L_Measure, this.L_Status, this.L_IndicativeCost, this.L_CostSaving, this.L_CO2reduction, this.L_SAPchange, this.L_EIchange, this.L_Cancelled);

                this.M_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["M_Selected"]);
                this.M_Status.Text = ConvertAdapter.ToString(objSQLDR["M_Status"]);
                this.M_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["M_IndicativeCost"]);
                this.M_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["M_CostSaving"]);
                this.M_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["M_CO2reduction"]);
                this.M_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["M_SAPchange"]);
                this.M_EIchange.Text = ConvertAdapter.ToString(objSQLDR["M_EIchange"]);
                this.M_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["M_Cancelled"]);
                ChangeImprovementState(this.M_Selected, this.M_Measure, this.M_Status, this.M_IndicativeCost, this.M_CostSaving, this.M_CO2reduction, this.M_SAPchange, this.M_EIchange, this.M_Cancelled);

                this.N_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["N_Selected"]);
                this.N_Status.Text = ConvertAdapter.ToString(objSQLDR["N_Status"]);
                this.N_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["N_IndicativeCost"]);
                this.N_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["N_CostSaving"]);
                this.N_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["N_CO2reduction"]);
                this.N_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["N_SAPchange"]);
                this.N_EIchange.Text = ConvertAdapter.ToString(objSQLDR["N_EIchange"]);
                this.N_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["N_Cancelled"]);
                ChangeImprovementState(this.N_Selected, this.N_Measure, this.N_Status, this.N_IndicativeCost, this.N_CostSaving, this.N_CO2reduction, this.N_SAPchange, this.N_EIchange, this.N_Cancelled);

                this.O_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["O_Selected"]);
                this.O_Status.Text = ConvertAdapter.ToString(objSQLDR["O_Status"]);
                this.O_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["O_IndicativeCost"]);
                this.O_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["O_CostSaving"]);
                this.O_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["O_CO2reduction"]);
                this.O_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["O_SAPchange"]);
                this.O_EIchange.Text = ConvertAdapter.ToString(objSQLDR["O_EIchange"]);
                this.O_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["O_Cancelled"]);
                ChangeImprovementState(this.O_Selected, this.O_Measure, this.O_Status, this.O_IndicativeCost, this.O_CostSaving, this.O_CO2reduction, this.O_SAPchange, this.O_EIchange, this.O_Cancelled);

                this.P_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["P_Selected"]);
                this.P_Status.Text = ConvertAdapter.ToString(objSQLDR["P_Status"]);
                this.P_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["P_IndicativeCost"]);
                this.P_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["P_CostSaving"]);
                this.P_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["P_CO2reduction"]);
                this.P_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["P_SAPchange"]);
                this.P_EIchange.Text = ConvertAdapter.ToString(objSQLDR["P_EIchange"]);
                this.P_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["P_Cancelled"]);
                ChangeImprovementState(this.P_Selected, this.P_Measure, this.P_Status, this.P_IndicativeCost, this.P_CostSaving, this.P_CO2reduction, this.P_SAPchange, this.P_EIchange, this.P_Cancelled);

                // Q is one of the three letters, with A and B, whose Affects label is also loaded
                // further down. The Q_Status text read here decides that label's colour.
                this.Q_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["Q_Selected"]);
                this.Q_Status.Text = ConvertAdapter.ToString(objSQLDR["Q_Status"]);
                this.Q_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["Q_IndicativeCost"]);
                this.Q_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["Q_CostSaving"]);
                this.Q_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["Q_CO2reduction"]);
                this.Q_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["Q_SAPchange"]);
                this.Q_EIchange.Text = ConvertAdapter.ToString(objSQLDR["Q_EIchange"]);
                this.Q_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["Q_Cancelled"]);
                ChangeImprovementState(this.Q_Selected, this.Q_Measure, this.Q_Status, this.Q_IndicativeCost, this.Q_CostSaving, this.Q_CO2reduction, this.Q_SAPchange, this.Q_EIchange, this.Q_Cancelled);

                this.R_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["R_Selected"]);
                this.R_Status.Text = ConvertAdapter.ToString(objSQLDR["R_Status"]);
                this.R_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["R_IndicativeCost"]);
                this.R_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["R_CostSaving"]);
                this.R_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["R_CO2reduction"]);
                this.R_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["R_SAPchange"]);
                this.R_EIchange.Text = ConvertAdapter.ToString(objSQLDR["R_EIchange"]);
                this.R_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["R_Cancelled"]);
                ChangeImprovementState(this.R_Selected, this.R_Measure, this.R_Status, this.R_IndicativeCost, this.R_CostSaving, this.R_CO2reduction, this.R_SAPchange, this.R_EIchange, this.R_Cancelled);

                // Here S_ is a measure letter like the others. The S_Potential_ columns read in
                // the summary are a separate group, used for the Scotland layout.
                this.S_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["S_Selected"]);
                this.S_Status.Text = ConvertAdapter.ToString(objSQLDR["S_Status"]);
                this.S_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["S_IndicativeCost"]);
                this.S_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["S_CostSaving"]);
                this.S_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["S_CO2reduction"]);
                this.S_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["S_SAPchange"]);
                this.S_EIchange.Text = ConvertAdapter.ToString(objSQLDR["S_EIchange"]);
                this.S_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["S_Cancelled"]);
                ChangeImprovementState(this.S_Selected, this.S_Measure, this.S_Status, this.S_IndicativeCost, this.S_CostSaving, this.S_CO2reduction, this.S_SAPchange, this.S_EIchange, this.S_Cancelled);

                this.T_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["T_Selected"]);
                this.T_Status.Text = ConvertAdapter.ToString(objSQLDR["T_Status"]);
                this.T_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["T_IndicativeCost"]);
                this.T_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["T_CostSaving"]);
                this.T_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["T_CO2reduction"]);
                this.T_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["T_SAPchange"]);
                this.T_EIchange.Text = ConvertAdapter.ToString(objSQLDR["T_EIchange"]);
                this.T_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["T_Cancelled"]);
                ChangeImprovementState(this.T_Selected, this.T_Measure, this.T_Status, this.T_IndicativeCost, this.T_CostSaving, this.T_CO2reduction, this.T_SAPchange, this.T_EIchange, this.T_Cancelled);

                this.U_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["U_Selected"]);
                this.U_Status.Text = ConvertAdapter.ToString(objSQLDR["U_Status"]);
                this.U_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["U_IndicativeCost"]);
                this.U_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["U_CostSaving"]);
                this.U_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["U_CO2reduction"]);
                this.U_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["U_SAPchange"]);
                this.U_EIchange.Text = ConvertAdapter.ToString(objSQLDR["U_EIchange"]);
                this.U_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["U_Cancelled"]);
                ChangeImprovementState(this.U_Selected, this.U_Measure, this.U_Status, this.U_IndicativeCost, this.U_CostSaving, this.U_CO2reduction, this.U_SAPchange, this.U_EIchange, this.U_Cancelled);

                this.V_Selected.Checked = ConvertAdapter.ToBoolean(objSQLDR["V_Selected"]);
                this.V_Status.Text = ConvertAdapter.ToString(objSQLDR["V_Status"]);
                this.V_IndicativeCost.Text = ConvertAdapter.ToString(objSQLDR["V_IndicativeCost"]);
                this.V_CostSaving.Text = ConvertAdapter.ToString(objSQLDR["V_CostSaving"]);
                this.V_CO2reduction.Text = ConvertAdapter.ToString(objSQLDR["V_CO2reduction"]);
                this.V_SAPchange.Text = ConvertAdapter.ToString(objSQLDR["V_SAPchange"]);
                this.V_EIchange.Text = ConvertAdapter.ToString(objSQLDR["V_EIchange"]);
                this.V_Cancelled.Text = ConvertAdapter.ToString(objSQLDR["V_Cancelled"]);
                // V is the last of the 22 lettered measures, A to V. After its state call, the
                // per-measure section ends.
                ChangeImprovementState(this.V_Selected, this.V_Measure, this.V_Status, this.V_IndicativeCost, this.V_CostSaving, this.V_CO2reduction, this.V_SAPchange, this.V_EIchange, this.V_Cancelled);

                // Affect Improvement Item
                // A
                this.A_Affects.Text = ConvertAdapter.ToString(objSQLDR["A_Affects"]);
                // An Affects label is shown only when its column converts to non-empty text. A
                // value converting to "" hides A_Affects, while any other text, even a single
                // space, shows it.
                if (this.A_Affects.Text != "")
                {
                    this.A_Affects.Visible = true;
                }
                else
                {
                    this.A_Affects.Visible = false;
                }
                // The colour follows the status text already loaded above, so this block must stay
                // after A_Status is set. "Recommended" or "Recommendation Cancelled" gives black;
                // any other text, including empty, gives gray. The colour is set whether or not
                // the label is visible.
                if (this.A_Status.Text == "Recommended" || this.A_Status.Text == "Recommendation Cancelled")
                {
                    this.A_Affects.ForeColor = Color.Black;
                }
                else
                {
                    this.A_Affects.ForeColor = Color.Gray;
                }
                // B
                this.B_Affects.Text = ConvertAdapter.ToString(objSQLDR["B_Affects"]);
                // Same two rules as A: visibility comes from the B_Affects text, and colour comes
                // from B_Status.
                if (this.B_Affects.Text != "")
                {
                    this.B_Affects.Visible = true;
                }
                else
                {
                    this.B_Affects.Visible = false;
                }
                if (this.B_Status.Text == "Recommended" || this.B_Status.Text == "Recommendation Cancelled")
                {
                    this.B_Affects.ForeColor = Color.Black;
                }
                else
                {
                    this.B_Affects.ForeColor = Color.Gray;
                }

                // Q
                this.Q_Affects.Text = ConvertAdapter.ToString(objSQLDR["Q_Affects"]);
                // Q applies the same two checks. No other letter has an Affects label handled in
                // this method.
                if (this.Q_Affects.Text != "")
                {
                    this.Q_Affects.Visible = true;
                }
                else
                {
                    this.Q_Affects.Visible = false;
                }
                if (this.Q_Status.Text == "Recommended" || this.Q_Status.Text == "Recommendation Cancelled")
                {
                    this.Q_Affects.ForeColor = Color.Black;
                }
                else
                {
                    this.Q_Affects.ForeColor = Color.Gray;
                }


                // Summary
                this.Current_SAPrating.Text = "SAP Rating : " + ConvertAdapter.ToString(objSQLDR["Current_SAPband"]) + ConvertAdapter.ToString(objSQLDR["Current_SAPrating"]);
                // Each rating label joins a fixed caption, the band and the rating with no
                // separator. Band "C" and rating "72" give "EI Rating : C72", and the SAP line
                // above follows the same form.
                this.Current_EIrating.Text = "EI Rating : " + ConvertAdapter.ToString(objSQLDR["Current_EIband"]) + ConvertAdapter.ToString(objSQLDR["Current_EIrating"]);
                // The emissions label shows only the column text after its caption; no unit is
                // appended.
                this.Current_CO2emissions.Text = "CO₂ Emissions : " + ConvertAdapter.ToString(objSQLDR["Current_CO2emissions"]);

                // The England potential labels are filled from their columns whatever the region;
                // only their visibility depends on isScotland below.
                this.Potential_SAPrating.Text = "SAP Rating : " + ConvertAdapter.ToString(objSQLDR["Potential_SAPband"]) + ConvertAdapter.ToString(objSQLDR["Potential_SAPrating"]);
                this.Potential_EIrating.Text = "EI Rating : " + ConvertAdapter.ToString(objSQLDR["Potential_EIband"]) + ConvertAdapter.ToString(objSQLDR["Potential_EIrating"]);
                this.Potential_CO2emissions.Text = "CO₂ Emissions : " + ConvertAdapter.ToString(objSQLDR["Potential_CO2emissions"]);

                // These labels are also always filled, from the S_Potential_ columns, but are
                // shown only when the region is Scotland.
                this.S_Potential_SAPrating.Text = "SAP Rating : " + ConvertAdapter.ToString(objSQLDR["S_Potential_SAPband"]) + ConvertAdapter.ToString(objSQLDR["S_Potential_SAPrating"]);
                this.S_Potential_EIrating.Text = "EI Rating : " + ConvertAdapter.ToString(objSQLDR["S_Potential_EIband"]) + ConvertAdapter.ToString(objSQLDR["S_Potential_EIrating"]);
                this.S_Potential_CO2emissions.Text = "CO₂ Emissions : " + ConvertAdapter.ToString(objSQLDR["S_Potential_CO2emissions"]);

                // The enhanced labels are filled and, unlike the two potential groups, are not
                // hidden by region in this method.
                this.Enhanced_SAPrating.Text = "SAP Rating : " + ConvertAdapter.ToString(objSQLDR["Enhanced_SAPband"]) + ConvertAdapter.ToString(objSQLDR["Enhanced_SAPrating"]);
                this.Enhanced_EIrating.Text = "EI Rating : " + ConvertAdapter.ToString(objSQLDR["Enhanced_EIband"]) + ConvertAdapter.ToString(objSQLDR["Enhanced_EIrating"]);
                this.Enhanced_CO2emissions.Text = "CO₂ Emissions : " + ConvertAdapter.ToString(objSQLDR["Enhanced_CO2emissions"]);

                // show/hide combined box
                dlEnglandTop.Visible = !isScotland;
                // Each control in this group takes !isScotland and each in the group below takes
                // isScotland, so exactly one of the two six-control groups is visible after
                // loading.
                lblPotential.Visible = !isScotland;
                Potential_SAPrating.Visible = !isScotland;
                Potential_EIrating.Visible = !isScotland;
                Potential_CO2emissions.Visible = !isScotland;
                dlEnglandBottom.Visible = !isScotland;

                // Mirror of the England group. A control added to either group needs the opposite
                // assignment in the other, or both could show together.
                dlScotlandTop.Visible = isScotland;
                lblS_Potential.Visible = isScotland;
                S_Potential_SAPrating.Visible = isScotland;
                S_Potential_EIrating.Visible = isScotland;
                S_Potential_CO2emissions.Visible = isScotland;
                dlScotlandBottom.Visible = isScotland;

                // clone values so when Potential is disabled we have a copy in hidden field
                SAPRatingCurrent.Text = ConvertAdapter.ToString(objSQLDR["Current_SAPband"]) + ConvertAdapter.ToString(objSQLDR["Current_SAPrating"]);
                // The hidden copies hold the same joined band-and-rating string as the visible
                // labels but without the caption, for example "C72" rather than "SAP Rating :
                // C72".
                EIRatingCurrent.Text = ConvertAdapter.ToString(objSQLDR["Current_EIband"]) + ConvertAdapter.ToString(objSQLDR["Current_EIrating"]);
                CO2emissionsCurrent.Text = ConvertAdapter.ToString(objSQLDR["Current_CO2emissions"]);

                // The visible labels are filled from both column sets, but the hidden potential
                // copies take one set only, chosen by region.
                if (!isScotland)
                {
                    SAPRatingPotential.Text = ConvertAdapter.ToString(objSQLDR["Potential_SAPband"]) + ConvertAdapter.ToString(objSQLDR["Potential_SAPrating"]);
                    EIRatingPotential.Text = ConvertAdapter.ToString(objSQLDR["Potential_EIband"]) + ConvertAdapter.ToString(objSQLDR["Potential_EIrating"]);
                    CO2emissionsPotential.Text = ConvertAdapter.ToString(objSQLDR["Potential_CO2emissions"]);
                }
                else
                {
                    // In the Scotland case these are the same S_Potential_ values that the visible
                    // Scotland labels show.
                    SAPRatingPotential.Text = ConvertAdapter.ToString(objSQLDR["S_Potential_SAPband"]) + ConvertAdapter.ToString(objSQLDR["S_Potential_SAPrating"]);
                    EIRatingPotential.Text = ConvertAdapter.ToString(objSQLDR["S_Potential_EIband"]) + ConvertAdapter.ToString(objSQLDR["S_Potential_EIrating"]);
                    CO2emissionsPotential.Text = ConvertAdapter.ToString(objSQLDR["S_Potential_CO2emissions"]);
                }

                // The enhanced copies do not depend on region and come from the same columns as
                // the enhanced labels.
                SAPRatingEnhanced.Text = ConvertAdapter.ToString(objSQLDR["Enhanced_SAPband"]) + ConvertAdapter.ToString(objSQLDR["Enhanced_SAPrating"]);
                EIRatingEnhanced.Text = ConvertAdapter.ToString(objSQLDR["Enhanced_EIband"]) + ConvertAdapter.ToString(objSQLDR["Enhanced_EIrating"]);
                CO2emissionsEnhanced.Text = ConvertAdapter.ToString(objSQLDR["Enhanced_CO2emissions"]);

                // Closes the reader after the last column read, so any new column read must be
                // placed above this call. It runs only in the success branch.
                sdi.sqlCloseDR(ref objSQLDR);
            } //End If
        }

    }
}
