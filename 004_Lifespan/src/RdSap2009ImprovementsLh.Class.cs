/*
 * Stores the results of up to twenty-two improvement recommendations, one fixed group of public
 * fields for each of the letters A to V, plus two identifying codes and four summary groups named
 * Current, S_Potential, Potential and Enhanced. The class only holds values and computes none of
 * them. Callers fill the fields directly and read them back. Cloning goes through the copy
 * constructor, which copies every field. Equals compares the same fields one by one, in the order
 * they are declared. GetHashCode uses only the two codes. Any field added to the class must
 * therefore be added in three places: the declaration, the copy constructor and Equals.
 */
#region Using Directives

using System;

#endregion

namespace Lifespan
{
    /// <summary>
    /// Holds RdSAP improvement recommendation results
    /// </summary>
    public class RdSap2009ImprovementsLh : ICloneable
    {
        #region Fields

        /// <summary>
        /// Integer code that Equals checks before anything else. GetHashCode combines it with
        /// EnergyCode. It is 0 after the parameterless constructor until a caller assigns it.
        /// </summary>
        public int PropertyCode;
        /// <summary>
        /// Second integer code behind the hash. GetHashCode XORs it with PropertyCode, so
        /// PropertyCode 12 with EnergyCode 5 gives 12 ^ 5 = 9. PropertyCode 5 with EnergyCode 12
        /// also gives 9, and equal codes give 0. Avoid changing either code while the object is a
        /// key in a Dictionary or HashSet, because the stored hash would then go stale.
        /// </summary>
        public int EnergyCode;

        /// <summary>
        /// Slot A is the first of twenty-two lettered slots. Every slot has the same seventeen
        /// fields: four ints, seven doubles, five strings and one bool. Slots A, B and Q also have
        /// an Affects string. Nothing in this class orders the slots, links them or checks that a
        /// slot is in use, so an unused slot simply keeps its default values.
        /// </summary>
        public int A_RecNumber;
        /// <summary>
        /// Double value for slot A. The class never derives A_SAPrating or A_SAPband from it, so a
        /// caller that changes one of them must update the others itself if they are meant to
        /// agree.
        /// </summary>
        public double A_SAPvalue;
        /// <summary>
        /// Double paired with A_EIrating and A_EIband in the same way as the SAP trio. The class
        /// does not compute it, round it or check its range.
        /// </summary>
        public double A_EIvalue;
        /// <summary>
        /// Integer rating kept apart from the double value. After the parameterless constructor it
        /// is 0, and Equals tells that 0 apart from any value a caller sets.
        /// </summary>
        public int A_SAPrating;
        public int A_EIrating;
        /// <summary>
        /// String band with a default of null. Equals compares strings by their characters, so null
        /// and an empty string are different values, and so are "c" and "C".
        /// </summary>
        public string A_SAPband;
        public string A_EIband;
        /// <summary>
        /// Doubles in every slot are compared exactly in Equals. For example, a value stored as 0.1
        /// + 0.2 (0.30000000000000004) does not match one stored as 0.3, so two objects filled by
        /// different arithmetic can be unequal.
        /// </summary>
        public double A_CO2emissions;
        /// <summary>
        /// Double cost figure. It is a separate field from A_CostSaving, which is an int, and the
        /// class does not tie the two together.
        /// </summary>
        public double A_EnergyCost;
        /// <summary>
        /// The indicative cost is held as text, not as a number. Any difference in spacing,
        /// punctuation or letter case therefore makes two otherwise identical objects unequal.
        /// </summary>
        public string A_IndicativeCost;
        /// <summary>
        /// An int, unlike the double cost and emission fields. Assigning a double here needs an
        /// explicit conversion, and a cast such as (int)12.9 truncates to 12, so the fraction is
        /// lost before it is stored.
        /// </summary>
        public int A_CostSaving;
        /// <summary>
        /// Double reduction figure. No sign or range is enforced, so negative values are stored as
        /// given.
        /// </summary>
        public double A_CO2reduction;
        /// <summary>
        /// Double change figure for the SAP measure. It is stored, not computed from A_SAPvalue and
        /// the Current group, so the two can drift apart if only one is updated.
        /// </summary>
        public double A_SAPchange;
        /// <summary>
        /// Double change figure for the EI measure. Like A_SAPchange, the class keeps no link
        /// between it and A_EIvalue or the Current values.
        /// </summary>
        public double A_EIchange;
        /// <summary>
        /// Boolean flag, false by default. It is the only bool in each slot, and Equals compares it
        /// like any other field.
        /// </summary>
        public bool A_Selected;
        /// <summary>
        /// Free-text status string, null by default. No set of allowed values is enforced here.
        /// </summary>
        public string A_Status;
        /// <summary>
        /// Held as a string rather than a bool. Null, an empty string and any text are all distinct
        /// values in Equals, and the class does not read this field against A_Selected or A_Status.
        /// </summary>
        public string A_Cancelled;
        /// <summary>
        /// Extra string that only slots A, B and Q declare. Code that walks the slots by letter
        /// cannot assume an Affects field exists for the others.
        /// </summary>
        public string A_Affects;

        /// <summary>
        /// Slot B, the second slot, has the same seventeen fields as A and also its own Affects
        /// string.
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
        /// <summary>
        /// Affects string for slot B. The copy constructor and Equals handle it just as they do
        /// A_Affects.
        /// </summary>
        public string B_Affects;

        /// <summary>
        /// Slot C, the third, is the first slot without an Affects field. From here on only slot Q
        /// has one.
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
        /// Slot D, the fourth slot, has the standard seventeen fields and no Affects.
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

        /// <summary>
        /// Slot E, the fifth slot, has the same seventeen-field layout as C and D.
        /// </summary>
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

        /// <summary>
        /// Slot F, the sixth slot. Its fields are copied and compared in the same order they are
        /// declared here.
        /// </summary>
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

        /// <summary>
        /// Slot G, the seventh slot, has the standard layout with no Affects field.
        /// </summary>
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

        /// <summary>
        /// Slot H, the eighth slot, has the standard seventeen fields.
        /// </summary>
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

        /// <summary>
        /// Slot I, the ninth slot. Its fields default to 0, 0.0, false and null until a caller
        /// fills them.
        /// </summary>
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

        /// <summary>
        /// Slot J, the tenth slot, has the standard layout.
        /// </summary>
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

        /// <summary>
        /// Slot K, the eleventh slot, has the standard seventeen fields.
        /// </summary>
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

        /// <summary>
        /// Slot L, the twelfth slot, has the standard layout with no Affects.
        /// </summary>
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

        /// <summary>
        /// Slot M, the thirteenth slot, has the standard seventeen fields.
        /// </summary>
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

        /// <summary>
        /// Slot N, the fourteenth slot, has the standard layout.
        /// </summary>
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

        /// <summary>
        /// Slot O, the fifteenth slot. Its field names begin with the letter O, which is separate
        /// from the copy constructor's parameter, also named o.
        /// </summary>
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

        /// <summary>
        /// Slot P, the sixteenth slot, has the standard seventeen fields.
        /// </summary>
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
        /// Slot Q, the seventeenth slot, is the only slot after B that declares an Affects string,
        /// giving it eighteen fields.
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
        /// Affects string for slot Q. It is copied and compared right after Q_Cancelled, matching
        /// where it is declared.
        /// </summary>
        public string Q_Affects;

        /// <summary>
        /// Slot R, the eighteenth slot, goes back to the standard seventeen fields.
        /// </summary>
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
        /// Slot S, the nineteenth slot. Its S_ fields are separate from the S_Potential_ summary
        /// group declared further down, even though the two prefixes begin alike.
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

        /// <summary>
        /// Slot T, the twentieth slot, has the standard layout.
        /// </summary>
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

        /// <summary>
        /// Slot U, the twenty-first slot, has the standard seventeen fields.
        /// </summary>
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
        /// Slot V, the twenty-second and last lettered slot. There is no slot W, so a twenty-third
        /// recommendation has nowhere to go without new fields.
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
        public string V_Cancelled;

        /// <summary>
        /// Current summary group of eight fields. Unlike the slots, each value is declared next to
        /// its rating and band, and there are no change, cost-saving, status or selection fields.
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
        /// Summary group with the same eight-field layout as Current. It is distinct from the slot
        /// S fields above despite the shared S_ prefix.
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
        /// Potential summary group, which has the same eight fields as Current and S_Potential. The
        /// class never fills it from the slots.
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
        /// Enhanced summary group, the last of the four eight-field groups and the last fields that
        /// the copy constructor and Equals handle.
        /// </summary>
        public double Enhanced_SAPvalue;
        public int Enhanced_SAPrating;
        public string Enhanced_SAPband;
        public double Enhanced_EIvalue;
        public int Enhanced_EIrating;
        public string Enhanced_EIband;
        public double Enhanced_CO2emissions;
        public double Enhanced_EnergyCost;

        #endregion

        #region Constructors

        /// <summary>
        /// Class constructor
        /// </summary>
        public RdSap2009ImprovementsLh() {}

        /// <summary>
        /// Creates a copy of the object
        /// </summary>
        public RdSap2009ImprovementsLh(RdSap2009ImprovementsLh o)
        {
            // If o is null, reading o.PropertyCode throws a NullReferenceException before any
            // field of the new object is set. Every field is an int, double, bool or string, and
            // strings cannot be changed in place, so the new object shares no changeable state
            // with o.
            PropertyCode = o.PropertyCode;
            EnergyCode = o.EnergyCode;

            // Slot A is copied field by field in declaration order, including its Affects string.
            A_RecNumber = o.A_RecNumber;
            A_SAPvalue = o.A_SAPvalue;
            A_EIvalue = o.A_EIvalue;
            A_SAPrating = o.A_SAPrating;
            A_EIrating = o.A_EIrating;
            A_SAPband = o.A_SAPband;
            A_EIband = o.A_EIband;
            A_CO2emissions = o.A_CO2emissions;
            A_EnergyCost = o.A_EnergyCost;
            A_IndicativeCost = o.A_IndicativeCost;
            A_CostSaving = o.A_CostSaving;
            A_CO2reduction = o.A_CO2reduction;
            A_SAPchange = o.A_SAPchange;
            A_EIchange = o.A_EIchange;
            A_Selected = o.A_Selected;
            A_Status = o.A_Status;
            A_Cancelled = o.A_Cancelled;
            // Copying A_Affects here matters: without this line a clone would hold null and Equals
            // would report it as different from its source.
            A_Affects = o.A_Affects;

            // Slot B is copied in full, Affects included.
            B_RecNumber = o.B_RecNumber;
            B_SAPvalue = o.B_SAPvalue;
            B_EIvalue = o.B_EIvalue;
            B_SAPrating = o.B_SAPrating;
            B_EIrating = o.B_EIrating;
            B_SAPband = o.B_SAPband;
            B_EIband = o.B_EIband;
            B_CO2emissions = o.B_CO2emissions;
            B_EnergyCost = o.B_EnergyCost;
            B_IndicativeCost = o.B_IndicativeCost;
            B_CostSaving = o.B_CostSaving;
            B_CO2reduction = o.B_CO2reduction;
            B_SAPchange = o.B_SAPchange;
            B_EIchange = o.B_EIchange;
            B_Selected = o.B_Selected;
            B_Status = o.B_Status;
            B_Cancelled = o.B_Cancelled;
            B_Affects = o.B_Affects;

            // Slot C is copied without an Affects line because C declares none. Giving C an
            // Affects field would mean adding it here and in Equals as well.
            C_RecNumber = o.C_RecNumber;
            C_SAPvalue = o.C_SAPvalue;
            C_EIvalue = o.C_EIvalue;
            C_SAPrating = o.C_SAPrating;
            C_EIrating = o.C_EIrating;
            C_SAPband = o.C_SAPband;
            C_EIband = o.C_EIband;
            C_CO2emissions = o.C_CO2emissions;
            C_EnergyCost = o.C_EnergyCost;
            C_IndicativeCost = o.C_IndicativeCost;
            C_CostSaving = o.C_CostSaving;
            C_CO2reduction = o.C_CO2reduction;
            C_SAPchange = o.C_SAPchange;
            C_EIchange = o.C_EIchange;
            C_Selected = o.C_Selected;
            C_Status = o.C_Status;
            C_Cancelled = o.C_Cancelled;

            // Slots D to P follow the same seventeen-assignment pattern as C.
            D_RecNumber = o.D_RecNumber;
            D_SAPvalue = o.D_SAPvalue;
            D_EIvalue = o.D_EIvalue;
            D_SAPrating = o.D_SAPrating;
            D_EIrating = o.D_EIrating;
            D_SAPband = o.D_SAPband;
            D_EIband = o.D_EIband;
            D_CO2emissions = o.D_CO2emissions;
            D_EnergyCost = o.D_EnergyCost;
            D_IndicativeCost = o.D_IndicativeCost;
            D_CostSaving = o.D_CostSaving;
            D_CO2reduction = o.D_CO2reduction;
            D_SAPchange = o.D_SAPchange;
            D_EIchange = o.D_EIchange;
            D_Selected = o.D_Selected;
            D_Status = o.D_Status;
            D_Cancelled = o.D_Cancelled;

            E_RecNumber = o.E_RecNumber;
            E_SAPvalue = o.E_SAPvalue;
            E_EIvalue = o.E_EIvalue;
            E_SAPrating = o.E_SAPrating;
            E_EIrating = o.E_EIrating;
            E_SAPband = o.E_SAPband;
            E_EIband = o.E_EIband;
            E_CO2emissions = o.E_CO2emissions;
            E_EnergyCost = o.E_EnergyCost;
            E_IndicativeCost = o.E_IndicativeCost;
            E_CostSaving = o.E_CostSaving;
            E_CO2reduction = o.E_CO2reduction;
            E_SAPchange = o.E_SAPchange;
            E_EIchange = o.E_EIchange;
            E_Selected = o.E_Selected;
            E_Status = o.E_Status;
            E_Cancelled = o.E_Cancelled;

            F_RecNumber = o.F_RecNumber;
            F_SAPvalue = o.F_SAPvalue;
            F_EIvalue = o.F_EIvalue;
            F_SAPrating = o.F_SAPrating;
            F_EIrating = o.F_EIrating;
            F_SAPband = o.F_SAPband;
            F_EIband = o.F_EIband;
            F_CO2emissions = o.F_CO2emissions;
            F_EnergyCost = o.F_EnergyCost;
            F_IndicativeCost = o.F_IndicativeCost;
            F_CostSaving = o.F_CostSaving;
            F_CO2reduction = o.F_CO2reduction;
            F_SAPchange = o.F_SAPchange;
            F_EIchange = o.F_EIchange;
            F_Selected = o.F_Selected;
            F_Status = o.F_Status;
            F_Cancelled = o.F_Cancelled;

            G_RecNumber = o.G_RecNumber;
            G_SAPvalue = o.G_SAPvalue;
            G_EIvalue = o.G_EIvalue;
            G_SAPrating = o.G_SAPrating;
            G_EIrating = o.G_EIrating;
            G_SAPband = o.G_SAPband;
            G_EIband = o.G_EIband;
            G_CO2emissions = o.G_CO2emissions;
            G_EnergyCost = o.G_EnergyCost;
            G_IndicativeCost = o.G_IndicativeCost;
            G_CostSaving = o.G_CostSaving;
            G_CO2reduction = o.G_CO2reduction;
            G_SAPchange = o.G_SAPchange;
            G_EIchange = o.G_EIchange;
            G_Selected = o.G_Selected;
            G_Status = o.G_Status;
            G_Cancelled = o.G_Cancelled;

            H_RecNumber = o.H_RecNumber;
            H_SAPvalue = o.H_SAPvalue;
            H_EIvalue = o.H_EIvalue;
            H_SAPrating = o.H_SAPrating;
            H_EIrating = o.H_EIrating;
            H_SAPband = o.H_SAPband;
            H_EIband = o.H_EIband;
            H_CO2emissions = o.H_CO2emissions;
            H_EnergyCost = o.H_EnergyCost;
            H_IndicativeCost = o.H_IndicativeCost;
            H_CostSaving = o.H_CostSaving;
            H_CO2reduction = o.H_CO2reduction;
            H_SAPchange = o.H_SAPchange;
            H_EIchange = o.H_EIchange;
            H_Selected = o.H_Selected;
            H_Status = o.H_Status;
            H_Cancelled = o.H_Cancelled;

            I_RecNumber = o.I_RecNumber;
            I_SAPvalue = o.I_SAPvalue;
            I_EIvalue = o.I_EIvalue;
            I_SAPrating = o.I_SAPrating;
            I_EIrating = o.I_EIrating;
            I_SAPband = o.I_SAPband;
            I_EIband = o.I_EIband;
            I_CO2emissions = o.I_CO2emissions;
            I_EnergyCost = o.I_EnergyCost;
            I_IndicativeCost = o.I_IndicativeCost;
            I_CostSaving = o.I_CostSaving;
            I_CO2reduction = o.I_CO2reduction;
            I_SAPchange = o.I_SAPchange;
            I_EIchange = o.I_EIchange;
            I_Selected = o.I_Selected;
            I_Status = o.I_Status;
            I_Cancelled = o.I_Cancelled;

            J_RecNumber = o.J_RecNumber;
            J_SAPvalue = o.J_SAPvalue;
            J_EIvalue = o.J_EIvalue;
            J_SAPrating = o.J_SAPrating;
            J_EIrating = o.J_EIrating;
            J_SAPband = o.J_SAPband;
            J_EIband = o.J_EIband;
            J_CO2emissions = o.J_CO2emissions;
            J_EnergyCost = o.J_EnergyCost;
            J_IndicativeCost = o.J_IndicativeCost;
            J_CostSaving = o.J_CostSaving;
            J_CO2reduction = o.J_CO2reduction;
            J_SAPchange = o.J_SAPchange;
            J_EIchange = o.J_EIchange;
            J_Selected = o.J_Selected;
            J_Status = o.J_Status;
            J_Cancelled = o.J_Cancelled;

            K_RecNumber = o.K_RecNumber;
            K_SAPvalue = o.K_SAPvalue;
            K_EIvalue = o.K_EIvalue;
            K_SAPrating = o.K_SAPrating;
            K_EIrating = o.K_EIrating;
            K_SAPband = o.K_SAPband;
            K_EIband = o.K_EIband;
            K_CO2emissions = o.K_CO2emissions;
            K_EnergyCost = o.K_EnergyCost;
            K_IndicativeCost = o.K_IndicativeCost;
            K_CostSaving = o.K_CostSaving;
            K_CO2reduction = o.K_CO2reduction;
            K_SAPchange = o.K_SAPchange;
            K_EIchange = o.K_EIchange;
            K_Selected = o.K_Selected;
            K_Status = o.K_Status;
            K_Cancelled = o.K_Cancelled;

            L_RecNumber = o.L_RecNumber;
            L_SAPvalue = o.L_SAPvalue;
            L_EIvalue = o.L_EIvalue;
            L_SAPrating = o.L_SAPrating;
            L_EIrating = o.L_EIrating;
            L_SAPband = o.L_SAPband;
            L_EIband = o.L_EIband;
            L_CO2emissions = o.L_CO2emissions;
            L_EnergyCost = o.L_EnergyCost;
            L_IndicativeCost = o.L_IndicativeCost;
            L_CostSaving = o.L_CostSaving;
            L_CO2reduction = o.L_CO2reduction;
            L_SAPchange = o.L_SAPchange;
            L_EIchange = o.L_EIchange;
            L_Selected = o.L_Selected;
            L_Status = o.L_Status;
            L_Cancelled = o.L_Cancelled;

            M_RecNumber = o.M_RecNumber;
            M_SAPvalue = o.M_SAPvalue;
            M_EIvalue = o.M_EIvalue;
            M_SAPrating = o.M_SAPrating;
            M_EIrating = o.M_EIrating;
            M_SAPband = o.M_SAPband;
            M_EIband = o.M_EIband;
            M_CO2emissions = o.M_CO2emissions;
            M_EnergyCost = o.M_EnergyCost;
            M_IndicativeCost = o.M_IndicativeCost;
            M_CostSaving = o.M_CostSaving;
            M_CO2reduction = o.M_CO2reduction;
            M_SAPchange = o.M_SAPchange;
            M_EIchange = o.M_EIchange;
            M_Selected = o.M_Selected;
            M_Status = o.M_Status;
            M_Cancelled = o.M_Cancelled;

            N_RecNumber = o.N_RecNumber;
            N_SAPvalue = o.N_SAPvalue;
            N_EIvalue = o.N_EIvalue;
            N_SAPrating = o.N_SAPrating;
            N_EIrating = o.N_EIrating;
            N_SAPband = o.N_SAPband;
            N_EIband = o.N_EIband;
            N_CO2emissions = o.N_CO2emissions;
            N_EnergyCost = o.N_EnergyCost;
            N_IndicativeCost = o.N_IndicativeCost;
            N_CostSaving = o.N_CostSaving;
            N_CO2reduction = o.N_CO2reduction;
            N_SAPchange = o.N_SAPchange;
            N_EIchange = o.N_EIchange;
            N_Selected = o.N_Selected;
            N_Status = o.N_Status;
            N_Cancelled = o.N_Cancelled;

            O_RecNumber = o.O_RecNumber;
            O_SAPvalue = o.O_SAPvalue;
            O_EIvalue = o.O_EIvalue;
            O_SAPrating = o.O_SAPrating;
            O_EIrating = o.O_EIrating;
            O_SAPband = o.O_SAPband;
            O_EIband = o.O_EIband;
            O_CO2emissions = o.O_CO2emissions;
            O_EnergyCost = o.O_EnergyCost;
            O_IndicativeCost = o.O_IndicativeCost;
            O_CostSaving = o.O_CostSaving;
            O_CO2reduction = o.O_CO2reduction;
            O_SAPchange = o.O_SAPchange;
            O_EIchange = o.O_EIchange;
            O_Selected = o.O_Selected;
            O_Status = o.O_Status;
            O_Cancelled = o.O_Cancelled;

            P_RecNumber = o.P_RecNumber;
            P_SAPvalue = o.P_SAPvalue;
            P_EIvalue = o.P_EIvalue;
            P_SAPrating = o.P_SAPrating;
            P_EIrating = o.P_EIrating;
            P_SAPband = o.P_SAPband;
            P_EIband = o.P_EIband;
            P_CO2emissions = o.P_CO2emissions;
            P_EnergyCost = o.P_EnergyCost;
            P_IndicativeCost = o.P_IndicativeCost;
            P_CostSaving = o.P_CostSaving;
            P_CO2reduction = o.P_CO2reduction;
            P_SAPchange = o.P_SAPchange;
            P_EIchange = o.P_EIchange;
            P_Selected = o.P_Selected;
            P_Status = o.P_Status;
            P_Cancelled = o.P_Cancelled;

            // Slot Q is copied with eighteen assignments, the last being Q_Affects.
            Q_RecNumber = o.Q_RecNumber;
            Q_SAPvalue = o.Q_SAPvalue;
            Q_EIvalue = o.Q_EIvalue;
            Q_SAPrating = o.Q_SAPrating;
            Q_EIrating = o.Q_EIrating;
            Q_SAPband = o.Q_SAPband;
            Q_EIband = o.Q_EIband;
            Q_CO2emissions = o.Q_CO2emissions;
            Q_EnergyCost = o.Q_EnergyCost;
            Q_IndicativeCost = o.Q_IndicativeCost;
            Q_CostSaving = o.Q_CostSaving;
            Q_CO2reduction = o.Q_CO2reduction;
            Q_SAPchange = o.Q_SAPchange;
            Q_EIchange = o.Q_EIchange;
            Q_Selected = o.Q_Selected;
            Q_Status = o.Q_Status;
            Q_Cancelled = o.Q_Cancelled;
            Q_Affects = o.Q_Affects;

            // Slots R to V go back to seventeen assignments each.
            R_RecNumber = o.R_RecNumber;
            R_SAPvalue = o.R_SAPvalue;
            R_EIvalue = o.R_EIvalue;
            R_SAPrating = o.R_SAPrating;
            R_EIrating = o.R_EIrating;
            R_SAPband = o.R_SAPband;
            R_EIband = o.R_EIband;
            R_CO2emissions = o.R_CO2emissions;
            R_EnergyCost = o.R_EnergyCost;
            R_IndicativeCost = o.R_IndicativeCost;
            R_CostSaving = o.R_CostSaving;
            R_CO2reduction = o.R_CO2reduction;
            R_SAPchange = o.R_SAPchange;
            R_EIchange = o.R_EIchange;
            R_Selected = o.R_Selected;
            R_Status = o.R_Status;
            R_Cancelled = o.R_Cancelled;

            S_RecNumber = o.S_RecNumber;
            S_SAPvalue = o.S_SAPvalue;
            S_EIvalue = o.S_EIvalue;
            S_SAPrating = o.S_SAPrating;
            S_EIrating = o.S_EIrating;
            S_SAPband = o.S_SAPband;
            S_EIband = o.S_EIband;
            S_CO2emissions = o.S_CO2emissions;
            S_EnergyCost = o.S_EnergyCost;
            S_IndicativeCost = o.S_IndicativeCost;
            S_CostSaving = o.S_CostSaving;
            S_CO2reduction = o.S_CO2reduction;
            S_SAPchange = o.S_SAPchange;
            S_EIchange = o.S_EIchange;
            S_Selected = o.S_Selected;
            S_Status = o.S_Status;
            S_Cancelled = o.S_Cancelled;

            T_RecNumber = o.T_RecNumber;
            T_SAPvalue = o.T_SAPvalue;
            T_EIvalue = o.T_EIvalue;
            T_SAPrating = o.T_SAPrating;
            T_EIrating = o.T_EIrating;
            T_SAPband = o.T_SAPband;
            T_EIband = o.T_EIband;
            T_CO2emissions = o.T_CO2emissions;
            T_EnergyCost = o.T_EnergyCost;
            T_IndicativeCost = o.T_IndicativeCost;
            T_CostSaving = o.T_CostSaving;
            T_CO2reduction = o.T_CO2reduction;
            T_SAPchange = o.T_SAPchange;
            T_EIchange = o.T_EIchange;
            T_Selected = o.T_Selected;
            T_Status = o.T_Status;
            T_Cancelled = o.T_Cancelled;

            U_RecNumber = o.U_RecNumber;
            U_SAPvalue = o.U_SAPvalue;
            U_EIvalue = o.U_EIvalue;
            U_SAPrating = o.U_SAPrating;
            U_EIrating = o.U_EIrating;
            U_SAPband = o.U_SAPband;
            U_EIband = o.U_EIband;
            U_CO2emissions = o.U_CO2emissions;
            U_EnergyCost = o.U_EnergyCost;
            U_IndicativeCost = o.U_IndicativeCost;
            U_CostSaving = o.U_CostSaving;
            U_CO2reduction = o.U_CO2reduction;
            U_SAPchange = o.U_SAPchange;
            U_EIchange = o.U_EIchange;
            U_Selected = o.U_Selected;
            U_Status = o.U_Status;
            U_Cancelled = o.U_Cancelled;

            // Slot V is the last lettered slot copied before the summary groups.
            V_RecNumber = o.V_RecNumber;
            V_SAPvalue = o.V_SAPvalue;
            V_EIvalue = o.V_EIvalue;
            V_SAPrating = o.V_SAPrating;
            V_EIrating = o.V_EIrating;
            V_SAPband = o.V_SAPband;
            V_EIband = o.V_EIband;
            V_CO2emissions = o.V_CO2emissions;
            V_EnergyCost = o.V_EnergyCost;
            V_IndicativeCost = o.V_IndicativeCost;
            V_CostSaving = o.V_CostSaving;
            V_CO2reduction = o.V_CO2reduction;
            V_SAPchange = o.V_SAPchange;
            V_EIchange = o.V_EIchange;
            V_Selected = o.V_Selected;
            V_Status = o.V_Status;
            V_Cancelled = o.V_Cancelled;

            // The four summary groups are copied next, eight fields each, starting with Current.
            Current_SAPvalue = o.Current_SAPvalue;
            Current_SAPrating = o.Current_SAPrating;
            Current_SAPband = o.Current_SAPband;
            Current_EIvalue = o.Current_EIvalue;
            Current_EIrating = o.Current_EIrating;
            Current_EIband = o.Current_EIband;
            Current_CO2emissions = o.Current_CO2emissions;
            Current_EnergyCost = o.Current_EnergyCost;

            // This group copies the S_Potential_ fields, not the slot S fields already copied
            // above.
            S_Potential_SAPvalue = o.S_Potential_SAPvalue;
            S_Potential_SAPrating = o.S_Potential_SAPrating;
            S_Potential_SAPband = o.S_Potential_SAPband;
            S_Potential_EIvalue = o.S_Potential_EIvalue;
            S_Potential_EIrating = o.S_Potential_EIrating;
            S_Potential_EIband = o.S_Potential_EIband;
            S_Potential_CO2emissions = o.S_Potential_CO2emissions;
            S_Potential_EnergyCost = o.S_Potential_EnergyCost;

            // The Potential group is copied in the same order as it is declared.
            Potential_SAPvalue = o.Potential_SAPvalue;
            Potential_SAPrating = o.Potential_SAPrating;
            Potential_SAPband = o.Potential_SAPband;
            Potential_EIvalue = o.Potential_EIvalue;
            Potential_EIrating = o.Potential_EIrating;
            Potential_EIband = o.Potential_EIband;
            Potential_CO2emissions = o.Potential_CO2emissions;
            Potential_EnergyCost = o.Potential_EnergyCost;
                    
            // The Enhanced group is copied last. A field added to the class but not to this
            // constructor would be left at its default in every clone.
            Enhanced_SAPvalue = o.Enhanced_SAPvalue;
            Enhanced_SAPrating = o.Enhanced_SAPrating;
            Enhanced_SAPband = o.Enhanced_SAPband;
            Enhanced_EIvalue = o.Enhanced_EIvalue;
            Enhanced_EIrating = o.Enhanced_EIrating;
            Enhanced_EIband = o.Enhanced_EIband;
            Enhanced_CO2emissions = o.Enhanced_CO2emissions;
            Enhanced_EnergyCost = o.Enhanced_EnergyCost;
        }

        #endregion

        /// <summary>
        /// Creates a copy of the object
        /// </summary>
        public object Clone()
        {
            // Returns a full copy made by the copy constructor, typed as object to satisfy
            // ICloneable, so callers must cast the result back. A clone compares equal to its
            // source through Equals unless a double field holds NaN.
            return new RdSap2009ImprovementsLh(this);
        }

        /// <summary>
        /// Check equality
        /// </summary>
        public override bool Equals(object obj)
        {
            // A null argument returns false.
            if (obj == null)
            {
                // Returning false at once also keeps the cast below from running on null.
                return false;
            }

            // Declared outside the try so it can be used after it. The compiler accepts the later
            // reads because the catch block always returns.
            RdSap2009ImprovementsLh o;
            try
            {
                // The cast succeeds for an instance of this class or of any class derived from it.
                // Any other type throws InvalidCastException, which the catch turns into a plain
                // false.
                o = (RdSap2009ImprovementsLh)obj;
            }
            catch 
            {
                // For example, comparing this object with a string or a boxed int ends here with
                // false instead of an exception.
                return false;
            }

            // The two codes are checked first. An early mismatch in these ints returns before any
            // of the remaining fields is read.
            if (PropertyCode != o.PropertyCode) return false;
            if (EnergyCode != o.EnergyCode) return false;

            // Each check returns on the first field that differs. The order therefore changes only
            // how much work is done, never the result, which is true only if every field matches.
            if (A_RecNumber != o.A_RecNumber) return false;
            // Doubles use exact IEEE comparison. NaN never equals NaN, so an object with NaN here
            // is unequal even to itself or its clone, while -0.0 and 0.0 count as equal.
            if (A_SAPvalue != o.A_SAPvalue) return false;
            if (A_EIvalue != o.A_EIvalue) return false;
            if (A_SAPrating != o.A_SAPrating) return false;
            if (A_EIrating != o.A_EIrating) return false;
            // String != compares content, not references. Two separately built strings with the
            // same characters match, two nulls match, and null never matches "".
            if (A_SAPband != o.A_SAPband) return false;
            if (A_EIband != o.A_EIband) return false;
            if (A_CO2emissions != o.A_CO2emissions) return false;
            if (A_EnergyCost != o.A_EnergyCost) return false;
            if (A_IndicativeCost != o.A_IndicativeCost) return false;
            // CostSaving is compared as an int, so two values truncated from different doubles,
            // such as 12.1 and 12.9, both become 12 and match.
            if (A_CostSaving != o.A_CostSaving) return false;
            if (A_CO2reduction != o.A_CO2reduction) return false;
            if (A_SAPchange != o.A_SAPchange) return false;
            if (A_EIchange != o.A_EIchange) return false;
            // Boolean check. A slot left at its default false matches a slot explicitly set to
            // false.
            if (A_Selected != o.A_Selected) return false;
            if (A_Status != o.A_Status) return false;
            if (A_Cancelled != o.A_Cancelled) return false;
            // A_Affects takes part in equality, so objects that differ only here are unequal.
            if (A_Affects != o.A_Affects) return false;

            if (B_RecNumber != o.B_RecNumber) return false;
            if (B_SAPvalue != o.B_SAPvalue) return false;
            if (B_EIvalue != o.B_EIvalue) return false;
            if (B_SAPrating != o.B_SAPrating) return false;
            if (B_EIrating != o.B_EIrating) return false;
            if (B_SAPband != o.B_SAPband) return false;
            if (B_EIband != o.B_EIband) return false;
            if (B_CO2emissions != o.B_CO2emissions) return false;
            if (B_EnergyCost != o.B_EnergyCost) return false;
            if (B_IndicativeCost != o.B_IndicativeCost) return false;
            if (B_CostSaving != o.B_CostSaving) return false;
            if (B_CO2reduction != o.B_CO2reduction) return false;
            if (B_SAPchange != o.B_SAPchange) return false;
            if (B_EIchange != o.B_EIchange) return false;
            if (B_Selected != o.B_Selected) return false;
            if (B_Status != o.B_Status) return false;
            if (B_Cancelled != o.B_Cancelled) return false;
            // B_Affects is checked the same way as A_Affects.
            if (B_Affects != o.B_Affects) return false;

            // From slot C onward each block has seventeen checks, matching the fields that C
            // declares.
            if (C_RecNumber != o.C_RecNumber) return false;
            if (C_SAPvalue != o.C_SAPvalue) return false;
            if (C_EIvalue != o.C_EIvalue) return false;
            if (C_SAPrating != o.C_SAPrating) return false;
            if (C_EIrating != o.C_EIrating) return false;
            if (C_SAPband != o.C_SAPband) return false;
            if (C_EIband != o.C_EIband) return false;
            if (C_CO2emissions != o.C_CO2emissions) return false;
            if (C_EnergyCost != o.C_EnergyCost) return false;
            if (C_IndicativeCost != o.C_IndicativeCost) return false;
            if (C_CostSaving != o.C_CostSaving) return false;
            if (C_CO2reduction != o.C_CO2reduction) return false;
            if (C_SAPchange != o.C_SAPchange) return false;
            if (C_EIchange != o.C_EIchange) return false;
            if (C_Selected != o.C_Selected) return false;
            if (C_Status != o.C_Status) return false;
            if (C_Cancelled != o.C_Cancelled) return false;

            if (D_RecNumber != o.D_RecNumber) return false;
            if (D_SAPvalue != o.D_SAPvalue) return false;
            if (D_EIvalue != o.D_EIvalue) return false;
            if (D_SAPrating != o.D_SAPrating) return false;
            if (D_EIrating != o.D_EIrating) return false;
            if (D_SAPband != o.D_SAPband) return false;
            if (D_EIband != o.D_EIband) return false;
            if (D_CO2emissions != o.D_CO2emissions) return false;
            if (D_EnergyCost != o.D_EnergyCost) return false;
            if (D_IndicativeCost != o.D_IndicativeCost) return false;
            if (D_CostSaving != o.D_CostSaving) return false;
            if (D_CO2reduction != o.D_CO2reduction) return false;
            if (D_SAPchange != o.D_SAPchange) return false;
            if (D_EIchange != o.D_EIchange) return false;
            if (D_Selected != o.D_Selected) return false;
            if (D_Status != o.D_Status) return false;
            if (D_Cancelled != o.D_Cancelled) return false;

            if (E_RecNumber != o.E_RecNumber) return false;
            if (E_SAPvalue != o.E_SAPvalue) return false;
            if (E_EIvalue != o.E_EIvalue) return false;
            if (E_SAPrating != o.E_SAPrating) return false;
            if (E_EIrating != o.E_EIrating) return false;
            if (E_SAPband != o.E_SAPband) return false;
            if (E_EIband != o.E_EIband) return false;
            if (E_CO2emissions != o.E_CO2emissions) return false;
            if (E_EnergyCost != o.E_EnergyCost) return false;
            if (E_IndicativeCost != o.E_IndicativeCost) return false;
            if (E_CostSaving != o.E_CostSaving) return false;
            if (E_CO2reduction != o.E_CO2reduction) return false;
            if (E_SAPchange != o.E_SAPchange) return false;
            if (E_EIchange != o.E_EIchange) return false;
            if (E_Selected != o.E_Selected) return false;
            if (E_Status != o.E_Status) return false;
            if (E_Cancelled != o.E_Cancelled) return false;

            if (F_RecNumber != o.F_RecNumber) return false;
            if (F_SAPvalue != o.F_SAPvalue) return false;
            if (F_EIvalue != o.F_EIvalue) return false;
            if (F_SAPrating != o.F_SAPrating) return false;
            if (F_EIrating != o.F_EIrating) return false;
            if (F_SAPband != o.F_SAPband) return false;
            if (F_EIband != o.F_EIband) return false;
            if (F_CO2emissions != o.F_CO2emissions) return false;
            if (F_EnergyCost != o.F_EnergyCost) return false;
            if (F_IndicativeCost != o.F_IndicativeCost) return false;
            if (F_CostSaving != o.F_CostSaving) return false;
            if (F_CO2reduction != o.F_CO2reduction) return false;
            if (F_SAPchange != o.F_SAPchange) return false;
            if (F_EIchange != o.F_EIchange) return false;
            if (F_Selected != o.F_Selected) return false;
            if (F_Status != o.F_Status) return false;
            if (F_Cancelled != o.F_Cancelled) return false;

            if (G_RecNumber != o.G_RecNumber) return false;
            if (G_SAPvalue != o.G_SAPvalue) return false;
            if (G_EIvalue != o.G_EIvalue) return false;
            if (G_SAPrating != o.G_SAPrating) return false;
            if (G_EIrating != o.G_EIrating) return false;
            if (G_SAPband != o.G_SAPband) return false;
            if (G_EIband != o.G_EIband) return false;
            if (G_CO2emissions != o.G_CO2emissions) return false;
            if (G_EnergyCost != o.G_EnergyCost) return false;
            if (G_IndicativeCost != o.G_IndicativeCost) return false;
            if (G_CostSaving != o.G_CostSaving) return false;
            if (G_CO2reduction != o.G_CO2reduction) return false;
            if (G_SAPchange != o.G_SAPchange) return false;
            if (G_EIchange != o.G_EIchange) return false;
            if (G_Selected != o.G_Selected) return false;
            if (G_Status != o.G_Status) return false;
            if (G_Cancelled != o.G_Cancelled) return false;

            if (H_RecNumber != o.H_RecNumber) return false;
            if (H_SAPvalue != o.H_SAPvalue) return false;
            if (H_EIvalue != o.H_EIvalue) return false;
            if (H_SAPrating != o.H_SAPrating) return false;
            if (H_EIrating != o.H_EIrating) return false;
            if (H_SAPband != o.H_SAPband) return false;
            if (H_EIband != o.H_EIband) return false;
            if (H_CO2emissions != o.H_CO2emissions) return false;
            if (H_EnergyCost != o.H_EnergyCost) return false;
            if (H_IndicativeCost != o.H_IndicativeCost) return false;
            if (H_CostSaving != o.H_CostSaving) return false;
            if (H_CO2reduction != o.H_CO2reduction) return false;
            if (H_SAPchange != o.H_SAPchange) return false;
            if (H_EIchange != o.H_EIchange) return false;
            if (H_Selected != o.H_Selected) return false;
            if (H_Status != o.H_Status) return false;
            if (H_Cancelled != o.H_Cancelled) return false;

            if (I_RecNumber != o.I_RecNumber) return false;
            if (I_SAPvalue != o.I_SAPvalue) return false;
            if (I_EIvalue != o.I_EIvalue) return false;
            if (I_SAPrating != o.I_SAPrating) return false;
            if (I_EIrating != o.I_EIrating) return false;
            if (I_SAPband != o.I_SAPband) return false;
            if (I_EIband != o.I_EIband) return false;
            if (I_CO2emissions != o.I_CO2emissions) return false;
            if (I_EnergyCost != o.I_EnergyCost) return false;
            if (I_IndicativeCost != o.I_IndicativeCost) return false;
            if (I_CostSaving != o.I_CostSaving) return false;
            if (I_CO2reduction != o.I_CO2reduction) return false;
            if (I_SAPchange != o.I_SAPchange) return false;
            if (I_EIchange != o.I_EIchange) return false;
            if (I_Selected != o.I_Selected) return false;
            if (I_Status != o.I_Status) return false;
            if (I_Cancelled != o.I_Cancelled) return false;

            if (J_RecNumber != o.J_RecNumber) return false;
            if (J_SAPvalue != o.J_SAPvalue) return false;
            if (J_EIvalue != o.J_EIvalue) return false;
            if (J_SAPrating != o.J_SAPrating) return false;
            if (J_EIrating != o.J_EIrating) return false;
            if (J_SAPband != o.J_SAPband) return false;
            if (J_EIband != o.J_EIband) return false;
            if (J_CO2emissions != o.J_CO2emissions) return false;
            if (J_EnergyCost != o.J_EnergyCost) return false;
            if (J_IndicativeCost != o.J_IndicativeCost) return false;
            if (J_CostSaving != o.J_CostSaving) return false;
            if (J_CO2reduction != o.J_CO2reduction) return false;
            if (J_SAPchange != o.J_SAPchange) return false;
            if (J_EIchange != o.J_EIchange) return false;
            if (J_Selected != o.J_Selected) return false;
            if (J_Status != o.J_Status) return false;
            if (J_Cancelled != o.J_Cancelled) return false;

            if (K_RecNumber != o.K_RecNumber) return false;
            if (K_SAPvalue != o.K_SAPvalue) return false;
            if (K_EIvalue != o.K_EIvalue) return false;
            if (K_SAPrating != o.K_SAPrating) return false;
            if (K_EIrating != o.K_EIrating) return false;
            if (K_SAPband != o.K_SAPband) return false;
            if (K_EIband != o.K_EIband) return false;
            if (K_CO2emissions != o.K_CO2emissions) return false;
            if (K_EnergyCost != o.K_EnergyCost) return false;
            if (K_IndicativeCost != o.K_IndicativeCost) return false;
            if (K_CostSaving != o.K_CostSaving) return false;
            if (K_CO2reduction != o.K_CO2reduction) return false;
            if (K_SAPchange != o.K_SAPchange) return false;
            if (K_EIchange != o.K_EIchange) return false;
            if (K_Selected != o.K_Selected) return false;
            if (K_Status != o.K_Status) return false;
            if (K_Cancelled != o.K_Cancelled) return false;

            if (L_RecNumber != o.L_RecNumber) return false;
            if (L_SAPvalue != o.L_SAPvalue) return false;
            if (L_EIvalue != o.L_EIvalue) return false;
            if (L_SAPrating != o.L_SAPrating) return false;
            if (L_EIrating != o.L_EIrating) return false;
            if (L_SAPband != o.L_SAPband) return false;
            if (L_EIband != o.L_EIband) return false;
            if (L_CO2emissions != o.L_CO2emissions) return false;
            if (L_EnergyCost != o.L_EnergyCost) return false;
            if (L_IndicativeCost != o.L_IndicativeCost) return false;
            if (L_CostSaving != o.L_CostSaving) return false;
            if (L_CO2reduction != o.L_CO2reduction) return false;
            if (L_SAPchange != o.L_SAPchange) return false;
            if (L_EIchange != o.L_EIchange) return false;
            if (L_Selected != o.L_Selected) return false;
            if (L_Status != o.L_Status) return false;
            if (L_Cancelled != o.L_Cancelled) return false;

            if (M_RecNumber != o.M_RecNumber) return false;
            if (M_SAPvalue != o.M_SAPvalue) return false;
            if (M_EIvalue != o.M_EIvalue) return false;
            if (M_SAPrating != o.M_SAPrating) return false;
            if (M_EIrating != o.M_EIrating) return false;
            if (M_SAPband != o.M_SAPband) return false;
            if (M_EIband != o.M_EIband) return false;
            if (M_CO2emissions != o.M_CO2emissions) return false;
            if (M_EnergyCost != o.M_EnergyCost) return false;
            if (M_IndicativeCost != o.M_IndicativeCost) return false;
            if (M_CostSaving != o.M_CostSaving) return false;
            if (M_CO2reduction != o.M_CO2reduction) return false;
            if (M_SAPchange != o.M_SAPchange) return false;
            if (M_EIchange != o.M_EIchange) return false;
            if (M_Selected != o.M_Selected) return false;
            if (M_Status != o.M_Status) return false;
            if (M_Cancelled != o.M_Cancelled) return false;

            if (N_RecNumber != o.N_RecNumber) return false;
            if (N_SAPvalue != o.N_SAPvalue) return false;
            if (N_EIvalue != o.N_EIvalue) return false;
            if (N_SAPrating != o.N_SAPrating) return false;
            if (N_EIrating != o.N_EIrating) return false;
            if (N_SAPband != o.N_SAPband) return false;
            if (N_EIband != o.N_EIband) return false;
            if (N_CO2emissions != o.N_CO2emissions) return false;
            if (N_EnergyCost != o.N_EnergyCost) return false;
            if (N_IndicativeCost != o.N_IndicativeCost) return false;
            if (N_CostSaving != o.N_CostSaving) return false;
            if (N_CO2reduction != o.N_CO2reduction) return false;
            if (N_SAPchange != o.N_SAPchange) return false;
            if (N_EIchange != o.N_EIchange) return false;
            if (N_Selected != o.N_Selected) return false;
            if (N_Status != o.N_Status) return false;
            if (N_Cancelled != o.N_Cancelled) return false;

            if (O_RecNumber != o.O_RecNumber) return false;
            if (O_SAPvalue != o.O_SAPvalue) return false;
            if (O_EIvalue != o.O_EIvalue) return false;
            if (O_SAPrating != o.O_SAPrating) return false;
            if (O_EIrating != o.O_EIrating) return false;
            if (O_SAPband != o.O_SAPband) return false;
            if (O_EIband != o.O_EIband) return false;
            if (O_CO2emissions != o.O_CO2emissions) return false;
            if (O_EnergyCost != o.O_EnergyCost) return false;
            if (O_IndicativeCost != o.O_IndicativeCost) return false;
            if (O_CostSaving != o.O_CostSaving) return false;
            if (O_CO2reduction != o.O_CO2reduction) return false;
            if (O_SAPchange != o.O_SAPchange) return false;
            if (O_EIchange != o.O_EIchange) return false;
            if (O_Selected != o.O_Selected) return false;
            if (O_Status != o.O_Status) return false;
            if (O_Cancelled != o.O_Cancelled) return false;

            if (P_RecNumber != o.P_RecNumber) return false;
            if (P_SAPvalue != o.P_SAPvalue) return false;
            if (P_EIvalue != o.P_EIvalue) return false;
            if (P_SAPrating != o.P_SAPrating) return false;
            if (P_EIrating != o.P_EIrating) return false;
            if (P_SAPband != o.P_SAPband) return false;
            if (P_EIband != o.P_EIband) return false;
            if (P_CO2emissions != o.P_CO2emissions) return false;
            if (P_EnergyCost != o.P_EnergyCost) return false;
            if (P_IndicativeCost != o.P_IndicativeCost) return false;
            if (P_CostSaving != o.P_CostSaving) return false;
            if (P_CO2reduction != o.P_CO2reduction) return false;
            if (P_SAPchange != o.P_SAPchange) return false;
            if (P_EIchange != o.P_EIchange) return false;
            if (P_Selected != o.P_Selected) return false;
            if (P_Status != o.P_Status) return false;
            if (P_Cancelled != o.P_Cancelled) return false;

            // Slot Q's block has eighteen checks and ends with Q_Affects.
            if (Q_RecNumber != o.Q_RecNumber) return false;
            if (Q_SAPvalue != o.Q_SAPvalue) return false;
            if (Q_EIvalue != o.Q_EIvalue) return false;
            if (Q_SAPrating != o.Q_SAPrating) return false;
            if (Q_EIrating != o.Q_EIrating) return false;
            if (Q_SAPband != o.Q_SAPband) return false;
            if (Q_EIband != o.Q_EIband) return false;
            if (Q_CO2emissions != o.Q_CO2emissions) return false;
            if (Q_EnergyCost != o.Q_EnergyCost) return false;
            if (Q_IndicativeCost != o.Q_IndicativeCost) return false;
            if (Q_CostSaving != o.Q_CostSaving) return false;
            if (Q_CO2reduction != o.Q_CO2reduction) return false;
            if (Q_SAPchange != o.Q_SAPchange) return false;
            if (Q_EIchange != o.Q_EIchange) return false;
            if (Q_Selected != o.Q_Selected) return false;
            if (Q_Status != o.Q_Status) return false;
            if (Q_Cancelled != o.Q_Cancelled) return false;
            // Q_Affects is the last Affects string compared. No later slot has one.
            if (Q_Affects != o.Q_Affects) return false;

            // Slots R to V use the standard seventeen checks.
            if (R_RecNumber != o.R_RecNumber) return false;
            if (R_SAPvalue != o.R_SAPvalue) return false;
            if (R_EIvalue != o.R_EIvalue) return false;
            if (R_SAPrating != o.R_SAPrating) return false;
            if (R_EIrating != o.R_EIrating) return false;
            if (R_SAPband != o.R_SAPband) return false;
            if (R_EIband != o.R_EIband) return false;
            if (R_CO2emissions != o.R_CO2emissions) return false;
            if (R_EnergyCost != o.R_EnergyCost) return false;
            if (R_IndicativeCost != o.R_IndicativeCost) return false;
            if (R_CostSaving != o.R_CostSaving) return false;
            if (R_CO2reduction != o.R_CO2reduction) return false;
            if (R_SAPchange != o.R_SAPchange) return false;
            if (R_EIchange != o.R_EIchange) return false;
            if (R_Selected != o.R_Selected) return false;
            if (R_Status != o.R_Status) return false;
            if (R_Cancelled != o.R_Cancelled) return false;

            if (S_RecNumber != o.S_RecNumber) return false;
            if (S_SAPvalue != o.S_SAPvalue) return false;
            if (S_EIvalue != o.S_EIvalue) return false;
            if (S_SAPrating != o.S_SAPrating) return false;
            if (S_EIrating != o.S_EIrating) return false;
            if (S_SAPband != o.S_SAPband) return false;
            if (S_EIband != o.S_EIband) return false;
            if (S_CO2emissions != o.S_CO2emissions) return false;
            if (S_EnergyCost != o.S_EnergyCost) return false;
            if (S_IndicativeCost != o.S_IndicativeCost) return false;
            if (S_CostSaving != o.S_CostSaving) return false;
            if (S_CO2reduction != o.S_CO2reduction) return false;
            if (S_SAPchange != o.S_SAPchange) return false;
            if (S_EIchange != o.S_EIchange) return false;
            if (S_Selected != o.S_Selected) return false;
            if (S_Status != o.S_Status) return false;
            if (S_Cancelled != o.S_Cancelled) return false;

            if (T_RecNumber != o.T_RecNumber) return false;
            if (T_SAPvalue != o.T_SAPvalue) return false;
            if (T_EIvalue != o.T_EIvalue) return false;
            if (T_SAPrating != o.T_SAPrating) return false;
            if (T_EIrating != o.T_EIrating) return false;
            if (T_SAPband != o.T_SAPband) return false;
            if (T_EIband != o.T_EIband) return false;
            if (T_CO2emissions != o.T_CO2emissions) return false;
            if (T_EnergyCost != o.T_EnergyCost) return false;
            if (T_IndicativeCost != o.T_IndicativeCost) return false;
            if (T_CostSaving != o.T_CostSaving) return false;
            if (T_CO2reduction != o.T_CO2reduction) return false;
            if (T_SAPchange != o.T_SAPchange) return false;
            if (T_EIchange != o.T_EIchange) return false;
            if (T_Selected != o.T_Selected) return false;
            if (T_Status != o.T_Status) return false;
            if (T_Cancelled != o.T_Cancelled) return false;

            if (U_RecNumber != o.U_RecNumber) return false;
            if (U_SAPvalue != o.U_SAPvalue) return false;
            if (U_EIvalue != o.U_EIvalue) return false;
            if (U_SAPrating != o.U_SAPrating) return false;
            if (U_EIrating != o.U_EIrating) return false;
            if (U_SAPband != o.U_SAPband) return false;
            if (U_EIband != o.U_EIband) return false;
            if (U_CO2emissions != o.U_CO2emissions) return false;
            if (U_EnergyCost != o.U_EnergyCost) return false;
            if (U_IndicativeCost != o.U_IndicativeCost) return false;
            if (U_CostSaving != o.U_CostSaving) return false;
            if (U_CO2reduction != o.U_CO2reduction) return false;
            if (U_SAPchange != o.U_SAPchange) return false;
            if (U_EIchange != o.U_EIchange) return false;
            if (U_Selected != o.U_Selected) return false;
            if (U_Status != o.U_Status) return false;
            if (U_Cancelled != o.U_Cancelled) return false;

            // Slot V is the last lettered slot compared before the summary groups.
            if (V_RecNumber != o.V_RecNumber) return false;
            if (V_SAPvalue != o.V_SAPvalue) return false;
            if (V_EIvalue != o.V_EIvalue) return false;
            if (V_SAPrating != o.V_SAPrating) return false;
            if (V_EIrating != o.V_EIrating) return false;
            if (V_SAPband != o.V_SAPband) return false;
            if (V_EIband != o.V_EIband) return false;
            if (V_CO2emissions != o.V_CO2emissions) return false;
            if (V_EnergyCost != o.V_EnergyCost) return false;
            if (V_IndicativeCost != o.V_IndicativeCost) return false;
            if (V_CostSaving != o.V_CostSaving) return false;
            if (V_CO2reduction != o.V_CO2reduction) return false;
            if (V_SAPchange != o.V_SAPchange) return false;
            if (V_EIchange != o.V_EIchange) return false;
            if (V_Selected != o.V_Selected) return false;
            if (V_Status != o.V_Status) return false;
            if (V_Cancelled != o.V_Cancelled) return false;

            // The Current group is compared in its own declaration order, with each value followed
            // by its rating and band.
            if (Current_SAPvalue != o.Current_SAPvalue) return false;
            if (Current_SAPrating != o.Current_SAPrating) return false;
            if (Current_SAPband != o.Current_SAPband) return false;
            if (Current_EIvalue != o.Current_EIvalue) return false;
            if (Current_EIrating != o.Current_EIrating) return false;
            if (Current_EIband != o.Current_EIband) return false;
            if (Current_CO2emissions != o.Current_CO2emissions) return false;
            if (Current_EnergyCost != o.Current_EnergyCost) return false;

            // These comparisons read the S_Potential_ fields, not the slot S fields checked
            // earlier.
            if (S_Potential_SAPvalue != o.S_Potential_SAPvalue) return false;
            if (S_Potential_SAPrating != o.S_Potential_SAPrating) return false;
            if (S_Potential_SAPband != o.S_Potential_SAPband) return false;
            if (S_Potential_EIvalue != o.S_Potential_EIvalue) return false;
            if (S_Potential_EIrating != o.S_Potential_EIrating) return false;
            if (S_Potential_EIband != o.S_Potential_EIband) return false;
            if (S_Potential_CO2emissions != o.S_Potential_CO2emissions) return false;
            if (S_Potential_EnergyCost != o.S_Potential_EnergyCost) return false;

            // The Potential group is compared field by field, with the same exact-match rules for
            // doubles and strings.
            if (Potential_SAPvalue != o.Potential_SAPvalue) return false;
            if (Potential_SAPrating != o.Potential_SAPrating) return false;
            if (Potential_SAPband != o.Potential_SAPband) return false;
            if (Potential_EIvalue != o.Potential_EIvalue) return false;
            if (Potential_EIrating != o.Potential_EIrating) return false;
            if (Potential_EIband != o.Potential_EIband) return false;
            if (Potential_CO2emissions != o.Potential_CO2emissions) return false;
            if (Potential_EnergyCost != o.Potential_EnergyCost) return false;

            // The Enhanced group is checked last. A field missing from these checks would have no
            // effect on equality.
            if (Enhanced_SAPvalue != o.Enhanced_SAPvalue) return false;
            if (Enhanced_SAPrating != o.Enhanced_SAPrating) return false;
            if (Enhanced_SAPband != o.Enhanced_SAPband) return false;
            if (Enhanced_EIvalue != o.Enhanced_EIvalue) return false;
            if (Enhanced_EIrating != o.Enhanced_EIrating) return false;
            if (Enhanced_EIband != o.Enhanced_EIband) return false;
            if (Enhanced_CO2emissions != o.Enhanced_CO2emissions) return false;
            if (Enhanced_EnergyCost != o.Enhanced_EnergyCost) return false;

            // Reached only when the two codes, every lettered slot field and all four summary
            // groups have matched, so both objects hold identical values throughout.
            return true;
        }

        /// <summary>
        /// Get hash code
        /// </summary>
        public override int GetHashCode()
        {
            // The hash comes from PropertyCode and EnergyCode, which Equals compares first, so
            // instances that Equals reports as equal always hash the same.
            return PropertyCode ^ EnergyCode;
        }
    }
}
