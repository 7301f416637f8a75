Imports RdSAP2009.SAP2009Calculations
Imports RdSAP2009.Tables
Imports RdSAP2009.Enumerations

Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs


#Region "Back End Database Handling"

    ''' <summary>
    ''' Flattens one improvements record into a single comma-separated list of 410 values for the
    ''' back-end database. The position of each value is its only link to a column, so inserting,
    ''' removing or reordering any line shifts every value after it. Layout by 1-based position: 1
    ''' PropertyCode, 2-309 the 22 letter blocks A to V, 310-312 Affects, 313-334 CO2emissions,
    ''' 335-356 EnergyCost, 357-378 CO2reduction, 379-410 the Current, S_Potential, Potential and
    ''' Enhanced results.
    ''' </summary>
    Public Function FormatReducedImprovementFieldValues(ByVal IM As SAP2009Calculations.SAP2009Improvements) As String
        ' Numbers are built under the invariant culture so the decimal separator is always a
        ' point; a value like 65,4 would split into two values.
        Dim savedCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' The culture switch covers the whole current thread, so anything the property getters or
        ' the helper calls format while this method runs also uses the invariant culture. The
        ' previous culture is captured on the line before so it can be restored afterwards.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
        ' The Try opens only after the switch, so the Finally at the end always has a saved
        ' culture to put back. That restore runs after the normal Return, and also when any
        ' property read or helper call throws. In the second case the caller gets the exception
        ' and no partial list.
        Try
        ' Reply starts as Nothing, and VB's & treats Nothing as an empty string. The first value
        ' therefore gets no leading separator, and every later line adds exactly one ", " before
        ' its value.
        Dim Reply As String = Nothing
        ' PropertyCode is position 1 and the only value with no ", " in front of it. It is
        ' appended directly rather than through sqlText, so it gets the same handling as RecNumber
        ' and the other directly appended fields.
        Reply = Reply & IM.PropertyCode ' This is here to support reading in old format improvements which are ID Formatted
        ' Each letter block holds 14 values in a fixed order: RecNumber, SAPvalue, EIvalue,
        ' SAPrating, EIrating, SAPband, EIband, IndicativeCost, CostSaving, SAPchange, EIchange,
        ' Selected, Status, Cancelled. Block A takes positions 2-15.
        Reply = Reply & ", " & IM.A_RecNumber
        ' SAPvalue is at 3 and EIvalue is at 4. With the invariant culture a fractional value
        ' keeps a point separator, so each of these still fills exactly one slot.
        Reply = Reply & ", " & IM.A_SAPvalue
        Reply = Reply & ", " & IM.A_EIvalue
        ' SAPrating and EIrating sit at 5 and 6, ahead of the two bands at 7 and 8. Within a
        ' letter block the values come first, then the ratings, then the bands.
        Reply = Reply & ", " & IM.A_SAPrating
        Reply = Reply & ", " & IM.A_EIrating
        ' Bands, IndicativeCost, Status and Cancelled pass through sqlText. All other values in
        ' the block are appended as they are, so the two kinds of field must not swap places.
        Reply = Reply & ", " & sqlText(IM.A_SAPband)
        Reply = Reply & ", " & sqlText(IM.A_EIband)
        ' IndicativeCost goes through sqlText like the bands, not like CostSaving, so it is
        ' handled as text.
        Reply = Reply & ", " & sqlText(IM.A_IndicativeCost)
        ' CostSaving at 10 is appended directly, unlike IndicativeCost at 9 just before it.
        ' Swapping these two lines would move the sqlText handling to the wrong slot without
        ' changing the count of values.
        Reply = Reply & ", " & IM.A_CostSaving
        ' SAPchange and the other directly appended fields may be Nothing. In that case & adds an
        ' empty string, so the slot keeps its place between separators but holds no text.
        Reply = Reply & ", " & IM.A_SAPchange
        ' EIchange at 12 is the last value before Selected at 13.
        Reply = Reply & ", " & IM.A_EIchange
        ' Selected goes through BooleanToInt instead of being appended directly. A Boolean joined
        ' with & would give the text True or False.
        Reply = Reply & ", " & BooleanToInt(IM.A_Selected)
        ' Status at 14 and Cancelled at 15 close block A, and both go through sqlText. Selected
        ' just before them goes through BooleanToInt, and every later letter block repeats this
        ' same field-by-field handling.
        Reply = Reply & ", " & sqlText(IM.A_Status)
        Reply = Reply & ", " & sqlText(IM.A_Cancelled)

        ' Letter block n, counting A as 0, starts at position 2 + 14 × n. For example, B is 16-29
        ' and C is 30-43.
        Reply = Reply & ", " & IM.B_RecNumber
        Reply = Reply & ", " & IM.B_SAPvalue
        Reply = Reply & ", " & IM.B_EIvalue
        Reply = Reply & ", " & IM.B_SAPrating
        Reply = Reply & ", " & IM.B_EIrating
        Reply = Reply & ", " & sqlText(IM.B_SAPband)
        Reply = Reply & ", " & sqlText(IM.B_EIband)
        Reply = Reply & ", " & sqlText(IM.B_IndicativeCost)
        Reply = Reply & ", " & IM.B_CostSaving
        Reply = Reply & ", " & IM.B_SAPchange
        Reply = Reply & ", " & IM.B_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.B_Selected)
        Reply = Reply & ", " & sqlText(IM.B_Status)
        Reply = Reply & ", " & sqlText(IM.B_Cancelled)

        ' In block C the two bands sit at 35 and 36 and IndicativeCost at 37. Those three slots
        ' therefore hold sqlText output, while 38, CostSaving, does not.
        Reply = Reply & ", " & IM.C_RecNumber
        Reply = Reply & ", " & IM.C_SAPvalue
        Reply = Reply & ", " & IM.C_EIvalue
        Reply = Reply & ", " & IM.C_SAPrating
        Reply = Reply & ", " & IM.C_EIrating
        Reply = Reply & ", " & sqlText(IM.C_SAPband)
        Reply = Reply & ", " & sqlText(IM.C_EIband)
        Reply = Reply & ", " & sqlText(IM.C_IndicativeCost)
        Reply = Reply & ", " & IM.C_CostSaving
        Reply = Reply & ", " & IM.C_SAPchange
        Reply = Reply & ", " & IM.C_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.C_Selected)
        Reply = Reply & ", " & sqlText(IM.C_Status)
        Reply = Reply & ", " & sqlText(IM.C_Cancelled)

        ' Block D takes positions 2 + 14 × 3 = 44 to 57. Its IndicativeCost is at 44 + 7 = 51.
        Reply = Reply & ", " & IM.D_RecNumber
        Reply = Reply & ", " & IM.D_SAPvalue
        Reply = Reply & ", " & IM.D_EIvalue
        Reply = Reply & ", " & IM.D_SAPrating
        Reply = Reply & ", " & IM.D_EIrating
        Reply = Reply & ", " & sqlText(IM.D_SAPband)
        Reply = Reply & ", " & sqlText(IM.D_EIband)
        Reply = Reply & ", " & sqlText(IM.D_IndicativeCost)
        Reply = Reply & ", " & IM.D_CostSaving
        Reply = Reply & ", " & IM.D_SAPchange
        Reply = Reply & ", " & IM.D_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.D_Selected)
        Reply = Reply & ", " & sqlText(IM.D_Status)
        Reply = Reply & ", " & sqlText(IM.D_Cancelled)

        ' Block E takes positions 58 to 71, with E_Selected at 58 + 11 = 69.
        Reply = Reply & ", " & IM.E_RecNumber
        Reply = Reply & ", " & IM.E_SAPvalue
        Reply = Reply & ", " & IM.E_EIvalue
        Reply = Reply & ", " & IM.E_SAPrating
        Reply = Reply & ", " & IM.E_EIrating
        Reply = Reply & ", " & sqlText(IM.E_SAPband)
        Reply = Reply & ", " & sqlText(IM.E_EIband)
        Reply = Reply & ", " & sqlText(IM.E_IndicativeCost)
        Reply = Reply & ", " & IM.E_CostSaving
        Reply = Reply & ", " & IM.E_SAPchange
        Reply = Reply & ", " & IM.E_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.E_Selected)
        Reply = Reply & ", " & sqlText(IM.E_Status)
        Reply = Reply & ", " & sqlText(IM.E_Cancelled)

        ' Block F takes positions 72 to 85.
        Reply = Reply & ", " & IM.F_RecNumber
        Reply = Reply & ", " & IM.F_SAPvalue
        Reply = Reply & ", " & IM.F_EIvalue
        Reply = Reply & ", " & IM.F_SAPrating
        Reply = Reply & ", " & IM.F_EIrating
        Reply = Reply & ", " & sqlText(IM.F_SAPband)
        Reply = Reply & ", " & sqlText(IM.F_EIband)
        Reply = Reply & ", " & sqlText(IM.F_IndicativeCost)
        Reply = Reply & ", " & IM.F_CostSaving
        Reply = Reply & ", " & IM.F_SAPchange
        Reply = Reply & ", " & IM.F_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.F_Selected)
        Reply = Reply & ", " & sqlText(IM.F_Status)
        Reply = Reply & ", " & sqlText(IM.F_Cancelled)

        ' Block G takes positions 86 to 99. Its two bands are at 91 and 92.
        Reply = Reply & ", " & IM.G_RecNumber
        Reply = Reply & ", " & IM.G_SAPvalue
        Reply = Reply & ", " & IM.G_EIvalue
        Reply = Reply & ", " & IM.G_SAPrating
        Reply = Reply & ", " & IM.G_EIrating
        Reply = Reply & ", " & sqlText(IM.G_SAPband)
        Reply = Reply & ", " & sqlText(IM.G_EIband)
        Reply = Reply & ", " & sqlText(IM.G_IndicativeCost)
        Reply = Reply & ", " & IM.G_CostSaving
        Reply = Reply & ", " & IM.G_SAPchange
        Reply = Reply & ", " & IM.G_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.G_Selected)
        Reply = Reply & ", " & sqlText(IM.G_Status)
        Reply = Reply & ", " & sqlText(IM.G_Cancelled)

        ' Block H takes positions 100 to 113.
        Reply = Reply & ", " & IM.H_RecNumber
        Reply = Reply & ", " & IM.H_SAPvalue
        Reply = Reply & ", " & IM.H_EIvalue
        Reply = Reply & ", " & IM.H_SAPrating
        Reply = Reply & ", " & IM.H_EIrating
        Reply = Reply & ", " & sqlText(IM.H_SAPband)
        Reply = Reply & ", " & sqlText(IM.H_EIband)
        Reply = Reply & ", " & sqlText(IM.H_IndicativeCost)
        Reply = Reply & ", " & IM.H_CostSaving
        Reply = Reply & ", " & IM.H_SAPchange
        Reply = Reply & ", " & IM.H_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.H_Selected)
        Reply = Reply & ", " & sqlText(IM.H_Status)
        Reply = Reply & ", " & sqlText(IM.H_Cancelled)

        Reply = Reply & ", " & IM.I_RecNumber
        Reply = Reply & ", " & IM.I_SAPvalue
        Reply = Reply & ", " & IM.I_EIvalue
        Reply = Reply & ", " & IM.I_SAPrating
        Reply = Reply & ", " & IM.I_EIrating
        Reply = Reply & ", " & sqlText(IM.I_SAPband)
        Reply = Reply & ", " & sqlText(IM.I_EIband)
        Reply = Reply & ", " & sqlText(IM.I_IndicativeCost)
        Reply = Reply & ", " & IM.I_CostSaving
        Reply = Reply & ", " & IM.I_SAPchange
        Reply = Reply & ", " & IM.I_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.I_Selected)
        Reply = Reply & ", " & sqlText(IM.I_Status)
        Reply = Reply & ", " & sqlText(IM.I_Cancelled)

        ' Block J takes positions 128 to 141.
        Reply = Reply & ", " & IM.J_RecNumber
        Reply = Reply & ", " & IM.J_SAPvalue
        Reply = Reply & ", " & IM.J_EIvalue
        Reply = Reply & ", " & IM.J_SAPrating
        Reply = Reply & ", " & IM.J_EIrating
        Reply = Reply & ", " & sqlText(IM.J_SAPband)
        Reply = Reply & ", " & sqlText(IM.J_EIband)
        Reply = Reply & ", " & sqlText(IM.J_IndicativeCost)
        Reply = Reply & ", " & IM.J_CostSaving
        Reply = Reply & ", " & IM.J_SAPchange
        Reply = Reply & ", " & IM.J_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.J_Selected)
        Reply = Reply & ", " & sqlText(IM.J_Status)
        Reply = Reply & ", " & sqlText(IM.J_Cancelled)

        ' Block K takes positions 142 to 155. Its Status is at 142 + 12 = 154.
        Reply = Reply & ", " & IM.K_RecNumber
        Reply = Reply & ", " & IM.K_SAPvalue
        Reply = Reply & ", " & IM.K_EIvalue
        Reply = Reply & ", " & IM.K_SAPrating
        Reply = Reply & ", " & IM.K_EIrating
        Reply = Reply & ", " & sqlText(IM.K_SAPband)
        Reply = Reply & ", " & sqlText(IM.K_EIband)
        Reply = Reply & ", " & sqlText(IM.K_IndicativeCost)
        Reply = Reply & ", " & IM.K_CostSaving
        Reply = Reply & ", " & IM.K_SAPchange
        Reply = Reply & ", " & IM.K_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.K_Selected)
        Reply = Reply & ", " & sqlText(IM.K_Status)
        Reply = Reply & ", " & sqlText(IM.K_Cancelled)

        ' Block L takes positions 156 to 169.
        Reply = Reply & ", " & IM.L_RecNumber
        Reply = Reply & ", " & IM.L_SAPvalue
        Reply = Reply & ", " & IM.L_EIvalue
        Reply = Reply & ", " & IM.L_SAPrating
        Reply = Reply & ", " & IM.L_EIrating
        Reply = Reply & ", " & sqlText(IM.L_SAPband)
        Reply = Reply & ", " & sqlText(IM.L_EIband)
        Reply = Reply & ", " & sqlText(IM.L_IndicativeCost)
        Reply = Reply & ", " & IM.L_CostSaving
        Reply = Reply & ", " & IM.L_SAPchange
        Reply = Reply & ", " & IM.L_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.L_Selected)
        Reply = Reply & ", " & sqlText(IM.L_Status)
        Reply = Reply & ", " & sqlText(IM.L_Cancelled)

        ' Block M takes positions 170 to 183.
        Reply = Reply & ", " & IM.M_RecNumber
        Reply = Reply & ", " & IM.M_SAPvalue
        Reply = Reply & ", " & IM.M_EIvalue
        Reply = Reply & ", " & IM.M_SAPrating
        Reply = Reply & ", " & IM.M_EIrating
        Reply = Reply & ", " & sqlText(IM.M_SAPband)
        Reply = Reply & ", " & sqlText(IM.M_EIband)
        Reply = Reply & ", " & sqlText(IM.M_IndicativeCost)
        Reply = Reply & ", " & IM.M_CostSaving
        Reply = Reply & ", " & IM.M_SAPchange
        Reply = Reply & ", " & IM.M_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.M_Selected)
        Reply = Reply & ", " & sqlText(IM.M_Status)
        Reply = Reply & ", " & sqlText(IM.M_Cancelled)

        ' Block N takes positions 184 to 197.
        Reply = Reply & ", " & IM.N_RecNumber
        Reply = Reply & ", " & IM.N_SAPvalue
        Reply = Reply & ", " & IM.N_EIvalue
        Reply = Reply & ", " & IM.N_SAPrating
        Reply = Reply & ", " & IM.N_EIrating
        Reply = Reply & ", " & sqlText(IM.N_SAPband)
        Reply = Reply & ", " & sqlText(IM.N_EIband)
        Reply = Reply & ", " & sqlText(IM.N_IndicativeCost)
        Reply = Reply & ", " & IM.N_CostSaving
        Reply = Reply & ", " & IM.N_SAPchange
        Reply = Reply & ", " & IM.N_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.N_Selected)
        Reply = Reply & ", " & sqlText(IM.N_Status)
        Reply = Reply & ", " & sqlText(IM.N_Cancelled)

        ' Block O takes positions 198 to 211.
        Reply = Reply & ", " & IM.O_RecNumber
        Reply = Reply & ", " & IM.O_SAPvalue
        Reply = Reply & ", " & IM.O_EIvalue
        Reply = Reply & ", " & IM.O_SAPrating
        Reply = Reply & ", " & IM.O_EIrating
        Reply = Reply & ", " & sqlText(IM.O_SAPband)
        Reply = Reply & ", " & sqlText(IM.O_EIband)
        Reply = Reply & ", " & sqlText(IM.O_IndicativeCost)
        Reply = Reply & ", " & IM.O_CostSaving
        Reply = Reply & ", " & IM.O_SAPchange
        Reply = Reply & ", " & IM.O_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.O_Selected)
        Reply = Reply & ", " & sqlText(IM.O_Status)
        Reply = Reply & ", " & sqlText(IM.O_Cancelled)

        ' Block P takes positions 212 to 225.
        Reply = Reply & ", " & IM.P_RecNumber
        Reply = Reply & ", " & IM.P_SAPvalue
        Reply = Reply & ", " & IM.P_EIvalue
        Reply = Reply & ", " & IM.P_SAPrating
        Reply = Reply & ", " & IM.P_EIrating
        Reply = Reply & ", " & sqlText(IM.P_SAPband)
        Reply = Reply & ", " & sqlText(IM.P_EIband)
        Reply = Reply & ", " & sqlText(IM.P_IndicativeCost)
        Reply = Reply & ", " & IM.P_CostSaving
        Reply = Reply & ", " & IM.P_SAPchange
        Reply = Reply & ", " & IM.P_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.P_Selected)
        Reply = Reply & ", " & sqlText(IM.P_Status)
        Reply = Reply & ", " & sqlText(IM.P_Cancelled)

        ' Block Q takes positions 226 to 239. Q is also the only letter after B whose Affects
        ' value appears in the list further down.
        Reply = Reply & ", " & IM.Q_RecNumber
        Reply = Reply & ", " & IM.Q_SAPvalue
        Reply = Reply & ", " & IM.Q_EIvalue
        Reply = Reply & ", " & IM.Q_SAPrating
        Reply = Reply & ", " & IM.Q_EIrating
        Reply = Reply & ", " & sqlText(IM.Q_SAPband)
        Reply = Reply & ", " & sqlText(IM.Q_EIband)
        Reply = Reply & ", " & sqlText(IM.Q_IndicativeCost)
        Reply = Reply & ", " & IM.Q_CostSaving
        Reply = Reply & ", " & IM.Q_SAPchange
        Reply = Reply & ", " & IM.Q_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.Q_Selected)
        Reply = Reply & ", " & sqlText(IM.Q_Status)
        Reply = Reply & ", " & sqlText(IM.Q_Cancelled)

        ' Block R takes positions 240 to 253.
        Reply = Reply & ", " & IM.R_RecNumber
        Reply = Reply & ", " & IM.R_SAPvalue
        Reply = Reply & ", " & IM.R_EIvalue
        Reply = Reply & ", " & IM.R_SAPrating
        Reply = Reply & ", " & IM.R_EIrating
        Reply = Reply & ", " & sqlText(IM.R_SAPband)
        Reply = Reply & ", " & sqlText(IM.R_EIband)
        Reply = Reply & ", " & sqlText(IM.R_IndicativeCost)
        Reply = Reply & ", " & IM.R_CostSaving
        Reply = Reply & ", " & IM.R_SAPchange
        Reply = Reply & ", " & IM.R_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.R_Selected)
        Reply = Reply & ", " & sqlText(IM.R_Status)
        Reply = Reply & ", " & sqlText(IM.R_Cancelled)

        ' Block S takes positions 2 + 14 × 18 = 254 to 267. It is a different set of fields from
        ' the S_Potential result group near the end.
        Reply = Reply & ", " & IM.S_RecNumber
        Reply = Reply & ", " & IM.S_SAPvalue
        Reply = Reply & ", " & IM.S_EIvalue
        Reply = Reply & ", " & IM.S_SAPrating
        Reply = Reply & ", " & IM.S_EIrating
        Reply = Reply & ", " & sqlText(IM.S_SAPband)
        Reply = Reply & ", " & sqlText(IM.S_EIband)
        Reply = Reply & ", " & sqlText(IM.S_IndicativeCost)
        Reply = Reply & ", " & IM.S_CostSaving
        Reply = Reply & ", " & IM.S_SAPchange
        Reply = Reply & ", " & IM.S_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.S_Selected)
        Reply = Reply & ", " & sqlText(IM.S_Status)
        Reply = Reply & ", " & sqlText(IM.S_Cancelled)

        ' Block T starts at 2 + 14 × 19 = 268 and ends at 281.
        Reply = Reply & ", " & IM.T_RecNumber
        Reply = Reply & ", " & IM.T_SAPvalue
        Reply = Reply & ", " & IM.T_EIvalue
        Reply = Reply & ", " & IM.T_SAPrating
        Reply = Reply & ", " & IM.T_EIrating
        Reply = Reply & ", " & sqlText(IM.T_SAPband)
        Reply = Reply & ", " & sqlText(IM.T_EIband)
        Reply = Reply & ", " & sqlText(IM.T_IndicativeCost)
        Reply = Reply & ", " & IM.T_CostSaving
        Reply = Reply & ", " & IM.T_SAPchange
        Reply = Reply & ", " & IM.T_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.T_Selected)
        Reply = Reply & ", " & sqlText(IM.T_Status)
        Reply = Reply & ", " & sqlText(IM.T_Cancelled)

        ' Block U takes positions 2 + 14 × 20 = 282 to 295.
        Reply = Reply & ", " & IM.U_RecNumber
        Reply = Reply & ", " & IM.U_SAPvalue
        Reply = Reply & ", " & IM.U_EIvalue
        Reply = Reply & ", " & IM.U_SAPrating
        Reply = Reply & ", " & IM.U_EIrating
        Reply = Reply & ", " & sqlText(IM.U_SAPband)
        Reply = Reply & ", " & sqlText(IM.U_EIband)
        Reply = Reply & ", " & sqlText(IM.U_IndicativeCost)
        Reply = Reply & ", " & IM.U_CostSaving
        Reply = Reply & ", " & IM.U_SAPchange
        Reply = Reply & ", " & IM.U_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.U_Selected)
        Reply = Reply & ", " & sqlText(IM.U_Status)
        Reply = Reply & ", " & sqlText(IM.U_Cancelled)

        ' V is the last letter block, at positions 296-309. A new letter needs a full 14-value
        ' block here and one entry in each of the three per-letter lists below, in the same letter
        ' order.
        Reply = Reply & ", " & IM.V_RecNumber
        Reply = Reply & ", " & IM.V_SAPvalue
        Reply = Reply & ", " & IM.V_EIvalue
        Reply = Reply & ", " & IM.V_SAPrating
        Reply = Reply & ", " & IM.V_EIrating
        Reply = Reply & ", " & sqlText(IM.V_SAPband)
        Reply = Reply & ", " & sqlText(IM.V_EIband)
        Reply = Reply & ", " & sqlText(IM.V_IndicativeCost)
        Reply = Reply & ", " & IM.V_CostSaving
        Reply = Reply & ", " & IM.V_SAPchange
        Reply = Reply & ", " & IM.V_EIchange
        Reply = Reply & ", " & BooleanToInt(IM.V_Selected)
        Reply = Reply & ", " & sqlText(IM.V_Status)
        Reply = Reply & ", " & sqlText(IM.V_Cancelled)

        ' Only A, B and Q carry an Affects value in this list, at positions 310, 311 and 312. No
        ' other letter has one.
        Reply = Reply & ", " & sqlText(IM.A_Affects)
        Reply = Reply & ", " & sqlText(IM.B_Affects)
        Reply = Reply & ", " & sqlText(IM.Q_Affects)

        ' From here on, values are grouped by field across letters rather than by letter.
        ' CO2emissions runs A to V at positions 313-334.
        Reply = Reply & ", " & IM.A_CO2emissions
        Reply = Reply & ", " & IM.B_CO2emissions
        Reply = Reply & ", " & IM.C_CO2emissions
        Reply = Reply & ", " & IM.D_CO2emissions
        Reply = Reply & ", " & IM.E_CO2emissions
        Reply = Reply & ", " & IM.F_CO2emissions
        Reply = Reply & ", " & IM.G_CO2emissions
        Reply = Reply & ", " & IM.H_CO2emissions
        Reply = Reply & ", " & IM.I_CO2emissions
        Reply = Reply & ", " & IM.J_CO2emissions
        Reply = Reply & ", " & IM.K_CO2emissions
        Reply = Reply & ", " & IM.L_CO2emissions
        Reply = Reply & ", " & IM.M_CO2emissions
        Reply = Reply & ", " & IM.N_CO2emissions
        Reply = Reply & ", " & IM.O_CO2emissions
        Reply = Reply & ", " & IM.P_CO2emissions
        Reply = Reply & ", " & IM.Q_CO2emissions
        Reply = Reply & ", " & IM.R_CO2emissions
        Reply = Reply & ", " & IM.S_CO2emissions
        Reply = Reply & ", " & IM.T_CO2emissions
        Reply = Reply & ", " & IM.U_CO2emissions
        Reply = Reply & ", " & IM.V_CO2emissions

        ' EnergyCost for A to V, positions 335-356, in the same letter order as the blocks above.
        Reply = Reply & ", " & IM.A_EnergyCost
        Reply = Reply & ", " & IM.B_EnergyCost
        Reply = Reply & ", " & IM.C_EnergyCost
        Reply = Reply & ", " & IM.D_EnergyCost
        Reply = Reply & ", " & IM.E_EnergyCost
        Reply = Reply & ", " & IM.F_EnergyCost
        Reply = Reply & ", " & IM.G_EnergyCost
        Reply = Reply & ", " & IM.H_EnergyCost
        Reply = Reply & ", " & IM.I_EnergyCost
        Reply = Reply & ", " & IM.J_EnergyCost
        Reply = Reply & ", " & IM.K_EnergyCost
        Reply = Reply & ", " & IM.L_EnergyCost
        Reply = Reply & ", " & IM.M_EnergyCost
        Reply = Reply & ", " & IM.N_EnergyCost
        Reply = Reply & ", " & IM.O_EnergyCost
        Reply = Reply & ", " & IM.P_EnergyCost
        Reply = Reply & ", " & IM.Q_EnergyCost
        Reply = Reply & ", " & IM.R_EnergyCost
        Reply = Reply & ", " & IM.S_EnergyCost
        Reply = Reply & ", " & IM.T_EnergyCost
        Reply = Reply & ", " & IM.U_EnergyCost
        Reply = Reply & ", " & IM.V_EnergyCost

        ' CO2reduction for A to V, positions 357-378.
        Reply = Reply & ", " & IM.A_CO2reduction
        Reply = Reply & ", " & IM.B_CO2reduction
        Reply = Reply & ", " & IM.C_CO2reduction
        Reply = Reply & ", " & IM.D_CO2reduction
        Reply = Reply & ", " & IM.E_CO2reduction
        Reply = Reply & ", " & IM.F_CO2reduction
        Reply = Reply & ", " & IM.G_CO2reduction
        Reply = Reply & ", " & IM.H_CO2reduction
        Reply = Reply & ", " & IM.I_CO2reduction
        Reply = Reply & ", " & IM.J_CO2reduction
        Reply = Reply & ", " & IM.K_CO2reduction
        Reply = Reply & ", " & IM.L_CO2reduction
        Reply = Reply & ", " & IM.M_CO2reduction
        Reply = Reply & ", " & IM.N_CO2reduction
        Reply = Reply & ", " & IM.O_CO2reduction
        Reply = Reply & ", " & IM.P_CO2reduction
        Reply = Reply & ", " & IM.Q_CO2reduction
        Reply = Reply & ", " & IM.R_CO2reduction
        Reply = Reply & ", " & IM.S_CO2reduction
        Reply = Reply & ", " & IM.T_CO2reduction
        Reply = Reply & ", " & IM.U_CO2reduction
        Reply = Reply & ", " & IM.V_CO2reduction


        ' The four result groups each hold 8 values, ordered differently from the letter blocks:
        ' SAPvalue, SAPrating, SAPband, EIvalue, EIrating, EIband, CO2emissions, EnergyCost.
        ' Value, rating and band sit together here. Current takes positions 379-386.
        Reply = Reply & ", " & IM.Current_SAPvalue
        Reply = Reply & ", " & IM.Current_SAPrating
        Reply = Reply & ", " & sqlText(IM.Current_SAPband)
        Reply = Reply & ", " & IM.Current_EIvalue
        Reply = Reply & ", " & IM.Current_EIrating
        Reply = Reply & ", " & sqlText(IM.Current_EIband)
        Reply = Reply & ", " & IM.Current_CO2emissions
        Reply = Reply & ", " & IM.Current_EnergyCost

        ' S_Potential is a separate group from the S letter block at 268 + 14 = 282 to 295. It
        ' takes positions 387-394.
        Reply = Reply & ", " & IM.S_Potential_SAPvalue
        Reply = Reply & ", " & IM.S_Potential_SAPrating
        Reply = Reply & ", " & sqlText(IM.S_Potential_SAPband)
        Reply = Reply & ", " & IM.S_Potential_EIvalue
        Reply = Reply & ", " & IM.S_Potential_EIrating
        Reply = Reply & ", " & sqlText(IM.S_Potential_EIband)
        Reply = Reply & ", " & IM.S_Potential_CO2emissions
        Reply = Reply & ", " & IM.S_Potential_EnergyCost

        ' Potential takes positions 395-402.
        Reply = Reply & ", " & IM.Potential_SAPvalue
        Reply = Reply & ", " & IM.Potential_SAPrating
        Reply = Reply & ", " & sqlText(IM.Potential_SAPband)
        Reply = Reply & ", " & IM.Potential_EIvalue
        Reply = Reply & ", " & IM.Potential_EIrating
        Reply = Reply & ", " & sqlText(IM.Potential_EIband)
        Reply = Reply & ", " & IM.Potential_CO2emissions
        Reply = Reply & ", " & IM.Potential_EnergyCost

        ' Enhanced takes positions 403-410 and closes the list.
        Reply = Reply & ", " & IM.Enhanced_SAPvalue
        Reply = Reply & ", " & IM.Enhanced_SAPrating
        Reply = Reply & ", " & sqlText(IM.Enhanced_SAPband)
        Reply = Reply & ", " & IM.Enhanced_EIvalue
        Reply = Reply & ", " & IM.Enhanced_EIrating
        Reply = Reply & ", " & sqlText(IM.Enhanced_EIband)
        Reply = Reply & ", " & IM.Enhanced_CO2emissions
        ' Enhanced_EnergyCost is value 410. A reader of this list that expects 410 values will see
        ' any added or removed line as a change in that total.
        Reply = Reply & ", " & IM.Enhanced_EnergyCost

        ' The result has no trailing separator: 410 values joined by 409 ", " pairs.
        Return Reply
        Finally
            ' The restore applies to the current thread only. Without it, the thread would keep
            ' the invariant culture, and later number or date formatting done on it would no
            ' longer follow the culture the caller had set.
            System.Threading.Thread.CurrentThread.CurrentCulture = savedCulture
        End Try

    End Function

#End Region

End Class
