/*
 * Holds one flat record of public fields and gives it copying, cloning and value equality. The
 * fields are two integer codes, twenty-two lettered groups A to V of per-item figures and flags,
 * and four eight-field summary groups named Current, S_Potential, Potential and Enhanced. The copy
 * constructor reads each field of a source instance into a new one, and Clone simply calls that
 * constructor to satisfy ICloneable. Equals walks the same fields in the same order and returns
 * false at the first difference. GetHashCode reads only PropertyCode and EnergyCode, which Equals
 * also compares, so two equal instances always hash alike; no call order or shared state is
 * involved.
 */
using System;

namespace Lifespan
{
    /// <summary>
    /// Class containing a copy of the improvements data structure.
    /// </summary>
    public class RdSap2009_991ImprovementsLh : ICloneable
    {
        #region RdSap2009_991ImprovementsLh

        /// <summary>
        /// Empty Constructor
        /// </summary>
        public RdSap2009_991ImprovementsLh()
        {
        }

        /// <summary>
        /// Copy Constructor
        /// </summary>
        /// <param name="o"></param>
        public RdSap2009_991ImprovementsLh(RdSap2009_991ImprovementsLh o)
        {
            #region Copy Fields
            // A null argument throws NullReferenceException at this first read of o, before the
            // constructor returns, so no half-filled instance reaches the caller. Every field is
            // an int, double, bool or string, so plain assignment is enough for an independent
            // copy. Value types are duplicated outright, and strings, though the reference is
            // shared, are immutable in .NET, so later edits to a field on either instance never
            // show on the other.
            this.PropertyCode= o.PropertyCode;

            // PropertyCode and EnergyCode are the only inputs to GetHashCode, so copying both
            // keeps a clone in the same hash bucket as its source. For example, codes 1000 and 7
            // give 31007 for both instances.
            this.EnergyCode= o.EnergyCode;

            // Group A is copied in the same field order as its declaration. That order is record
            // number, SAP and EI values, ratings and bands, emissions and energy cost, indicative
            // cost, saving, reduction, the two change figures, then Selected, Status and
            // Cancelled. Every later lettered block repeats this order, so a skipped or swapped
            // assignment shows up when two blocks are read side by side.
            this.A_RecNumber= o.A_RecNumber;

            this.A_SAPvalue= o.A_SAPvalue;

            this.A_EIvalue= o.A_EIvalue;

            // The int rating and the double SAPvalue two lines above are copied separately.
            // Nothing here keeps them consistent with each other, so the copy reproduces whatever
            // pair the source held, matching or not.
            this.A_SAPrating= o.A_SAPrating;

            this.A_EIrating= o.A_EIrating;

            // On a source built with the empty constructor, band strings are still null.
            // Assignment carries the null across unchanged, and Equals later treats two nulls as
            // equal, so a fresh instance and its copy compare equal.
            this.A_SAPband= o.A_SAPband;

            this.A_EIband= o.A_EIband;

            this.A_CO2emissions= o.A_CO2emissions;

            this.A_EnergyCost= o.A_EnergyCost;

            // IndicativeCost is text, not a number like the neighbouring cost fields. It is copied
            // verbatim, and Equals compares it character by character, so "100" and "100.00" count
            // as different values.
            this.A_IndicativeCost= o.A_IndicativeCost;

            // CostSaving is an int while the other money-like fields are doubles or text, so it
            // can hold no fractional part; the whole number moves across unchanged.
            this.A_CostSaving= o.A_CostSaving;

            this.A_CO2reduction= o.A_CO2reduction;

            this.A_SAPchange= o.A_SAPchange;

            this.A_EIchange= o.A_EIchange;

            // Selected is the only bool in each lettered group and defaults to false, whereas
            // Status and Cancelled, copied next, are strings that default to null.
            this.A_Selected= o.A_Selected;

            this.A_Status= o.A_Status;

            this.A_Cancelled= o.A_Cancelled;

            // Only groups A, B and Q declare an Affects field, so only those three blocks end with
            // this extra assignment. The other nineteen lettered blocks stop at Cancelled.
            this.A_Affects= o.A_Affects;

            // Group B repeats group A's layout exactly, including the trailing Affects field, so
            // its block has the same eighteen assignments in the same order.
            this.B_RecNumber= o.B_RecNumber;

            this.B_SAPvalue= o.B_SAPvalue;

            this.B_EIvalue= o.B_EIvalue;

            this.B_SAPrating= o.B_SAPrating;

            this.B_EIrating= o.B_EIrating;

            this.B_SAPband= o.B_SAPband;

            this.B_EIband= o.B_EIband;

            this.B_CO2emissions= o.B_CO2emissions;

            this.B_EnergyCost= o.B_EnergyCost;

            this.B_IndicativeCost= o.B_IndicativeCost;

            this.B_CostSaving= o.B_CostSaving;

            this.B_CO2reduction= o.B_CO2reduction;

            this.B_SAPchange= o.B_SAPchange;

            this.B_EIchange= o.B_EIchange;

            this.B_Selected= o.B_Selected;

            this.B_Status= o.B_Status;

            this.B_Cancelled= o.B_Cancelled;

            // B_Affects is the last Affects copy until group Q. A string field added to another
            // group must get its own assignment here, or clones will silently carry null for it.
            this.B_Affects= o.B_Affects;

            // From group C onward each block has seventeen assignments, Q excepted. C_Cancelled is
            // followed directly by D_RecNumber because group C has no Affects field.
            this.C_RecNumber= o.C_RecNumber;

            this.C_SAPvalue= o.C_SAPvalue;

            this.C_EIvalue= o.C_EIvalue;

            this.C_SAPrating= o.C_SAPrating;

            this.C_EIrating= o.C_EIrating;

            this.C_SAPband= o.C_SAPband;

            this.C_EIband= o.C_EIband;

            this.C_CO2emissions= o.C_CO2emissions;

            this.C_EnergyCost= o.C_EnergyCost;

            this.C_IndicativeCost= o.C_IndicativeCost;

            this.C_CostSaving= o.C_CostSaving;

            this.C_CO2reduction= o.C_CO2reduction;

            this.C_SAPchange= o.C_SAPchange;

            this.C_EIchange= o.C_EIchange;

            this.C_Selected= o.C_Selected;

            this.C_Status= o.C_Status;

            this.C_Cancelled= o.C_Cancelled;

            this.D_RecNumber= o.D_RecNumber;

            this.D_SAPvalue= o.D_SAPvalue;

            this.D_EIvalue= o.D_EIvalue;

            this.D_SAPrating= o.D_SAPrating;

            this.D_EIrating= o.D_EIrating;

            this.D_SAPband= o.D_SAPband;

            this.D_EIband= o.D_EIband;

            this.D_CO2emissions= o.D_CO2emissions;

            this.D_EnergyCost= o.D_EnergyCost;

            this.D_IndicativeCost= o.D_IndicativeCost;

            this.D_CostSaving= o.D_CostSaving;

            this.D_CO2reduction= o.D_CO2reduction;

            this.D_SAPchange= o.D_SAPchange;

            this.D_EIchange= o.D_EIchange;

            this.D_Selected= o.D_Selected;

            this.D_Status= o.D_Status;

            this.D_Cancelled= o.D_Cancelled;

            this.E_RecNumber= o.E_RecNumber;

            this.E_SAPvalue= o.E_SAPvalue;

            this.E_EIvalue= o.E_EIvalue;

            this.E_SAPrating= o.E_SAPrating;

            this.E_EIrating= o.E_EIrating;

            this.E_SAPband= o.E_SAPband;

            this.E_EIband= o.E_EIband;

            this.E_CO2emissions= o.E_CO2emissions;

            this.E_EnergyCost= o.E_EnergyCost;

            this.E_IndicativeCost= o.E_IndicativeCost;

            this.E_CostSaving= o.E_CostSaving;

            this.E_CO2reduction= o.E_CO2reduction;

            this.E_SAPchange= o.E_SAPchange;

            this.E_EIchange= o.E_EIchange;

            this.E_Selected= o.E_Selected;

            this.E_Status= o.E_Status;

            this.E_Cancelled= o.E_Cancelled;

            // Group F, like every lettered group, copies two int-rating fields and two string-band
            // fields beside the double values, so the mix of types per block stays the same
            // throughout.
            this.F_RecNumber= o.F_RecNumber;

            this.F_SAPvalue= o.F_SAPvalue;

            this.F_EIvalue= o.F_EIvalue;

            this.F_SAPrating= o.F_SAPrating;

            this.F_EIrating= o.F_EIrating;

            this.F_SAPband= o.F_SAPband;

            this.F_EIband= o.F_EIband;

            this.F_CO2emissions= o.F_CO2emissions;

            this.F_EnergyCost= o.F_EnergyCost;

            this.F_IndicativeCost= o.F_IndicativeCost;

            this.F_CostSaving= o.F_CostSaving;

            this.F_CO2reduction= o.F_CO2reduction;

            this.F_SAPchange= o.F_SAPchange;

            this.F_EIchange= o.F_EIchange;

            this.F_Selected= o.F_Selected;

            this.F_Status= o.F_Status;

            this.F_Cancelled= o.F_Cancelled;

            this.G_RecNumber= o.G_RecNumber;

            this.G_SAPvalue= o.G_SAPvalue;

            this.G_EIvalue= o.G_EIvalue;

            this.G_SAPrating= o.G_SAPrating;

            this.G_EIrating= o.G_EIrating;

            this.G_SAPband= o.G_SAPband;

            this.G_EIband= o.G_EIband;

            this.G_CO2emissions= o.G_CO2emissions;

            this.G_EnergyCost= o.G_EnergyCost;

            this.G_IndicativeCost= o.G_IndicativeCost;

            this.G_CostSaving= o.G_CostSaving;

            this.G_CO2reduction= o.G_CO2reduction;

            this.G_SAPchange= o.G_SAPchange;

            this.G_EIchange= o.G_EIchange;

            this.G_Selected= o.G_Selected;

            this.G_Status= o.G_Status;

            this.G_Cancelled= o.G_Cancelled;

            this.H_RecNumber= o.H_RecNumber;

            this.H_SAPvalue= o.H_SAPvalue;

            this.H_EIvalue= o.H_EIvalue;

            this.H_SAPrating= o.H_SAPrating;

            this.H_EIrating= o.H_EIrating;

            this.H_SAPband= o.H_SAPband;

            this.H_EIband= o.H_EIband;

            this.H_CO2emissions= o.H_CO2emissions;

            this.H_EnergyCost= o.H_EnergyCost;

            this.H_IndicativeCost= o.H_IndicativeCost;

            this.H_CostSaving= o.H_CostSaving;

            this.H_CO2reduction= o.H_CO2reduction;

            this.H_SAPchange= o.H_SAPchange;

            this.H_EIchange= o.H_EIchange;

            this.H_Selected= o.H_Selected;

            this.H_Status= o.H_Status;

            this.H_Cancelled= o.H_Cancelled;

            this.I_RecNumber= o.I_RecNumber;

            this.I_SAPvalue= o.I_SAPvalue;

            this.I_EIvalue= o.I_EIvalue;

            this.I_SAPrating= o.I_SAPrating;

            this.I_EIrating= o.I_EIrating;

            this.I_SAPband= o.I_SAPband;

            this.I_EIband= o.I_EIband;

            this.I_CO2emissions= o.I_CO2emissions;

            this.I_EnergyCost= o.I_EnergyCost;

            this.I_IndicativeCost= o.I_IndicativeCost;

            this.I_CostSaving= o.I_CostSaving;

            this.I_CO2reduction= o.I_CO2reduction;

            this.I_SAPchange= o.I_SAPchange;

            this.I_EIchange= o.I_EIchange;

            this.I_Selected= o.I_Selected;

            this.I_Status= o.I_Status;

            this.I_Cancelled= o.I_Cancelled;

            // Group J is copied exactly like the groups before it. The constructor does no
            // checking or conversion anywhere, so out-of-range or inconsistent values in the
            // source pass straight into the copy.
            this.J_RecNumber= o.J_RecNumber;

            this.J_SAPvalue= o.J_SAPvalue;

            this.J_EIvalue= o.J_EIvalue;

            this.J_SAPrating= o.J_SAPrating;

            this.J_EIrating= o.J_EIrating;

            this.J_SAPband= o.J_SAPband;

            this.J_EIband= o.J_EIband;

            this.J_CO2emissions= o.J_CO2emissions;

            this.J_EnergyCost= o.J_EnergyCost;

            this.J_IndicativeCost= o.J_IndicativeCost;

            this.J_CostSaving= o.J_CostSaving;

            this.J_CO2reduction= o.J_CO2reduction;

            this.J_SAPchange= o.J_SAPchange;

            this.J_EIchange= o.J_EIchange;

            this.J_Selected= o.J_Selected;

            this.J_Status= o.J_Status;

            this.J_Cancelled= o.J_Cancelled;

            this.K_RecNumber= o.K_RecNumber;

            this.K_SAPvalue= o.K_SAPvalue;

            this.K_EIvalue= o.K_EIvalue;

            this.K_SAPrating= o.K_SAPrating;

            this.K_EIrating= o.K_EIrating;

            this.K_SAPband= o.K_SAPband;

            this.K_EIband= o.K_EIband;

            this.K_CO2emissions= o.K_CO2emissions;

            this.K_EnergyCost= o.K_EnergyCost;

            this.K_IndicativeCost= o.K_IndicativeCost;

            this.K_CostSaving= o.K_CostSaving;

            this.K_CO2reduction= o.K_CO2reduction;

            this.K_SAPchange= o.K_SAPchange;

            this.K_EIchange= o.K_EIchange;

            this.K_Selected= o.K_Selected;

            this.K_Status= o.K_Status;

            this.K_Cancelled= o.K_Cancelled;

            this.L_RecNumber= o.L_RecNumber;

            this.L_SAPvalue= o.L_SAPvalue;

            this.L_EIvalue= o.L_EIvalue;

            this.L_SAPrating= o.L_SAPrating;

            this.L_EIrating= o.L_EIrating;

            this.L_SAPband= o.L_SAPband;

            this.L_EIband= o.L_EIband;

            this.L_CO2emissions= o.L_CO2emissions;

            this.L_EnergyCost= o.L_EnergyCost;

            this.L_IndicativeCost= o.L_IndicativeCost;

            this.L_CostSaving= o.L_CostSaving;

            this.L_CO2reduction= o.L_CO2reduction;

            this.L_SAPchange= o.L_SAPchange;

            this.L_EIchange= o.L_EIchange;

            this.L_Selected= o.L_Selected;

            this.L_Status= o.L_Status;

            this.L_Cancelled= o.L_Cancelled;

            this.M_RecNumber= o.M_RecNumber;

            this.M_SAPvalue= o.M_SAPvalue;

            this.M_EIvalue= o.M_EIvalue;

            this.M_SAPrating= o.M_SAPrating;

            this.M_EIrating= o.M_EIrating;

            this.M_SAPband= o.M_SAPband;

            this.M_EIband= o.M_EIband;

            this.M_CO2emissions= o.M_CO2emissions;

            this.M_EnergyCost= o.M_EnergyCost;

            this.M_IndicativeCost= o.M_IndicativeCost;

            this.M_CostSaving= o.M_CostSaving;

            this.M_CO2reduction= o.M_CO2reduction;

            this.M_SAPchange= o.M_SAPchange;

            this.M_EIchange= o.M_EIchange;

            this.M_Selected= o.M_Selected;

            this.M_Status= o.M_Status;

            this.M_Cancelled= o.M_Cancelled;

            this.N_RecNumber= o.N_RecNumber;

            this.N_SAPvalue= o.N_SAPvalue;

            this.N_EIvalue= o.N_EIvalue;

            this.N_SAPrating= o.N_SAPrating;

            this.N_EIrating= o.N_EIrating;

            this.N_SAPband= o.N_SAPband;

            this.N_EIband= o.N_EIband;

            this.N_CO2emissions= o.N_CO2emissions;

            this.N_EnergyCost= o.N_EnergyCost;

            this.N_IndicativeCost= o.N_IndicativeCost;

            this.N_CostSaving= o.N_CostSaving;

            this.N_CO2reduction= o.N_CO2reduction;

            this.N_SAPchange= o.N_SAPchange;

            this.N_EIchange= o.N_EIchange;

            this.N_Selected= o.N_Selected;

            this.N_Status= o.N_Status;

            this.N_Cancelled= o.N_Cancelled;

            this.O_RecNumber= o.O_RecNumber;

            this.O_SAPvalue= o.O_SAPvalue;

            this.O_EIvalue= o.O_EIvalue;

            this.O_SAPrating= o.O_SAPrating;

            this.O_EIrating= o.O_EIrating;

            this.O_SAPband= o.O_SAPband;

            this.O_EIband= o.O_EIband;

            this.O_CO2emissions= o.O_CO2emissions;

            this.O_EnergyCost= o.O_EnergyCost;

            this.O_IndicativeCost= o.O_IndicativeCost;

            this.O_CostSaving= o.O_CostSaving;

            this.O_CO2reduction= o.O_CO2reduction;

            this.O_SAPchange= o.O_SAPchange;

            this.O_EIchange= o.O_EIchange;

            this.O_Selected= o.O_Selected;

            this.O_Status= o.O_Status;

            this.O_Cancelled= o.O_Cancelled;

            this.P_RecNumber= o.P_RecNumber;

            this.P_SAPvalue= o.P_SAPvalue;

            this.P_EIvalue= o.P_EIvalue;

            this.P_SAPrating= o.P_SAPrating;

            this.P_EIrating= o.P_EIrating;

            this.P_SAPband= o.P_SAPband;

            this.P_EIband= o.P_EIband;

            this.P_CO2emissions= o.P_CO2emissions;

            this.P_EnergyCost= o.P_EnergyCost;

            this.P_IndicativeCost= o.P_IndicativeCost;

            this.P_CostSaving= o.P_CostSaving;

            this.P_CO2reduction= o.P_CO2reduction;

            this.P_SAPchange= o.P_SAPchange;

            this.P_EIchange= o.P_EIchange;

            this.P_Selected= o.P_Selected;

            this.P_Status= o.P_Status;

            this.P_Cancelled= o.P_Cancelled;

            // Group Q is the third and last group that carries an Affects field, so its block ends
            // one assignment later than its neighbours P and R.
            this.Q_RecNumber= o.Q_RecNumber;

            this.Q_SAPvalue= o.Q_SAPvalue;

            this.Q_EIvalue= o.Q_EIvalue;

            this.Q_SAPrating= o.Q_SAPrating;

            this.Q_EIrating= o.Q_EIrating;

            this.Q_SAPband= o.Q_SAPband;

            this.Q_EIband= o.Q_EIband;

            this.Q_CO2emissions= o.Q_CO2emissions;

            this.Q_EnergyCost= o.Q_EnergyCost;

            this.Q_IndicativeCost= o.Q_IndicativeCost;

            this.Q_CostSaving= o.Q_CostSaving;

            this.Q_CO2reduction= o.Q_CO2reduction;

            this.Q_SAPchange= o.Q_SAPchange;

            this.Q_EIchange= o.Q_EIchange;

            this.Q_Selected= o.Q_Selected;

            this.Q_Status= o.Q_Status;

            this.Q_Cancelled= o.Q_Cancelled;

            // Q_Affects closes the only block after B with an eighteenth assignment. Group R that
            // follows returns to the seventeen-field layout.
            this.Q_Affects= o.Q_Affects;

            this.R_RecNumber= o.R_RecNumber;

            this.R_SAPvalue= o.R_SAPvalue;

            this.R_EIvalue= o.R_EIvalue;

            this.R_SAPrating= o.R_SAPrating;

            this.R_EIrating= o.R_EIrating;

            this.R_SAPband= o.R_SAPband;

            this.R_EIband= o.R_EIband;

            this.R_CO2emissions= o.R_CO2emissions;

            this.R_EnergyCost= o.R_EnergyCost;

            this.R_IndicativeCost= o.R_IndicativeCost;

            this.R_CostSaving= o.R_CostSaving;

            this.R_CO2reduction= o.R_CO2reduction;

            this.R_SAPchange= o.R_SAPchange;

            this.R_EIchange= o.R_EIchange;

            this.R_Selected= o.R_Selected;

            this.R_Status= o.R_Status;

            this.R_Cancelled= o.R_Cancelled;

            // Group S is a lettered group and is separate from the S_Potential summary group
            // copied further down. S_SAPvalue and S_Potential_SAPvalue are different fields, so
            // edits must target the right prefix.
            this.S_RecNumber= o.S_RecNumber;

            this.S_SAPvalue= o.S_SAPvalue;

            this.S_EIvalue= o.S_EIvalue;

            this.S_SAPrating= o.S_SAPrating;

            this.S_EIrating= o.S_EIrating;

            this.S_SAPband= o.S_SAPband;

            this.S_EIband= o.S_EIband;

            this.S_CO2emissions= o.S_CO2emissions;

            this.S_EnergyCost= o.S_EnergyCost;

            this.S_IndicativeCost= o.S_IndicativeCost;

            this.S_CostSaving= o.S_CostSaving;

            this.S_CO2reduction= o.S_CO2reduction;

            this.S_SAPchange= o.S_SAPchange;

            this.S_EIchange= o.S_EIchange;

            this.S_Selected= o.S_Selected;

            this.S_Status= o.S_Status;

            this.S_Cancelled= o.S_Cancelled;

            this.T_RecNumber= o.T_RecNumber;

            this.T_SAPvalue= o.T_SAPvalue;

            this.T_EIvalue= o.T_EIvalue;

            this.T_SAPrating= o.T_SAPrating;

            this.T_EIrating= o.T_EIrating;

            this.T_SAPband= o.T_SAPband;

            this.T_EIband= o.T_EIband;

            this.T_CO2emissions= o.T_CO2emissions;

            this.T_EnergyCost= o.T_EnergyCost;

            this.T_IndicativeCost= o.T_IndicativeCost;

            this.T_CostSaving= o.T_CostSaving;

            this.T_CO2reduction= o.T_CO2reduction;

            this.T_SAPchange= o.T_SAPchange;

            this.T_EIchange= o.T_EIchange;

            this.T_Selected= o.T_Selected;

            this.T_Status= o.T_Status;

            this.T_Cancelled= o.T_Cancelled;

            this.U_RecNumber= o.U_RecNumber;

            this.U_SAPvalue= o.U_SAPvalue;

            this.U_EIvalue= o.U_EIvalue;

            this.U_SAPrating= o.U_SAPrating;

            this.U_EIrating= o.U_EIrating;

            this.U_SAPband= o.U_SAPband;

            this.U_EIband= o.U_EIband;

            this.U_CO2emissions= o.U_CO2emissions;

            this.U_EnergyCost= o.U_EnergyCost;

            this.U_IndicativeCost= o.U_IndicativeCost;

            this.U_CostSaving= o.U_CostSaving;

            this.U_CO2reduction= o.U_CO2reduction;

            this.U_SAPchange= o.U_SAPchange;

            this.U_EIchange= o.U_EIchange;

            this.U_Selected= o.U_Selected;

            this.U_Status= o.U_Status;

            this.U_Cancelled= o.U_Cancelled;

            // Group V is the last of the twenty-two lettered groups. After its Cancelled field the
            // copy moves to the four summary groups, which use a different field order.
            this.V_RecNumber= o.V_RecNumber;

            this.V_SAPvalue= o.V_SAPvalue;

            this.V_EIvalue= o.V_EIvalue;

            this.V_SAPrating= o.V_SAPrating;

            this.V_EIrating= o.V_EIrating;

            this.V_SAPband= o.V_SAPband;

            this.V_EIband= o.V_EIband;

            this.V_CO2emissions= o.V_CO2emissions;

            this.V_EnergyCost= o.V_EnergyCost;

            this.V_IndicativeCost= o.V_IndicativeCost;

            this.V_CostSaving= o.V_CostSaving;

            this.V_CO2reduction= o.V_CO2reduction;

            this.V_SAPchange= o.V_SAPchange;

            this.V_EIchange= o.V_EIchange;

            this.V_Selected= o.V_Selected;

            this.V_Status= o.V_Status;

            this.V_Cancelled= o.V_Cancelled;

            // The four summary groups each hold eight fields in the order SAPvalue, SAPrating,
            // SAPband, EIvalue, EIrating, EIband, CO2emissions, EnergyCost. This groups all SAP
            // fields before all EI fields, unlike the lettered groups, which alternate SAP and EI.
            this.Current_SAPvalue= o.Current_SAPvalue;

            this.Current_SAPrating= o.Current_SAPrating;

            this.Current_SAPband= o.Current_SAPband;

            this.Current_EIvalue= o.Current_EIvalue;

            this.Current_EIrating= o.Current_EIrating;

            this.Current_EIband= o.Current_EIband;

            this.Current_CO2emissions= o.Current_CO2emissions;

            this.Current_EnergyCost= o.Current_EnergyCost;

            // S_Potential fields follow Current with the same eight-field layout; the name shares
            // the letter S with lettered group S but is an independent set of fields.
            this.S_Potential_SAPvalue= o.S_Potential_SAPvalue;

            this.S_Potential_SAPrating= o.S_Potential_SAPrating;

            this.S_Potential_SAPband= o.S_Potential_SAPband;

            this.S_Potential_EIvalue= o.S_Potential_EIvalue;

            this.S_Potential_EIrating= o.S_Potential_EIrating;

            this.S_Potential_EIband= o.S_Potential_EIband;

            this.S_Potential_CO2emissions= o.S_Potential_CO2emissions;

            this.S_Potential_EnergyCost= o.S_Potential_EnergyCost;

            // Potential repeats the eight-field summary layout; none of these values is derived
            // from the lettered groups here, they are copied as stored.
            this.Potential_SAPvalue= o.Potential_SAPvalue;

            this.Potential_SAPrating= o.Potential_SAPrating;

            this.Potential_SAPband= o.Potential_SAPband;

            this.Potential_EIvalue= o.Potential_EIvalue;

            this.Potential_EIrating= o.Potential_EIrating;

            this.Potential_EIband= o.Potential_EIband;

            this.Potential_CO2emissions= o.Potential_CO2emissions;

            this.Potential_EnergyCost= o.Potential_EnergyCost;

            // Enhanced is the fourth and last summary group, copied in the same eight-field order
            // as the other three.
            this.Enhanced_SAPvalue= o.Enhanced_SAPvalue;

            this.Enhanced_SAPrating= o.Enhanced_SAPrating;

            this.Enhanced_SAPband= o.Enhanced_SAPband;

            this.Enhanced_EIvalue= o.Enhanced_EIvalue;

            this.Enhanced_EIrating= o.Enhanced_EIrating;

            this.Enhanced_EIband= o.Enhanced_EIband;

            this.Enhanced_CO2emissions= o.Enhanced_CO2emissions;

            // Enhanced_EnergyCost is the final assignment. A field appended to the Fields region
            // needs a matching line here, another comparison in Equals, and nothing in GetHashCode
            // unless it should join the hash.
            this.Enhanced_EnergyCost= o.Enhanced_EnergyCost;
            #endregion
        }

        /// <summary>
        /// Clone function
        /// </summary>
        /// <returns></returns>
        public object Clone()
        {
            // Creating the clone through the copy constructor means Clone and direct copying
            // always produce the same result. The return type is object, as ICloneable requires,
            // so callers cast it back to RdSap2009_991ImprovementsLh. The clone compares equal to
            // its source through Equals unless some double field holds NaN.
            return new RdSap2009_991ImprovementsLh(this);
        }

        /// <summary>
        /// Equals function
        /// </summary>
        /// <param name="obj"></param>
        /// <returns></returns>
        public override bool Equals(object obj)
        {
            // Without this check a null obj would pass the cast below, because casting null to a
            // class succeeds, and the first field read would then throw NullReferenceException
            // instead of returning false.
            if (obj == null)
            {
                return false;
            }

            // o is declared before the try block so that it stays in scope for the long run of
            // field comparisons after the cast.
            RdSap2009_991ImprovementsLh o;
            // The cast throws InvalidCastException for any object that is not this class or
            // derived from it. That exception is what routes mismatched types to the false result
            // below.
            try
            {
                // An instance of a class derived from this one passes the cast and is then judged
                // only on the fields declared here.
                o = (RdSap2009_991ImprovementsLh)obj;
            }
            catch
            {
                // The bare catch turns any cast failure into false. For example, Equals("abc") or
                // a boxed Equals(42) both end here and return false rather than throwing.
                return false;
            }

            #region Compare Fields
            // Fields are compared in declaration order, and the method stops at the first
            // mismatch. The order changes only how quickly a difference is found, not the result.
            // Two instances that differ only in Enhanced_EnergyCost pass every other check and
            // fail at the last one.
            if (this.PropertyCode != o.PropertyCode)
            {
                return false;
            }

            // Checking both hash inputs first means instances that would hash differently are
            // rejected after two integer comparisons.
            if (this.EnergyCode != o.EnergyCode)
            {
                return false;
            }

            if (this.A_RecNumber != o.A_RecNumber)
            {
                return false;
            }

            // Doubles are compared exactly, with no tolerance, so 0.1 + 0.2, which is stored as
            // 0.30000000000000004, does not equal a stored 0.3. Under IEEE rules 0.0 equals -0.0,
            // while a NaN is unequal to everything, including a NaN in the same field of a clone.
            if (this.A_SAPvalue != o.A_SAPvalue)
            {
                return false;
            }

            if (this.A_EIvalue != o.A_EIvalue)
            {
                return false;
            }

            // Ratings are ints, so this comparison is exact. A rating of 0 left by the empty
            // constructor matches only another 0.
            if (this.A_SAPrating != o.A_SAPrating)
            {
                return false;
            }

            if (this.A_EIrating != o.A_EIrating)
            {
                return false;
            }

            // The string != operator compares content ordinally and is case-sensitive, so "C" and
            // "c" differ. Two nulls count as equal, but null and an empty string differ.
            if (this.A_SAPband != o.A_SAPband)
            {
                return false;
            }

            if (this.A_EIband != o.A_EIband)
            {
                return false;
            }

            if (this.A_CO2emissions != o.A_CO2emissions)
            {
                return false;
            }

            if (this.A_EnergyCost != o.A_EnergyCost)
            {
                return false;
            }

            if (this.A_IndicativeCost != o.A_IndicativeCost)
            {
                return false;
            }

            if (this.A_CostSaving != o.A_CostSaving)
            {
                return false;
            }

            if (this.A_CO2reduction != o.A_CO2reduction)
            {
                return false;
            }

            if (this.A_SAPchange != o.A_SAPchange)
            {
                return false;
            }

            if (this.A_EIchange != o.A_EIchange)
            {
                return false;
            }

            // Selected compares as a plain bool. A fresh instance holds false here, so it equals
            // any other instance whose flag was never set.
            if (this.A_Selected != o.A_Selected)
            {
                return false;
            }

            // Status is text, so values that differ only by letter case or by spacing make the
            // instances unequal.
            if (this.A_Status != o.A_Status)
            {
                return false;
            }

            if (this.A_Cancelled != o.A_Cancelled)
            {
                return false;
            }

            // This is the first Affects comparison. Only groups A, B and Q have one, mirroring the
            // copy constructor.
            if (this.A_Affects != o.A_Affects)
            {
                return false;
            }

            if (this.B_RecNumber != o.B_RecNumber)
            {
                return false;
            }

            if (this.B_SAPvalue != o.B_SAPvalue)
            {
                return false;
            }

            if (this.B_EIvalue != o.B_EIvalue)
            {
                return false;
            }

            if (this.B_SAPrating != o.B_SAPrating)
            {
                return false;
            }

            if (this.B_EIrating != o.B_EIrating)
            {
                return false;
            }

            if (this.B_SAPband != o.B_SAPband)
            {
                return false;
            }

            if (this.B_EIband != o.B_EIband)
            {
                return false;
            }

            if (this.B_CO2emissions != o.B_CO2emissions)
            {
                return false;
            }

            if (this.B_EnergyCost != o.B_EnergyCost)
            {
                return false;
            }

            if (this.B_IndicativeCost != o.B_IndicativeCost)
            {
                return false;
            }

            if (this.B_CostSaving != o.B_CostSaving)
            {
                return false;
            }

            if (this.B_CO2reduction != o.B_CO2reduction)
            {
                return false;
            }

            if (this.B_SAPchange != o.B_SAPchange)
            {
                return false;
            }

            if (this.B_EIchange != o.B_EIchange)
            {
                return false;
            }

            if (this.B_Selected != o.B_Selected)
            {
                return false;
            }

            if (this.B_Status != o.B_Status)
            {
                return false;
            }

            if (this.B_Cancelled != o.B_Cancelled)
            {
                return false;
            }

            // After B_Affects the comparisons for group C begin. The group A and B blocks each
            // have eighteen checks; later groups have seventeen, apart from Q.
            if (this.B_Affects != o.B_Affects)
            {
                return false;
            }

            if (this.C_RecNumber != o.C_RecNumber)
            {
                return false;
            }

            if (this.C_SAPvalue != o.C_SAPvalue)
            {
                return false;
            }

            if (this.C_EIvalue != o.C_EIvalue)
            {
                return false;
            }

            if (this.C_SAPrating != o.C_SAPrating)
            {
                return false;
            }

            if (this.C_EIrating != o.C_EIrating)
            {
                return false;
            }

            if (this.C_SAPband != o.C_SAPband)
            {
                return false;
            }

            if (this.C_EIband != o.C_EIband)
            {
                return false;
            }

            if (this.C_CO2emissions != o.C_CO2emissions)
            {
                return false;
            }

            if (this.C_EnergyCost != o.C_EnergyCost)
            {
                return false;
            }

            if (this.C_IndicativeCost != o.C_IndicativeCost)
            {
                return false;
            }

            if (this.C_CostSaving != o.C_CostSaving)
            {
                return false;
            }

            if (this.C_CO2reduction != o.C_CO2reduction)
            {
                return false;
            }

            if (this.C_SAPchange != o.C_SAPchange)
            {
                return false;
            }

            if (this.C_EIchange != o.C_EIchange)
            {
                return false;
            }

            if (this.C_Selected != o.C_Selected)
            {
                return false;
            }

            if (this.C_Status != o.C_Status)
            {
                return false;
            }

            // C_Cancelled is the last check for group C; without an Affects field, the comparison
            // moves straight to D_RecNumber.
            if (this.C_Cancelled != o.C_Cancelled)
            {
                return false;
            }

            if (this.D_RecNumber != o.D_RecNumber)
            {
                return false;
            }

            if (this.D_SAPvalue != o.D_SAPvalue)
            {
                return false;
            }

            if (this.D_EIvalue != o.D_EIvalue)
            {
                return false;
            }

            if (this.D_SAPrating != o.D_SAPrating)
            {
                return false;
            }

            if (this.D_EIrating != o.D_EIrating)
            {
                return false;
            }

            if (this.D_SAPband != o.D_SAPband)
            {
                return false;
            }

            if (this.D_EIband != o.D_EIband)
            {
                return false;
            }

            if (this.D_CO2emissions != o.D_CO2emissions)
            {
                return false;
            }

            if (this.D_EnergyCost != o.D_EnergyCost)
            {
                return false;
            }

            if (this.D_IndicativeCost != o.D_IndicativeCost)
            {
                return false;
            }

            if (this.D_CostSaving != o.D_CostSaving)
            {
                return false;
            }

            if (this.D_CO2reduction != o.D_CO2reduction)
            {
                return false;
            }

            if (this.D_SAPchange != o.D_SAPchange)
            {
                return false;
            }

            if (this.D_EIchange != o.D_EIchange)
            {
                return false;
            }

            if (this.D_Selected != o.D_Selected)
            {
                return false;
            }

            if (this.D_Status != o.D_Status)
            {
                return false;
            }

            if (this.D_Cancelled != o.D_Cancelled)
            {
                return false;
            }

            if (this.E_RecNumber != o.E_RecNumber)
            {
                return false;
            }

            if (this.E_SAPvalue != o.E_SAPvalue)
            {
                return false;
            }

            if (this.E_EIvalue != o.E_EIvalue)
            {
                return false;
            }

            if (this.E_SAPrating != o.E_SAPrating)
            {
                return false;
            }

            if (this.E_EIrating != o.E_EIrating)
            {
                return false;
            }

            if (this.E_SAPband != o.E_SAPband)
            {
                return false;
            }

            if (this.E_EIband != o.E_EIband)
            {
                return false;
            }

            if (this.E_CO2emissions != o.E_CO2emissions)
            {
                return false;
            }

            if (this.E_EnergyCost != o.E_EnergyCost)
            {
                return false;
            }

            if (this.E_IndicativeCost != o.E_IndicativeCost)
            {
                return false;
            }

            if (this.E_CostSaving != o.E_CostSaving)
            {
                return false;
            }

            if (this.E_CO2reduction != o.E_CO2reduction)
            {
                return false;
            }

            if (this.E_SAPchange != o.E_SAPchange)
            {
                return false;
            }

            if (this.E_EIchange != o.E_EIchange)
            {
                return false;
            }

            if (this.E_Selected != o.E_Selected)
            {
                return false;
            }

            if (this.E_Status != o.E_Status)
            {
                return false;
            }

            if (this.E_Cancelled != o.E_Cancelled)
            {
                return false;
            }

            // Group F compares its fields in the same sequence as the copy constructor copies
            // them, so each block lines up with the matching block in the constructor.
            if (this.F_RecNumber != o.F_RecNumber)
            {
                return false;
            }

            if (this.F_SAPvalue != o.F_SAPvalue)
            {
                return false;
            }

            if (this.F_EIvalue != o.F_EIvalue)
            {
                return false;
            }

            if (this.F_SAPrating != o.F_SAPrating)
            {
                return false;
            }

            if (this.F_EIrating != o.F_EIrating)
            {
                return false;
            }

            if (this.F_SAPband != o.F_SAPband)
            {
                return false;
            }

            if (this.F_EIband != o.F_EIband)
            {
                return false;
            }

            if (this.F_CO2emissions != o.F_CO2emissions)
            {
                return false;
            }

            if (this.F_EnergyCost != o.F_EnergyCost)
            {
                return false;
            }

            if (this.F_IndicativeCost != o.F_IndicativeCost)
            {
                return false;
            }

            if (this.F_CostSaving != o.F_CostSaving)
            {
                return false;
            }

            if (this.F_CO2reduction != o.F_CO2reduction)
            {
                return false;
            }

            if (this.F_SAPchange != o.F_SAPchange)
            {
                return false;
            }

            if (this.F_EIchange != o.F_EIchange)
            {
                return false;
            }

            if (this.F_Selected != o.F_Selected)
            {
                return false;
            }

            if (this.F_Status != o.F_Status)
            {
                return false;
            }

            if (this.F_Cancelled != o.F_Cancelled)
            {
                return false;
            }

            if (this.G_RecNumber != o.G_RecNumber)
            {
                return false;
            }

            if (this.G_SAPvalue != o.G_SAPvalue)
            {
                return false;
            }

            if (this.G_EIvalue != o.G_EIvalue)
            {
                return false;
            }

            if (this.G_SAPrating != o.G_SAPrating)
            {
                return false;
            }

            if (this.G_EIrating != o.G_EIrating)
            {
                return false;
            }

            if (this.G_SAPband != o.G_SAPband)
            {
                return false;
            }

            if (this.G_EIband != o.G_EIband)
            {
                return false;
            }

            if (this.G_CO2emissions != o.G_CO2emissions)
            {
                return false;
            }

            if (this.G_EnergyCost != o.G_EnergyCost)
            {
                return false;
            }

            if (this.G_IndicativeCost != o.G_IndicativeCost)
            {
                return false;
            }

            if (this.G_CostSaving != o.G_CostSaving)
            {
                return false;
            }

            if (this.G_CO2reduction != o.G_CO2reduction)
            {
                return false;
            }

            if (this.G_SAPchange != o.G_SAPchange)
            {
                return false;
            }

            if (this.G_EIchange != o.G_EIchange)
            {
                return false;
            }

            if (this.G_Selected != o.G_Selected)
            {
                return false;
            }

            if (this.G_Status != o.G_Status)
            {
                return false;
            }

            if (this.G_Cancelled != o.G_Cancelled)
            {
                return false;
            }

            if (this.H_RecNumber != o.H_RecNumber)
            {
                return false;
            }

            if (this.H_SAPvalue != o.H_SAPvalue)
            {
                return false;
            }

            if (this.H_EIvalue != o.H_EIvalue)
            {
                return false;
            }

            if (this.H_SAPrating != o.H_SAPrating)
            {
                return false;
            }

            if (this.H_EIrating != o.H_EIrating)
            {
                return false;
            }

            if (this.H_SAPband != o.H_SAPband)
            {
                return false;
            }

            if (this.H_EIband != o.H_EIband)
            {
                return false;
            }

            if (this.H_CO2emissions != o.H_CO2emissions)
            {
                return false;
            }

            if (this.H_EnergyCost != o.H_EnergyCost)
            {
                return false;
            }

            if (this.H_IndicativeCost != o.H_IndicativeCost)
            {
                return false;
            }

            if (this.H_CostSaving != o.H_CostSaving)
            {
                return false;
            }

            if (this.H_CO2reduction != o.H_CO2reduction)
            {
                return false;
            }

            if (this.H_SAPchange != o.H_SAPchange)
            {
                return false;
            }

            if (this.H_EIchange != o.H_EIchange)
            {
                return false;
            }

            if (this.H_Selected != o.H_Selected)
            {
                return false;
            }

            if (this.H_Status != o.H_Status)
            {
                return false;
            }

            if (this.H_Cancelled != o.H_Cancelled)
            {
                return false;
            }

            if (this.I_RecNumber != o.I_RecNumber)
            {
                return false;
            }

            if (this.I_SAPvalue != o.I_SAPvalue)
            {
                return false;
            }

            if (this.I_EIvalue != o.I_EIvalue)
            {
                return false;
            }

            if (this.I_SAPrating != o.I_SAPrating)
            {
                return false;
            }

            if (this.I_EIrating != o.I_EIrating)
            {
                return false;
            }

            if (this.I_SAPband != o.I_SAPband)
            {
                return false;
            }

            if (this.I_EIband != o.I_EIband)
            {
                return false;
            }

            if (this.I_CO2emissions != o.I_CO2emissions)
            {
                return false;
            }

            if (this.I_EnergyCost != o.I_EnergyCost)
            {
                return false;
            }

            if (this.I_IndicativeCost != o.I_IndicativeCost)
            {
                return false;
            }

            if (this.I_CostSaving != o.I_CostSaving)
            {
                return false;
            }

            if (this.I_CO2reduction != o.I_CO2reduction)
            {
                return false;
            }

            if (this.I_SAPchange != o.I_SAPchange)
            {
                return false;
            }

            if (this.I_EIchange != o.I_EIchange)
            {
                return false;
            }

            if (this.I_Selected != o.I_Selected)
            {
                return false;
            }

            if (this.I_Status != o.I_Status)
            {
                return false;
            }

            if (this.I_Cancelled != o.I_Cancelled)
            {
                return false;
            }

            // Group J has the same kind-by-kind rules as every lettered group: ints and bools
            // match exactly, doubles match bit-for-bit apart from the signed-zero and NaN cases,
            // and strings match ordinally.
            if (this.J_RecNumber != o.J_RecNumber)
            {
                return false;
            }

            if (this.J_SAPvalue != o.J_SAPvalue)
            {
                return false;
            }

            if (this.J_EIvalue != o.J_EIvalue)
            {
                return false;
            }

            if (this.J_SAPrating != o.J_SAPrating)
            {
                return false;
            }

            if (this.J_EIrating != o.J_EIrating)
            {
                return false;
            }

            if (this.J_SAPband != o.J_SAPband)
            {
                return false;
            }

            if (this.J_EIband != o.J_EIband)
            {
                return false;
            }

            if (this.J_CO2emissions != o.J_CO2emissions)
            {
                return false;
            }

            if (this.J_EnergyCost != o.J_EnergyCost)
            {
                return false;
            }

            if (this.J_IndicativeCost != o.J_IndicativeCost)
            {
                return false;
            }

            if (this.J_CostSaving != o.J_CostSaving)
            {
                return false;
            }

            if (this.J_CO2reduction != o.J_CO2reduction)
            {
                return false;
            }

            if (this.J_SAPchange != o.J_SAPchange)
            {
                return false;
            }

            if (this.J_EIchange != o.J_EIchange)
            {
                return false;
            }

            if (this.J_Selected != o.J_Selected)
            {
                return false;
            }

            if (this.J_Status != o.J_Status)
            {
                return false;
            }

            if (this.J_Cancelled != o.J_Cancelled)
            {
                return false;
            }

            if (this.K_RecNumber != o.K_RecNumber)
            {
                return false;
            }

            if (this.K_SAPvalue != o.K_SAPvalue)
            {
                return false;
            }

            if (this.K_EIvalue != o.K_EIvalue)
            {
                return false;
            }

            if (this.K_SAPrating != o.K_SAPrating)
            {
                return false;
            }

            if (this.K_EIrating != o.K_EIrating)
            {
                return false;
            }

            if (this.K_SAPband != o.K_SAPband)
            {
                return false;
            }

            if (this.K_EIband != o.K_EIband)
            {
                return false;
            }

            if (this.K_CO2emissions != o.K_CO2emissions)
            {
                return false;
            }

            if (this.K_EnergyCost != o.K_EnergyCost)
            {
                return false;
            }

            if (this.K_IndicativeCost != o.K_IndicativeCost)
            {
                return false;
            }

            if (this.K_CostSaving != o.K_CostSaving)
            {
                return false;
            }

            if (this.K_CO2reduction != o.K_CO2reduction)
            {
                return false;
            }

            if (this.K_SAPchange != o.K_SAPchange)
            {
                return false;
            }

            if (this.K_EIchange != o.K_EIchange)
            {
                return false;
            }

            if (this.K_Selected != o.K_Selected)
            {
                return false;
            }

            if (this.K_Status != o.K_Status)
            {
                return false;
            }

            if (this.K_Cancelled != o.K_Cancelled)
            {
                return false;
            }

            if (this.L_RecNumber != o.L_RecNumber)
            {
                return false;
            }

            if (this.L_SAPvalue != o.L_SAPvalue)
            {
                return false;
            }

            if (this.L_EIvalue != o.L_EIvalue)
            {
                return false;
            }

            if (this.L_SAPrating != o.L_SAPrating)
            {
                return false;
            }

            if (this.L_EIrating != o.L_EIrating)
            {
                return false;
            }

            if (this.L_SAPband != o.L_SAPband)
            {
                return false;
            }

            if (this.L_EIband != o.L_EIband)
            {
                return false;
            }

            if (this.L_CO2emissions != o.L_CO2emissions)
            {
                return false;
            }

            if (this.L_EnergyCost != o.L_EnergyCost)
            {
                return false;
            }

            if (this.L_IndicativeCost != o.L_IndicativeCost)
            {
                return false;
            }

            if (this.L_CostSaving != o.L_CostSaving)
            {
                return false;
            }

            if (this.L_CO2reduction != o.L_CO2reduction)
            {
                return false;
            }

            if (this.L_SAPchange != o.L_SAPchange)
            {
                return false;
            }

            if (this.L_EIchange != o.L_EIchange)
            {
                return false;
            }

            if (this.L_Selected != o.L_Selected)
            {
                return false;
            }

            if (this.L_Status != o.L_Status)
            {
                return false;
            }

            if (this.L_Cancelled != o.L_Cancelled)
            {
                return false;
            }

            if (this.M_RecNumber != o.M_RecNumber)
            {
                return false;
            }

            if (this.M_SAPvalue != o.M_SAPvalue)
            {
                return false;
            }

            if (this.M_EIvalue != o.M_EIvalue)
            {
                return false;
            }

            if (this.M_SAPrating != o.M_SAPrating)
            {
                return false;
            }

            if (this.M_EIrating != o.M_EIrating)
            {
                return false;
            }

            if (this.M_SAPband != o.M_SAPband)
            {
                return false;
            }

            if (this.M_EIband != o.M_EIband)
            {
                return false;
            }

            if (this.M_CO2emissions != o.M_CO2emissions)
            {
                return false;
            }

            if (this.M_EnergyCost != o.M_EnergyCost)
            {
                return false;
            }

            if (this.M_IndicativeCost != o.M_IndicativeCost)
            {
                return false;
            }

            if (this.M_CostSaving != o.M_CostSaving)
            {
                return false;
            }

            if (this.M_CO2reduction != o.M_CO2reduction)
            {
                return false;
            }

            if (this.M_SAPchange != o.M_SAPchange)
            {
                return false;
            }

            if (this.M_EIchange != o.M_EIchange)
            {
                return false;
            }

            if (this.M_Selected != o.M_Selected)
            {
                return false;
            }

            if (this.M_Status != o.M_Status)
            {
                return false;
            }

            if (this.M_Cancelled != o.M_Cancelled)
            {
                return false;
            }

            // Group N follows the standard seventeen-field pattern. A difference in any of those
            // fields is enough to make the result false.
            if (this.N_RecNumber != o.N_RecNumber)
            {
                return false;
            }

            if (this.N_SAPvalue != o.N_SAPvalue)
            {
                return false;
            }

            if (this.N_EIvalue != o.N_EIvalue)
            {
                return false;
            }

            if (this.N_SAPrating != o.N_SAPrating)
            {
                return false;
            }

            if (this.N_EIrating != o.N_EIrating)
            {
                return false;
            }

            if (this.N_SAPband != o.N_SAPband)
            {
                return false;
            }

            if (this.N_EIband != o.N_EIband)
            {
                return false;
            }

            if (this.N_CO2emissions != o.N_CO2emissions)
            {
                return false;
            }

            if (this.N_EnergyCost != o.N_EnergyCost)
            {
                return false;
            }

            if (this.N_IndicativeCost != o.N_IndicativeCost)
            {
                return false;
            }

            if (this.N_CostSaving != o.N_CostSaving)
            {
                return false;
            }

            if (this.N_CO2reduction != o.N_CO2reduction)
            {
                return false;
            }

            if (this.N_SAPchange != o.N_SAPchange)
            {
                return false;
            }

            if (this.N_EIchange != o.N_EIchange)
            {
                return false;
            }

            if (this.N_Selected != o.N_Selected)
            {
                return false;
            }

            if (this.N_Status != o.N_Status)
            {
                return false;
            }

            if (this.N_Cancelled != o.N_Cancelled)
            {
                return false;
            }

            if (this.O_RecNumber != o.O_RecNumber)
            {
                return false;
            }

            if (this.O_SAPvalue != o.O_SAPvalue)
            {
                return false;
            }

            if (this.O_EIvalue != o.O_EIvalue)
            {
                return false;
            }

            if (this.O_SAPrating != o.O_SAPrating)
            {
                return false;
            }

            if (this.O_EIrating != o.O_EIrating)
            {
                return false;
            }

            if (this.O_SAPband != o.O_SAPband)
            {
                return false;
            }

            if (this.O_EIband != o.O_EIband)
            {
                return false;
            }

            if (this.O_CO2emissions != o.O_CO2emissions)
            {
                return false;
            }

            if (this.O_EnergyCost != o.O_EnergyCost)
            {
                return false;
            }

            if (this.O_IndicativeCost != o.O_IndicativeCost)
            {
                return false;
            }

            if (this.O_CostSaving != o.O_CostSaving)
            {
                return false;
            }

            if (this.O_CO2reduction != o.O_CO2reduction)
            {
                return false;
            }

            if (this.O_SAPchange != o.O_SAPchange)
            {
                return false;
            }

            if (this.O_EIchange != o.O_EIchange)
            {
                return false;
            }

            if (this.O_Selected != o.O_Selected)
            {
                return false;
            }

            if (this.O_Status != o.O_Status)
            {
                return false;
            }

            if (this.O_Cancelled != o.O_Cancelled)
            {
                return false;
            }

            if (this.P_RecNumber != o.P_RecNumber)
            {
                return false;
            }

            if (this.P_SAPvalue != o.P_SAPvalue)
            {
                return false;
            }

            if (this.P_EIvalue != o.P_EIvalue)
            {
                return false;
            }

            if (this.P_SAPrating != o.P_SAPrating)
            {
                return false;
            }

            if (this.P_EIrating != o.P_EIrating)
            {
                return false;
            }

            if (this.P_SAPband != o.P_SAPband)
            {
                return false;
            }

            if (this.P_EIband != o.P_EIband)
            {
                return false;
            }

            if (this.P_CO2emissions != o.P_CO2emissions)
            {
                return false;
            }

            if (this.P_EnergyCost != o.P_EnergyCost)
            {
                return false;
            }

            if (this.P_IndicativeCost != o.P_IndicativeCost)
            {
                return false;
            }

            if (this.P_CostSaving != o.P_CostSaving)
            {
                return false;
            }

            if (this.P_CO2reduction != o.P_CO2reduction)
            {
                return false;
            }

            if (this.P_SAPchange != o.P_SAPchange)
            {
                return false;
            }

            if (this.P_EIchange != o.P_EIchange)
            {
                return false;
            }

            if (this.P_Selected != o.P_Selected)
            {
                return false;
            }

            if (this.P_Status != o.P_Status)
            {
                return false;
            }

            if (this.P_Cancelled != o.P_Cancelled)
            {
                return false;
            }

            // Group Q begins its eighteen comparisons here and is the only group after B that
            // includes Affects.
            if (this.Q_RecNumber != o.Q_RecNumber)
            {
                return false;
            }

            if (this.Q_SAPvalue != o.Q_SAPvalue)
            {
                return false;
            }

            if (this.Q_EIvalue != o.Q_EIvalue)
            {
                return false;
            }

            if (this.Q_SAPrating != o.Q_SAPrating)
            {
                return false;
            }

            if (this.Q_EIrating != o.Q_EIrating)
            {
                return false;
            }

            if (this.Q_SAPband != o.Q_SAPband)
            {
                return false;
            }

            if (this.Q_EIband != o.Q_EIband)
            {
                return false;
            }

            if (this.Q_CO2emissions != o.Q_CO2emissions)
            {
                return false;
            }

            if (this.Q_EnergyCost != o.Q_EnergyCost)
            {
                return false;
            }

            if (this.Q_IndicativeCost != o.Q_IndicativeCost)
            {
                return false;
            }

            if (this.Q_CostSaving != o.Q_CostSaving)
            {
                return false;
            }

            if (this.Q_CO2reduction != o.Q_CO2reduction)
            {
                return false;
            }

            if (this.Q_SAPchange != o.Q_SAPchange)
            {
                return false;
            }

            if (this.Q_EIchange != o.Q_EIchange)
            {
                return false;
            }

            if (this.Q_Selected != o.Q_Selected)
            {
                return false;
            }

            if (this.Q_Status != o.Q_Status)
            {
                return false;
            }

            if (this.Q_Cancelled != o.Q_Cancelled)
            {
                return false;
            }

            // Q_Affects is the last Affects comparison. A null here equals only another null, so
            // an instance that has text in this field differs from a fresh one.
            if (this.Q_Affects != o.Q_Affects)
            {
                return false;
            }

            if (this.R_RecNumber != o.R_RecNumber)
            {
                return false;
            }

            if (this.R_SAPvalue != o.R_SAPvalue)
            {
                return false;
            }

            if (this.R_EIvalue != o.R_EIvalue)
            {
                return false;
            }

            if (this.R_SAPrating != o.R_SAPrating)
            {
                return false;
            }

            if (this.R_EIrating != o.R_EIrating)
            {
                return false;
            }

            if (this.R_SAPband != o.R_SAPband)
            {
                return false;
            }

            if (this.R_EIband != o.R_EIband)
            {
                return false;
            }

            if (this.R_CO2emissions != o.R_CO2emissions)
            {
                return false;
            }

            if (this.R_EnergyCost != o.R_EnergyCost)
            {
                return false;
            }

            if (this.R_IndicativeCost != o.R_IndicativeCost)
            {
                return false;
            }

            if (this.R_CostSaving != o.R_CostSaving)
            {
                return false;
            }

            if (this.R_CO2reduction != o.R_CO2reduction)
            {
                return false;
            }

            if (this.R_SAPchange != o.R_SAPchange)
            {
                return false;
            }

            if (this.R_EIchange != o.R_EIchange)
            {
                return false;
            }

            if (this.R_Selected != o.R_Selected)
            {
                return false;
            }

            if (this.R_Status != o.R_Status)
            {
                return false;
            }

            if (this.R_Cancelled != o.R_Cancelled)
            {
                return false;
            }

            // These checks read the lettered S group. They are separate from the S_Potential
            // checks further on, which read different fields with similar names.
            if (this.S_RecNumber != o.S_RecNumber)
            {
                return false;
            }

            if (this.S_SAPvalue != o.S_SAPvalue)
            {
                return false;
            }

            if (this.S_EIvalue != o.S_EIvalue)
            {
                return false;
            }

            if (this.S_SAPrating != o.S_SAPrating)
            {
                return false;
            }

            if (this.S_EIrating != o.S_EIrating)
            {
                return false;
            }

            if (this.S_SAPband != o.S_SAPband)
            {
                return false;
            }

            if (this.S_EIband != o.S_EIband)
            {
                return false;
            }

            if (this.S_CO2emissions != o.S_CO2emissions)
            {
                return false;
            }

            if (this.S_EnergyCost != o.S_EnergyCost)
            {
                return false;
            }

            if (this.S_IndicativeCost != o.S_IndicativeCost)
            {
                return false;
            }

            if (this.S_CostSaving != o.S_CostSaving)
            {
                return false;
            }

            if (this.S_CO2reduction != o.S_CO2reduction)
            {
                return false;
            }

            if (this.S_SAPchange != o.S_SAPchange)
            {
                return false;
            }

            if (this.S_EIchange != o.S_EIchange)
            {
                return false;
            }

            if (this.S_Selected != o.S_Selected)
            {
                return false;
            }

            if (this.S_Status != o.S_Status)
            {
                return false;
            }

            if (this.S_Cancelled != o.S_Cancelled)
            {
                return false;
            }

            if (this.T_RecNumber != o.T_RecNumber)
            {
                return false;
            }

            if (this.T_SAPvalue != o.T_SAPvalue)
            {
                return false;
            }

            if (this.T_EIvalue != o.T_EIvalue)
            {
                return false;
            }

            if (this.T_SAPrating != o.T_SAPrating)
            {
                return false;
            }

            if (this.T_EIrating != o.T_EIrating)
            {
                return false;
            }

            if (this.T_SAPband != o.T_SAPband)
            {
                return false;
            }

            if (this.T_EIband != o.T_EIband)
            {
                return false;
            }

            if (this.T_CO2emissions != o.T_CO2emissions)
            {
                return false;
            }

            if (this.T_EnergyCost != o.T_EnergyCost)
            {
                return false;
            }

            if (this.T_IndicativeCost != o.T_IndicativeCost)
            {
                return false;
            }

            if (this.T_CostSaving != o.T_CostSaving)
            {
                return false;
            }

            if (this.T_CO2reduction != o.T_CO2reduction)
            {
                return false;
            }

            if (this.T_SAPchange != o.T_SAPchange)
            {
                return false;
            }

            if (this.T_EIchange != o.T_EIchange)
            {
                return false;
            }

            if (this.T_Selected != o.T_Selected)
            {
                return false;
            }

            if (this.T_Status != o.T_Status)
            {
                return false;
            }

            if (this.T_Cancelled != o.T_Cancelled)
            {
                return false;
            }

            if (this.U_RecNumber != o.U_RecNumber)
            {
                return false;
            }

            if (this.U_SAPvalue != o.U_SAPvalue)
            {
                return false;
            }

            if (this.U_EIvalue != o.U_EIvalue)
            {
                return false;
            }

            if (this.U_SAPrating != o.U_SAPrating)
            {
                return false;
            }

            if (this.U_EIrating != o.U_EIrating)
            {
                return false;
            }

            if (this.U_SAPband != o.U_SAPband)
            {
                return false;
            }

            if (this.U_EIband != o.U_EIband)
            {
                return false;
            }

            if (this.U_CO2emissions != o.U_CO2emissions)
            {
                return false;
            }

            if (this.U_EnergyCost != o.U_EnergyCost)
            {
                return false;
            }

            if (this.U_IndicativeCost != o.U_IndicativeCost)
            {
                return false;
            }

            if (this.U_CostSaving != o.U_CostSaving)
            {
                return false;
            }

            if (this.U_CO2reduction != o.U_CO2reduction)
            {
                return false;
            }

            if (this.U_SAPchange != o.U_SAPchange)
            {
                return false;
            }

            if (this.U_EIchange != o.U_EIchange)
            {
                return false;
            }

            if (this.U_Selected != o.U_Selected)
            {
                return false;
            }

            if (this.U_Status != o.U_Status)
            {
                return false;
            }

            if (this.U_Cancelled != o.U_Cancelled)
            {
                return false;
            }

            // Group V is the last lettered block. Its seventeen checks finish the per-group part
            // of the comparison.
            if (this.V_RecNumber != o.V_RecNumber)
            {
                return false;
            }

            if (this.V_SAPvalue != o.V_SAPvalue)
            {
                return false;
            }

            if (this.V_EIvalue != o.V_EIvalue)
            {
                return false;
            }

            if (this.V_SAPrating != o.V_SAPrating)
            {
                return false;
            }

            if (this.V_EIrating != o.V_EIrating)
            {
                return false;
            }

            if (this.V_SAPband != o.V_SAPband)
            {
                return false;
            }

            if (this.V_EIband != o.V_EIband)
            {
                return false;
            }

            if (this.V_CO2emissions != o.V_CO2emissions)
            {
                return false;
            }

            if (this.V_EnergyCost != o.V_EnergyCost)
            {
                return false;
            }

            if (this.V_IndicativeCost != o.V_IndicativeCost)
            {
                return false;
            }

            if (this.V_CostSaving != o.V_CostSaving)
            {
                return false;
            }

            if (this.V_CO2reduction != o.V_CO2reduction)
            {
                return false;
            }

            if (this.V_SAPchange != o.V_SAPchange)
            {
                return false;
            }

            if (this.V_EIchange != o.V_EIchange)
            {
                return false;
            }

            if (this.V_Selected != o.V_Selected)
            {
                return false;
            }

            if (this.V_Status != o.V_Status)
            {
                return false;
            }

            if (this.V_Cancelled != o.V_Cancelled)
            {
                return false;
            }

            // The summary groups are compared in their own field order, with each group's SAP
            // fields before its EI fields, matching the order of their declaration.
            if (this.Current_SAPvalue != o.Current_SAPvalue)
            {
                return false;
            }

            if (this.Current_SAPrating != o.Current_SAPrating)
            {
                return false;
            }

            if (this.Current_SAPband != o.Current_SAPband)
            {
                return false;
            }

            if (this.Current_EIvalue != o.Current_EIvalue)
            {
                return false;
            }

            if (this.Current_EIrating != o.Current_EIrating)
            {
                return false;
            }

            if (this.Current_EIband != o.Current_EIband)
            {
                return false;
            }

            if (this.Current_CO2emissions != o.Current_CO2emissions)
            {
                return false;
            }

            if (this.Current_EnergyCost != o.Current_EnergyCost)
            {
                return false;
            }

            // S_Potential values compare exactly like Current values. A difference only in these
            // eight fields still makes the instances unequal.
            if (this.S_Potential_SAPvalue != o.S_Potential_SAPvalue)
            {
                return false;
            }

            if (this.S_Potential_SAPrating != o.S_Potential_SAPrating)
            {
                return false;
            }

            if (this.S_Potential_SAPband != o.S_Potential_SAPband)
            {
                return false;
            }

            if (this.S_Potential_EIvalue != o.S_Potential_EIvalue)
            {
                return false;
            }

            if (this.S_Potential_EIrating != o.S_Potential_EIrating)
            {
                return false;
            }

            if (this.S_Potential_EIband != o.S_Potential_EIband)
            {
                return false;
            }

            if (this.S_Potential_CO2emissions != o.S_Potential_CO2emissions)
            {
                return false;
            }

            if (this.S_Potential_EnergyCost != o.S_Potential_EnergyCost)
            {
                return false;
            }

            // Potential fields are checked here with the same exact double, int and ordinal string
            // rules used throughout.
            if (this.Potential_SAPvalue != o.Potential_SAPvalue)
            {
                return false;
            }

            if (this.Potential_SAPrating != o.Potential_SAPrating)
            {
                return false;
            }

            if (this.Potential_SAPband != o.Potential_SAPband)
            {
                return false;
            }

            if (this.Potential_EIvalue != o.Potential_EIvalue)
            {
                return false;
            }

            if (this.Potential_EIrating != o.Potential_EIrating)
            {
                return false;
            }

            if (this.Potential_EIband != o.Potential_EIband)
            {
                return false;
            }

            if (this.Potential_CO2emissions != o.Potential_CO2emissions)
            {
                return false;
            }

            if (this.Potential_EnergyCost != o.Potential_EnergyCost)
            {
                return false;
            }

            // The Enhanced group closes the comparison. With the preceding groups it accounts for
            // every field declared in the Fields region.
            if (this.Enhanced_SAPvalue != o.Enhanced_SAPvalue)
            {
                return false;
            }

            if (this.Enhanced_SAPrating != o.Enhanced_SAPrating)
            {
                return false;
            }

            if (this.Enhanced_SAPband != o.Enhanced_SAPband)
            {
                return false;
            }

            if (this.Enhanced_EIvalue != o.Enhanced_EIvalue)
            {
                return false;
            }

            if (this.Enhanced_EIrating != o.Enhanced_EIrating)
            {
                return false;
            }

            if (this.Enhanced_EIband != o.Enhanced_EIband)
            {
                return false;
            }

            if (this.Enhanced_CO2emissions != o.Enhanced_CO2emissions)
            {
                return false;
            }

            // Enhanced_EnergyCost is the last field checked, so two instances that differ only
            // here need every earlier comparison before the method returns false.
            if (this.Enhanced_EnergyCost != o.Enhanced_EnergyCost)
            {
                return false;
            }
            #endregion

            // True is reached only after every field has matched. The class declares no ==
            // operator, so a == b between two instances still compares references, and field
            // equality is available only through this method.
            return true;
        }

        /// <summary>
        /// Hashcode function
        /// </summary>
        /// <returns></returns>
        public override int GetHashCode()
        {
            // The hash mixes the two codes as PropertyCode * 31 + EnergyCode. For example, codes
            // 1000 and 7 give 31007. The unchecked keyword makes overflow wrap instead of throwing
            // even in a checked build. For example, PropertyCode 100,000,000 times 31 is
            // 3,100,000,000, which wraps to -1,194,967,296 before EnergyCode is added. Instances
            // with equal codes but different groups share a hash and are then separated by Equals.
            return unchecked(this.PropertyCode * 31 + this.EnergyCode);
        }
        #endregion

        #region Fields
        /// <summary>
        /// PropertyCode is a public mutable int that defaults to 0. It is one of the two hash
        /// inputs, so it must stay unchanged while an instance is used as a Dictionary key or sits
        /// in a HashSet, or lookups will search the wrong bucket.
        /// </summary>
        public int PropertyCode;
        /// <summary>
        /// EnergyCode is the second hash input and follows the same rule: once an instance has been
        /// stored in a hash-based collection, leave it unchanged. Codes 1000 and 7 hash to 31007,
        /// but codes 1000 and 8 hash to 31008.
        /// </summary>
        public int EnergyCode;
        /// <summary>
        /// The record number of a lettered group is a plain int with no uniqueness rule here; two
        /// groups may hold the same number, and both are still copied and compared.
        /// </summary>
        public int A_RecNumber;
        /// <summary>
        /// Value fields are doubles, and Equals compares them exactly. Rounding them before storing
        /// is the caller's choice, and it decides whether two computed instances compare equal.
        /// </summary>
        public double A_SAPvalue;
        public double A_EIvalue;
        /// <summary>
        /// Ratings are ints beside the double value fields, so a value and its rating are stored
        /// independently and may be set separately.
        /// </summary>
        public int A_SAPrating;
        public int A_EIrating;
        /// <summary>
        /// Band fields are strings and start as null on a new instance. Equals compares them
        /// ordinally, so the letter case of the stored text matters.
        /// </summary>
        public string A_SAPband;
        public string A_EIband;
        /// <summary>
        /// CO2emissions is a double with exact comparison in Equals, so two figures that print
        /// identically may still count as different.
        /// </summary>
        public double A_CO2emissions;
        public double A_EnergyCost;
        /// <summary>
        /// IndicativeCost is the one cost field held as text. Its content is stored and compared as
        /// given, with no numeric parsing.
        /// </summary>
        public string A_IndicativeCost;
        /// <summary>
        /// CostSaving is an int, so it holds whole numbers only. Its default of 0 is
        /// indistinguishable from an explicitly stored zero.
        /// </summary>
        public int A_CostSaving;
        public double A_CO2reduction;
        /// <summary>
        /// The two change figures are doubles. Nothing here computes them from other fields; they
        /// hold whatever the caller assigns.
        /// </summary>
        public double A_SAPchange;
        public double A_EIchange;
        /// <summary>
        /// Selected defaults to false, so an instance built with the empty constructor has every
        /// group's flag cleared.
        /// </summary>
        public bool A_Selected;
        /// <summary>
        /// Status is free text. The class neither restricts its values nor trims or normalises case
        /// before comparing.
        /// </summary>
        public string A_Status;
        /// <summary>
        /// Cancelled is a string rather than a bool, so its default is null, and null, an empty
        /// string and any other text all compare as different values.
        /// </summary>
        public string A_Cancelled;
        /// <summary>
        /// A_Affects is one of only three Affects fields, with B_Affects and Q_Affects.
        /// </summary>
        public string A_Affects;
        /// <summary>
        /// Group B mirrors group A field for field, including B_Affects, so the same types,
        /// defaults and comparison rules apply.
        /// </summary>
        public int B_RecNumber;
        public double B_SAPvalue;
        public double B_EIvalue;
        public int B_SAPrating;
        public int B_EIrating;
        public string B_SAPband;
        public string B_EIband;
        public double B_CO2emissions;
        public double B_EnergyCost;
        public string B_IndicativeCost;
        public int B_CostSaving;
        public double B_CO2reduction;
        public double B_SAPchange;
        public double B_EIchange;
        public bool B_Selected;
        public string B_Status;
        public string B_Cancelled;
        public string B_Affects;
        /// <summary>
        /// Group C starts the seventeen-field layout without Affects. Its last field, C_Cancelled,
        /// is followed directly by D_RecNumber.
        /// </summary>
        public int C_RecNumber;
        public double C_SAPvalue;
        public double C_EIvalue;
        public int C_SAPrating;
        public int C_EIrating;
        public string C_SAPband;
        public string C_EIband;
        public double C_CO2emissions;
        public double C_EnergyCost;
        public string C_IndicativeCost;
        public int C_CostSaving;
        public double C_CO2reduction;
        public double C_SAPchange;
        public double C_EIchange;
        public bool C_Selected;
        public string C_Status;
        public string C_Cancelled;
        /// <summary>
        /// From group D to group P every group has the identical seventeen-field layout, which the
        /// copy constructor and Equals both follow block by block.
        /// </summary>
        public int D_RecNumber;
        public double D_SAPvalue;
        public double D_EIvalue;
        public int D_SAPrating;
        public int D_EIrating;
        public string D_SAPband;
        public string D_EIband;
        public double D_CO2emissions;
        public double D_EnergyCost;
        public string D_IndicativeCost;
        public int D_CostSaving;
        public double D_CO2reduction;
        public double D_SAPchange;
        public double D_EIchange;
        public bool D_Selected;
        public string D_Status;
        public string D_Cancelled;
        public int E_RecNumber;
        public double E_SAPvalue;
        public double E_EIvalue;
        public int E_SAPrating;
        public int E_EIrating;
        public string E_SAPband;
        public string E_EIband;
        public double E_CO2emissions;
        public double E_EnergyCost;
        public string E_IndicativeCost;
        public int E_CostSaving;
        public double E_CO2reduction;
        public double E_SAPchange;
        public double E_EIchange;
        public bool E_Selected;
        public string E_Status;
        public string E_Cancelled;
        public int F_RecNumber;
        public double F_SAPvalue;
        public double F_EIvalue;
        public int F_SAPrating;
        public int F_EIrating;
        public string F_SAPband;
        public string F_EIband;
        public double F_CO2emissions;
        public double F_EnergyCost;
        public string F_IndicativeCost;
        public int F_CostSaving;
        public double F_CO2reduction;
        public double F_SAPchange;
        public double F_EIchange;
        public bool F_Selected;
        public string F_Status;
        public string F_Cancelled;
        public int G_RecNumber;
        public double G_SAPvalue;
        public double G_EIvalue;
        public int G_SAPrating;
        public int G_EIrating;
        public string G_SAPband;
        public string G_EIband;
        public double G_CO2emissions;
        public double G_EnergyCost;
        public string G_IndicativeCost;
        public int G_CostSaving;
        public double G_CO2reduction;
        public double G_SAPchange;
        public double G_EIchange;
        public bool G_Selected;
        public string G_Status;
        public string G_Cancelled;
        public int H_RecNumber;
        public double H_SAPvalue;
        public double H_EIvalue;
        public int H_SAPrating;
        public int H_EIrating;
        public string H_SAPband;
        public string H_EIband;
        public double H_CO2emissions;
        public double H_EnergyCost;
        public string H_IndicativeCost;
        public int H_CostSaving;
        public double H_CO2reduction;
        public double H_SAPchange;
        public double H_EIchange;
        public bool H_Selected;
        public string H_Status;
        public string H_Cancelled;
        public int I_RecNumber;
        public double I_SAPvalue;
        public double I_EIvalue;
        public int I_SAPrating;
        public int I_EIrating;
        public string I_SAPband;
        public string I_EIband;
        public double I_CO2emissions;
        public double I_EnergyCost;
        public string I_IndicativeCost;
        public int I_CostSaving;
        public double I_CO2reduction;
        public double I_SAPchange;
        public double I_EIchange;
        public bool I_Selected;
        public string I_Status;
        public string I_Cancelled;
        public int J_RecNumber;
        public double J_SAPvalue;
        public double J_EIvalue;
        public int J_SAPrating;
        public int J_EIrating;
        public string J_SAPband;
        public string J_EIband;
        public double J_CO2emissions;
        public double J_EnergyCost;
        public string J_IndicativeCost;
        public int J_CostSaving;
        public double J_CO2reduction;
        public double J_SAPchange;
        public double J_EIchange;
        public bool J_Selected;
        public string J_Status;
        public string J_Cancelled;
        public int K_RecNumber;
        public double K_SAPvalue;
        public double K_EIvalue;
        public int K_SAPrating;
        public int K_EIrating;
        public string K_SAPband;
        public string K_EIband;
        public double K_CO2emissions;
        public double K_EnergyCost;
        public string K_IndicativeCost;
        public int K_CostSaving;
        public double K_CO2reduction;
        public double K_SAPchange;
        public double K_EIchange;
        public bool K_Selected;
        public string K_Status;
        public string K_Cancelled;
        public int L_RecNumber;
        public double L_SAPvalue;
        public double L_EIvalue;
        public int L_SAPrating;
        public int L_EIrating;
        public string L_SAPband;
        public string L_EIband;
        public double L_CO2emissions;
        public double L_EnergyCost;
        public string L_IndicativeCost;
        public int L_CostSaving;
        public double L_CO2reduction;
        public double L_SAPchange;
        public double L_EIchange;
        public bool L_Selected;
        public string L_Status;
        public string L_Cancelled;
        public int M_RecNumber;
        public double M_SAPvalue;
        public double M_EIvalue;
        public int M_SAPrating;
        public int M_EIrating;
        public string M_SAPband;
        public string M_EIband;
        public double M_CO2emissions;
        public double M_EnergyCost;
        public string M_IndicativeCost;
        public int M_CostSaving;
        public double M_CO2reduction;
        public double M_SAPchange;
        public double M_EIchange;
        public bool M_Selected;
        public string M_Status;
        public string M_Cancelled;
        public int N_RecNumber;
        public double N_SAPvalue;
        public double N_EIvalue;
        public int N_SAPrating;
        public int N_EIrating;
        public string N_SAPband;
        public string N_EIband;
        public double N_CO2emissions;
        public double N_EnergyCost;
        public string N_IndicativeCost;
        public int N_CostSaving;
        public double N_CO2reduction;
        public double N_SAPchange;
        public double N_EIchange;
        public bool N_Selected;
        public string N_Status;
        public string N_Cancelled;
        public int O_RecNumber;
        public double O_SAPvalue;
        public double O_EIvalue;
        public int O_SAPrating;
        public int O_EIrating;
        public string O_SAPband;
        public string O_EIband;
        public double O_CO2emissions;
        public double O_EnergyCost;
        public string O_IndicativeCost;
        public int O_CostSaving;
        public double O_CO2reduction;
        public double O_SAPchange;
        public double O_EIchange;
        public bool O_Selected;
        public string O_Status;
        public string O_Cancelled;
        public int P_RecNumber;
        public double P_SAPvalue;
        public double P_EIvalue;
        public int P_SAPrating;
        public int P_EIrating;
        public string P_SAPband;
        public string P_EIband;
        public double P_CO2emissions;
        public double P_EnergyCost;
        public string P_IndicativeCost;
        public int P_CostSaving;
        public double P_CO2reduction;
        public double P_SAPchange;
        public double P_EIchange;
        public bool P_Selected;
        public string P_Status;
        public string P_Cancelled;
        /// <summary>
        /// Group Q returns to the eighteen-field layout by adding Q_Affects after Q_Cancelled.
        /// </summary>
        public int Q_RecNumber;
        public double Q_SAPvalue;
        public double Q_EIvalue;
        public int Q_SAPrating;
        public int Q_EIrating;
        public string Q_SAPband;
        public string Q_EIband;
        public double Q_CO2emissions;
        public double Q_EnergyCost;
        public string Q_IndicativeCost;
        public int Q_CostSaving;
        public double Q_CO2reduction;
        public double Q_SAPchange;
        public double Q_EIchange;
        public bool Q_Selected;
        public string Q_Status;
        public string Q_Cancelled;
        /// <summary>
        /// Q_Affects is the last Affects field in the class and defaults to null like the other
        /// strings.
        /// </summary>
        public string Q_Affects;
        public int R_RecNumber;
        public double R_SAPvalue;
        public double R_EIvalue;
        public int R_SAPrating;
        public int R_EIrating;
        public string R_SAPband;
        public string R_EIband;
        public double R_CO2emissions;
        public double R_EnergyCost;
        public string R_IndicativeCost;
        public int R_CostSaving;
        public double R_CO2reduction;
        public double R_SAPchange;
        public double R_EIchange;
        public bool R_Selected;
        public string R_Status;
        public string R_Cancelled;
        /// <summary>
        /// Lettered group S begins here. Its fields are unrelated to the S_Potential summary group
        /// declared after group V, despite the shared first letter.
        /// </summary>
        public int S_RecNumber;
        public double S_SAPvalue;
        public double S_EIvalue;
        public int S_SAPrating;
        public int S_EIrating;
        public string S_SAPband;
        public string S_EIband;
        public double S_CO2emissions;
        public double S_EnergyCost;
        public string S_IndicativeCost;
        public int S_CostSaving;
        public double S_CO2reduction;
        public double S_SAPchange;
        public double S_EIchange;
        public bool S_Selected;
        public string S_Status;
        public string S_Cancelled;
        public int T_RecNumber;
        public double T_SAPvalue;
        public double T_EIvalue;
        public int T_SAPrating;
        public int T_EIrating;
        public string T_SAPband;
        public string T_EIband;
        public double T_CO2emissions;
        public double T_EnergyCost;
        public string T_IndicativeCost;
        public int T_CostSaving;
        public double T_CO2reduction;
        public double T_SAPchange;
        public double T_EIchange;
        public bool T_Selected;
        public string T_Status;
        public string T_Cancelled;
        public int U_RecNumber;
        public double U_SAPvalue;
        public double U_EIvalue;
        public int U_SAPrating;
        public int U_EIrating;
        public string U_SAPband;
        public string U_EIband;
        public double U_CO2emissions;
        public double U_EnergyCost;
        public string U_IndicativeCost;
        public int U_CostSaving;
        public double U_CO2reduction;
        public double U_SAPchange;
        public double U_EIchange;
        public bool U_Selected;
        public string U_Status;
        public string U_Cancelled;
        /// <summary>
        /// Group V is the twenty-second and last lettered group, declared in the standard
        /// seventeen-field layout.
        /// </summary>
        public int V_RecNumber;
        public double V_SAPvalue;
        public double V_EIvalue;
        public int V_SAPrating;
        public int V_EIrating;
        public string V_SAPband;
        public string V_EIband;
        public double V_CO2emissions;
        public double V_EnergyCost;
        public string V_IndicativeCost;
        public int V_CostSaving;
        public double V_CO2reduction;
        public double V_SAPchange;
        public double V_EIchange;
        public bool V_Selected;
        public string V_Status;
        /// <summary>
        /// V_Cancelled ends the lettered groups. The fields that follow are the four summary groups
        /// of eight fields each.
        /// </summary>
        public string V_Cancelled;
        /// <summary>
        /// The Current group starts the summary fields. Each summary group lists its SAP value,
        /// rating and band, then its EI value, rating and band, then CO2emissions and EnergyCost.
        /// </summary>
        public double Current_SAPvalue;
        public int Current_SAPrating;
        public string Current_SAPband;
        public double Current_EIvalue;
        public int Current_EIrating;
        public string Current_EIband;
        public double Current_CO2emissions;
        public double Current_EnergyCost;
        /// <summary>
        /// S_Potential repeats the summary layout with its own eight fields; assigning it leaves
        /// lettered group S untouched.
        /// </summary>
        public double S_Potential_SAPvalue;
        public int S_Potential_SAPrating;
        public string S_Potential_SAPband;
        public double S_Potential_EIvalue;
        public int S_Potential_EIrating;
        public string S_Potential_EIband;
        public double S_Potential_CO2emissions;
        public double S_Potential_EnergyCost;
        /// <summary>
        /// Potential is the third summary group, with the same types: doubles for values, emissions
        /// and cost, ints for ratings, strings for bands.
        /// </summary>
        public double Potential_SAPvalue;
        public int Potential_SAPrating;
        public string Potential_SAPband;
        public double Potential_EIvalue;
        public int Potential_EIrating;
        public string Potential_EIband;
        public double Potential_CO2emissions;
        public double Potential_EnergyCost;
        /// <summary>
        /// Enhanced is the last summary group and the last group both copied and compared.
        /// </summary>
        public double Enhanced_SAPvalue;
        public int Enhanced_SAPrating;
        public string Enhanced_SAPband;
        public double Enhanced_EIvalue;
        public int Enhanced_EIrating;
        public string Enhanced_EIband;
        public double Enhanced_CO2emissions;
        /// <summary>
        /// Enhanced_EnergyCost is the final field. On a new instance it is 0.0 like every other
        /// double, so two freshly constructed instances compare equal through Equals.
        /// </summary>
        public double Enhanced_EnergyCost;
        #endregion
    }
}
