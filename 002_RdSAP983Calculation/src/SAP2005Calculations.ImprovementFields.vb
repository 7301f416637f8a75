' Builds one long SQL assignment list from an SAP2005Improvements object, with one "column =
' value" pair for each improvement field. The list starts with twenty-two lettered blocks, A
' through V, each holding the same thirteen fields. After them come the current, potential and
' enhanced SAP and EI ratings, bands and values, then a few extra fields for A, B, Q and S. Text
' fields go through sqlText, Boolean flags go through BooleanToInt, and numbers are joined as they
' are. The caller gets back the bare list and must supply the surrounding statement.
Option Compare Text
Imports System.Data.OleDb
Imports System.Math
Partial Public Class SAP2005Calculations
    Inherits SQLInterface

#Region "SAP2005 Improvement measures"

    ''' <summary>
    ''' Returns a string shaped like the assignment list of an UPDATE SET clause, with no keyword,
    ''' table name or WHERE, so the caller has to wrap it. Each name to the left of "=" must match a
    ''' column in the table the caller updates. The method writes nothing to a database itself. If
    ''' IM is Nothing, the first member access throws a NullReferenceException before any text is
    ''' built.
    ''' </summary>
    Public Function FormatImprovementFields(ByVal IM As SAP2005Improvements) As String

        ' The string starts as Nothing, but VB's & treats Nothing as an empty string. The first
        ' concatenation below therefore yields just "A_RecNumber = ..." with no leading text.
        Dim SQL As String = Nothing


        ' Only this first pair has no leading comma; every later pair begins with ", ". Separators
        ' therefore fall only between items and never trail the list. If the lines are reordered,
        ' the pair placed first must be the one without a comma.
        SQL = SQL & "A_RecNumber = " & IM.A_RecNumber
        ' Numbers are appended with the & operator's default string conversion, with no quoting
        ' and no explicit format. For example, if A_RecNumber is 3 and A_SAPrating is 57, the
        ' string so far reads "A_RecNumber = 3, A_SAPvalue = ..., A_EIvalue = ..., A_SAPrating =
        ' 57".
        SQL = SQL & ", A_SAPvalue = " & IM.A_SAPvalue
        SQL = SQL & ", A_EIvalue = " & IM.A_EIvalue
        SQL = SQL & ", A_SAPrating = " & IM.A_SAPrating
        SQL = SQL & ", A_EIrating = " & IM.A_EIrating
        ' Band fields go through sqlText, while the ratings just above are joined directly. The
        ' wrapper is chosen per field type, so if a field changes type, its line here must switch
        ' wrapper to match.
        SQL = SQL & ", A_SAPband = " & sqlText(IM.A_SAPband)
        SQL = SQL & ", A_EIband = " & sqlText(IM.A_EIband)
        SQL = SQL & ", A_CostSaving = " & IM.A_CostSaving
        SQL = SQL & ", A_SAPchange = " & IM.A_SAPchange
        SQL = SQL & ", A_EIchange = " & IM.A_EIchange
        ' A Boolean joined with & alone would become the words "True" or "False", so Selected goes
        ' through BooleanToInt to be written as a number instead.
        SQL = SQL & ", A_Selected = " & BooleanToInt(IM.A_Selected)
        ' Status and Cancelled are both written through sqlText, so Cancelled is stored as text
        ' like Status and not through BooleanToInt like Selected.
        SQL = SQL & ", A_Status = " & sqlText(IM.A_Status)
        SQL = SQL & ", A_Cancelled = " & sqlText(IM.A_Cancelled)
        ' The B block repeats A's thirteen fields in the same order and with the same wrappers.
        ' Every letter block through V follows this pattern. A field added to one measure has to
        ' be added to every letter block to keep the column sets aligned.
        SQL = SQL & ", B_RecNumber = " & IM.B_RecNumber
        SQL = SQL & ", B_SAPvalue = " & IM.B_SAPvalue
        SQL = SQL & ", B_EIvalue = " & IM.B_EIvalue
        SQL = SQL & ", B_SAPrating = " & IM.B_SAPrating
        SQL = SQL & ", B_EIrating = " & IM.B_EIrating
        SQL = SQL & ", B_SAPband = " & sqlText(IM.B_SAPband)
        SQL = SQL & ", B_EIband = " & sqlText(IM.B_EIband)
        SQL = SQL & ", B_CostSaving = " & IM.B_CostSaving
        SQL = SQL & ", B_SAPchange = " & IM.B_SAPchange
        SQL = SQL & ", B_EIchange = " & IM.B_EIchange
        SQL = SQL & ", B_Selected = " & BooleanToInt(IM.B_Selected)
        SQL = SQL & ", B_Status = " & sqlText(IM.B_Status)
        SQL = SQL & ", B_Cancelled = " & sqlText(IM.B_Cancelled)
        SQL = SQL & ", C_RecNumber = " & IM.C_RecNumber
        SQL = SQL & ", C_SAPvalue = " & IM.C_SAPvalue
        SQL = SQL & ", C_EIvalue = " & IM.C_EIvalue
        SQL = SQL & ", C_SAPrating = " & IM.C_SAPrating
        SQL = SQL & ", C_EIrating = " & IM.C_EIrating
        SQL = SQL & ", C_SAPband = " & sqlText(IM.C_SAPband)
        SQL = SQL & ", C_EIband = " & sqlText(IM.C_EIband)
        SQL = SQL & ", C_CostSaving = " & IM.C_CostSaving
        SQL = SQL & ", C_SAPchange = " & IM.C_SAPchange
        SQL = SQL & ", C_EIchange = " & IM.C_EIchange
        SQL = SQL & ", C_Selected = " & BooleanToInt(IM.C_Selected)
        SQL = SQL & ", C_Status = " & sqlText(IM.C_Status)
        SQL = SQL & ", C_Cancelled = " & sqlText(IM.C_Cancelled)
        ' Every letter block adds thirteen pairs, so after D the string holds fifty-two
        ' assignments.
        SQL = SQL & ", D_RecNumber = " & IM.D_RecNumber
        SQL = SQL & ", D_SAPvalue = " & IM.D_SAPvalue
        SQL = SQL & ", D_EIvalue = " & IM.D_EIvalue
        SQL = SQL & ", D_SAPrating = " & IM.D_SAPrating
        SQL = SQL & ", D_EIrating = " & IM.D_EIrating
        SQL = SQL & ", D_SAPband = " & sqlText(IM.D_SAPband)
        SQL = SQL & ", D_EIband = " & sqlText(IM.D_EIband)
        SQL = SQL & ", D_CostSaving = " & IM.D_CostSaving
        SQL = SQL & ", D_SAPchange = " & IM.D_SAPchange
        SQL = SQL & ", D_EIchange = " & IM.D_EIchange
        SQL = SQL & ", D_Selected = " & BooleanToInt(IM.D_Selected)
        SQL = SQL & ", D_Status = " & sqlText(IM.D_Status)
        SQL = SQL & ", D_Cancelled = " & sqlText(IM.D_Cancelled)
        SQL = SQL & ", E_RecNumber = " & IM.E_RecNumber
        SQL = SQL & ", E_SAPvalue = " & IM.E_SAPvalue
        SQL = SQL & ", E_EIvalue = " & IM.E_EIvalue
        SQL = SQL & ", E_SAPrating = " & IM.E_SAPrating
        SQL = SQL & ", E_EIrating = " & IM.E_EIrating
        SQL = SQL & ", E_SAPband = " & sqlText(IM.E_SAPband)
        SQL = SQL & ", E_EIband = " & sqlText(IM.E_EIband)
        SQL = SQL & ", E_CostSaving = " & IM.E_CostSaving
        SQL = SQL & ", E_SAPchange = " & IM.E_SAPchange
        SQL = SQL & ", E_EIchange = " & IM.E_EIchange
        SQL = SQL & ", E_Selected = " & BooleanToInt(IM.E_Selected)
        SQL = SQL & ", E_Status = " & sqlText(IM.E_Status)
        SQL = SQL & ", E_Cancelled = " & sqlText(IM.E_Cancelled)
        SQL = SQL & ", F_RecNumber = " & IM.F_RecNumber
        SQL = SQL & ", F_SAPvalue = " & IM.F_SAPvalue
        SQL = SQL & ", F_EIvalue = " & IM.F_EIvalue
        SQL = SQL & ", F_SAPrating = " & IM.F_SAPrating
        SQL = SQL & ", F_EIrating = " & IM.F_EIrating
        SQL = SQL & ", F_SAPband = " & sqlText(IM.F_SAPband)
        SQL = SQL & ", F_EIband = " & sqlText(IM.F_EIband)
        SQL = SQL & ", F_CostSaving = " & IM.F_CostSaving
        SQL = SQL & ", F_SAPchange = " & IM.F_SAPchange
        SQL = SQL & ", F_EIchange = " & IM.F_EIchange
        SQL = SQL & ", F_Selected = " & BooleanToInt(IM.F_Selected)
        SQL = SQL & ", F_Status = " & sqlText(IM.F_Status)
        SQL = SQL & ", F_Cancelled = " & sqlText(IM.F_Cancelled)
        ' By the end of G the list holds ninety-one pairs, and each one still starts with ", "
        ' after the first.
        SQL = SQL & ", G_RecNumber = " & IM.G_RecNumber
        SQL = SQL & ", G_SAPvalue = " & IM.G_SAPvalue
        SQL = SQL & ", G_EIvalue = " & IM.G_EIvalue
        SQL = SQL & ", G_SAPrating = " & IM.G_SAPrating
        SQL = SQL & ", G_EIrating = " & IM.G_EIrating
        SQL = SQL & ", G_SAPband = " & sqlText(IM.G_SAPband)
        SQL = SQL & ", G_EIband = " & sqlText(IM.G_EIband)
        SQL = SQL & ", G_CostSaving = " & IM.G_CostSaving
        SQL = SQL & ", G_SAPchange = " & IM.G_SAPchange
        SQL = SQL & ", G_EIchange = " & IM.G_EIchange
        SQL = SQL & ", G_Selected = " & BooleanToInt(IM.G_Selected)
        SQL = SQL & ", G_Status = " & sqlText(IM.G_Status)
        SQL = SQL & ", G_Cancelled = " & sqlText(IM.G_Cancelled)
        SQL = SQL & ", H_RecNumber = " & IM.H_RecNumber
        SQL = SQL & ", H_SAPvalue = " & IM.H_SAPvalue
        SQL = SQL & ", H_EIvalue = " & IM.H_EIvalue
        SQL = SQL & ", H_SAPrating = " & IM.H_SAPrating
        SQL = SQL & ", H_EIrating = " & IM.H_EIrating
        SQL = SQL & ", H_SAPband = " & sqlText(IM.H_SAPband)
        SQL = SQL & ", H_EIband = " & sqlText(IM.H_EIband)
        SQL = SQL & ", H_CostSaving = " & IM.H_CostSaving
        SQL = SQL & ", H_SAPchange = " & IM.H_SAPchange
        SQL = SQL & ", H_EIchange = " & IM.H_EIchange
        SQL = SQL & ", H_Selected = " & BooleanToInt(IM.H_Selected)
        SQL = SQL & ", H_Status = " & sqlText(IM.H_Status)
        SQL = SQL & ", H_Cancelled = " & sqlText(IM.H_Cancelled)
        SQL = SQL & ", I_RecNumber = " & IM.I_RecNumber
        SQL = SQL & ", I_SAPvalue = " & IM.I_SAPvalue
        SQL = SQL & ", I_EIvalue = " & IM.I_EIvalue
        SQL = SQL & ", I_SAPrating = " & IM.I_SAPrating
        SQL = SQL & ", I_EIrating = " & IM.I_EIrating
        SQL = SQL & ", I_SAPband = " & sqlText(IM.I_SAPband)
        SQL = SQL & ", I_EIband = " & sqlText(IM.I_EIband)
        SQL = SQL & ", I_CostSaving = " & IM.I_CostSaving
        SQL = SQL & ", I_SAPchange = " & IM.I_SAPchange
        SQL = SQL & ", I_EIchange = " & IM.I_EIchange
        SQL = SQL & ", I_Selected = " & BooleanToInt(IM.I_Selected)
        SQL = SQL & ", I_Status = " & sqlText(IM.I_Status)
        SQL = SQL & ", I_Cancelled = " & sqlText(IM.I_Cancelled)
        ' The J block follows the same order as A: record number, SAP and EI value, rating, band,
        ' cost saving, change, selection flag, status and cancellation.
        SQL = SQL & ", J_RecNumber = " & IM.J_RecNumber
        SQL = SQL & ", J_SAPvalue = " & IM.J_SAPvalue
        SQL = SQL & ", J_EIvalue = " & IM.J_EIvalue
        SQL = SQL & ", J_SAPrating = " & IM.J_SAPrating
        SQL = SQL & ", J_EIrating = " & IM.J_EIrating
        SQL = SQL & ", J_SAPband = " & sqlText(IM.J_SAPband)
        SQL = SQL & ", J_EIband = " & sqlText(IM.J_EIband)
        SQL = SQL & ", J_CostSaving = " & IM.J_CostSaving
        SQL = SQL & ", J_SAPchange = " & IM.J_SAPchange
        SQL = SQL & ", J_EIchange = " & IM.J_EIchange
        SQL = SQL & ", J_Selected = " & BooleanToInt(IM.J_Selected)
        SQL = SQL & ", J_Status = " & sqlText(IM.J_Status)
        SQL = SQL & ", J_Cancelled = " & sqlText(IM.J_Cancelled)
        SQL = SQL & ", K_RecNumber = " & IM.K_RecNumber
        SQL = SQL & ", K_SAPvalue = " & IM.K_SAPvalue
        SQL = SQL & ", K_EIvalue = " & IM.K_EIvalue
        SQL = SQL & ", K_SAPrating = " & IM.K_SAPrating
        SQL = SQL & ", K_EIrating = " & IM.K_EIrating
        SQL = SQL & ", K_SAPband = " & sqlText(IM.K_SAPband)
        SQL = SQL & ", K_EIband = " & sqlText(IM.K_EIband)
        SQL = SQL & ", K_CostSaving = " & IM.K_CostSaving
        SQL = SQL & ", K_SAPchange = " & IM.K_SAPchange
        SQL = SQL & ", K_EIchange = " & IM.K_EIchange
        SQL = SQL & ", K_Selected = " & BooleanToInt(IM.K_Selected)
        SQL = SQL & ", K_Status = " & sqlText(IM.K_Status)
        SQL = SQL & ", K_Cancelled = " & sqlText(IM.K_Cancelled)
        SQL = SQL & ", L_RecNumber = " & IM.L_RecNumber
        SQL = SQL & ", L_SAPvalue = " & IM.L_SAPvalue
        SQL = SQL & ", L_EIvalue = " & IM.L_EIvalue
        SQL = SQL & ", L_SAPrating = " & IM.L_SAPrating
        SQL = SQL & ", L_EIrating = " & IM.L_EIrating
        SQL = SQL & ", L_SAPband = " & sqlText(IM.L_SAPband)
        SQL = SQL & ", L_EIband = " & sqlText(IM.L_EIband)
        SQL = SQL & ", L_CostSaving = " & IM.L_CostSaving
        SQL = SQL & ", L_SAPchange = " & IM.L_SAPchange
        SQL = SQL & ", L_EIchange = " & IM.L_EIchange
        SQL = SQL & ", L_Selected = " & BooleanToInt(IM.L_Selected)
        SQL = SQL & ", L_Status = " & sqlText(IM.L_Status)
        SQL = SQL & ", L_Cancelled = " & sqlText(IM.L_Cancelled)
        SQL = SQL & ", M_RecNumber = " & IM.M_RecNumber
        SQL = SQL & ", M_SAPvalue = " & IM.M_SAPvalue
        SQL = SQL & ", M_EIvalue = " & IM.M_EIvalue
        SQL = SQL & ", M_SAPrating = " & IM.M_SAPrating
        SQL = SQL & ", M_EIrating = " & IM.M_EIrating
        SQL = SQL & ", M_SAPband = " & sqlText(IM.M_SAPband)
        SQL = SQL & ", M_EIband = " & sqlText(IM.M_EIband)
        SQL = SQL & ", M_CostSaving = " & IM.M_CostSaving
        SQL = SQL & ", M_SAPchange = " & IM.M_SAPchange
        SQL = SQL & ", M_EIchange = " & IM.M_EIchange
        SQL = SQL & ", M_Selected = " & BooleanToInt(IM.M_Selected)
        SQL = SQL & ", M_Status = " & sqlText(IM.M_Status)
        SQL = SQL & ", M_Cancelled = " & sqlText(IM.M_Cancelled)
        SQL = SQL & ", N_RecNumber = " & IM.N_RecNumber
        SQL = SQL & ", N_SAPvalue = " & IM.N_SAPvalue
        SQL = SQL & ", N_EIvalue = " & IM.N_EIvalue
        SQL = SQL & ", N_SAPrating = " & IM.N_SAPrating
        SQL = SQL & ", N_EIrating = " & IM.N_EIrating
        SQL = SQL & ", N_SAPband = " & sqlText(IM.N_SAPband)
        SQL = SQL & ", N_EIband = " & sqlText(IM.N_EIband)
        SQL = SQL & ", N_CostSaving = " & IM.N_CostSaving
        SQL = SQL & ", N_SAPchange = " & IM.N_SAPchange
        SQL = SQL & ", N_EIchange = " & IM.N_EIchange
        SQL = SQL & ", N_Selected = " & BooleanToInt(IM.N_Selected)
        SQL = SQL & ", N_Status = " & sqlText(IM.N_Status)
        SQL = SQL & ", N_Cancelled = " & sqlText(IM.N_Cancelled)
        SQL = SQL & ", O_RecNumber = " & IM.O_RecNumber
        SQL = SQL & ", O_SAPvalue = " & IM.O_SAPvalue
        SQL = SQL & ", O_EIvalue = " & IM.O_EIvalue
        SQL = SQL & ", O_SAPrating = " & IM.O_SAPrating
        SQL = SQL & ", O_EIrating = " & IM.O_EIrating
        SQL = SQL & ", O_SAPband = " & sqlText(IM.O_SAPband)
        SQL = SQL & ", O_EIband = " & sqlText(IM.O_EIband)
        SQL = SQL & ", O_CostSaving = " & IM.O_CostSaving
        SQL = SQL & ", O_SAPchange = " & IM.O_SAPchange
        SQL = SQL & ", O_EIchange = " & IM.O_EIchange
        SQL = SQL & ", O_Selected = " & BooleanToInt(IM.O_Selected)
        SQL = SQL & ", O_Status = " & sqlText(IM.O_Status)
        SQL = SQL & ", O_Cancelled = " & sqlText(IM.O_Cancelled)
        SQL = SQL & ", P_RecNumber = " & IM.P_RecNumber
        SQL = SQL & ", P_SAPvalue = " & IM.P_SAPvalue
        SQL = SQL & ", P_EIvalue = " & IM.P_EIvalue
        SQL = SQL & ", P_SAPrating = " & IM.P_SAPrating
        SQL = SQL & ", P_EIrating = " & IM.P_EIrating
        SQL = SQL & ", P_SAPband = " & sqlText(IM.P_SAPband)
        SQL = SQL & ", P_EIband = " & sqlText(IM.P_EIband)
        SQL = SQL & ", P_CostSaving = " & IM.P_CostSaving
        SQL = SQL & ", P_SAPchange = " & IM.P_SAPchange
        SQL = SQL & ", P_EIchange = " & IM.P_EIchange
        SQL = SQL & ", P_Selected = " & BooleanToInt(IM.P_Selected)
        SQL = SQL & ", P_Status = " & sqlText(IM.P_Status)
        SQL = SQL & ", P_Cancelled = " & sqlText(IM.P_Cancelled)
        ' Q has one more field beyond its thirteen, Q_Affects, which is written later with the
        ' other Affects columns and not inside this block.
        SQL = SQL & ", Q_RecNumber = " & IM.Q_RecNumber
        SQL = SQL & ", Q_SAPvalue = " & IM.Q_SAPvalue
        SQL = SQL & ", Q_EIvalue = " & IM.Q_EIvalue
        SQL = SQL & ", Q_SAPrating = " & IM.Q_SAPrating
        SQL = SQL & ", Q_EIrating = " & IM.Q_EIrating
        SQL = SQL & ", Q_SAPband = " & sqlText(IM.Q_SAPband)
        SQL = SQL & ", Q_EIband = " & sqlText(IM.Q_EIband)
        SQL = SQL & ", Q_CostSaving = " & IM.Q_CostSaving
        SQL = SQL & ", Q_SAPchange = " & IM.Q_SAPchange
        SQL = SQL & ", Q_EIchange = " & IM.Q_EIchange
        SQL = SQL & ", Q_Selected = " & BooleanToInt(IM.Q_Selected)
        SQL = SQL & ", Q_Status = " & sqlText(IM.Q_Status)
        SQL = SQL & ", Q_Cancelled = " & sqlText(IM.Q_Cancelled)
        SQL = SQL & ", R_RecNumber = " & IM.R_RecNumber
        SQL = SQL & ", R_SAPvalue = " & IM.R_SAPvalue
        SQL = SQL & ", R_EIvalue = " & IM.R_EIvalue
        SQL = SQL & ", R_SAPrating = " & IM.R_SAPrating
        SQL = SQL & ", R_EIrating = " & IM.R_EIrating
        SQL = SQL & ", R_SAPband = " & sqlText(IM.R_SAPband)
        SQL = SQL & ", R_EIband = " & sqlText(IM.R_EIband)
        SQL = SQL & ", R_CostSaving = " & IM.R_CostSaving
        SQL = SQL & ", R_SAPchange = " & IM.R_SAPchange
        SQL = SQL & ", R_EIchange = " & IM.R_EIchange
        SQL = SQL & ", R_Selected = " & BooleanToInt(IM.R_Selected)
        SQL = SQL & ", R_Status = " & sqlText(IM.R_Status)
        SQL = SQL & ", R_Cancelled = " & sqlText(IM.R_Cancelled)
        ' S has six more fields beyond this block, its own potential SAP and EI value, rating and
        ' band, which are appended at the very end of the list.
        SQL = SQL & ", S_RecNumber = " & IM.S_RecNumber
        SQL = SQL & ", S_SAPvalue = " & IM.S_SAPvalue
        SQL = SQL & ", S_EIvalue = " & IM.S_EIvalue
        SQL = SQL & ", S_SAPrating = " & IM.S_SAPrating
        SQL = SQL & ", S_EIrating = " & IM.S_EIrating
        SQL = SQL & ", S_SAPband = " & sqlText(IM.S_SAPband)
        SQL = SQL & ", S_EIband = " & sqlText(IM.S_EIband)
        SQL = SQL & ", S_CostSaving = " & IM.S_CostSaving
        SQL = SQL & ", S_SAPchange = " & IM.S_SAPchange
        SQL = SQL & ", S_EIchange = " & IM.S_EIchange
        SQL = SQL & ", S_Selected = " & BooleanToInt(IM.S_Selected)
        SQL = SQL & ", S_Status = " & sqlText(IM.S_Status)
        SQL = SQL & ", S_Cancelled = " & sqlText(IM.S_Cancelled)
        SQL = SQL & ", T_RecNumber = " & IM.T_RecNumber
        SQL = SQL & ", T_SAPvalue = " & IM.T_SAPvalue
        SQL = SQL & ", T_EIvalue = " & IM.T_EIvalue
        SQL = SQL & ", T_SAPrating = " & IM.T_SAPrating
        SQL = SQL & ", T_EIrating = " & IM.T_EIrating
        SQL = SQL & ", T_SAPband = " & sqlText(IM.T_SAPband)
        SQL = SQL & ", T_EIband = " & sqlText(IM.T_EIband)
        SQL = SQL & ", T_CostSaving = " & IM.T_CostSaving
        SQL = SQL & ", T_SAPchange = " & IM.T_SAPchange
        SQL = SQL & ", T_EIchange = " & IM.T_EIchange
        SQL = SQL & ", T_Selected = " & BooleanToInt(IM.T_Selected)
        SQL = SQL & ", T_Status = " & sqlText(IM.T_Status)
        SQL = SQL & ", T_Cancelled = " & sqlText(IM.T_Cancelled)
        SQL = SQL & ", U_RecNumber = " & IM.U_RecNumber
        SQL = SQL & ", U_SAPvalue = " & IM.U_SAPvalue
        SQL = SQL & ", U_EIvalue = " & IM.U_EIvalue
        SQL = SQL & ", U_SAPrating = " & IM.U_SAPrating
        SQL = SQL & ", U_EIrating = " & IM.U_EIrating
        SQL = SQL & ", U_SAPband = " & sqlText(IM.U_SAPband)
        SQL = SQL & ", U_EIband = " & sqlText(IM.U_EIband)
        SQL = SQL & ", U_CostSaving = " & IM.U_CostSaving
        SQL = SQL & ", U_SAPchange = " & IM.U_SAPchange
        SQL = SQL & ", U_EIchange = " & IM.U_EIchange
        SQL = SQL & ", U_Selected = " & BooleanToInt(IM.U_Selected)
        SQL = SQL & ", U_Status = " & sqlText(IM.U_Status)
        SQL = SQL & ", U_Cancelled = " & sqlText(IM.U_Cancelled)
        ' V is the last of the twenty-two letter blocks, so 286 letter-block pairs have been
        ' written once this block ends. The whole-dwelling figures follow straight after.
        SQL = SQL & ", V_RecNumber = " & IM.V_RecNumber
        SQL = SQL & ", V_SAPvalue = " & IM.V_SAPvalue
        SQL = SQL & ", V_EIvalue = " & IM.V_EIvalue
        SQL = SQL & ", V_SAPrating = " & IM.V_SAPrating
        SQL = SQL & ", V_EIrating = " & IM.V_EIrating
        SQL = SQL & ", V_SAPband = " & sqlText(IM.V_SAPband)
        SQL = SQL & ", V_EIband = " & sqlText(IM.V_EIband)
        SQL = SQL & ", V_CostSaving = " & IM.V_CostSaving
        SQL = SQL & ", V_SAPchange = " & IM.V_SAPchange
        SQL = SQL & ", V_EIchange = " & IM.V_EIchange
        SQL = SQL & ", V_Selected = " & BooleanToInt(IM.V_Selected)
        SQL = SQL & ", V_Status = " & sqlText(IM.V_Status)
        SQL = SQL & ", V_Cancelled = " & sqlText(IM.V_Cancelled)
        ' Ratings and bands for the current, potential and enhanced states come in pairs, SAP
        ' first and then EI within each state. Ratings are joined directly and bands go through
        ' sqlText, as in the letter blocks.
        SQL = SQL & ", Current_SAPrating = " & IM.Current_SAPrating
        SQL = SQL & ", Current_SAPband = " & sqlText(IM.Current_SAPband)
        SQL = SQL & ", Current_EIrating = " & IM.Current_EIrating
        SQL = SQL & ", Current_EIband = " & sqlText(IM.Current_EIband)
        SQL = SQL & ", Potential_SAPrating = " & IM.Potential_SAPrating
        SQL = SQL & ", Potential_SAPband = " & sqlText(IM.Potential_SAPband)
        SQL = SQL & ", Potential_EIrating = " & IM.Potential_EIrating
        SQL = SQL & ", Potential_EIband = " & sqlText(IM.Potential_EIband)
        SQL = SQL & ", Enhanced_SAPrating = " & IM.Enhanced_SAPrating
        SQL = SQL & ", Enhanced_SAPband = " & sqlText(IM.Enhanced_SAPband)
        SQL = SQL & ", Enhanced_EIrating = " & IM.Enhanced_EIrating
        SQL = SQL & ", Enhanced_EIband = " & sqlText(IM.Enhanced_EIband)
        ' The numeric values for the same three states are grouped separately, all three SAP
        ' values first and then all three EI values. Like the other numbers, they are not wrapped.
        SQL = SQL & ", Current_SAPvalue = " & IM.Current_SAPvalue
        SQL = SQL & ", Potential_SAPvalue = " & IM.Potential_SAPvalue
        SQL = SQL & ", Enhanced_SAPvalue = " & IM.Enhanced_SAPvalue
        SQL = SQL & ", Current_EIvalue = " & IM.Current_EIvalue
        SQL = SQL & ", Potential_EIvalue = " & IM.Potential_EIvalue
        SQL = SQL & ", Enhanced_EIvalue = " & IM.Enhanced_EIvalue
        ' Only measures A, B and Q have an Affects column, and each is written as text through
        ' sqlText. No other letter gets one here.
        SQL = SQL & ", A_Affects = " & sqlText(IM.A_Affects)
        SQL = SQL & ", B_Affects = " & sqlText(IM.B_Affects)
        SQL = SQL & ", Q_Affects = " & sqlText(IM.Q_Affects)
        ' These six fields exist only for measure S, covering the same value, rating and band
        ' triple for SAP and for EI that the summary holds for the whole dwelling. Bands again use
        ' sqlText.
        SQL = SQL & ", S_Potential_SAPvalue = " & IM.S_Potential_SAPvalue
        SQL = SQL & ", S_Potential_SAPrating = " & IM.S_Potential_SAPrating
        SQL = SQL & ", S_Potential_SAPband = " & sqlText(IM.S_Potential_SAPband)
        SQL = SQL & ", S_Potential_EIvalue = " & IM.S_Potential_EIvalue
        SQL = SQL & ", S_Potential_EIrating = " & IM.S_Potential_EIrating
        SQL = SQL & ", S_Potential_EIband = " & sqlText(IM.S_Potential_EIband)

        ' The finished list holds 313 pairs: 286 from the letter blocks, 12 ratings and bands, 6
        ' values, 3 Affects and 6 S potential fields. Since every comma comes before its item, the
        ' last pair is not followed by a separator.
        Return SQL

    End Function

#End Region


End Class
