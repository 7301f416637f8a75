/*
 * Translates a technical field name into label text through one private method of the partial
 * DataDictionary class, a single string switch with no state and no calls to other code. The
 * lettered keys come in twenty-one groups, A to U, each with the same thirteen suffixes, and in
 * every group only the _Selected key gets a descriptive sentence while the other twelve return
 * their own name. A set of summary keys with Current, Potential and Enhanced prefixes gets spaced,
 * capitalised labels. Two code keys return an empty string, and any name not listed comes back
 * unchanged, so the method never throws and needs no call order.
 */
using System;


namespace Lifespan.Business_Objects
{
    public partial class DataDictionary
    {
        // Convert Technical Name to Human Readable Description
        private string GetRdSap2005ImprovementsHumanDescription(string Fieldname)
        {
            // The switch tests this local while the default branch returns the parameter, and both
            // hold the same string, so an unmatched name comes back exactly as passed in.
            string tFieldname = Fieldname;
            // Matching is exact and case-sensitive (ordinal string comparison), so "a_selected",
            // or "A_Selected" with a trailing space, matches no case and is echoed by the default.
            // A null argument matches no case either and returns null rather than throwing. Each
            // case label must be unique because the compiler rejects a duplicate constant, so a
            // new field name is added as exactly one new case, anywhere in the list.
            switch (tFieldname)
            {
                // Unlike unknown names, which are echoed, this key maps to an empty string, so the
                // caller gets no label text for it. An empty result therefore comes only from
                // EnergyCode, PropertyCode, or an empty input, which reaches the default and
                // returns itself.
                case "EnergyCode":
                    return "";
                // PropertyCode follows the same rule as EnergyCode: the result is "", never the
                // key name.
                case "PropertyCode":
                    return "";
                // RETRIEVE - Recommended Improvements
                case "A_RecNumber":
                    // From here to the summary section, each letter group A to U lists the same
                    // thirteen suffixes in the same order: RecNumber, SAPvalue, EIvalue,
                    // SAPrating, EIrating, SAPband, EIband, CostSaving, SAPchange, EIchange,
                    // Selected, Status, Cancelled. Twelve of them return the key itself, which is
                    // also what the default branch returns, so for these keys the explicit case
                    // and the default give the same result. For example, "A_RecNumber" yields
                    // "A_RecNumber" either way.
                    return "A_RecNumber";
                // SAP and EI keys are returned verbatim with their letter prefix kept, so
                // "A_SAPvalue" and "B_SAPvalue" stay distinguishable in the output.
                case "A_SAPvalue":
                    return "A_SAPvalue";
                case "A_EIvalue":
                    return "A_EIvalue";
                case "A_SAPrating":
                    return "A_SAPrating";
                case "A_EIrating":
                    return "A_EIrating";
                case "A_SAPband":
                    return "A_SAPband";
                case "A_EIband":
                    return "A_EIband";
                // CostSaving is echoed like the other numeric-sounding keys. This method maps
                // names only and never sees or formats the stored values.
                case "A_CostSaving":
                    return "A_CostSaving";
                case "A_SAPchange":
                    return "A_SAPchange";
                case "A_EIchange":
                    return "A_EIchange";
                // Within a group, the _Selected key is the only one that maps to a sentence.
                // Descriptive text for an item is therefore obtained by looking up its _Selected
                // key, not its RecNumber or Status key.
                case "A_Selected":
                    // Labels follow the pattern letter, closing bracket, space, text: "A_Selected"
                    // returns "A] Increase Loft Insulation to 250mm". The letter at the start of
                    // the label matches the letter prefix of the key, which ties this label to the
                    // twelve other A_ keys.
                    return "A] Increase Loft Insulation to 250mm";
                // Status and Cancelled, like the remaining suffixes, are returned as their own
                // names.
                case "A_Status":
                    return "A_Status";
                case "A_Cancelled":
                    return "A_Cancelled";
                case "B_RecNumber":
                    return "B_RecNumber";
                case "B_SAPvalue":
                    return "B_SAPvalue";
                case "B_EIvalue":
                    return "B_EIvalue";
                case "B_SAPrating":
                    return "B_SAPrating";
                case "B_EIrating":
                    return "B_EIrating";
                case "B_SAPband":
                    return "B_SAPband";
                case "B_EIband":
                    return "B_EIband";
                case "B_CostSaving":
                    return "B_CostSaving";
                case "B_SAPchange":
                    return "B_SAPchange";
                case "B_EIchange":
                    return "B_EIchange";
                case "B_Selected":
                    // Group B repeats the pattern, and the key letter B reappears as "B]" at the
                    // start of the label: "B_Selected" gives "B] Increase Cavity Wall Insulation".
                    return "B] Increase Cavity Wall Insulation";
                case "B_Status":
                    return "B_Status";
                case "B_Cancelled":
                    return "B_Cancelled";
                case "C_RecNumber":
                    return "C_RecNumber";
                case "C_SAPvalue":
                    return "C_SAPvalue";
                case "C_EIvalue":
                    return "C_EIvalue";
                case "C_SAPrating":
                    return "C_SAPrating";
                case "C_EIrating":
                    return "C_EIrating";
                case "C_SAPband":
                    return "C_SAPband";
                case "C_EIband":
                    return "C_EIband";
                case "C_CostSaving":
                    return "C_CostSaving";
                case "C_SAPchange":
                    return "C_SAPchange";
                case "C_EIchange":
                    return "C_EIchange";
                case "C_Selected":
                    // The slash in "Install/Increase" is part of the literal label. This method
                    // splits nothing and interprets no separators.
                    return "C] Install/Increase Hot Water Insulation";
                case "C_Status":
                    return "C_Status";
                case "C_Cancelled":
                    return "C_Cancelled";
                case "D_RecNumber":
                    return "D_RecNumber";
                case "D_SAPvalue":
                    return "D_SAPvalue";
                case "D_EIvalue":
                    return "D_EIvalue";
                case "D_SAPrating":
                    return "D_SAPrating";
                case "D_EIrating":
                    return "D_EIrating";
                case "D_SAPband":
                    return "D_SAPband";
                case "D_EIband":
                    return "D_EIband";
                case "D_CostSaving":
                    return "D_CostSaving";
                case "D_SAPchange":
                    return "D_SAPchange";
                case "D_EIchange":
                    return "D_EIchange";
                case "D_Selected":
                    // Editing the wording of item D changes only the string returned for
                    // "D_Selected", because no other case refers to it.
                    return "D] Draughtproof Single Glazed Windows";
                case "D_Status":
                    return "D_Status";
                case "D_Cancelled":
                    return "D_Cancelled";
                case "E_RecNumber":
                    return "E_RecNumber";
                case "E_SAPvalue":
                    return "E_SAPvalue";
                case "E_EIvalue":
                    return "E_EIvalue";
                case "E_SAPrating":
                    return "E_SAPrating";
                case "E_EIrating":
                    return "E_EIrating";
                case "E_SAPband":
                    return "E_SAPband";
                case "E_EIband":
                    return "E_EIband";
                case "E_CostSaving":
                    return "E_CostSaving";
                case "E_SAPchange":
                    return "E_SAPchange";
                case "E_EIchange":
                    return "E_EIchange";
                case "E_Selected":
                    // The lower-case "all" is returned exactly as written. No case conversion or
                    // trimming is applied to any result.
                    return "E] Low Energy Lights for all Fixed Outlets";
                case "E_Status":
                    return "E_Status";
                case "E_Cancelled":
                    return "E_Cancelled";
                case "F_RecNumber":
                    return "F_RecNumber";
                case "F_SAPvalue":
                    return "F_SAPvalue";
                case "F_EIvalue":
                    return "F_EIvalue";
                case "F_SAPrating":
                    return "F_SAPrating";
                case "F_EIrating":
                    return "F_EIrating";
                case "F_SAPband":
                    return "F_SAPband";
                case "F_EIband":
                    return "F_EIband";
                case "F_CostSaving":
                    return "F_CostSaving";
                case "F_SAPchange":
                    return "F_SAPchange";
                case "F_EIchange":
                    return "F_EIchange";
                case "F_Selected":
                    // Group F keeps the same thirteen-key layout. Only "F_Selected" departs from
                    // echoing its name.
                    return "F] Install Hot Water Cylinder Thermostat";
                case "F_Status":
                    return "F_Status";
                case "F_Cancelled":
                    return "F_Cancelled";
                case "G_RecNumber":
                    return "G_RecNumber";
                case "G_SAPvalue":
                    return "G_SAPvalue";
                case "G_EIvalue":
                    return "G_EIvalue";
                case "G_SAPrating":
                    return "G_SAPrating";
                case "G_EIrating":
                    return "G_EIrating";
                case "G_SAPband":
                    return "G_SAPband";
                case "G_EIband":
                    return "G_EIband";
                case "G_CostSaving":
                    return "G_CostSaving";
                case "G_SAPchange":
                    return "G_SAPchange";
                case "G_EIchange":
                    return "G_EIchange";
                case "G_Selected":
                    // The label for G is a fixed literal. Adding or removing words here has no
                    // effect on the G_ keys above, which still return their own names.
                    return "G] Upgrade Boiler Heating Controls for Wet System";
                case "G_Status":
                    return "G_Status";
                case "G_Cancelled":
                    return "G_Cancelled";
                case "H_RecNumber":
                    return "H_RecNumber";
                case "H_SAPvalue":
                    return "H_SAPvalue";
                case "H_EIvalue":
                    return "H_EIvalue";
                case "H_SAPrating":
                    return "H_SAPrating";
                case "H_EIrating":
                    return "H_EIrating";
                case "H_SAPband":
                    return "H_SAPband";
                case "H_EIband":
                    return "H_EIband";
                case "H_CostSaving":
                    return "H_CostSaving";
                case "H_SAPchange":
                    return "H_SAPchange";
                case "H_EIchange":
                    return "H_EIchange";
                case "H_Selected":
                    // The bracketed letter H must match the key prefix by hand, since nothing in
                    // the code derives the label letter from the key.
                    return "H] Upgrade Heating Controls for Warm Air System";
                case "H_Status":
                    return "H_Status";
                case "H_Cancelled":
                    return "H_Cancelled";
                case "I_RecNumber":
                    return "I_RecNumber";
                case "I_SAPvalue":
                    return "I_SAPvalue";
                case "I_EIvalue":
                    return "I_EIvalue";
                case "I_SAPrating":
                    return "I_SAPrating";
                case "I_EIrating":
                    return "I_EIrating";
                case "I_SAPband":
                    return "I_SAPband";
                case "I_EIband":
                    return "I_EIband";
                case "I_CostSaving":
                    return "I_CostSaving";
                case "I_SAPchange":
                    return "I_SAPchange";
                case "I_EIchange":
                    return "I_EIchange";
                case "I_Selected":
                    // The parentheses in this label are literal characters. Like every other
                    // label, it is returned without any formatting step.
                    return "I] Replace Boiler with Band A Condensing boiler (Same Fuel)";
                case "I_Status":
                    return "I_Status";
                case "I_Cancelled":
                    return "I_Cancelled";
                case "J_RecNumber":
                    return "J_RecNumber";
                case "J_SAPvalue":
                    return "J_SAPvalue";
                case "J_EIvalue":
                    return "J_EIvalue";
                case "J_SAPrating":
                    return "J_SAPrating";
                case "J_EIrating":
                    return "J_EIrating";
                case "J_SAPband":
                    return "J_SAPband";
                case "J_EIband":
                    return "J_EIband";
                case "J_CostSaving":
                    return "J_CostSaving";
                case "J_SAPchange":
                    return "J_SAPchange";
                case "J_EIchange":
                    return "J_EIchange";
                case "J_Selected":
                    // Group J's label also carries parenthesised text, returned unchanged for
                    // "J_Selected".
                    return "J] Replace Solid Fuel Boiler with Wood Logs Boiler (and controls)";
                case "J_Status":
                    return "J_Status";
                case "J_Cancelled":
                    return "J_Cancelled";
                case "K_RecNumber":
                    return "K_RecNumber";
                case "K_SAPvalue":
                    return "K_SAPvalue";
                case "K_EIvalue":
                    return "K_EIvalue";
                case "K_SAPrating":
                    return "K_SAPrating";
                case "K_EIrating":
                    return "K_EIrating";
                case "K_SAPband":
                    return "K_SAPband";
                case "K_EIband":
                    return "K_EIband";
                case "K_CostSaving":
                    return "K_CostSaving";
                case "K_SAPchange":
                    return "K_SAPchange";
                case "K_EIchange":
                    return "K_EIchange";
                case "K_Selected":
                    // "K_Selected" maps to its sentence. The other K_ keys, such as
                    // "K_CostSaving", come back as "K_CostSaving".
                    return "K] Wood Pellet Stove with Boiler and Radiators";
                case "K_Status":
                    return "K_Status";
                case "K_Cancelled":
                    return "K_Cancelled";
                case "L_RecNumber":
                    return "L_RecNumber";
                case "L_SAPvalue":
                    return "L_SAPvalue";
                case "L_EIvalue":
                    return "L_EIvalue";
                case "L_SAPrating":
                    return "L_SAPrating";
                case "L_EIrating":
                    return "L_EIrating";
                case "L_SAPband":
                    return "L_SAPband";
                case "L_EIband":
                    return "L_EIband";
                case "L_CostSaving":
                    return "L_CostSaving";
                case "L_SAPchange":
                    return "L_SAPchange";
                case "L_EIchange":
                    return "L_EIchange";
                case "L_Selected":
                    // Group L follows the same order of suffixes as every group before it, with
                    // the sentence on the eleventh key, Selected.
                    return "L] Replacement Fan Assisted Storage Heaters";
                case "L_Status":
                    return "L_Status";
                case "L_Cancelled":
                    return "L_Cancelled";
                case "M_RecNumber":
                    return "M_RecNumber";
                case "M_SAPvalue":
                    return "M_SAPvalue";
                case "M_EIvalue":
                    return "M_EIvalue";
                case "M_SAPrating":
                    return "M_SAPrating";
                case "M_EIrating":
                    return "M_EIrating";
                case "M_SAPband":
                    return "M_SAPband";
                case "M_EIband":
                    return "M_EIband";
                case "M_CostSaving":
                    return "M_CostSaving";
                case "M_SAPchange":
                    return "M_SAPchange";
                case "M_EIchange":
                    return "M_EIchange";
                case "M_Selected":
                    // "M_Selected" returns "M] Replacement Warm Air Unit". The surrounding M_
                    // cases all echo their keys.
                    return "M] Replacement Warm Air Unit";
                case "M_Status":
                    return "M_Status";
                case "M_Cancelled":
                    return "M_Cancelled";
                case "N_RecNumber":
                    return "N_RecNumber";
                case "N_SAPvalue":
                    return "N_SAPvalue";
                case "N_EIvalue":
                    return "N_EIvalue";
                case "N_SAPrating":
                    return "N_SAPrating";
                case "N_EIrating":
                    return "N_EIrating";
                case "N_SAPband":
                    return "N_SAPband";
                case "N_EIband":
                    return "N_EIband";
                case "N_CostSaving":
                    return "N_CostSaving";
                case "N_SAPchange":
                    return "N_SAPchange";
                case "N_EIchange":
                    return "N_EIchange";
                case "N_Selected":
                    // Group N's label is returned verbatim. A caller comparing labels must match
                    // this exact text, including its capitalisation.
                    return "N] Install Solar Water Heating Panel";
                case "N_Status":
                    return "N_Status";
                case "N_Cancelled":
                    return "N_Cancelled";
                case "O_RecNumber":
                    return "O_RecNumber";
                case "O_SAPvalue":
                    return "O_SAPvalue";
                case "O_EIvalue":
                    return "O_EIvalue";
                case "O_SAPrating":
                    return "O_SAPrating";
                case "O_EIrating":
                    return "O_EIrating";
                case "O_SAPband":
                    return "O_SAPband";
                case "O_EIband":
                    return "O_EIband";
                case "O_CostSaving":
                    return "O_CostSaving";
                case "O_SAPchange":
                    return "O_SAPchange";
                case "O_EIchange":
                    return "O_EIchange";
                case "O_Selected":
                    // The hyphen in "Low-E" is literal text. No character in any label is treated
                    // as markup or escaped.
                    return "O] Replace Single Glazed Windows with Low-E Double Glazing";
                case "O_Status":
                    return "O_Status";
                case "O_Cancelled":
                    return "O_Cancelled";
                case "P_RecNumber":
                    return "P_RecNumber";
                case "P_SAPvalue":
                    return "P_SAPvalue";
                case "P_EIvalue":
                    return "P_EIvalue";
                case "P_SAPrating":
                    return "P_SAPrating";
                case "P_EIrating":
                    return "P_EIrating";
                case "P_SAPband":
                    return "P_SAPband";
                case "P_EIband":
                    return "P_EIband";
                case "P_CostSaving":
                    return "P_CostSaving";
                case "P_SAPchange":
                    return "P_SAPchange";
                case "P_EIchange":
                    return "P_EIchange";
                case "P_Selected":
                    // Group P, like the others, has exactly one descriptive label, on its
                    // _Selected key.
                    return "P] Secondary Glazing to Single Glazed Windows";
                case "P_Status":
                    return "P_Status";
                case "P_Cancelled":
                    return "P_Cancelled";
                case "Q_RecNumber":
                    return "Q_RecNumber";
                case "Q_SAPvalue":
                    return "Q_SAPvalue";
                case "Q_EIvalue":
                    return "Q_EIvalue";
                case "Q_SAPrating":
                    return "Q_SAPrating";
                case "Q_EIrating":
                    return "Q_EIrating";
                case "Q_SAPband":
                    return "Q_SAPband";
                case "Q_EIband":
                    return "Q_EIband";
                case "Q_CostSaving":
                    return "Q_CostSaving";
                case "Q_SAPchange":
                    return "Q_SAPchange";
                case "Q_EIchange":
                    return "Q_EIchange";
                case "Q_Selected":
                    // "50mm" is fixed text inside the label and is not derived from any field
                    // value or setting.
                    return "Q] Add 50mm Internal or External Wall Insulation";
                case "Q_Status":
                    return "Q_Status";
                case "Q_Cancelled":
                    return "Q_Cancelled";
                case "R_RecNumber":
                    return "R_RecNumber";
                case "R_SAPvalue":
                    return "R_SAPvalue";
                case "R_EIvalue":
                    return "R_EIvalue";
                case "R_SAPrating":
                    return "R_SAPrating";
                case "R_EIrating":
                    return "R_EIrating";
                case "R_SAPband":
                    return "R_SAPband";
                case "R_EIband":
                    return "R_EIband";
                case "R_CostSaving":
                    return "R_CostSaving";
                case "R_SAPchange":
                    return "R_SAPchange";
                case "R_EIchange":
                    return "R_EIchange";
                case "R_Selected":
                    // "R_Selected" maps to the sentence below. All other R_ keys echo themselves,
                    // matching the default behaviour.
                    return "R] Replace Oil Warm Air Unit with Band A Oil Condensing Boiler";
                case "R_Status":
                    return "R_Status";
                case "R_Cancelled":
                    return "R_Cancelled";
                case "S_RecNumber":
                    return "S_RecNumber";
                case "S_SAPvalue":
                    return "S_SAPvalue";
                case "S_EIvalue":
                    return "S_EIvalue";
                case "S_SAPrating":
                    return "S_SAPrating";
                case "S_EIrating":
                    return "S_EIrating";
                case "S_SAPband":
                    return "S_SAPband";
                case "S_EIband":
                    return "S_EIband";
                case "S_CostSaving":
                    return "S_CostSaving";
                case "S_SAPchange":
                    return "S_SAPchange";
                case "S_EIchange":
                    return "S_EIchange";
                case "S_Selected":
                    // Group S's label follows the same "letter] text" pattern, so its first two
                    // characters are always "S]".
                    return "S] Replace Gas Room Heaters with Band A Gas Condensing Boiler";
                case "S_Status":
                    return "S_Status";
                case "S_Cancelled":
                    return "S_Cancelled";
                case "T_RecNumber":
                    return "T_RecNumber";
                case "T_SAPvalue":
                    return "T_SAPvalue";
                case "T_EIvalue":
                    return "T_EIvalue";
                case "T_SAPrating":
                    return "T_SAPrating";
                case "T_EIrating":
                    return "T_EIrating";
                case "T_SAPband":
                    return "T_SAPband";
                case "T_EIband":
                    return "T_EIband";
                case "T_CostSaving":
                    return "T_CostSaving";
                case "T_SAPchange":
                    return "T_SAPchange";
                case "T_EIchange":
                    return "T_EIchange";
                case "T_Selected":
                    // "T_Selected" returns its sentence. A key such as "T_selected" with a
                    // lower-case s misses this case and is echoed instead.
                    return "T] Replace Heating with Band A Gas Condensing Boiler";
                case "T_Status":
                    return "T_Status";
                case "T_Cancelled":
                    return "T_Cancelled";
                case "U_RecNumber":
                    return "U_RecNumber";
                case "U_SAPvalue":
                    return "U_SAPvalue";
                case "U_EIvalue":
                    return "U_EIvalue";
                case "U_SAPrating":
                    return "U_SAPrating";
                case "U_EIrating":
                    return "U_EIrating";
                case "U_SAPband":
                    return "U_SAPband";
                case "U_EIband":
                    return "U_EIband";
                case "U_CostSaving":
                    return "U_CostSaving";
                case "U_SAPchange":
                    return "U_SAPchange";
                case "U_EIchange":
                    return "U_EIchange";
                case "U_Selected":
                    // U is the last lettered group, so a key such as "V_Selected" falls through to
                    // the default. The percent sign is plain text because the result is returned
                    // without any format call.
                    return "U] Install Photovoltaic Unit, 25% of Roof Area";
                // The last two U keys echo their names, closing the lettered section.
                case "U_Status":
                    return "U_Status";
                case "U_Cancelled":
                    return "U_Cancelled";
                // Over All Figures
                case "Current_SAPrating":
                    // Summary keys replace the underscore with a space and split the suffix into
                    // words: "Current_SAPrating" becomes "Current SAP Rating" and
                    // "Current_SAPband" becomes "Current SAP Band". Unlike the lettered groups,
                    // every summary key listed here gets a readable label rather than its own
                    // name.
                    return "Current SAP Rating";
                case "Current_SAPband":
                    return "Current SAP Band";
                case "Current_EIrating":
                    return "Current EI Rating";
                case "Current_EIband":
                    return "Current EI Band";
                // Potential keys use the same word split, with the prefix kept as the first word:
                // "Potential_SAPrating" gives "Potential SAP Rating".
                case "Potential_SAPrating":
                    return "Potential SAP Rating";
                case "Potential_SAPband":
                    return "Potential SAP Band";
                case "Potential_EIrating":
                    return "Potential EI Rating";
                case "Potential_EIband":
                    return "Potential EI Band";
                // Enhanced keys complete the three prefixes. Each prefix has rating and band
                // labels for both SAP and EI.
                case "Enhanced_SAPrating":
                    return "Enhanced SAP Rating";
                case "Enhanced_SAPband":
                    return "Enhanced SAP Band";
                case "Enhanced_EIrating":
                    return "Enhanced EI Rating";
                case "Enhanced_EIband":
                    return "Enhanced EI Band";
                // The value keys come after all rating and band keys rather than beside their
                // prefixes. Case order in a string switch does not affect which case matches, so
                // they can be reordered freely.
                case "Current_SAPvalue":
                    return "Current SAP Value";
                case "Potential_SAPvalue":
                    return "Potential SAP Value";
                case "Enhanced_SAPvalue":
                    return "Enhanced SAP Value";
                // EI value labels mirror the SAP ones, giving each of the three prefixes both a
                // SAP Value and an EI Value label.
                case "Current_EIvalue":
                    return "Current EI Value";
                case "Potential_EIvalue":
                    return "Potential EI Value";
                case "Enhanced_EIvalue":
                    return "Enhanced EI Value";
                default:
                    // Any name not listed, including an empty string, is returned unchanged. For
                    // example, "X_Selected" yields "X_Selected" because no group beyond U exists,
                    // and "current_SAPrating" in lower case also comes back as is.
                    return Fieldname;
            }
        }



    }
}
