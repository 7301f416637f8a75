/*
 * Returns a yes or no flag for each column name of several record types, with one private switch
 * method per type, and adds a public IsForeignKey check. Each lookup compares the field name it is
 * given against a fixed list of string cases. It returns the flag of the matching case, or the
 * method's default when nothing matches. The lookups share no state and need no call order,
 * because the result depends only on the name passed in. The defaults differ: the RdSap 2009,
 * specialist survey, WHQS and cyclical lookups fall back to false, while the water, history and
 * fire lookups fall back to true. IsForeignKey joins four other DataDictionary checks with a
 * logical OR.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data.SqlClient;
using System.DirectoryServices;

namespace Lifespan.Business_Objects
{
    public partial class DataDictionary
    {
        /// <summary>
        /// Returns the flag for a column of the RdSap 2009 improvements data. The 21 slots lettered
        /// A to U all follow one pattern. The record number, the SAP and EI values, and the SAP and
        /// EI ratings and bands give false. CostSaving, SAPchange, EIchange, Selected and Status
        /// give true, and Cancelled gives false. For example, "K_Status" gives true and "K_SAPband"
        /// gives false. A name for a letter past U, such as "V_Status", matches no case and takes
        /// the false default.
        /// </summary>
        private bool GetRdSap2009ImprovementsPreferredField(string Fieldname)
        {

            // A C# string switch compares with ordinal, case-sensitive equality, so "a_status" or
            // "A_STATUS" reach the default and give false. A null Fieldname matches no case
            // constant and also goes to the default without throwing, so null gives false here.
            switch (Fieldname)
            {
                // The two unprefixed code columns give false, which is the same answer the default
                // would give. Deleting these two cases would leave the result unchanged, but
                // making either of them true needs its case kept.
                case "EnergyCode":
                    return false;
                case "PropertyCode":
                    return false;

                //RdSapImprovementA
                case "A_RecNumber":
                    return false;
                case "A_SAPvalue":
                    return false;
                case "A_EIvalue":
                    return false;
                case "A_SAPrating":
                    return false;
                case "A_EIrating":
                    return false;
                case "A_SAPband":
                    return false;
                case "A_EIband":
                    return false;
                case "A_CostSaving":
                    // Within each slot, only the five columns from CostSaving through Status give
                    // true. A new per-slot column has to be added in all 21 blocks, once per
                    // letter, or the slots will give different answers for it.
                    return true;
                case "A_SAPchange":
                    return true;
                case "A_EIchange":
                    return true;
                case "A_Selected":
                    return true;
                case "A_Status":
                    return true;
                case "A_Cancelled":
                    // Cancelled closes each block with false. Each block lists thirteen names, so
                    // the 21 blocks hold 273 cases before the Current, Potential and Enhanced
                    // entries.
                    return false;

                //RdSapImprovementB
                case "B_RecNumber":
                    // Slot B repeats slot A exactly with only the prefix changed, and so do slots
                    // C to U below. Any change to the per-slot pattern has to be copied into every
                    // block.
                    return false;
                case "B_SAPvalue":
                    return false;
                case "B_EIvalue":
                    return false;
                case "B_SAPrating":
                    return false;
                case "B_EIrating":
                    return false;
                case "B_SAPband":
                    return false;
                case "B_EIband":
                    return false;
                case "B_CostSaving":
                    return true;
                case "B_SAPchange":
                    return true;
                case "B_EIchange":
                    return true;
                case "B_Selected":
                    return true;
                case "B_Status":
                    return true;
                case "B_Cancelled":
                    return false;

                //RdSapImprovementC
                case "C_RecNumber":
                    return false;
                case "C_SAPvalue":
                    return false;
                case "C_EIvalue":
                    return false;
                case "C_SAPrating":
                    return false;
                case "C_EIrating":
                    return false;
                case "C_SAPband":
                    return false;
                case "C_EIband":
                    return false;
                case "C_CostSaving":
                    return true;
                case "C_SAPchange":
                    return true;
                case "C_EIchange":
                    return true;
                case "C_Selected":
                    return true;
                case "C_Status":
                    return true;
                case "C_Cancelled":
                    return false;

                //RdSapImprovementD
                case "D_RecNumber":
                    return false;
                case "D_SAPvalue":
                    return false;
                case "D_EIvalue":
                    return false;
                case "D_SAPrating":
                    return false;
                case "D_EIrating":
                    return false;
                case "D_SAPband":
                    return false;
                case "D_EIband":
                    return false;
                case "D_CostSaving":
                    return true;
                case "D_SAPchange":
                    return true;
                case "D_EIchange":
                    return true;
                case "D_Selected":
                    return true;
                case "D_Status":
                    return true;
                case "D_Cancelled":
                    return false;

                //RdSapImprovementE
                case "E_RecNumber":
                    return false;
                case "E_SAPvalue":
                    return false;
                case "E_EIvalue":
                    return false;
                case "E_SAPrating":
                    return false;
                case "E_EIrating":
                    return false;
                case "E_SAPband":
                    return false;
                case "E_EIband":
                    return false;
                case "E_CostSaving":
                    // Slot E, like every slot, flags the cost saving and the two change columns
                    // but not the ratings they come from. "E_SAPchange" gives true while
                    // "E_SAPrating" gives false.
                    return true;
                case "E_SAPchange":
                    return true;
                case "E_EIchange":
                    return true;
                case "E_Selected":
                    return true;
                case "E_Status":
                    return true;
                case "E_Cancelled":
                    return false;

                //RdSapImprovementF
                case "F_RecNumber":
                    return false;
                case "F_SAPvalue":
                    return false;
                case "F_EIvalue":
                    return false;
                case "F_SAPrating":
                    return false;
                case "F_EIrating":
                    return false;
                case "F_SAPband":
                    return false;
                case "F_EIband":
                    return false;
                case "F_CostSaving":
                    return true;
                case "F_SAPchange":
                    return true;
                case "F_EIchange":
                    return true;
                case "F_Selected":
                    return true;
                case "F_Status":
                    return true;
                case "F_Cancelled":
                    return false;

                //RdSapImprovementG
                case "G_RecNumber":
                    return false;
                case "G_SAPvalue":
                    return false;
                case "G_EIvalue":
                    return false;
                case "G_SAPrating":
                    return false;
                case "G_EIrating":
                    return false;
                case "G_SAPband":
                    return false;
                case "G_EIband":
                    return false;
                case "G_CostSaving":
                    return true;
                case "G_SAPchange":
                    return true;
                case "G_EIchange":
                    return true;
                case "G_Selected":
                    return true;
                case "G_Status":
                    return true;
                case "G_Cancelled":
                    return false;

                //RdSapImprovementH
                case "H_RecNumber":
                    return false;
                case "H_SAPvalue":
                    return false;
                case "H_EIvalue":
                    return false;
                case "H_SAPrating":
                    return false;
                case "H_EIrating":
                    return false;
                case "H_SAPband":
                    return false;
                case "H_EIband":
                    return false;
                case "H_CostSaving":
                    return true;
                case "H_SAPchange":
                    return true;
                case "H_EIchange":
                    return true;
                case "H_Selected":
                    return true;
                case "H_Status":
                    return true;
                case "H_Cancelled":
                    return false;

                //RdSapImprovementI
                case "I_RecNumber":
                    return false;
                case "I_SAPvalue":
                    return false;
                case "I_EIvalue":
                    return false;
                case "I_SAPrating":
                    return false;
                case "I_EIrating":
                    return false;
                case "I_SAPband":
                    return false;
                case "I_EIband":
                    return false;
                case "I_CostSaving":
                    return true;
                case "I_SAPchange":
                    return true;
                case "I_EIchange":
                    return true;
                case "I_Selected":
                    return true;
                case "I_Status":
                    return true;
                case "I_Cancelled":
                    return false;

                //RdSapImprovementJ
                case "J_RecNumber":
                    return false;
                case "J_SAPvalue":
                    return false;
                case "J_EIvalue":
                    return false;
                case "J_SAPrating":
                    return false;
                case "J_EIrating":
                    return false;
                case "J_SAPband":
                    return false;
                case "J_EIband":
                    return false;
                case "J_CostSaving":
                    return true;
                case "J_SAPchange":
                    return true;
                case "J_EIchange":
                    return true;
                case "J_Selected":
                    return true;
                case "J_Status":
                    return true;
                case "J_Cancelled":
                    // J_Cancelled gives false like every other Cancelled column. The letter prefix
                    // alone tells the slots apart, so "J_Cancelled" and "j_Cancelled" are
                    // different names, and the second one falls to the default.
                    return false;

                //RdSapImprovementK
                case "K_RecNumber":
                    return false;
                case "K_SAPvalue":
                    return false;
                case "K_EIvalue":
                    return false;
                case "K_SAPrating":
                    return false;
                case "K_EIrating":
                    return false;
                case "K_SAPband":
                    return false;
                case "K_EIband":
                    return false;
                case "K_CostSaving":
                    return true;
                case "K_SAPchange":
                    return true;
                case "K_EIchange":
                    return true;
                case "K_Selected":
                    return true;
                case "K_Status":
                    return true;
                case "K_Cancelled":
                    return false;

                //RdSapImprovementL
                case "L_RecNumber":
                    return false;
                case "L_SAPvalue":
                    return false;
                case "L_EIvalue":
                    return false;
                case "L_SAPrating":
                    return false;
                case "L_EIrating":
                    return false;
                case "L_SAPband":
                    return false;
                case "L_EIband":
                    return false;
                case "L_CostSaving":
                    return true;
                case "L_SAPchange":
                    return true;
                case "L_EIchange":
                    return true;
                case "L_Selected":
                    return true;
                case "L_Status":
                    return true;
                case "L_Cancelled":
                    return false;

                //RdSapImprovementM
                case "M_RecNumber":
                    return false;
                case "M_SAPvalue":
                    return false;
                case "M_EIvalue":
                    return false;
                case "M_SAPrating":
                    return false;
                case "M_EIrating":
                    return false;
                case "M_SAPband":
                    return false;
                case "M_EIband":
                    return false;
                case "M_CostSaving":
                    return true;
                case "M_SAPchange":
                    return true;
                case "M_EIchange":
                    return true;
                case "M_Selected":
                    return true;
                case "M_Status":
                    return true;
                case "M_Cancelled":
                    return false;

                //RdSapImprovementN
                case "N_RecNumber":
                    return false;
                case "N_SAPvalue":
                    return false;
                case "N_EIvalue":
                    return false;
                case "N_SAPrating":
                    return false;
                case "N_EIrating":
                    return false;
                case "N_SAPband":
                    return false;
                case "N_EIband":
                    return false;
                case "N_CostSaving":
                    return true;
                case "N_SAPchange":
                    return true;
                case "N_EIchange":
                    return true;
                case "N_Selected":
                    return true;
                case "N_Status":
                    return true;
                case "N_Cancelled":
                    // The N block ends here. As in every block, seven of its thirteen names give
                    // false before the five true ones and the final false Cancelled.
                    return false;

                //RdSapImprovementO
                case "O_RecNumber":
                    return false;
                case "O_SAPvalue":
                    return false;
                case "O_EIvalue":
                    return false;
                case "O_SAPrating":
                    return false;
                case "O_EIrating":
                    return false;
                case "O_SAPband":
                    return false;
                case "O_EIband":
                    return false;
                case "O_CostSaving":
                    return true;
                case "O_SAPchange":
                    return true;
                case "O_EIchange":
                    return true;
                case "O_Selected":
                    return true;
                case "O_Status":
                    return true;
                case "O_Cancelled":
                    return false;

                //RdSapImprovementP
                case "P_RecNumber":
                    return false;
                case "P_SAPvalue":
                    return false;
                case "P_EIvalue":
                    return false;
                case "P_SAPrating":
                    return false;
                case "P_EIrating":
                    return false;
                case "P_SAPband":
                    return false;
                case "P_EIband":
                    return false;
                case "P_CostSaving":
                    return true;
                case "P_SAPchange":
                    return true;
                case "P_EIchange":
                    return true;
                case "P_Selected":
                    return true;
                case "P_Status":
                    return true;
                case "P_Cancelled":
                    return false;

                //RdSapImprovementQ
                case "Q_RecNumber":
                    return false;
                case "Q_SAPvalue":
                    return false;
                case "Q_EIvalue":
                    return false;
                case "Q_SAPrating":
                    return false;
                case "Q_EIrating":
                    return false;
                case "Q_SAPband":
                    return false;
                case "Q_EIband":
                    return false;
                case "Q_CostSaving":
                    return true;
                case "Q_SAPchange":
                    return true;
                case "Q_EIchange":
                    return true;
                case "Q_Selected":
                    return true;
                case "Q_Status":
                    return true;
                case "Q_Cancelled":
                    return false;

                //RdSapImprovementR
                case "R_RecNumber":
                    return false;
                case "R_SAPvalue":
                    return false;
                case "R_EIvalue":
                    return false;
                case "R_SAPrating":
                    return false;
                case "R_EIrating":
                    return false;
                case "R_SAPband":
                    return false;
                case "R_EIband":
                    return false;
                case "R_CostSaving":
                    return true;
                case "R_SAPchange":
                    return true;
                case "R_EIchange":
                    return true;
                case "R_Selected":
                    return true;
                case "R_Status":
                    return true;
                case "R_Cancelled":
                    return false;

                //RdSapImprovementS
                case "S_RecNumber":
                    return false;
                case "S_SAPvalue":
                    return false;
                case "S_EIvalue":
                    return false;
                case "S_SAPrating":
                    return false;
                case "S_EIrating":
                    return false;
                case "S_SAPband":
                    return false;
                case "S_EIband":
                    return false;
                case "S_CostSaving":
                    return true;
                case "S_SAPchange":
                    return true;
                case "S_EIchange":
                    return true;
                case "S_Selected":
                    return true;
                case "S_Status":
                    return true;
                case "S_Cancelled":
                    return false;

                //RdSapImprovementT
                case "T_RecNumber":
                    return false;
                case "T_SAPvalue":
                    return false;
                case "T_EIvalue":
                    return false;
                case "T_SAPrating":
                    return false;
                case "T_EIrating":
                    return false;
                case "T_SAPband":
                    return false;
                case "T_EIband":
                    return false;
                case "T_CostSaving":
                    return true;
                case "T_SAPchange":
                    return true;
                case "T_EIchange":
                    return true;
                case "T_Selected":
                    return true;
                case "T_Status":
                    return true;
                case "T_Cancelled":
                    return false;

                //RdSapImprovementU
                case "U_RecNumber":
                    return false;
                case "U_SAPvalue":
                    return false;
                case "U_EIvalue":
                    return false;
                case "U_SAPrating":
                    return false;
                case "U_EIrating":
                    return false;
                case "U_SAPband":
                    return false;
                case "U_EIband":
                    return false;
                case "U_CostSaving":
                    return true;
                case "U_SAPchange":
                    return true;
                case "U_EIchange":
                    return true;
                case "U_Selected":
                    return true;
                case "U_Status":
                    return true;
                case "U_Cancelled":
                    // U is the last lettered block. No case exists for any later letter, so names
                    // for further slots get the false default.
                    return false;

                // Outside the lettered slots, the Current, Potential and Enhanced ratings and
                // bands all give true. This is the opposite of the per-slot ratings and bands,
                // which give false.
                case "Current_SAPrating":
                    return true;
                case "Current_SAPband":
                    return true;
                case "Current_EIrating":
                    return true;
                case "Current_EIband":
                    return true;
                case "Potential_SAPrating":
                    return true;
                case "Potential_SAPband":
                    return true;
                case "Potential_EIrating":
                    return true;
                case "Potential_EIband":
                    return true;
                case "Enhanced_SAPrating":
                    return true;
                case "Enhanced_SAPband":
                    return true;
                case "Enhanced_EIrating":
                    return true;
                case "Enhanced_EIband":
                    return true;
                // The six SAP and EI value columns for Current, Potential and Enhanced give false,
                // so for these three rows only the rating and band are flagged. For example,
                // "Potential_EIband" gives true but "Potential_EIvalue" gives false.
                case "Current_SAPvalue":
                    return false;
                case "Potential_SAPvalue":
                    return false;
                case "Enhanced_SAPvalue":
                    return false;
                case "Current_EIvalue":
                    return false;
                case "Potential_EIvalue":
                    return false;
                case "Enhanced_EIvalue":
                    return false;

                // Any other name gives false, including one that differs only in letter case.
                // Every listed false already equals this default, so only the true cases change
                // what the method returns.
                default:
                    return false;
            }
        }

        /// <summary>
        /// Returns the flag for a specialist survey column. Only Description, Problem, Specialist
        /// and Cost give true. The code, date, surveyor and Updated columns give false, and so does
        /// any unlisted name through the default.
        /// </summary>
        private bool GetSpecialistSurveyPreferredField(string Fieldname)
        {

            // Matching is exact and case-sensitive, so "cost" gives false while "Cost" gives true.
            switch (Fieldname)
            {
                case "Description":
                    return true;
                case "Problem":
                    return true;
                // PropertyCode and SpecialistCode give false, as PropertyCode does in the RdSap
                // lookup, so these code columns are left unflagged in this table.
                case "PropertyCode":
                    return false;
                case "Specialist":
                    return true;
                case "SpecialistCode":
                    return false;
                case "Updated":
                    return false;
                case "SurveyorName":
                    return false;
                case "SurveyDate":
                    return false;
                case "Cost":
                    return true;

                // Unlisted names fall back to false, so the false cases above have the same effect
                // as leaving them out.
                default:
                    return false;
            }
        }

        /// <summary>
        /// Returns the flag for a WHQS column, where the item columns are grouped by the prefixes
        /// R1 to R7. For each numbered item, the base column and its Cost and Override columns give
        /// false, while its Class column gives true. Each group's Compliant and Cost columns give
        /// true, and its NonCompliantAttributes column gives false. For instance, "R4_6" and
        /// "R4_6Cost" give false, while "R4_6Class" and "R4Cost" give true.
        /// </summary>
        private bool GetWhqsPreferredField(string Fieldname)
        {

            // Case labels are matched exactly, so "r1compliant" takes the false default. C#
            // rejects a repeated case label at compile time. This matters here because the base,
            // Cost, Override and Class names of an item differ only by their endings.
            switch (Fieldname)
            {
                // The whole-record columns come first. Compliant, CompliantOverride and Cost give
                // true, while Comments, CompliantOverrideReason and PropertyCode give false.
                case "Comments":
                    return false;
                case "Compliant":
                    return true;
                case "CompliantOverride":
                    return true;
                case "CompliantOverrideReason":
                    return false;
                case "Cost":
                    return true;
                case "PropertyCode":
                    return false;

                // The item cases are sorted as text, not by number, so R1_10 sits between R1_1 and
                // R1_1Cost. The order does not affect matching; it only affects where a reader
                // finds a name.
                case "R1_1":
                    return false;
                case "R1_10":
                    return false;
                case "R1_10Cost":
                    return false;
                case "R1_10Override":
                    return false;
                case "R1_1Cost":
                    return false;
                case "R1_1Override":
                    return false;
                case "R1_2":
                    return false;
                case "R1_2Cost":
                    return false;
                case "R1_2Override":
                    return false;
                case "R1_3":
                    return false;
                case "R1_3Cost":
                    return false;
                case "R1_3Override":
                    return false;
                case "R1_4":
                    return false;
                case "R1_4Cost":
                    return false;
                case "R1_4Override":
                    return false;
                case "R1_5":
                    return false;
                case "R1_5Cost":
                    return false;
                case "R1_5Override":
                    return false;
                case "R1_6":
                    return false;
                case "R1_6Cost":
                    return false;
                case "R1_6Override":
                    return false;
                case "R1_7":
                    return false;
                case "R1_7Cost":
                    return false;
                case "R1_7Override":
                    return false;
                case "R1_8":
                    return false;
                case "R1_8Cost":
                    return false;
                case "R1_8Override":
                    return false;
                case "R1_9":
                    return false;
                case "R1_9Cost":
                    return false;
                case "R1_9Override":
                    return false;
                // Each group ends with its summary columns: R1Compliant and R1Cost give true, and
                // R1NonCompliantAttributes gives false. Groups R2 to R7 repeat this trio with
                // their own prefix.
                case "R1Compliant":
                    return true;
                case "R1Cost":
                    return true;
                case "R1NonCompliantAttributes":
                    return false;
                case "R2_1":
                    return false;
                case "R2_10":
                    return false;
                case "R2_10Cost":
                    return false;
                case "R2_10Override":
                    return false;
                case "R2_11":
                    return false;
                case "R2_11Cost":
                    return false;
                case "R2_11Override":
                    return false;
                case "R2_12":
                    return false;
                case "R2_12Cost":
                    return false;
                case "R2_12Override":
                    return false;
                case "R2_13":
                    return false;
                case "R2_13Cost":
                    return false;
                case "R2_13Override":
                    return false;
                case "R2_14":
                    return false;
                case "R2_14Cost":
                    return false;
                case "R2_14Override":
                    return false;
                case "R2_15":
                    return false;
                case "R2_15Cost":
                    return false;
                case "R2_15Override":
                    return false;
                case "R2_16":
                    return false;
                case "R2_16Cost":
                    return false;
                case "R2_16Override":
                    return false;
                case "R2_17":
                    return false;
                case "R2_17Cost":
                    return false;
                case "R2_17Override":
                    return false;
                case "R2_1Cost":
                    return false;
                case "R2_1Override":
                    return false;
                case "R2_2":
                    return false;
                case "R2_2Cost":
                    return false;
                case "R2_2Override":
                    return false;
                case "R2_3":
                    return false;
                case "R2_3Cost":
                    return false;
                case "R2_3Override":
                    return false;
                case "R2_4":
                    return false;
                case "R2_4Cost":
                    return false;
                case "R2_4Override":
                    return false;
                case "R2_5":
                    return false;
                case "R2_5Cost":
                    return false;
                case "R2_5Override":
                    return false;
                case "R2_6":
                    return false;
                case "R2_6Cost":
                    return false;
                case "R2_6Override":
                    return false;
                case "R2_7":
                    return false;
                case "R2_7Cost":
                    return false;
                case "R2_7Override":
                    return false;
                // Lettered items such as R2_7a have the same three columns as numbered ones, and
                // all three give false. Their Class column is listed later with the other Class
                // cases.
                case "R2_7a":
                    return false;
                case "R2_7aCost":
                    return false;
                case "R2_7aOverride":
                    return false;
                case "R2_8":
                    return false;
                case "R2_8Cost":
                    return false;
                case "R2_8Override":
                    return false;
                case "R2_9":
                    return false;
                case "R2_9Cost":
                    return false;
                case "R2_9Override":
                    return false;
                case "R2Compliant":
                    return true;
                case "R2Cost":
                    return true;
                case "R2NonCompliantAttributes":
                    return false;
                case "R3_1":
                    return false;
                case "R3_10":
                    return false;
                case "R3_10Cost":
                    return false;
                case "R3_10Override":
                    return false;
                case "R3_10a":
                    return false;
                case "R3_10aCost":
                    return false;
                case "R3_10aOverride":
                    return false;
                case "R3_1Cost":
                    return false;
                case "R3_1Override":
                    return false;
                case "R3_2":
                    return false;
                case "R3_2Cost":
                    return false;
                case "R3_2Override":
                    return false;
                case "R3_3":
                    return false;
                case "R3_3Cost":
                    return false;
                case "R3_3Override":
                    return false;
                case "R3_4":
                    return false;
                case "R3_4Cost":
                    return false;
                case "R3_4Override":
                    return false;
                case "R3_5":
                    return false;
                case "R3_5Cost":
                    return false;
                case "R3_5Override":
                    return false;
                case "R3_6":
                    return false;
                case "R3_6Cost":
                    return false;
                case "R3_6Override":
                    return false;
                case "R3_7":
                    return false;
                case "R3_7Cost":
                    return false;
                case "R3_7Override":
                    return false;
                case "R3_8":
                    return false;
                case "R3_8Cost":
                    return false;
                case "R3_8Override":
                    return false;
                case "R3_9":
                    return false;
                case "R3_9Cost":
                    return false;
                case "R3_9Override":
                    return false;
                // R3_SAP has only a base case here, and it gives false. Its Class column,
                // R3_SAPClass, is listed further down and gives true.
                case "R3_SAP":
                    return false;
                case "R3Compliant":
                    return true;
                case "R3Cost":
                    return true;
                case "R3NonCompliantAttributes":
                    return false;
                case "R4_1":
                    return false;
                case "R4_10":
                    return false;
                case "R4_10Cost":
                    return false;
                case "R4_10Override":
                    return false;
                case "R4_11":
                    return false;
                case "R4_11Cost":
                    return false;
                case "R4_11Override":
                    return false;
                case "R4_1Cost":
                    return false;
                case "R4_1Override":
                    return false;
                case "R4_2":
                    return false;
                case "R4_2Cost":
                    return false;
                case "R4_2Override":
                    return false;
                case "R4_3":
                    return false;
                case "R4_3Cost":
                    return false;
                case "R4_3Override":
                    return false;
                case "R4_4":
                    return false;
                case "R4_4Cost":
                    return false;
                case "R4_4Override":
                    return false;
                case "R4_5":
                    return false;
                case "R4_5Cost":
                    return false;
                case "R4_5Override":
                    return false;
                case "R4_6":
                    return false;
                case "R4_6Cost":
                    return false;
                case "R4_6Override":
                    return false;
                case "R4_7":
                    return false;
                case "R4_7Cost":
                    return false;
                case "R4_7Override":
                    return false;
                case "R4_8":
                    return false;
                case "R4_8Cost":
                    return false;
                case "R4_8Override":
                    return false;
                case "R4_9":
                    return false;
                case "R4_9Cost":
                    return false;
                case "R4_9Override":
                    return false;
                case "R4Compliant":
                    return true;
                case "R4Cost":
                    return true;
                case "R4NonCompliantAttributes":
                    return false;
                // Group R5 has a single item, R5_1, with the usual three false columns followed by
                // the group's summary trio.
                case "R5_1":
                    return false;
                case "R5_1Cost":
                    return false;
                case "R5_1Override":
                    return false;
                case "R5Compliant":
                    return true;
                case "R5Cost":
                    return true;
                case "R5NonCompliantAttributes":
                    return false;
                // Group R6 runs from R6_1 to R6_8, each with base, Cost and Override cases that
                // all give false.
                case "R6_1":
                    return false;
                case "R6_1Cost":
                    return false;
                case "R6_1Override":
                    return false;
                case "R6_2":
                    return false;
                case "R6_2Cost":
                    return false;
                case "R6_2Override":
                    return false;
                case "R6_3":
                    return false;
                case "R6_3Cost":
                    return false;
                case "R6_3Override":
                    return false;
                case "R6_4":
                    return false;
                case "R6_4Cost":
                    return false;
                case "R6_4Override":
                    return false;
                case "R6_5":
                    return false;
                case "R6_5Cost":
                    return false;
                case "R6_5Override":
                    return false;
                case "R6_6":
                    return false;
                case "R6_6Cost":
                    return false;
                case "R6_6Override":
                    return false;
                case "R6_7":
                    return false;
                case "R6_7Cost":
                    return false;
                case "R6_7Override":
                    return false;
                case "R6_8":
                    return false;
                case "R6_8Cost":
                    return false;
                case "R6_8Override":
                    return false;
                case "R6Compliant":
                    return true;
                case "R6Cost":
                    return true;
                case "R6NonCompliantAttributes":
                    return false;
                // Group R7 runs from R7_1 to R7_9 in the same pattern. It is the last group, so
                // any R8 name falls to the false default.
                case "R7_1":
                    return false;
                case "R7_1Cost":
                    return false;
                case "R7_1Override":
                    return false;
                case "R7_2":
                    return false;
                case "R7_2Cost":
                    return false;
                case "R7_2Override":
                    return false;
                case "R7_3":
                    return false;
                case "R7_3Cost":
                    return false;
                case "R7_3Override":
                    return false;
                case "R7_4":
                    return false;
                case "R7_4Cost":
                    return false;
                case "R7_4Override":
                    return false;
                case "R7_5":
                    return false;
                case "R7_5Cost":
                    return false;
                case "R7_5Override":
                    return false;
                case "R7_6":
                    return false;
                case "R7_6Cost":
                    return false;
                case "R7_6Override":
                    return false;
                case "R7_7":
                    return false;
                case "R7_7Cost":
                    return false;
                case "R7_7Override":
                    return false;
                case "R7_8":
                    return false;
                case "R7_8Cost":
                    return false;
                case "R7_8Override":
                    return false;
                case "R7_9":
                    return false;
                case "R7_9Cost":
                    return false;
                case "R7_9Override":
                    return false;
                case "R7Compliant":
                    return true;
                case "R7Cost":
                    return true;
                case "R7NonCompliantAttributes":
                    return false;
                // Among the remaining whole-record columns, SurveyDate and SurveyorName give true.
                // The two Total columns, Updated and WHQSCode give false.
                case "SurveyDate":
                    return true;
                case "TotalNonCompliantAttributes":
                    return false;
                case "TotalNonCompliantCategories":
                    return false;
                case "Updated":
                    return false;
                case "WHQSCode":
                    return false;
                case "SurveyorName":
                    return true;

                // Every item's Class column gives true. By group there are 10 for R1, 18 for R2
                // including R2_7a, 12 for R3 including R3_10a and R3_SAP, 11 for R4, 1 for R5, 8
                // for R6 and 9 for R7. A new item needs a Class case here as well as its cases
                // above, or its Class column gets the false default.
                case "R1_1Class":
                    return true;
                case "R1_2Class":
                    return true;
                case "R1_3Class":
                    return true;
                case "R1_4Class":
                    return true;
                case "R1_5Class":
                    return true;
                case "R1_6Class":
                    return true;
                case "R1_7Class":
                    return true;
                case "R1_8Class":
                    return true;
                case "R1_9Class":
                    return true;
                case "R1_10Class":
                    return true;

                case "R2_1Class":
                    return true;
                case "R2_2Class":
                    return true;
                case "R2_3Class":
                    return true;
                case "R2_4Class":
                    return true;
                case "R2_5Class":
                    return true;
                case "R2_6Class":
                    return true;
                case "R2_7Class":
                    return true;
                case "R2_7aClass":
                    return true;
                case "R2_8Class":
                    return true;
                case "R2_9Class":
                    return true;
                case "R2_10Class":
                    return true;
                case "R2_11Class":
                    return true;
                case "R2_12Class":
                    return true;
                case "R2_13Class":
                    return true;
                case "R2_14Class":
                    return true;
                case "R2_15Class":
                    return true;
                case "R2_16Class":
                    return true;
                case "R2_17Class":
                    return true;

                case "R3_1Class":
                    return true;
                case "R3_2Class":
                    return true;
                case "R3_3Class":
                    return true;
                case "R3_4Class":
                    return true;
                case "R3_5Class":
                    return true;
                case "R3_6Class":
                    return true;
                case "R3_7Class":
                    return true;
                case "R3_8Class":
                    return true;
                case "R3_9Class":
                    return true;
                case "R3_10Class":
                    return true;
                case "R3_10aClass":
                    return true;
                // R3_SAPClass is the only Class name whose stem is not a numbered item.
                case "R3_SAPClass":
                    return true;

                case "R4_1Class":
                    return true;
                case "R4_2Class":
                    return true;
                case "R4_3Class":
                    return true;
                case "R4_4Class":
                    return true;
                case "R4_5Class":
                    return true;
                case "R4_6Class":
                    return true;
                case "R4_7Class":
                    return true;
                case "R4_8Class":
                    return true;
                case "R4_9Class":
                    return true;
                case "R4_10Class":
                    return true;
                case "R4_11Class":
                    return true;

                case "R5_1Class":
                    return true;

                case "R6_1Class":
                    return true;
                case "R6_2Class":
                    return true;
                case "R6_3Class":
                    return true;
                case "R6_4Class":
                    return true;
                case "R6_5Class":
                    return true;
                case "R6_6Class":
                    return true;
                case "R6_7Class":
                    return true;
                case "R6_8Class":
                    return true;

                case "R7_1Class":
                    return true;
                case "R7_2Class":
                    return true;
                case "R7_3Class":
                    return true;
                case "R7_4Class":
                    return true;
                case "R7_5Class":
                    return true;
                case "R7_6Class":
                    return true;
                case "R7_7Class":
                    return true;
                case "R7_8Class":
                    return true;
                case "R7_9Class":
                    return true;


                // Unlisted names give false, so in this switch only the true cases change the
                // result. A new column stays unflagged unless a true case is added for it.
                default:
                    return false;
            }
        }


        /// <summary>
        /// Returns the flag for a water assessment column. Every listed case and the default return
        /// true, so the method gives true for any name, including null or a name in another letter
        /// case.
        /// </summary>
        private bool GetWaterAssessmentPreferredField(string Fieldname)
        {

            switch (Fieldname)
            {
                // Parentheses around a case constant do not change it, so ("WaterAssessmentCode")
                // matches exactly the same string as "WaterAssessmentCode".
                case ("WaterAssessmentCode"):
                    return true;
                case ("PropertyCode"):
                    return true;
                case ("SummaryOfResults"):
                    return true;
                case ("SummaryOfMeasures"):
                    return true;
                case ("SurveyorName"):
                    return true;
                case ("AssessmentDate"):
                    return true;
                case ("CertificateFilename"):
                    return true;
                case ("PlanFilename"):
                    return true;


                // With a true default, a column added to the table is flagged without any change
                // here. To unflag one, a case returning false has to be added, as the water
                // measure lookup does for isCostOverridden.
                default:
                    return true;
            }
        }

        /// <summary>
        /// Returns the flag for a water sample column. As in the assessment lookup, every case and
        /// the default give true, so the result does not depend on the name.
        /// </summary>
        private bool GetWaterSamplePreferredField(string Fieldname)
        {

            switch (Fieldname)
            {
                case ("WaterSampleCode"):
                    return true;
                case ("WaterAssessmentCode"):
                    return true;
                case ("Source"):
                    return true;
                case ("Floor"):
                    return true;
                case ("Location"):
                    return true;
                // The three detection columns start with a lowercase "is". Matching is
                // case-sensitive, so a false case added for one of them must use this exact
                // spelling to take effect.
                case ("isColiformsDetected"):
                    return true;
                case ("isEcoliDetected"):
                    return true;
                case ("isLegionellaDetected"):
                    return true;


                // With a true default, any unlisted column of this table is flagged.
                default:
                    return true;
            }
        }

        /// <summary>
        /// Returns the flag for a water measure column. isCostOverridden is the only name that
        /// gives false; every other listed name and every unlisted one give true.
        /// </summary>
        private bool GetWaterMeasurePreferredField(string Fieldname)
        {

            switch (Fieldname)
            {
                case ("WaterMeasureCode"):
                    return true;
                case ("WaterAssessmentCode"):
                    return true;
                case ("DescriptionGroup"):
                    return true;
                case ("Description"):
                    return true;
                case ("Priority"):
                    return true;
                case ("Quantity"):
                    return true;
                // The match is case-sensitive, so this false applies only to "isCostOverridden"
                // exactly, and "IsCostOverridden" would fall to the true default.
                case ("isCostOverridden"):
                    return false;
                case ("Cost"):
                    return true;
                case ("Location"):
                    return true;


                // Unlisted measure columns give true, the same as all the listed ones except
                // isCostOverridden.
                default:
                    return true;
            }
        }

        /// <summary>
        /// Returns the flag for a water assessment event column. Every case and the default give
        /// true, so any name, listed or not, gives true.
        /// </summary>
        private bool GetWaterAssessmentEventPreferredField(string Fieldname)
        {

            switch (Fieldname)
            {
                case ("WaterAssessmentEventCode"):
                    return true;
                case ("WaterAssessmentCode"):
                    return true;
                case ("ConsultantName"):
                    return true;
                case ("SurveyorName"):
                    return true;
                case ("EventDate"):
                    return true;
                case ("ReviewDate"):
                    return true;
                case ("Comments"):
                    return true;


                // Adding a false case above is the only way to unflag an event column, because
                // unlisted names land here and get true.
                default:
                    return true;
            }
        }
        /// <summary>
        /// Returns the flag for a history data column. TableOrder, TableName and RecordDescription
        /// give false. The record set name, UPRN, address, date, user and computer names, action,
        /// procedure name, and the before and after data give true, and so does any unlisted name.
        /// </summary>
        private bool GetHistoryDataPreferredField(string Fieldname)
        {

            switch (Fieldname)
            {
                // TableOrder and TableName give false, and they are the only names listed ahead of
                // RecordsetName.
                case ("TableOrder"):
                    return false;
                case ("TableName"):
                    return false;
                case ("RecordsetName"):
                    return true;
                case ("UPRN"):
                    return true;
                case ("Address"):
                    return true;
                // RecordDescription is the third and last name in this table that gives false.
                case ("RecordDescription"):
                    return false;
                case ("Date"):
                    return true;
                case ("LifespanUserName"):
                    return true;
                case ("NetworkUserName"):
                    return true;
                case ("NetworkComputerName"):
                    return true;
                case ("Action"):
                    return true;
                case ("ProcedureName"):
                    return true;
                case ("DataBeforeChange"):
                    return true;
                case ("DataAfterChange"):
                    return true;

                // With a true default, a history column that should not be flagged needs an
                // explicit false case.
                default:
                    return true;
            }
        }

        /// <summary>
        /// Returns the flag for a fire summary column. Only FireSummaryCode and PropertyCode give
        /// false. The property description, surveyor, date, the three sources, detection, fire
        /// fighting, escape, lighting, signs, maintenance and note columns give true, as does any
        /// unlisted name.
        /// </summary>
        private bool GetFireSummaryPreferredField(string Fieldname)
        {

            switch (Fieldname)
            {
                // The two code columns are the only false answers in this lookup. All other names
                // give true.
                case ("FireSummaryCode"):
                    return false;
                case ("PropertyCode"):
                    return false;
                case ("PropertyDescription"):
                    return true;
                case ("SurveyorName"):
                    return true;
                case ("AssessmentDate"):
                    return true;
                case ("SourcesOfIgnition"):
                    return true;
                case ("SourcesOfFuel"):
                    return true;
                case ("SourcesOfOxygen"):
                    return true;
                case ("DetectionAndWarning"):
                    return true;
                case ("FireFighting"):
                    return true;
                case ("EscapeRoutes"):
                    return true;
                case ("Lighting"):
                    return true;
                case ("SignsAndNotices"):
                    return true;
                case ("Maintenance"):
                    return true;
                case ("SummaryNotes"):
                    return true;
                case ("TrainingNotes"):
                    return true;

                // Unlisted summary columns give true, so only the two code cases above change the
                // outcome.
                default:
                    return true;
            }
        }


        /// <summary>
        /// Returns the flag for a fire summary event column. FireEventCode, FireSummaryCode and
        /// PropertyCode give false. The surveyor and consultant names, comments, and event and
        /// review dates give true, and so does any unlisted name.
        /// </summary>
        private bool GetFireSummaryEventsPreferredField(string Fieldname)
        {

            switch (Fieldname)
            {
                case ("FireEventCode"):
                    return false;
                case ("FireSummaryCode"):
                    return false;
                case ("PropertyCode"):
                    return false;
                case ("SurveyorName"):
                    return true;
                case ("ConsultantName"):
                    return true;
                case ("Comments"):
                    return true;
                case ("EventDate"):
                    return true;
                case ("ReviewDate"):
                    return true;

                // Unlisted event columns give true, the same as the five listed true cases.
                default:
                    return true;
            }
        }


        /// <summary>
        /// Returns the flag for a fire assessment column. The codes, InternalOrExternal, the Other
        /// descriptions and flags, and all the notes columns give false. FloorNumber, RoomLocation,
        /// SurveyorName, AssessmentDate, AssessmentTypeCode and ConsultantName give true, and so
        /// does any unlisted name. For example, "FuelNotes" gives false and "RoomLocation" gives
        /// true.
        /// </summary>
        private bool GetFireAssessmentPreferredField(string Fieldname)
        {

            switch (Fieldname)
            {
                case ("FireAssessmentCode"):
                    return false;
                case ("PropertyCode"):
                    return false;
                // FloorNumber and RoomLocation are the first true answers, right after the two
                // false code columns.
                case ("FloorNumber"):
                    return true;
                case ("RoomLocation"):
                    return true;
                // Every case from AssessmentNotes to PeopleAtRiskNotes gives false. These are the
                // notes columns plus the Other ignition, fuel and oxygen descriptions and their
                // present or tested flags.
                case ("AssessmentNotes"):
                    return false;
                case ("InternalOrExternal"):
                    return false;
                case ("OtherIgnitionDescription"):
                    return false;
                case ("OtherFuelDescription"):
                    return false;
                case ("OtherOxygenDescription"):
                    return false;
                case ("OtherIgnitionPresent"):
                    return false;
                case ("OtherIgnitionTested"):
                    return false;
                case ("OtherFuelPresent"):
                    return false;
                case ("OtherOxygenPresent"):
                    return false;
                case ("IgnitionNotes"):
                    return false;
                case ("FuelNotes"):
                    return false;
                case ("OxygenNotes"):
                    return false;
                case ("OtherNotes"):
                    return false;
                case ("PeopleAtRiskNotes"):
                    return false;
                // The last four listed names give true, the same as the default, so they would
                // also give true without their cases.
                case ("SurveyorName"):
                    return true;
                case ("AssessmentDate"):
                    return true;
                case ("AssessmentTypeCode"):
                    return true;
                case ("ConsultantName"):
                    return true;

                // Unlisted assessment columns give true, so only the false cases above change the
                // result.
                default:
                    return true;
            }
        }

        /// <summary>
        /// Returns the flag for a fire hazard column. FireHazardCode and FireAssessmentCode give
        /// false. IsPresent, IsPATTested and FireDescriptionCode give true, and so does any
        /// unlisted name.
        /// </summary>
        private bool GetFireHazardPreferredField(string Fieldname)
        {

            switch (Fieldname)
            {
                case ("FireHazardCode"):
                    return false;
                case ("FireAssessmentCode"):
                    return false;
                case ("IsPresent"):
                    return true;
                case ("IsPATTested"):
                    return true;
                case ("FireDescriptionCode"):
                    return true;
                // The three listed true cases equal this default, so only the two code cases
                // change what the method returns.
                default:
                    return true;
            }
        }

        /// <summary>
        /// Returns the flag for a fire risk protector column. FireAssessmentCode, isNotApplicable
        /// and FireRiskCode give false. The compliance, quantity, priority, action, description
        /// code, cost, note and completion columns give true, as does any unlisted name.
        /// </summary>
        private bool GetFireRiskProtectorPreferredField(string Fieldname)
        {

            switch (Fieldname)
            {
                case ("FireAssessmentCode"):
                    return false;
                // isCompliant and Compliant are separate cases, and both give true.
                case ("isCompliant"):
                    return true;
                // isNotApplicable is the only non-code column that gives false here. A name that
                // differs only in letter case, such as "IsNotApplicable", would get the true
                // default instead.
                case ("isNotApplicable"):
                    return false;
                case ("Quantity"):
                    return true;
                case ("Priority"):
                    return true;
                case ("Action"):
                    return true;
                case ("FireDescriptionCode"):
                    return true;
                case ("FireRiskCode"):
                    return false;
                case ("Cost"):
                    return true;
                case ("Note"):
                    return true;
                case ("Compliant"):
                    return true;
                case ("Completed"):
                    return true;
                case ("CompletedDate"):
                    return true;
                // Unlisted protector columns give true, so only the three false cases above change
                // the result.
                default:
                    return true;
            }
        }

        /// <summary>
        /// Returns the flag for a cyclical header column. The ten listed names give true: the asset
        /// ID, both descriptions, the reference, both contractor IDs, the warranty expiry date,
        /// comments, and the installation and cyclical start dates. Any other name gives false.
        /// </summary>
        private bool GetCyclicalHeaderPreferredField(string Fieldname)
        {

            switch (Fieldname)
            {
                case ("AssetID"):
                    return true;
                case ("Description1"):
                    return true;
                case ("Description2"):
                    return true;
                case ("Reference"):
                    return true;
                case ("MaintenanceContractorID"):
                    return true;
                case ("InstallationContractorID"):
                    return true;
                case ("WarrantyExpiryDate"):
                    return true;
                case ("Comments"):
                    return true;
                case ("InstallationDate"):
                    return true;
                case ("CyclicalStartDate"):
                    return true;
                // Unlike in the water and fire lookups, this default is false, so a new header
                // column stays unflagged until a true case is added for it.
                default:
                    return false;
            }
        }

        /// <summary>
        /// Returns the flag for a cyclical data column. Cost, IsCostOverridden, ScheduledDate,
        /// IsCompleted, CompletedDate and ContractorID give true, and every other name gives false.
        /// </summary>
        private bool GetCyclicalDataPreferredField(string Fieldname)
        {

            switch (Fieldname)
            {
                case ("Cost"):
                    return true;
                case ("IsCostOverridden"):
                    return true;
                case ("ScheduledDate"):
                    return true;
                case ("IsCompleted"):
                    return true;
                case ("CompletedDate"):
                    return true;
                case ("ContractorID"):
                    return true;
                // Every listed case gives true, so the listed names are the full set of flagged
                // cyclical data columns.
                default:
                    return false;
            }
        }

        /// <summary>
        /// Returns true when any of four checks on the survey module and field name returns true,
        /// and false only when all four return false. Both arguments are passed unchanged to each
        /// check.
        /// </summary>
        public bool IsForeignKey(DataDictionary.LifespanDataSets SurveyModule, string fieldname)
        {
            // The || operator evaluates left to right and stops at the first true. Once
            // IsLocationHierarchyField returns true, the schedule of rates, fire lookup and
            // contractor checks are not called, so reordering them changes which checks run for a
            // given field.
            if (IsLocationHierarchyField(SurveyModule, fieldname) ||
                IsScheduleOfRatesField(SurveyModule, fieldname) ||
                IsFireLookupField(SurveyModule, fieldname) ||
                IsContractorField(SurveyModule, fieldname))
            {
                // The if and else return the value of the combined condition, so the method's
                // result is exactly that condition.
                return true;
            }
            else
            {
                return false;
            }
        }
    }
}
