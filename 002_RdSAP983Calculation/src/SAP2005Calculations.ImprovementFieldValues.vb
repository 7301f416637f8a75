' Turns one SAP2005Improvements object into a single list of values for use as SQL value text,
' with each value separated by a comma and a space and always in the same order. The one function
' walks 22 lettered groups, A to V, and each group contributes the same 13 fields. It then adds
' the current, potential and enhanced summary figures, three Affects fields and the S group's
' potential figures. Text fields go through sqlText, Selected flags go through BooleanToInt, and
' every other value is appended by plain concatenation. The output names no fields, so a value's
' position is its only identity.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class SAP2005Calculations
    Inherits SQLInterface

    ''' <summary>
    ''' Builds the result by appending to one string. PropertyCode goes first, followed by 22 groups
    ''' of 13 values and then 27 trailing values, for 314 values and 313 separators in all. If IM is
    ''' Nothing, the first member access throws a NullReferenceException before anything is
    ''' returned.
    ''' </summary>
    Public Function FormatImprovementFieldValues(ByVal IM As SAP2005Improvements) As String

        ' Starting from Nothing works because the & operator treats Nothing as an empty string, so
        ' the first append yields PropertyCode alone.
        Dim s As String = Nothing

        ' PropertyCode is the only value written without a leading ", ". Every later line adds its
        ' own separator first, so the list never starts or ends with a comma.
        s &= IM.PropertyCode
        ' Group A sets the pattern every letter repeats: record number, SAP and EI value, SAP and
        ' EI rating, SAP and EI band, cost saving, SAP and EI change, Selected, Status and
        ' Cancelled. A_RecNumber is value 2, so group k (A=1) starts at value 2 + 13*(k-1); for
        ' example, V with k=22 starts at value 275.
        s &= ", " & IM.A_RecNumber
        s &= ", " & IM.A_SAPvalue
        s &= ", " & IM.A_EIvalue
        s &= ", " & IM.A_SAPrating
        s &= ", " & IM.A_EIrating
        ' The two bands, Status and Cancelled are the four fields per group wrapped in sqlText.
        ' Record numbers, values, ratings, cost saving and changes go in unwrapped.
        s &= ", " & sqlText(IM.A_SAPband)
        s &= ", " & sqlText(IM.A_EIband)
        s &= ", " & IM.A_CostSaving
        s &= ", " & IM.A_SAPchange
        s &= ", " & IM.A_EIchange
        ' Selected is written through BooleanToInt. Plain & on a Boolean would produce the words
        ' True or False instead.
        s &= ", " & BooleanToInt(IM.A_Selected)
        s &= ", " & sqlText(IM.A_Status)
        s &= ", " & sqlText(IM.A_Cancelled)

        ' Group B starts at value 15. Adding, removing or reordering a field means changing all 22
        ' blocks the same way, or every later value lands in the wrong position.
        s &= ", " & IM.B_RecNumber
        s &= ", " & IM.B_SAPvalue
        s &= ", " & IM.B_EIvalue
        s &= ", " & IM.B_SAPrating
        s &= ", " & IM.B_EIrating
        s &= ", " & sqlText(IM.B_SAPband)
        s &= ", " & sqlText(IM.B_EIband)
        s &= ", " & IM.B_CostSaving
        s &= ", " & IM.B_SAPchange
        s &= ", " & IM.B_EIchange
        s &= ", " & BooleanToInt(IM.B_Selected)
        s &= ", " & sqlText(IM.B_Status)
        s &= ", " & sqlText(IM.B_Cancelled)

        s &= ", " & IM.C_RecNumber
        s &= ", " & IM.C_SAPvalue
        s &= ", " & IM.C_EIvalue
        s &= ", " & IM.C_SAPrating
        s &= ", " & IM.C_EIrating
        s &= ", " & sqlText(IM.C_SAPband)
        s &= ", " & sqlText(IM.C_EIband)
        s &= ", " & IM.C_CostSaving
        s &= ", " & IM.C_SAPchange
        s &= ", " & IM.C_EIchange
        s &= ", " & BooleanToInt(IM.C_Selected)
        s &= ", " & sqlText(IM.C_Status)
        s &= ", " & sqlText(IM.C_Cancelled)

        s &= ", " & IM.D_RecNumber
        s &= ", " & IM.D_SAPvalue
        s &= ", " & IM.D_EIvalue
        s &= ", " & IM.D_SAPrating
        s &= ", " & IM.D_EIrating
        s &= ", " & sqlText(IM.D_SAPband)
        s &= ", " & sqlText(IM.D_EIband)
        s &= ", " & IM.D_CostSaving
        s &= ", " & IM.D_SAPchange
        s &= ", " & IM.D_EIchange
        s &= ", " & BooleanToInt(IM.D_Selected)
        s &= ", " & sqlText(IM.D_Status)
        s &= ", " & sqlText(IM.D_Cancelled)

        s &= ", " & IM.E_RecNumber
        s &= ", " & IM.E_SAPvalue
        s &= ", " & IM.E_EIvalue
        s &= ", " & IM.E_SAPrating
        s &= ", " & IM.E_EIrating
        s &= ", " & sqlText(IM.E_SAPband)
        s &= ", " & sqlText(IM.E_EIband)
        s &= ", " & IM.E_CostSaving
        s &= ", " & IM.E_SAPchange
        s &= ", " & IM.E_EIchange
        s &= ", " & BooleanToInt(IM.E_Selected)
        s &= ", " & sqlText(IM.E_Status)
        s &= ", " & sqlText(IM.E_Cancelled)

        s &= ", " & IM.F_RecNumber
        s &= ", " & IM.F_SAPvalue
        s &= ", " & IM.F_EIvalue
        s &= ", " & IM.F_SAPrating
        s &= ", " & IM.F_EIrating
        s &= ", " & sqlText(IM.F_SAPband)
        s &= ", " & sqlText(IM.F_EIband)
        s &= ", " & IM.F_CostSaving
        s &= ", " & IM.F_SAPchange
        s &= ", " & IM.F_EIchange
        s &= ", " & BooleanToInt(IM.F_Selected)
        s &= ", " & sqlText(IM.F_Status)
        s &= ", " & sqlText(IM.F_Cancelled)

        s &= ", " & IM.G_RecNumber
        s &= ", " & IM.G_SAPvalue
        s &= ", " & IM.G_EIvalue
        s &= ", " & IM.G_SAPrating
        s &= ", " & IM.G_EIrating
        s &= ", " & sqlText(IM.G_SAPband)
        s &= ", " & sqlText(IM.G_EIband)
        s &= ", " & IM.G_CostSaving
        s &= ", " & IM.G_SAPchange
        s &= ", " & IM.G_EIchange
        s &= ", " & BooleanToInt(IM.G_Selected)
        s &= ", " & sqlText(IM.G_Status)
        s &= ", " & sqlText(IM.G_Cancelled)

        s &= ", " & IM.H_RecNumber
        s &= ", " & IM.H_SAPvalue
        s &= ", " & IM.H_EIvalue
        s &= ", " & IM.H_SAPrating
        s &= ", " & IM.H_EIrating
        s &= ", " & sqlText(IM.H_SAPband)
        s &= ", " & sqlText(IM.H_EIband)
        s &= ", " & IM.H_CostSaving
        s &= ", " & IM.H_SAPchange
        s &= ", " & IM.H_EIchange
        s &= ", " & BooleanToInt(IM.H_Selected)
        s &= ", " & sqlText(IM.H_Status)
        s &= ", " & sqlText(IM.H_Cancelled)

        s &= ", " & IM.I_RecNumber
        s &= ", " & IM.I_SAPvalue
        s &= ", " & IM.I_EIvalue
        s &= ", " & IM.I_SAPrating
        s &= ", " & IM.I_EIrating
        s &= ", " & sqlText(IM.I_SAPband)
        s &= ", " & sqlText(IM.I_EIband)
        s &= ", " & IM.I_CostSaving
        s &= ", " & IM.I_SAPchange
        s &= ", " & IM.I_EIchange
        s &= ", " & BooleanToInt(IM.I_Selected)
        s &= ", " & sqlText(IM.I_Status)
        s &= ", " & sqlText(IM.I_Cancelled)

        ' Group J starts at value 119, which is 2 + 13*9.
        s &= ", " & IM.J_RecNumber
        s &= ", " & IM.J_SAPvalue
        s &= ", " & IM.J_EIvalue
        s &= ", " & IM.J_SAPrating
        s &= ", " & IM.J_EIrating
        s &= ", " & sqlText(IM.J_SAPband)
        s &= ", " & sqlText(IM.J_EIband)
        s &= ", " & IM.J_CostSaving
        s &= ", " & IM.J_SAPchange
        s &= ", " & IM.J_EIchange
        s &= ", " & BooleanToInt(IM.J_Selected)
        s &= ", " & sqlText(IM.J_Status)
        s &= ", " & sqlText(IM.J_Cancelled)

        s &= ", " & IM.K_RecNumber
        s &= ", " & IM.K_SAPvalue
        s &= ", " & IM.K_EIvalue
        s &= ", " & IM.K_SAPrating
        s &= ", " & IM.K_EIrating
        s &= ", " & sqlText(IM.K_SAPband)
        s &= ", " & sqlText(IM.K_EIband)
        s &= ", " & IM.K_CostSaving
        s &= ", " & IM.K_SAPchange
        s &= ", " & IM.K_EIchange
        s &= ", " & BooleanToInt(IM.K_Selected)
        s &= ", " & sqlText(IM.K_Status)
        s &= ", " & sqlText(IM.K_Cancelled)

        s &= ", " & IM.L_RecNumber
        s &= ", " & IM.L_SAPvalue
        s &= ", " & IM.L_EIvalue
        s &= ", " & IM.L_SAPrating
        s &= ", " & IM.L_EIrating
        s &= ", " & sqlText(IM.L_SAPband)
        s &= ", " & sqlText(IM.L_EIband)
        s &= ", " & IM.L_CostSaving
        s &= ", " & IM.L_SAPchange
        s &= ", " & IM.L_EIchange
        s &= ", " & BooleanToInt(IM.L_Selected)
        s &= ", " & sqlText(IM.L_Status)
        s &= ", " & sqlText(IM.L_Cancelled)

        ' Group M starts at value 158, which is 2 + 13*12.
        s &= ", " & IM.M_RecNumber
        s &= ", " & IM.M_SAPvalue
        s &= ", " & IM.M_EIvalue
        s &= ", " & IM.M_SAPrating
        s &= ", " & IM.M_EIrating
        s &= ", " & sqlText(IM.M_SAPband)
        s &= ", " & sqlText(IM.M_EIband)
        s &= ", " & IM.M_CostSaving
        s &= ", " & IM.M_SAPchange
        s &= ", " & IM.M_EIchange
        s &= ", " & BooleanToInt(IM.M_Selected)
        s &= ", " & sqlText(IM.M_Status)
        s &= ", " & sqlText(IM.M_Cancelled)

        s &= ", " & IM.N_RecNumber
        s &= ", " & IM.N_SAPvalue
        s &= ", " & IM.N_EIvalue
        s &= ", " & IM.N_SAPrating
        s &= ", " & IM.N_EIrating
        s &= ", " & sqlText(IM.N_SAPband)
        s &= ", " & sqlText(IM.N_EIband)
        s &= ", " & IM.N_CostSaving
        s &= ", " & IM.N_SAPchange
        s &= ", " & IM.N_EIchange
        s &= ", " & BooleanToInt(IM.N_Selected)
        s &= ", " & sqlText(IM.N_Status)
        s &= ", " & sqlText(IM.N_Cancelled)

        s &= ", " & IM.O_RecNumber
        s &= ", " & IM.O_SAPvalue
        s &= ", " & IM.O_EIvalue
        s &= ", " & IM.O_SAPrating
        s &= ", " & IM.O_EIrating
        s &= ", " & sqlText(IM.O_SAPband)
        s &= ", " & sqlText(IM.O_EIband)
        s &= ", " & IM.O_CostSaving
        s &= ", " & IM.O_SAPchange
        s &= ", " & IM.O_EIchange
        s &= ", " & BooleanToInt(IM.O_Selected)
        s &= ", " & sqlText(IM.O_Status)
        s &= ", " & sqlText(IM.O_Cancelled)

        s &= ", " & IM.P_RecNumber
        s &= ", " & IM.P_SAPvalue
        s &= ", " & IM.P_EIvalue
        s &= ", " & IM.P_SAPrating
        s &= ", " & IM.P_EIrating
        s &= ", " & sqlText(IM.P_SAPband)
        s &= ", " & sqlText(IM.P_EIband)
        s &= ", " & IM.P_CostSaving
        s &= ", " & IM.P_SAPchange
        s &= ", " & IM.P_EIchange
        s &= ", " & BooleanToInt(IM.P_Selected)
        s &= ", " & sqlText(IM.P_Status)
        s &= ", " & sqlText(IM.P_Cancelled)

        s &= ", " & IM.Q_RecNumber
        s &= ", " & IM.Q_SAPvalue
        s &= ", " & IM.Q_EIvalue
        s &= ", " & IM.Q_SAPrating
        s &= ", " & IM.Q_EIrating
        s &= ", " & sqlText(IM.Q_SAPband)
        s &= ", " & sqlText(IM.Q_EIband)
        s &= ", " & IM.Q_CostSaving
        s &= ", " & IM.Q_SAPchange
        s &= ", " & IM.Q_EIchange
        s &= ", " & BooleanToInt(IM.Q_Selected)
        s &= ", " & sqlText(IM.Q_Status)
        s &= ", " & sqlText(IM.Q_Cancelled)

        s &= ", " & IM.R_RecNumber
        s &= ", " & IM.R_SAPvalue
        s &= ", " & IM.R_EIvalue
        s &= ", " & IM.R_SAPrating
        s &= ", " & IM.R_EIrating
        s &= ", " & sqlText(IM.R_SAPband)
        s &= ", " & sqlText(IM.R_EIband)
        s &= ", " & IM.R_CostSaving
        s &= ", " & IM.R_SAPchange
        s &= ", " & IM.R_EIchange
        s &= ", " & BooleanToInt(IM.R_Selected)
        s &= ", " & sqlText(IM.R_Status)
        s &= ", " & sqlText(IM.R_Cancelled)

        ' Group S starts at value 236. Its potential figures are written separately at the very
        ' end of the list, not inside this block.
        s &= ", " & IM.S_RecNumber
        s &= ", " & IM.S_SAPvalue
        s &= ", " & IM.S_EIvalue
        s &= ", " & IM.S_SAPrating
        s &= ", " & IM.S_EIrating
        s &= ", " & sqlText(IM.S_SAPband)
        s &= ", " & sqlText(IM.S_EIband)
        s &= ", " & IM.S_CostSaving
        s &= ", " & IM.S_SAPchange
        s &= ", " & IM.S_EIchange
        s &= ", " & BooleanToInt(IM.S_Selected)
        s &= ", " & sqlText(IM.S_Status)
        s &= ", " & sqlText(IM.S_Cancelled)

        s &= ", " & IM.T_RecNumber
        s &= ", " & IM.T_SAPvalue
        s &= ", " & IM.T_EIvalue
        s &= ", " & IM.T_SAPrating
        s &= ", " & IM.T_EIrating
        s &= ", " & sqlText(IM.T_SAPband)
        s &= ", " & sqlText(IM.T_EIband)
        s &= ", " & IM.T_CostSaving
        s &= ", " & IM.T_SAPchange
        s &= ", " & IM.T_EIchange
        s &= ", " & BooleanToInt(IM.T_Selected)
        s &= ", " & sqlText(IM.T_Status)
        s &= ", " & sqlText(IM.T_Cancelled)

        ' Group U starts at value 262, and group V follows it at 275. V's last field, V_Cancelled,
        ' is value 287, which ends the lettered groups.
        s &= ", " & IM.U_RecNumber
        s &= ", " & IM.U_SAPvalue
        s &= ", " & IM.U_EIvalue
        s &= ", " & IM.U_SAPrating
        s &= ", " & IM.U_EIrating
        s &= ", " & sqlText(IM.U_SAPband)
        s &= ", " & sqlText(IM.U_EIband)
        s &= ", " & IM.U_CostSaving
        s &= ", " & IM.U_SAPchange
        s &= ", " & IM.U_EIchange
        s &= ", " & BooleanToInt(IM.U_Selected)
        s &= ", " & sqlText(IM.U_Status)
        s &= ", " & sqlText(IM.U_Cancelled)

        s &= ", " & IM.V_RecNumber
        s &= ", " & IM.V_SAPvalue
        s &= ", " & IM.V_EIvalue
        s &= ", " & IM.V_SAPrating
        s &= ", " & IM.V_EIrating
        s &= ", " & sqlText(IM.V_SAPband)
        s &= ", " & sqlText(IM.V_EIband)
        s &= ", " & IM.V_CostSaving
        s &= ", " & IM.V_SAPchange
        s &= ", " & IM.V_EIchange
        s &= ", " & BooleanToInt(IM.V_Selected)
        s &= ", " & sqlText(IM.V_Status)
        s &= ", " & sqlText(IM.V_Cancelled)

        ' The summary section starts at value 288. Ratings and bands come first as
        ' rating-then-band pairs, for current, potential and enhanced in turn, with SAP before EI
        ' each time, filling values 288 to 299.
        s &= ", " & IM.Current_SAPrating
        s &= ", " & sqlText(IM.Current_SAPband)
        s &= ", " & IM.Current_EIrating
        s &= ", " & sqlText(IM.Current_EIband)
        s &= ", " & IM.Potential_SAPrating
        s &= ", " & sqlText(IM.Potential_SAPband)
        s &= ", " & IM.Potential_EIrating
        s &= ", " & sqlText(IM.Potential_EIband)
        s &= ", " & IM.Enhanced_SAPrating
        s &= ", " & sqlText(IM.Enhanced_SAPband)
        s &= ", " & IM.Enhanced_EIrating
        s &= ", " & sqlText(IM.Enhanced_EIband)
        ' The raw summary values, values 300 to 305, use a different order from the pairs above.
        ' All three SAP values come first and then all three EI values, which makes this an easy
        ' place to misplace a field.
        s &= ", " & IM.Current_SAPvalue
        s &= ", " & IM.Potential_SAPvalue
        s &= ", " & IM.Enhanced_SAPvalue
        s &= ", " & IM.Current_EIvalue
        s &= ", " & IM.Potential_EIvalue
        s &= ", " & IM.Enhanced_EIvalue
        ' Only groups A, B and Q have an Affects field here. These are values 306 to 308, and all
        ' three are wrapped as text.
        s &= ", " & sqlText(IM.A_Affects)
        s &= ", " & sqlText(IM.B_Affects)
        s &= ", " & sqlText(IM.Q_Affects)

        ' The S group's potential figures fill values 309 to 314. Each comes as value, rating,
        ' band, SAP before EI, unlike the summary section, which puts ratings before bands and
        ' lists the values separately.
        s &= ", " & IM.S_Potential_SAPvalue
        s &= ", " & IM.S_Potential_SAPrating
        s &= ", " & sqlText(IM.S_Potential_SAPband)
        s &= ", " & IM.S_Potential_EIvalue
        s &= ", " & IM.S_Potential_EIrating
        s &= ", " & sqlText(IM.S_Potential_EIband)

        ' The string returned holds exactly 314 values with no trailing separator. Any caller
        ' pairing it with a column list must match this count and order.
        Return s

    End Function

End Class
