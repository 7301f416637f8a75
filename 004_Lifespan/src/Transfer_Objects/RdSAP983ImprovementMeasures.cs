/*
 * Holds one flat record of improvement-measure results, keyed by an energy code and a property
 * code. Each measure letter from A to V has its own repeated block of public fields, followed by
 * summary ratings, bands and values named Current, Potential, Enhanced and S_Potential. The class
 * computes none of its values; whatever fills the public fields sets them, and a fresh instance
 * holds only type defaults. The copy constructor, which Clone calls, copies every field, and
 * Equals compares every field in the same declaration order, returning false at the first
 * difference. Adding or removing a field therefore means changing the declarations, the copy
 * constructor and Equals together.
 */
#region Using Directives

using System;

#endregion

namespace Lifespan.Transfer_Objects {
    /// <summary>
    /// Encapsulates the data associated with a set of RdSAP983ImprovementMeasures.
    /// </summary>
    public class RdSAP983ImprovementMeasures : ICloneable {
        #region Instance Fields

        /// <summary>
        /// A 64-bit key and the first field Equals checks, so two records with different EnergyCode
        /// values are told apart before any measure field is read. It is 0 after the parameterless
        /// constructor, and nothing here checks whether it has been set.
        /// </summary>
        public long EnergyCode;
        /// <summary>
        /// Second 64-bit key, checked right after EnergyCode. For example, records with EnergyCode
        /// 5 and PropertyCode 10 versus EnergyCode 5 and PropertyCode 11 pass the first check and
        /// fail on this one.
        /// </summary>
        public long PropertyCode;
        /// <summary>
        /// First of the lettered measure blocks. Every block from A to V repeats the same core
        /// fields under its letter prefix: a record number, a value, a rating and a band for each
        /// of SAP and EI, a cost saving, two change amounts, a selected flag, a status and a
        /// cancelled marker. A_RecNumber starts at 0, so a 0 can mean either an unset block or a
        /// stored record number of 0; the class keeps no flag to tell these apart.
        /// </summary>
        public int A_RecNumber;
        /// <summary>
        /// In every block the SAP and EI values are doubles while the ratings are ints. The class
        /// stores both side by side and never derives one from the other, so code that changes a
        /// value must also set the matching rating and band if they are to agree.
        /// </summary>
        public double A_SAPvalue;
        public double A_EIvalue;
        /// <summary>
        /// Ratings are plain ints with no range check here, so any int, negative ones included, is
        /// accepted and compared exactly by Equals.
        /// </summary>
        public int A_SAPrating;
        public int A_EIrating;
        /// <summary>
        /// Bands are strings and start null. Equals compares them with the string inequality
        /// operator, which compares contents case-sensitively and treats two nulls as equal, so a
        /// null band and a band holding text never match.
        /// </summary>
        public string A_SAPband;
        public string A_EIband;
        /// <summary>
        /// Cost saving is an int and holds whole units only. A double must be converted explicitly
        /// before it is stored, and a plain cast truncates, so 12.9 becomes 12.
        /// </summary>
        public int A_CostSaving;
        /// <summary>
        /// The change amounts are doubles kept apart from the value fields. Nothing in this class
        /// checks that a change equals the difference between any two stored values.
        /// </summary>
        public double A_SAPchange;
        public double A_EIchange;
        /// <summary>
        /// Selected is the only bool in each block and starts false, so a fresh instance has no
        /// block marked. A record with A_Selected true never equals one where it is false, even if
        /// every other field matches.
        /// </summary>
        public bool A_Selected;
        /// <summary>
        /// Status and Cancelled are both free strings rather than bools or enums. The class accepts
        /// any text, including null, and Equals only asks whether two instances hold exactly the
        /// same characters.
        /// </summary>
        public string A_Status;
        public string A_Cancelled;
        /// <summary>
        /// Only blocks A, B and Q declare an Affects field; the other lettered blocks stop at
        /// Cancelled. Code that treats every block the same way must allow for these three extra
        /// fields. The copy constructor and Equals handle each of them at the matching point in
        /// their sequences.
        /// </summary>
        public string A_Affects;
        /// <summary>
        /// Block B has the same fourteen fields as block A, Affects included, in the same order.
        /// </summary>
        public int B_RecNumber;
        public double B_SAPvalue;
        public double B_EIvalue;
        public int B_SAPrating;
        public int B_EIrating;
        public string B_SAPband;
        public string B_EIband;
        public int B_CostSaving;
        public double B_SAPchange;
        public double B_EIchange;
        public bool B_Selected;
        public string B_Status;
        public string B_Cancelled;
        public string B_Affects;
        /// <summary>
        /// Block C starts the shorter thirteen-field layout with no Affects field, which C through
        /// P all follow.
        /// </summary>
        public int C_RecNumber;
        public double C_SAPvalue;
        public double C_EIvalue;
        public int C_SAPrating;
        public int C_EIrating;
        public string C_SAPband;
        public string C_EIband;
        public int C_CostSaving;
        public double C_SAPchange;
        public double C_EIchange;
        public bool C_Selected;
        public string C_Status;
        public string C_Cancelled;
        /// <summary>
        /// Blocks D to P keep the same shape and differ only in their letter prefix. For example,
        /// D_SAPrating and P_SAPrating are both ints with a default of 0.
        /// </summary>
        public int D_RecNumber;
        public double D_SAPvalue;
        public double D_EIvalue;
        public int D_SAPrating;
        public int D_EIrating;
        public string D_SAPband;
        public string D_EIband;
        public int D_CostSaving;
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
        public int E_CostSaving;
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
        public int F_CostSaving;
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
        public int G_CostSaving;
        public double G_SAPchange;
        public double G_EIchange;
        public bool G_Selected;
        public string G_Status;
        public string G_Cancelled;
        /// <summary>
        /// Block H follows the same thirteen-field layout.
        /// </summary>
        public int H_RecNumber;
        public double H_SAPvalue;
        public double H_EIvalue;
        public int H_SAPrating;
        public int H_EIrating;
        public string H_SAPband;
        public string H_EIband;
        public int H_CostSaving;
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
        public int I_CostSaving;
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
        public int J_CostSaving;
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
        public int K_CostSaving;
        public double K_SAPchange;
        public double K_EIchange;
        public bool K_Selected;
        public string K_Status;
        public string K_Cancelled;
        /// <summary>
        /// Block L follows the same thirteen-field layout.
        /// </summary>
        public int L_RecNumber;
        public double L_SAPvalue;
        public double L_EIvalue;
        public int L_SAPrating;
        public int L_EIrating;
        public string L_SAPband;
        public string L_EIband;
        public int L_CostSaving;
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
        public int M_CostSaving;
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
        public int N_CostSaving;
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
        public int O_CostSaving;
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
        public int P_CostSaving;
        public double P_SAPchange;
        public double P_EIchange;
        public bool P_Selected;
        public string P_Status;
        public string P_Cancelled;
        /// <summary>
        /// Block Q returns to the fourteen-field layout. Its first thirteen fields match the
        /// shorter blocks, and Q_Affects follows Q_Cancelled.
        /// </summary>
        public int Q_RecNumber;
        public double Q_SAPvalue;
        public double Q_EIvalue;
        public int Q_SAPrating;
        public int Q_EIrating;
        public string Q_SAPband;
        public string Q_EIband;
        public int Q_CostSaving;
        public double Q_SAPchange;
        public double Q_EIchange;
        public bool Q_Selected;
        public string Q_Status;
        public string Q_Cancelled;
        /// <summary>
        /// Q_Affects is the third and last Affects field. The copy constructor and Equals handle it
        /// straight after Q_Cancelled, matching this position.
        /// </summary>
        public string Q_Affects;
        /// <summary>
        /// Blocks R, S, T and U go back to thirteen fields each.
        /// </summary>
        public int R_RecNumber;
        public double R_SAPvalue;
        public double R_EIvalue;
        public int R_SAPrating;
        public int R_EIrating;
        public string R_SAPband;
        public string R_EIband;
        public int R_CostSaving;
        public double R_SAPchange;
        public double R_EIchange;
        public bool R_Selected;
        public string R_Status;
        public string R_Cancelled;
        /// <summary>
        /// The S block's fields are separate from the S_Potential fields declared at the end of the
        /// class, despite the shared S_ prefix. Copying or comparing one group never touches the
        /// other.
        /// </summary>
        public int S_RecNumber;
        public double S_SAPvalue;
        public double S_EIvalue;
        public int S_SAPrating;
        public int S_EIrating;
        public string S_SAPband;
        public string S_EIband;
        public int S_CostSaving;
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
        public int T_CostSaving;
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
        public int U_CostSaving;
        public double U_SAPchange;
        public double U_EIchange;
        public bool U_Selected;
        public string U_Status;
        public string U_Cancelled;
        /// <summary>
        /// The lettered blocks pause here for summary results. Current, Potential and Enhanced each
        /// have an int rating and a string band for SAP and for EI. Their double values are grouped
        /// further down, so the rating and the value of the same summary are not declared next to
        /// each other.
        /// </summary>
        public int Current_SAPrating;
        public string Current_SAPband;
        public int Current_EIrating;
        public string Current_EIband;
        /// <summary>
        /// Potential ratings and bands use the same types as the Current pair above. No code here
        /// keeps them in any order relative to the Current figures.
        /// </summary>
        public int Potential_SAPrating;
        public string Potential_SAPband;
        public int Potential_EIrating;
        public string Potential_EIband;
        /// <summary>
        /// Enhanced ratings and bands close the rating-and-band part of the summaries.
        /// </summary>
        public int Enhanced_SAPrating;
        public string Enhanced_SAPband;
        public int Enhanced_EIrating;
        public string Enhanced_EIband;
        /// <summary>
        /// The six summary values are doubles, ordered Current, Potential, Enhanced for SAP and
        /// then the same three for EI. As with the lettered blocks, nothing here keeps a value
        /// consistent with the rating and band of the same name.
        /// </summary>
        public double Current_SAPvalue;
        public double Potential_SAPvalue;
        public double Enhanced_SAPvalue;
        public double Current_EIvalue;
        public double Potential_EIvalue;
        public double Enhanced_EIvalue;
        /// <summary>
        /// Block V is declared after the summary fields rather than after U, and the copy
        /// constructor and Equals follow the same order, so V is the last lettered block to be
        /// copied and compared. It has thirteen fields and no Affects field.
        /// </summary>
        public int V_RecNumber;
        public double V_SAPvalue;
        public double V_EIvalue;
        public int V_SAPrating;
        public int V_EIrating;
        public string V_SAPband;
        public string V_EIband;
        public int V_CostSaving;
        public double V_SAPchange;
        public double V_EIchange;
        public bool V_Selected;
        public string V_Status;
        public string V_Cancelled;
        /// <summary>
        /// The S_Potential fields end the declarations with a double value, an int rating and a
        /// string band for SAP, then the same three for EI. They run value, rating, band, which
        /// differs from the rating-band pairs used for the Current, Potential and Enhanced
        /// summaries.
        /// </summary>
        public double S_Potential_SAPvalue;
        public int S_Potential_SAPrating;
        public string S_Potential_SAPband;
        public double S_Potential_EIvalue;
        public int S_Potential_EIrating;
        public string S_Potential_EIband;
        #endregion

        #region Constructors

        /// <summary>
        /// Constructs an instance of the <c>RdSAP983ImprovementMeasures</c> object
        /// using default values.
        /// </summary>
        public RdSAP983ImprovementMeasures() {
        }

        /// <summary>
        /// Clone constructor.  Builds an instance of <c>RdSAP983ImprovementMeasures</c> based on the state
        /// of the original instance of <c>RdSAP983ImprovementMeasures</c>.
        /// </summary>
        public RdSAP983ImprovementMeasures(RdSAP983ImprovementMeasures o) {
            // Copy constructor used by Clone. Every field is a value type (long, int, double or
            // bool) or a string, so plain assignment gives an independent copy, and later changes
            // to either instance do not show in the other. For example, if o.A_CostSaving is 120,
            // the new instance starts at 120, and setting the copy's value to 0 leaves o at 120.
            // Strings are shared by reference, but .NET strings are immutable, so the sharing
            // cannot be observed. Passing null makes this first read of o throw
            // NullReferenceException before any field is assigned.
            EnergyCode = o.EnergyCode;
            PropertyCode = o.PropertyCode;
            // Assignments run in field declaration order, block by block, so this list can be
            // checked line for line against the declarations and against Equals. A field declared
            // but left out here would keep its default in every copy.
            A_RecNumber = o.A_RecNumber;
            A_SAPvalue = o.A_SAPvalue;
            A_EIvalue = o.A_EIvalue;
            A_SAPrating = o.A_SAPrating;
            A_EIrating = o.A_EIrating;
            // The band string reference is copied as is, so a null band in the source stays null
            // in the copy.
            A_SAPband = o.A_SAPband;
            A_EIband = o.A_EIband;
            A_CostSaving = o.A_CostSaving;
            A_SAPchange = o.A_SAPchange;
            A_EIchange = o.A_EIchange;
            // The selected flag is copied by value, so toggling it on the copy leaves the source
            // unchanged.
            A_Selected = o.A_Selected;
            A_Status = o.A_Status;
            A_Cancelled = o.A_Cancelled;
            // A_Affects is copied here because block A carries one; blocks C to P have no such
            // line.
            A_Affects = o.A_Affects;
            B_RecNumber = o.B_RecNumber;
            B_SAPvalue = o.B_SAPvalue;
            B_EIvalue = o.B_EIvalue;
            B_SAPrating = o.B_SAPrating;
            B_EIrating = o.B_EIrating;
            B_SAPband = o.B_SAPband;
            B_EIband = o.B_EIband;
            B_CostSaving = o.B_CostSaving;
            B_SAPchange = o.B_SAPchange;
            B_EIchange = o.B_EIchange;
            B_Selected = o.B_Selected;
            B_Status = o.B_Status;
            B_Cancelled = o.B_Cancelled;
            // B_Affects is copied at the end of block B, mirroring the declaration.
            B_Affects = o.B_Affects;
            // Block C's copy has thirteen assignments and no Affects line.
            C_RecNumber = o.C_RecNumber;
            C_SAPvalue = o.C_SAPvalue;
            C_EIvalue = o.C_EIvalue;
            C_SAPrating = o.C_SAPrating;
            C_EIrating = o.C_EIrating;
            C_SAPband = o.C_SAPband;
            C_EIband = o.C_EIband;
            C_CostSaving = o.C_CostSaving;
            C_SAPchange = o.C_SAPchange;
            C_EIchange = o.C_EIchange;
            C_Selected = o.C_Selected;
            C_Status = o.C_Status;
            C_Cancelled = o.C_Cancelled;
            // Blocks D through P repeat the thirteen-assignment pattern with only the letter
            // changed.
            D_RecNumber = o.D_RecNumber;
            D_SAPvalue = o.D_SAPvalue;
            D_EIvalue = o.D_EIvalue;
            D_SAPrating = o.D_SAPrating;
            D_EIrating = o.D_EIrating;
            D_SAPband = o.D_SAPband;
            D_EIband = o.D_EIband;
            D_CostSaving = o.D_CostSaving;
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
            E_CostSaving = o.E_CostSaving;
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
            F_CostSaving = o.F_CostSaving;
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
            G_CostSaving = o.G_CostSaving;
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
            H_CostSaving = o.H_CostSaving;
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
            I_CostSaving = o.I_CostSaving;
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
            J_CostSaving = o.J_CostSaving;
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
            K_CostSaving = o.K_CostSaving;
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
            L_CostSaving = o.L_CostSaving;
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
            M_CostSaving = o.M_CostSaving;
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
            N_CostSaving = o.N_CostSaving;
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
            O_CostSaving = o.O_CostSaving;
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
            P_CostSaving = o.P_CostSaving;
            P_SAPchange = o.P_SAPchange;
            P_EIchange = o.P_EIchange;
            P_Selected = o.P_Selected;
            P_Status = o.P_Status;
            P_Cancelled = o.P_Cancelled;
            Q_RecNumber = o.Q_RecNumber;
            Q_SAPvalue = o.Q_SAPvalue;
            Q_EIvalue = o.Q_EIvalue;
            Q_SAPrating = o.Q_SAPrating;
            Q_EIrating = o.Q_EIrating;
            Q_SAPband = o.Q_SAPband;
            Q_EIband = o.Q_EIband;
            Q_CostSaving = o.Q_CostSaving;
            Q_SAPchange = o.Q_SAPchange;
            Q_EIchange = o.Q_EIchange;
            Q_Selected = o.Q_Selected;
            Q_Status = o.Q_Status;
            Q_Cancelled = o.Q_Cancelled;
            // Q_Affects is copied directly after Q_Cancelled, the last of the three Affects
            // fields.
            Q_Affects = o.Q_Affects;
            R_RecNumber = o.R_RecNumber;
            R_SAPvalue = o.R_SAPvalue;
            R_EIvalue = o.R_EIvalue;
            R_SAPrating = o.R_SAPrating;
            R_EIrating = o.R_EIrating;
            R_SAPband = o.R_SAPband;
            R_EIband = o.R_EIband;
            R_CostSaving = o.R_CostSaving;
            R_SAPchange = o.R_SAPchange;
            R_EIchange = o.R_EIchange;
            R_Selected = o.R_Selected;
            R_Status = o.R_Status;
            R_Cancelled = o.R_Cancelled;
            // These are the S block's own fields; the S_Potential group is copied separately at
            // the end.
            S_RecNumber = o.S_RecNumber;
            S_SAPvalue = o.S_SAPvalue;
            S_EIvalue = o.S_EIvalue;
            S_SAPrating = o.S_SAPrating;
            S_EIrating = o.S_EIrating;
            S_SAPband = o.S_SAPband;
            S_EIband = o.S_EIband;
            S_CostSaving = o.S_CostSaving;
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
            T_CostSaving = o.T_CostSaving;
            T_SAPchange = o.T_SAPchange;
            T_EIchange = o.T_EIchange;
            T_Selected = o.T_Selected;
            T_Status = o.T_Status;
            T_Cancelled = o.T_Cancelled;
            // Block U is the last lettered block before the summaries.
            U_RecNumber = o.U_RecNumber;
            U_SAPvalue = o.U_SAPvalue;
            U_EIvalue = o.U_EIvalue;
            U_SAPrating = o.U_SAPrating;
            U_EIrating = o.U_EIrating;
            U_SAPband = o.U_SAPband;
            U_EIband = o.U_EIband;
            U_CostSaving = o.U_CostSaving;
            U_SAPchange = o.U_SAPchange;
            U_EIchange = o.U_EIchange;
            U_Selected = o.U_Selected;
            U_Status = o.U_Status;
            U_Cancelled = o.U_Cancelled;
            // Summary ratings and bands are copied in declaration order: Current, then Potential,
            // then Enhanced, with SAP before EI in each.
            Current_SAPrating = o.Current_SAPrating;
            Current_SAPband = o.Current_SAPband;
            Current_EIrating = o.Current_EIrating;
            Current_EIband = o.Current_EIband;
            Potential_SAPrating = o.Potential_SAPrating;
            Potential_SAPband = o.Potential_SAPband;
            Potential_EIrating = o.Potential_EIrating;
            Potential_EIband = o.Potential_EIband;
            Enhanced_SAPrating = o.Enhanced_SAPrating;
            Enhanced_SAPband = o.Enhanced_SAPband;
            Enhanced_EIrating = o.Enhanced_EIrating;
            Enhanced_EIband = o.Enhanced_EIband;
            // Summary values are copied next as a separate group, matching where they sit in the
            // declarations.
            Current_SAPvalue = o.Current_SAPvalue;
            Potential_SAPvalue = o.Potential_SAPvalue;
            Enhanced_SAPvalue = o.Enhanced_SAPvalue;
            Current_EIvalue = o.Current_EIvalue;
            Potential_EIvalue = o.Potential_EIvalue;
            Enhanced_EIvalue = o.Enhanced_EIvalue;
            // Block V is copied after the summaries because it is declared after them.
            V_RecNumber = o.V_RecNumber;
            V_SAPvalue = o.V_SAPvalue;
            V_EIvalue = o.V_EIvalue;
            V_SAPrating = o.V_SAPrating;
            V_EIrating = o.V_EIrating;
            V_SAPband = o.V_SAPband;
            V_EIband = o.V_EIband;
            V_CostSaving = o.V_CostSaving;
            V_SAPchange = o.V_SAPchange;
            V_EIchange = o.V_EIchange;
            V_Selected = o.V_Selected;
            V_Status = o.V_Status;
            V_Cancelled = o.V_Cancelled;
            // The S_Potential group is copied last, in its value, rating, band order.
            S_Potential_SAPvalue = o.S_Potential_SAPvalue;
            S_Potential_SAPrating = o.S_Potential_SAPrating;
            S_Potential_SAPband = o.S_Potential_SAPband;
            S_Potential_EIvalue = o.S_Potential_EIvalue;
            S_Potential_EIrating = o.S_Potential_EIrating;
            // This assignment completes the copy. Any field added to the class needs its own line
            // in this constructor, or copies will carry the field's default instead of the source
            // value.
            S_Potential_EIband = o.S_Potential_EIband;
        }
        #endregion

        #region Instance Methods

        /// <summary>
        /// Returns a clone of the current instance.
        /// </summary>
        /// <returns>A clone of the current instance of <c>RdSAP983ImprovementMeasures</c>.</returns>
        public object Clone() {
            // Returns a new instance built by the copy constructor, typed as object to satisfy
            // ICloneable, so callers must cast the result back. Because every field is a value
            // type or an immutable string, the result behaves as a deep copy. Equals on the result
            // returns true against the source unless a double field of the source holds NaN.
            return new RdSAP983ImprovementMeasures(this);
        }

        /// <summary>
        /// Compares this instance of <c>RdSAP983ImprovementMeasures</c> to another instance of <c>RdSAP983ImprovementMeasures</c>.
        /// </summary>
        public override Boolean Equals(Object obj) {
            // A null argument makes Equals throw NullReferenceException with a message instead of
            // returning false, so a caller that may pass null and wants a false result must check
            // for null first.
            if (obj == null) {
                throw new NullReferenceException("Object to be compared cannot be null");
            }

            // o holds the argument after the cast, so every comparison below reads from a typed
            // reference.
            RdSAP983ImprovementMeasures o;

            // The cast succeeds for an instance of this class or of any class derived from it,
            // since the class is not sealed. A derived instance then compares equal when these
            // fields match, whatever extra fields it has.
            try {
                o = (RdSAP983ImprovementMeasures)obj;
            } catch {
                // A failed cast, for example when a string or a boxed int is passed, raises
                // InvalidCastException. The bare catch turns that into a false result, so objects
                // of other types are reported unequal rather than causing an exception.
                return false;
            }

            // From here the fields are compared one by one in declaration order, and the method
            // returns at the first mismatch. Its cost grows with how many leading fields agree, so
            // two records that differ only in S_Potential_EIband pass through every other check
            // first.
            if (this.EnergyCode != o.EnergyCode) {
                return false;
            }

            if (this.PropertyCode != o.PropertyCode) {
                return false;
            }

            if (this.A_RecNumber != o.A_RecNumber) {
                return false;
            }

            // Doubles are compared exactly, with no tolerance: 0.1 + 0.2 stored in one instance
            // and 0.3 in the other differ. Positive and negative zero compare equal, and a NaN in
            // either instance makes this check fail, because NaN is unequal to everything, itself
            // included.
            if (this.A_SAPvalue != o.A_SAPvalue) {
                return false;
            }

            if (this.A_EIvalue != o.A_EIvalue) {
                return false;
            }

            // Ratings are ints and compared exactly; 54 against 55 returns false here.
            if (this.A_SAPrating != o.A_SAPrating) {
                return false;
            }

            if (this.A_EIrating != o.A_EIrating) {
                return false;
            }

            // String fields use the string inequality operator, which compares contents
            // case-sensitively. Band "C" and band "c" therefore differ, while two null bands count
            // as equal.
            if (this.A_SAPband != o.A_SAPband) {
                return false;
            }

            if (this.A_EIband != o.A_EIband) {
                return false;
            }

            // Cost savings are compared as ints, so 150 against 149 returns false even though both
            // may come from the same rounded amount.
            if (this.A_CostSaving != o.A_CostSaving) {
                return false;
            }

            // Change amounts follow the same exact double comparison as the values above.
            if (this.A_SAPchange != o.A_SAPchange) {
                return false;
            }

            if (this.A_EIchange != o.A_EIchange) {
                return false;
            }

            // Selected flags are compared as plain bools.
            if (this.A_Selected != o.A_Selected) {
                return false;
            }

            // Status and Cancelled are compared as strings in the same way as bands, so text that
            // differs only in case or in trailing spaces makes the records unequal.
            if (this.A_Status != o.A_Status) {
                return false;
            }

            if (this.A_Cancelled != o.A_Cancelled) {
                return false;
            }

            // A_Affects has counterparts only for B and Q. Blocks without an Affects field go
            // straight from Cancelled to the next block's RecNumber.
            if (this.A_Affects != o.A_Affects) {
                return false;
            }

            // Block B repeats block A's fourteen checks in the same order.
            if (this.B_RecNumber != o.B_RecNumber) {
                return false;
            }

            if (this.B_SAPvalue != o.B_SAPvalue) {
                return false;
            }

            if (this.B_EIvalue != o.B_EIvalue) {
                return false;
            }

            if (this.B_SAPrating != o.B_SAPrating) {
                return false;
            }

            if (this.B_EIrating != o.B_EIrating) {
                return false;
            }

            if (this.B_SAPband != o.B_SAPband) {
                return false;
            }

            if (this.B_EIband != o.B_EIband) {
                return false;
            }

            if (this.B_CostSaving != o.B_CostSaving) {
                return false;
            }

            if (this.B_SAPchange != o.B_SAPchange) {
                return false;
            }

            if (this.B_EIchange != o.B_EIchange) {
                return false;
            }

            if (this.B_Selected != o.B_Selected) {
                return false;
            }

            if (this.B_Status != o.B_Status) {
                return false;
            }

            if (this.B_Cancelled != o.B_Cancelled) {
                return false;
            }

            if (this.B_Affects != o.B_Affects) {
                return false;
            }

            // Block C starts the thirteen-check pattern shared by C through P, R through U, and V.
            if (this.C_RecNumber != o.C_RecNumber) {
                return false;
            }

            if (this.C_SAPvalue != o.C_SAPvalue) {
                return false;
            }

            if (this.C_EIvalue != o.C_EIvalue) {
                return false;
            }

            if (this.C_SAPrating != o.C_SAPrating) {
                return false;
            }

            if (this.C_EIrating != o.C_EIrating) {
                return false;
            }

            if (this.C_SAPband != o.C_SAPband) {
                return false;
            }

            if (this.C_EIband != o.C_EIband) {
                return false;
            }

            if (this.C_CostSaving != o.C_CostSaving) {
                return false;
            }

            if (this.C_SAPchange != o.C_SAPchange) {
                return false;
            }

            if (this.C_EIchange != o.C_EIchange) {
                return false;
            }

            if (this.C_Selected != o.C_Selected) {
                return false;
            }

            if (this.C_Status != o.C_Status) {
                return false;
            }

            if (this.C_Cancelled != o.C_Cancelled) {
                return false;
            }

            if (this.D_RecNumber != o.D_RecNumber) {
                return false;
            }

            if (this.D_SAPvalue != o.D_SAPvalue) {
                return false;
            }

            if (this.D_EIvalue != o.D_EIvalue) {
                return false;
            }

            if (this.D_SAPrating != o.D_SAPrating) {
                return false;
            }

            if (this.D_EIrating != o.D_EIrating) {
                return false;
            }

            if (this.D_SAPband != o.D_SAPband) {
                return false;
            }

            if (this.D_EIband != o.D_EIband) {
                return false;
            }

            if (this.D_CostSaving != o.D_CostSaving) {
                return false;
            }

            if (this.D_SAPchange != o.D_SAPchange) {
                return false;
            }

            if (this.D_EIchange != o.D_EIchange) {
                return false;
            }

            if (this.D_Selected != o.D_Selected) {
                return false;
            }

            if (this.D_Status != o.D_Status) {
                return false;
            }

            if (this.D_Cancelled != o.D_Cancelled) {
                return false;
            }

            if (this.E_RecNumber != o.E_RecNumber) {
                return false;
            }

            if (this.E_SAPvalue != o.E_SAPvalue) {
                return false;
            }

            if (this.E_EIvalue != o.E_EIvalue) {
                return false;
            }

            if (this.E_SAPrating != o.E_SAPrating) {
                return false;
            }

            if (this.E_EIrating != o.E_EIrating) {
                return false;
            }

            if (this.E_SAPband != o.E_SAPband) {
                return false;
            }

            if (this.E_EIband != o.E_EIband) {
                return false;
            }

            if (this.E_CostSaving != o.E_CostSaving) {
                return false;
            }

            if (this.E_SAPchange != o.E_SAPchange) {
                return false;
            }

            if (this.E_EIchange != o.E_EIchange) {
                return false;
            }

            if (this.E_Selected != o.E_Selected) {
                return false;
            }

            if (this.E_Status != o.E_Status) {
                return false;
            }

            if (this.E_Cancelled != o.E_Cancelled) {
                return false;
            }

            // Block F checks the same thirteen fields with the same type rules as block C.
            if (this.F_RecNumber != o.F_RecNumber) {
                return false;
            }

            if (this.F_SAPvalue != o.F_SAPvalue) {
                return false;
            }

            if (this.F_EIvalue != o.F_EIvalue) {
                return false;
            }

            if (this.F_SAPrating != o.F_SAPrating) {
                return false;
            }

            if (this.F_EIrating != o.F_EIrating) {
                return false;
            }

            if (this.F_SAPband != o.F_SAPband) {
                return false;
            }

            if (this.F_EIband != o.F_EIband) {
                return false;
            }

            if (this.F_CostSaving != o.F_CostSaving) {
                return false;
            }

            if (this.F_SAPchange != o.F_SAPchange) {
                return false;
            }

            if (this.F_EIchange != o.F_EIchange) {
                return false;
            }

            if (this.F_Selected != o.F_Selected) {
                return false;
            }

            if (this.F_Status != o.F_Status) {
                return false;
            }

            if (this.F_Cancelled != o.F_Cancelled) {
                return false;
            }

            if (this.G_RecNumber != o.G_RecNumber) {
                return false;
            }

            if (this.G_SAPvalue != o.G_SAPvalue) {
                return false;
            }

            if (this.G_EIvalue != o.G_EIvalue) {
                return false;
            }

            if (this.G_SAPrating != o.G_SAPrating) {
                return false;
            }

            if (this.G_EIrating != o.G_EIrating) {
                return false;
            }

            if (this.G_SAPband != o.G_SAPband) {
                return false;
            }

            if (this.G_EIband != o.G_EIband) {
                return false;
            }

            if (this.G_CostSaving != o.G_CostSaving) {
                return false;
            }

            if (this.G_SAPchange != o.G_SAPchange) {
                return false;
            }

            if (this.G_EIchange != o.G_EIchange) {
                return false;
            }

            if (this.G_Selected != o.G_Selected) {
                return false;
            }

            if (this.G_Status != o.G_Status) {
                return false;
            }

            if (this.G_Cancelled != o.G_Cancelled) {
                return false;
            }

            if (this.H_RecNumber != o.H_RecNumber) {
                return false;
            }

            if (this.H_SAPvalue != o.H_SAPvalue) {
                return false;
            }

            if (this.H_EIvalue != o.H_EIvalue) {
                return false;
            }

            if (this.H_SAPrating != o.H_SAPrating) {
                return false;
            }

            if (this.H_EIrating != o.H_EIrating) {
                return false;
            }

            if (this.H_SAPband != o.H_SAPband) {
                return false;
            }

            if (this.H_EIband != o.H_EIband) {
                return false;
            }

            if (this.H_CostSaving != o.H_CostSaving) {
                return false;
            }

            if (this.H_SAPchange != o.H_SAPchange) {
                return false;
            }

            if (this.H_EIchange != o.H_EIchange) {
                return false;
            }

            if (this.H_Selected != o.H_Selected) {
                return false;
            }

            if (this.H_Status != o.H_Status) {
                return false;
            }

            if (this.H_Cancelled != o.H_Cancelled) {
                return false;
            }

            if (this.I_RecNumber != o.I_RecNumber) {
                return false;
            }

            if (this.I_SAPvalue != o.I_SAPvalue) {
                return false;
            }

            if (this.I_EIvalue != o.I_EIvalue) {
                return false;
            }

            if (this.I_SAPrating != o.I_SAPrating) {
                return false;
            }

            if (this.I_EIrating != o.I_EIrating) {
                return false;
            }

            if (this.I_SAPband != o.I_SAPband) {
                return false;
            }

            if (this.I_EIband != o.I_EIband) {
                return false;
            }

            if (this.I_CostSaving != o.I_CostSaving) {
                return false;
            }

            if (this.I_SAPchange != o.I_SAPchange) {
                return false;
            }

            if (this.I_EIchange != o.I_EIchange) {
                return false;
            }

            if (this.I_Selected != o.I_Selected) {
                return false;
            }

            if (this.I_Status != o.I_Status) {
                return false;
            }

            if (this.I_Cancelled != o.I_Cancelled) {
                return false;
            }

            if (this.J_RecNumber != o.J_RecNumber) {
                return false;
            }

            if (this.J_SAPvalue != o.J_SAPvalue) {
                return false;
            }

            if (this.J_EIvalue != o.J_EIvalue) {
                return false;
            }

            if (this.J_SAPrating != o.J_SAPrating) {
                return false;
            }

            if (this.J_EIrating != o.J_EIrating) {
                return false;
            }

            if (this.J_SAPband != o.J_SAPband) {
                return false;
            }

            if (this.J_EIband != o.J_EIband) {
                return false;
            }

            if (this.J_CostSaving != o.J_CostSaving) {
                return false;
            }

            if (this.J_SAPchange != o.J_SAPchange) {
                return false;
            }

            if (this.J_EIchange != o.J_EIchange) {
                return false;
            }

            if (this.J_Selected != o.J_Selected) {
                return false;
            }

            if (this.J_Status != o.J_Status) {
                return false;
            }

            if (this.J_Cancelled != o.J_Cancelled) {
                return false;
            }

            if (this.K_RecNumber != o.K_RecNumber) {
                return false;
            }

            if (this.K_SAPvalue != o.K_SAPvalue) {
                return false;
            }

            if (this.K_EIvalue != o.K_EIvalue) {
                return false;
            }

            if (this.K_SAPrating != o.K_SAPrating) {
                return false;
            }

            if (this.K_EIrating != o.K_EIrating) {
                return false;
            }

            if (this.K_SAPband != o.K_SAPband) {
                return false;
            }

            if (this.K_EIband != o.K_EIband) {
                return false;
            }

            if (this.K_CostSaving != o.K_CostSaving) {
                return false;
            }

            if (this.K_SAPchange != o.K_SAPchange) {
                return false;
            }

            if (this.K_EIchange != o.K_EIchange) {
                return false;
            }

            if (this.K_Selected != o.K_Selected) {
                return false;
            }

            if (this.K_Status != o.K_Status) {
                return false;
            }

            if (this.K_Cancelled != o.K_Cancelled) {
                return false;
            }

            // Block L continues the thirteen-check pattern.
            if (this.L_RecNumber != o.L_RecNumber) {
                return false;
            }

            if (this.L_SAPvalue != o.L_SAPvalue) {
                return false;
            }

            if (this.L_EIvalue != o.L_EIvalue) {
                return false;
            }

            if (this.L_SAPrating != o.L_SAPrating) {
                return false;
            }

            if (this.L_EIrating != o.L_EIrating) {
                return false;
            }

            if (this.L_SAPband != o.L_SAPband) {
                return false;
            }

            if (this.L_EIband != o.L_EIband) {
                return false;
            }

            if (this.L_CostSaving != o.L_CostSaving) {
                return false;
            }

            if (this.L_SAPchange != o.L_SAPchange) {
                return false;
            }

            if (this.L_EIchange != o.L_EIchange) {
                return false;
            }

            if (this.L_Selected != o.L_Selected) {
                return false;
            }

            if (this.L_Status != o.L_Status) {
                return false;
            }

            if (this.L_Cancelled != o.L_Cancelled) {
                return false;
            }

            if (this.M_RecNumber != o.M_RecNumber) {
                return false;
            }

            if (this.M_SAPvalue != o.M_SAPvalue) {
                return false;
            }

            if (this.M_EIvalue != o.M_EIvalue) {
                return false;
            }

            if (this.M_SAPrating != o.M_SAPrating) {
                return false;
            }

            if (this.M_EIrating != o.M_EIrating) {
                return false;
            }

            if (this.M_SAPband != o.M_SAPband) {
                return false;
            }

            if (this.M_EIband != o.M_EIband) {
                return false;
            }

            if (this.M_CostSaving != o.M_CostSaving) {
                return false;
            }

            if (this.M_SAPchange != o.M_SAPchange) {
                return false;
            }

            if (this.M_EIchange != o.M_EIchange) {
                return false;
            }

            if (this.M_Selected != o.M_Selected) {
                return false;
            }

            if (this.M_Status != o.M_Status) {
                return false;
            }

            if (this.M_Cancelled != o.M_Cancelled) {
                return false;
            }

            if (this.N_RecNumber != o.N_RecNumber) {
                return false;
            }

            if (this.N_SAPvalue != o.N_SAPvalue) {
                return false;
            }

            if (this.N_EIvalue != o.N_EIvalue) {
                return false;
            }

            if (this.N_SAPrating != o.N_SAPrating) {
                return false;
            }

            if (this.N_EIrating != o.N_EIrating) {
                return false;
            }

            if (this.N_SAPband != o.N_SAPband) {
                return false;
            }

            if (this.N_EIband != o.N_EIband) {
                return false;
            }

            if (this.N_CostSaving != o.N_CostSaving) {
                return false;
            }

            if (this.N_SAPchange != o.N_SAPchange) {
                return false;
            }

            if (this.N_EIchange != o.N_EIchange) {
                return false;
            }

            if (this.N_Selected != o.N_Selected) {
                return false;
            }

            if (this.N_Status != o.N_Status) {
                return false;
            }

            if (this.N_Cancelled != o.N_Cancelled) {
                return false;
            }

            if (this.O_RecNumber != o.O_RecNumber) {
                return false;
            }

            if (this.O_SAPvalue != o.O_SAPvalue) {
                return false;
            }

            if (this.O_EIvalue != o.O_EIvalue) {
                return false;
            }

            if (this.O_SAPrating != o.O_SAPrating) {
                return false;
            }

            if (this.O_EIrating != o.O_EIrating) {
                return false;
            }

            if (this.O_SAPband != o.O_SAPband) {
                return false;
            }

            if (this.O_EIband != o.O_EIband) {
                return false;
            }

            if (this.O_CostSaving != o.O_CostSaving) {
                return false;
            }

            if (this.O_SAPchange != o.O_SAPchange) {
                return false;
            }

            if (this.O_EIchange != o.O_EIchange) {
                return false;
            }

            if (this.O_Selected != o.O_Selected) {
                return false;
            }

            if (this.O_Status != o.O_Status) {
                return false;
            }

            if (this.O_Cancelled != o.O_Cancelled) {
                return false;
            }

            if (this.P_RecNumber != o.P_RecNumber) {
                return false;
            }

            if (this.P_SAPvalue != o.P_SAPvalue) {
                return false;
            }

            if (this.P_EIvalue != o.P_EIvalue) {
                return false;
            }

            if (this.P_SAPrating != o.P_SAPrating) {
                return false;
            }

            if (this.P_EIrating != o.P_EIrating) {
                return false;
            }

            if (this.P_SAPband != o.P_SAPband) {
                return false;
            }

            if (this.P_EIband != o.P_EIband) {
                return false;
            }

            if (this.P_CostSaving != o.P_CostSaving) {
                return false;
            }

            if (this.P_SAPchange != o.P_SAPchange) {
                return false;
            }

            if (this.P_EIchange != o.P_EIchange) {
                return false;
            }

            if (this.P_Selected != o.P_Selected) {
                return false;
            }

            if (this.P_Status != o.P_Status) {
                return false;
            }

            if (this.P_Cancelled != o.P_Cancelled) {
                return false;
            }

            // Block Q goes back to fourteen checks and ends with Q_Affects.
            if (this.Q_RecNumber != o.Q_RecNumber) {
                return false;
            }

            if (this.Q_SAPvalue != o.Q_SAPvalue) {
                return false;
            }

            if (this.Q_EIvalue != o.Q_EIvalue) {
                return false;
            }

            if (this.Q_SAPrating != o.Q_SAPrating) {
                return false;
            }

            if (this.Q_EIrating != o.Q_EIrating) {
                return false;
            }

            if (this.Q_SAPband != o.Q_SAPband) {
                return false;
            }

            if (this.Q_EIband != o.Q_EIband) {
                return false;
            }

            if (this.Q_CostSaving != o.Q_CostSaving) {
                return false;
            }

            if (this.Q_SAPchange != o.Q_SAPchange) {
                return false;
            }

            if (this.Q_EIchange != o.Q_EIchange) {
                return false;
            }

            if (this.Q_Selected != o.Q_Selected) {
                return false;
            }

            if (this.Q_Status != o.Q_Status) {
                return false;
            }

            if (this.Q_Cancelled != o.Q_Cancelled) {
                return false;
            }

            // This is the last Affects comparison in the method.
            if (this.Q_Affects != o.Q_Affects) {
                return false;
            }

            if (this.R_RecNumber != o.R_RecNumber) {
                return false;
            }

            if (this.R_SAPvalue != o.R_SAPvalue) {
                return false;
            }

            if (this.R_EIvalue != o.R_EIvalue) {
                return false;
            }

            if (this.R_SAPrating != o.R_SAPrating) {
                return false;
            }

            if (this.R_EIrating != o.R_EIrating) {
                return false;
            }

            if (this.R_SAPband != o.R_SAPband) {
                return false;
            }

            if (this.R_EIband != o.R_EIband) {
                return false;
            }

            if (this.R_CostSaving != o.R_CostSaving) {
                return false;
            }

            if (this.R_SAPchange != o.R_SAPchange) {
                return false;
            }

            if (this.R_EIchange != o.R_EIchange) {
                return false;
            }

            if (this.R_Selected != o.R_Selected) {
                return false;
            }

            if (this.R_Status != o.R_Status) {
                return false;
            }

            if (this.R_Cancelled != o.R_Cancelled) {
                return false;
            }

            // These are the S block's fields; the similarly prefixed S_Potential fields are
            // compared separately at the very end.
            if (this.S_RecNumber != o.S_RecNumber) {
                return false;
            }

            if (this.S_SAPvalue != o.S_SAPvalue) {
                return false;
            }

            if (this.S_EIvalue != o.S_EIvalue) {
                return false;
            }

            if (this.S_SAPrating != o.S_SAPrating) {
                return false;
            }

            if (this.S_EIrating != o.S_EIrating) {
                return false;
            }

            if (this.S_SAPband != o.S_SAPband) {
                return false;
            }

            if (this.S_EIband != o.S_EIband) {
                return false;
            }

            if (this.S_CostSaving != o.S_CostSaving) {
                return false;
            }

            if (this.S_SAPchange != o.S_SAPchange) {
                return false;
            }

            if (this.S_EIchange != o.S_EIchange) {
                return false;
            }

            if (this.S_Selected != o.S_Selected) {
                return false;
            }

            if (this.S_Status != o.S_Status) {
                return false;
            }

            if (this.S_Cancelled != o.S_Cancelled) {
                return false;
            }

            if (this.T_RecNumber != o.T_RecNumber) {
                return false;
            }

            if (this.T_SAPvalue != o.T_SAPvalue) {
                return false;
            }

            if (this.T_EIvalue != o.T_EIvalue) {
                return false;
            }

            if (this.T_SAPrating != o.T_SAPrating) {
                return false;
            }

            if (this.T_EIrating != o.T_EIrating) {
                return false;
            }

            if (this.T_SAPband != o.T_SAPband) {
                return false;
            }

            if (this.T_EIband != o.T_EIband) {
                return false;
            }

            if (this.T_CostSaving != o.T_CostSaving) {
                return false;
            }

            if (this.T_SAPchange != o.T_SAPchange) {
                return false;
            }

            if (this.T_EIchange != o.T_EIchange) {
                return false;
            }

            if (this.T_Selected != o.T_Selected) {
                return false;
            }

            if (this.T_Status != o.T_Status) {
                return false;
            }

            if (this.T_Cancelled != o.T_Cancelled) {
                return false;
            }

            // Block U is the last lettered block compared before the summaries.
            if (this.U_RecNumber != o.U_RecNumber) {
                return false;
            }

            if (this.U_SAPvalue != o.U_SAPvalue) {
                return false;
            }

            if (this.U_EIvalue != o.U_EIvalue) {
                return false;
            }

            if (this.U_SAPrating != o.U_SAPrating) {
                return false;
            }

            if (this.U_EIrating != o.U_EIrating) {
                return false;
            }

            if (this.U_SAPband != o.U_SAPband) {
                return false;
            }

            if (this.U_EIband != o.U_EIband) {
                return false;
            }

            if (this.U_CostSaving != o.U_CostSaving) {
                return false;
            }

            if (this.U_SAPchange != o.U_SAPchange) {
                return false;
            }

            if (this.U_EIchange != o.U_EIchange) {
                return false;
            }

            if (this.U_Selected != o.U_Selected) {
                return false;
            }

            if (this.U_Status != o.U_Status) {
                return false;
            }

            if (this.U_Cancelled != o.U_Cancelled) {
                return false;
            }

            // After block U the summary ratings and bands are compared, in the same order the
            // constructor copies them.
            if (this.Current_SAPrating != o.Current_SAPrating) {
                return false;
            }

            if (this.Current_SAPband != o.Current_SAPband) {
                return false;
            }

            if (this.Current_EIrating != o.Current_EIrating) {
                return false;
            }

            if (this.Current_EIband != o.Current_EIband) {
                return false;
            }

            // Potential checks follow Current with the same int and string rules.
            if (this.Potential_SAPrating != o.Potential_SAPrating) {
                return false;
            }

            if (this.Potential_SAPband != o.Potential_SAPband) {
                return false;
            }

            if (this.Potential_EIrating != o.Potential_EIrating) {
                return false;
            }

            if (this.Potential_EIband != o.Potential_EIband) {
                return false;
            }

            // Enhanced checks finish the rating-and-band summaries.
            if (this.Enhanced_SAPrating != o.Enhanced_SAPrating) {
                return false;
            }

            if (this.Enhanced_SAPband != o.Enhanced_SAPband) {
                return false;
            }

            if (this.Enhanced_EIrating != o.Enhanced_EIrating) {
                return false;
            }

            if (this.Enhanced_EIband != o.Enhanced_EIband) {
                return false;
            }

            // The six summary doubles are compared exactly, with the same NaN and signed-zero
            // behaviour as the block values.
            if (this.Current_SAPvalue != o.Current_SAPvalue) {
                return false;
            }

            if (this.Potential_SAPvalue != o.Potential_SAPvalue) {
                return false;
            }

            if (this.Enhanced_SAPvalue != o.Enhanced_SAPvalue) {
                return false;
            }

            if (this.Current_EIvalue != o.Current_EIvalue) {
                return false;
            }

            if (this.Potential_EIvalue != o.Potential_EIvalue) {
                return false;
            }

            if (this.Enhanced_EIvalue != o.Enhanced_EIvalue) {
                return false;
            }

            // Block V is compared after the summaries, matching its place in the declarations.
            if (this.V_RecNumber != o.V_RecNumber) {
                return false;
            }

            if (this.V_SAPvalue != o.V_SAPvalue) {
                return false;
            }

            if (this.V_EIvalue != o.V_EIvalue) {
                return false;
            }

            if (this.V_SAPrating != o.V_SAPrating) {
                return false;
            }

            if (this.V_EIrating != o.V_EIrating) {
                return false;
            }

            if (this.V_SAPband != o.V_SAPband) {
                return false;
            }

            if (this.V_EIband != o.V_EIband) {
                return false;
            }

            if (this.V_CostSaving != o.V_CostSaving) {
                return false;
            }

            if (this.V_SAPchange != o.V_SAPchange) {
                return false;
            }

            if (this.V_EIchange != o.V_EIchange) {
                return false;
            }

            if (this.V_Selected != o.V_Selected) {
                return false;
            }

            if (this.V_Status != o.V_Status) {
                return false;
            }

            if (this.V_Cancelled != o.V_Cancelled) {
                return false;
            }

            // The S_Potential group ends the comparison chain, checked in its value, rating, band
            // order for SAP and then EI.
            if (this.S_Potential_SAPvalue != o.S_Potential_SAPvalue) {
                return false;
            }

            if (this.S_Potential_SAPrating != o.S_Potential_SAPrating) {
                return false;
            }

            if (this.S_Potential_SAPband != o.S_Potential_SAPband) {
                return false;
            }

            if (this.S_Potential_EIvalue != o.S_Potential_EIvalue) {
                return false;
            }

            if (this.S_Potential_EIrating != o.S_Potential_EIrating) {
                return false;
            }

            if (this.S_Potential_EIband != o.S_Potential_EIband) {
                return false;
            }

            // Reached only when every check above passes, meaning each declared field of both
            // instances holds the same value under the comparison rules of its type.
            return true;
        }

        /// <summary>
        /// Returns the hashcode for this instance of <c>RdSAP983ImprovementMeasures</c>.
        /// </summary>
        /// <returns>The hashcode for this instance of <c>RdSAP983ImprovementMeasures</c>.</returns>
        public override int GetHashCode() {
            // Returns the hash code inherited from Object, which is based on the instance's
            // identity rather than on any field value, so changing fields never changes an
            // instance's hash code.
            return base.GetHashCode();
        }
        #endregion
    }
}
