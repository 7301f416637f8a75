Option Compare Text

Imports System
Imports System.Data.OleDb
Imports System.Math

Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs

#Region "Improvements"

    ''' <summary>
    ''' Builds one comma-separated list of "Field = value" pairs from an SAP2009Improvements, with
    ''' no leading or trailing comma and no table name or condition. The number of pairs is fixed.
    ''' There are 22 letters × 14 fields = 308, plus 3 Affects, plus 22 each of CO2emissions,
    ''' EnergyCost and CO2reduction (66), plus 8 each for Current, S_Potential, Potential and
    ''' Enhanced (32). That gives 409 pairs joined by 408 separators. IM must not be Nothing, or the
    ''' first member read throws a NullReferenceException.
    ''' </summary>
    Public Function FormatReducedImprovementFields(ByVal IM As SAP2009Calculations.SAP2009Improvements) As String
        ' Numbers are built under the invariant culture so the decimal separator is always a
        ' point; a value like 65,4 would split into two items.
        Dim savedCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is switched on the current thread, so every conversion done during this
        ' call, including any inside sqlText, BooleanToInt and the property reads on IM, runs
        ' under the invariant culture. The culture that was in place on entry is held in
        ' savedCulture so the Finally block can put it back.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
        ' The Try block opens only after the switch, so Finally always has a culture to restore.
        ' If IM is Nothing, the exception from the first member read leaves through Finally, the
        ' caller's culture is restored, and no string is returned.
        Try
        ' The accumulator starts as Nothing, and the & operator treats Nothing as an empty string,
        ' so the first append gives plain "A_RecNumber = ..." with no separator in front. Only
        ' this pair is written without a leading ", ". A pair moved ahead of it must drop its
        ' comma and this line must gain one, or the list starts with a stray comma or two pairs
        ' run together.
        Dim strReturn As String = Nothing
        ' Each letter block from A to V writes the same fourteen fields in the same order,
        ' RecNumber through Cancelled. A new per-improvement field has to go into all twenty-two
        ' blocks, or into a per-field group after V, so that every letter gets it.
        strReturn &= "A_RecNumber = " & IM.A_RecNumber
        ' Bare values become text through the & operator. Under the invariant culture a value of
        ' 65.4 is written as "A_SAPvalue = 65.4" and a negative value keeps a leading minus. No
        ' quotes, padding or rounding are added here.
        strReturn &= ", A_SAPvalue = " & IM.A_SAPvalue
        ' Inside each letter block the two values come first, then the two ratings, then the two
        ' bands. The summary groups near the end use a different order, so the letter blocks and
        ' those groups do not line up field for field.
        strReturn &= ", A_EIvalue = " & IM.A_EIvalue
        strReturn &= ", A_SAPrating = " & IM.A_SAPrating
        ' The ratings sit between the values and the bands, at pairs 4 and 5 of every
        ' fourteen-pair block.
        strReturn &= ", A_EIrating = " & IM.A_EIrating
        ' SAPband, EIband, IndicativeCost, Status and Cancelled go through sqlText. RecNumber, the
        ' values, ratings, CostSaving and the two change figures are concatenated bare. Moving a
        ' field from one kind to the other changes the text written for it.
        strReturn &= ", A_SAPband = " & sqlText(IM.A_SAPband)
        ' Whatever sqlText returns goes straight after "= " and nothing is added around it. How
        ' band text is quoted or escaped therefore rests wholly on sqlText.
        strReturn &= ", A_EIband = " & sqlText(IM.A_EIband)
        ' IndicativeCost is the one cost field passed through sqlText. CostSaving here, and
        ' EnergyCost further down, are concatenated bare.
        strReturn &= ", A_IndicativeCost = " & sqlText(IM.A_IndicativeCost)
        strReturn &= ", A_CostSaving = " & IM.A_CostSaving
        ' A change can be below zero. A SAPchange of -3 gives "A_SAPchange = -3", with the minus
        ' sign coming from the invariant culture's number format.
        strReturn &= ", A_SAPchange = " & IM.A_SAPchange
        ' EIchange closes the run of bare numeric pairs in the block. Selected, Status and
        ' Cancelled follow, and each goes through a helper.
        strReturn &= ", A_EIchange = " & IM.A_EIchange
        ' Selected goes through BooleanToInt rather than straight concatenation, because a Boolean
        ' joined with & gives the text True or False.
        strReturn &= ", A_Selected = " & BooleanToInt(IM.A_Selected)
        ' Status and Cancelled both go through sqlText. Selected is the one field in each block
        ' that goes through BooleanToInt, so that helper is called exactly twenty-two times per
        ' call.
        strReturn &= ", A_Status = " & sqlText(IM.A_Status)
        ' Cancelled is the fourteenth and last pair of the A block, so the A block fills pairs 1
        ' to 14. The next line starts letter B.
        strReturn &= ", A_Cancelled = " & sqlText(IM.A_Cancelled)
        ' The block for the letter at index n, counting A as 0, fills pairs 14n+1 to 14n+14. B is
        ' index 1, so it fills pairs 15 to 28.
        strReturn &= ", B_RecNumber = " & IM.B_RecNumber
        strReturn &= ", B_SAPvalue = " & IM.B_SAPvalue
        strReturn &= ", B_EIvalue = " & IM.B_EIvalue
        strReturn &= ", B_SAPrating = " & IM.B_SAPrating
        strReturn &= ", B_EIrating = " & IM.B_EIrating
        ' The B block repeats the A block's helper pattern exactly. Pairs 6 and 7 of every block
        ' are the two bands, both passed through sqlText.
        strReturn &= ", B_SAPband = " & sqlText(IM.B_SAPband)
        strReturn &= ", B_EIband = " & sqlText(IM.B_EIband)
        strReturn &= ", B_IndicativeCost = " & sqlText(IM.B_IndicativeCost)
        strReturn &= ", B_CostSaving = " & IM.B_CostSaving
        strReturn &= ", B_SAPchange = " & IM.B_SAPchange
        strReturn &= ", B_EIchange = " & IM.B_EIchange
        ' B_Selected is pair 25, which is 14 × 1 + 11, since Selected is the eleventh pair of each
        ' block.
        strReturn &= ", B_Selected = " & BooleanToInt(IM.B_Selected)
        strReturn &= ", B_Status = " & sqlText(IM.B_Status)
        strReturn &= ", B_Cancelled = " & sqlText(IM.B_Cancelled)
        ' C is index 2, so its block fills pairs 29 to 42.
        strReturn &= ", C_RecNumber = " & IM.C_RecNumber
        strReturn &= ", C_SAPvalue = " & IM.C_SAPvalue
        strReturn &= ", C_EIvalue = " & IM.C_EIvalue
        strReturn &= ", C_SAPrating = " & IM.C_SAPrating
        strReturn &= ", C_EIrating = " & IM.C_EIrating
        strReturn &= ", C_SAPband = " & sqlText(IM.C_SAPband)
        strReturn &= ", C_EIband = " & sqlText(IM.C_EIband)
        strReturn &= ", C_IndicativeCost = " & sqlText(IM.C_IndicativeCost)
        strReturn &= ", C_CostSaving = " & IM.C_CostSaving
        strReturn &= ", C_SAPchange = " & IM.C_SAPchange
        strReturn &= ", C_EIchange = " & IM.C_EIchange
        strReturn &= ", C_Selected = " & BooleanToInt(IM.C_Selected)
        strReturn &= ", C_Status = " & sqlText(IM.C_Status)
        strReturn &= ", C_Cancelled = " & sqlText(IM.C_Cancelled)
        strReturn &= ", D_RecNumber = " & IM.D_RecNumber
        strReturn &= ", D_SAPvalue = " & IM.D_SAPvalue
        strReturn &= ", D_EIvalue = " & IM.D_EIvalue
        strReturn &= ", D_SAPrating = " & IM.D_SAPrating
        strReturn &= ", D_EIrating = " & IM.D_EIrating
        strReturn &= ", D_SAPband = " & sqlText(IM.D_SAPband)
        strReturn &= ", D_EIband = " & sqlText(IM.D_EIband)
        strReturn &= ", D_IndicativeCost = " & sqlText(IM.D_IndicativeCost)
        strReturn &= ", D_CostSaving = " & IM.D_CostSaving
        strReturn &= ", D_SAPchange = " & IM.D_SAPchange
        strReturn &= ", D_EIchange = " & IM.D_EIchange
        strReturn &= ", D_Selected = " & BooleanToInt(IM.D_Selected)
        strReturn &= ", D_Status = " & sqlText(IM.D_Status)
        strReturn &= ", D_Cancelled = " & sqlText(IM.D_Cancelled)
        ' E is index 4, so its block fills pairs 57 to 70.
        strReturn &= ", E_RecNumber = " & IM.E_RecNumber
        strReturn &= ", E_SAPvalue = " & IM.E_SAPvalue
        strReturn &= ", E_EIvalue = " & IM.E_EIvalue
        strReturn &= ", E_SAPrating = " & IM.E_SAPrating
        strReturn &= ", E_EIrating = " & IM.E_EIrating
        strReturn &= ", E_SAPband = " & sqlText(IM.E_SAPband)
        strReturn &= ", E_EIband = " & sqlText(IM.E_EIband)
        strReturn &= ", E_IndicativeCost = " & sqlText(IM.E_IndicativeCost)
        strReturn &= ", E_CostSaving = " & IM.E_CostSaving
        strReturn &= ", E_SAPchange = " & IM.E_SAPchange
        strReturn &= ", E_EIchange = " & IM.E_EIchange
        strReturn &= ", E_Selected = " & BooleanToInt(IM.E_Selected)
        strReturn &= ", E_Status = " & sqlText(IM.E_Status)
        strReturn &= ", E_Cancelled = " & sqlText(IM.E_Cancelled)
        strReturn &= ", F_RecNumber = " & IM.F_RecNumber
        strReturn &= ", F_SAPvalue = " & IM.F_SAPvalue
        strReturn &= ", F_EIvalue = " & IM.F_EIvalue
        strReturn &= ", F_SAPrating = " & IM.F_SAPrating
        strReturn &= ", F_EIrating = " & IM.F_EIrating
        strReturn &= ", F_SAPband = " & sqlText(IM.F_SAPband)
        strReturn &= ", F_EIband = " & sqlText(IM.F_EIband)
        strReturn &= ", F_IndicativeCost = " & sqlText(IM.F_IndicativeCost)
        strReturn &= ", F_CostSaving = " & IM.F_CostSaving
        strReturn &= ", F_SAPchange = " & IM.F_SAPchange
        strReturn &= ", F_EIchange = " & IM.F_EIchange
        strReturn &= ", F_Selected = " & BooleanToInt(IM.F_Selected)
        strReturn &= ", F_Status = " & sqlText(IM.F_Status)
        strReturn &= ", F_Cancelled = " & sqlText(IM.F_Cancelled)
        ' G is index 6, so its block fills pairs 85 to 98.
        strReturn &= ", G_RecNumber = " & IM.G_RecNumber
        strReturn &= ", G_SAPvalue = " & IM.G_SAPvalue
        strReturn &= ", G_EIvalue = " & IM.G_EIvalue
        strReturn &= ", G_SAPrating = " & IM.G_SAPrating
        strReturn &= ", G_EIrating = " & IM.G_EIrating
        strReturn &= ", G_SAPband = " & sqlText(IM.G_SAPband)
        strReturn &= ", G_EIband = " & sqlText(IM.G_EIband)
        strReturn &= ", G_IndicativeCost = " & sqlText(IM.G_IndicativeCost)
        strReturn &= ", G_CostSaving = " & IM.G_CostSaving
        strReturn &= ", G_SAPchange = " & IM.G_SAPchange
        strReturn &= ", G_EIchange = " & IM.G_EIchange
        strReturn &= ", G_Selected = " & BooleanToInt(IM.G_Selected)
        strReturn &= ", G_Status = " & sqlText(IM.G_Status)
        strReturn &= ", G_Cancelled = " & sqlText(IM.G_Cancelled)
        strReturn &= ", H_RecNumber = " & IM.H_RecNumber
        strReturn &= ", H_SAPvalue = " & IM.H_SAPvalue
        strReturn &= ", H_EIvalue = " & IM.H_EIvalue
        strReturn &= ", H_SAPrating = " & IM.H_SAPrating
        strReturn &= ", H_EIrating = " & IM.H_EIrating
        strReturn &= ", H_SAPband = " & sqlText(IM.H_SAPband)
        strReturn &= ", H_EIband = " & sqlText(IM.H_EIband)
        strReturn &= ", H_IndicativeCost = " & sqlText(IM.H_IndicativeCost)
        strReturn &= ", H_CostSaving = " & IM.H_CostSaving
        strReturn &= ", H_SAPchange = " & IM.H_SAPchange
        strReturn &= ", H_EIchange = " & IM.H_EIchange
        strReturn &= ", H_Selected = " & BooleanToInt(IM.H_Selected)
        strReturn &= ", H_Status = " & sqlText(IM.H_Status)
        strReturn &= ", H_Cancelled = " & sqlText(IM.H_Cancelled)
        strReturn &= ", I_RecNumber = " & IM.I_RecNumber
        strReturn &= ", I_SAPvalue = " & IM.I_SAPvalue
        strReturn &= ", I_EIvalue = " & IM.I_EIvalue
        strReturn &= ", I_SAPrating = " & IM.I_SAPrating
        strReturn &= ", I_EIrating = " & IM.I_EIrating
        strReturn &= ", I_SAPband = " & sqlText(IM.I_SAPband)
        strReturn &= ", I_EIband = " & sqlText(IM.I_EIband)
        strReturn &= ", I_IndicativeCost = " & sqlText(IM.I_IndicativeCost)
        strReturn &= ", I_CostSaving = " & IM.I_CostSaving
        strReturn &= ", I_SAPchange = " & IM.I_SAPchange
        strReturn &= ", I_EIchange = " & IM.I_EIchange
        strReturn &= ", I_Selected = " & BooleanToInt(IM.I_Selected)
        strReturn &= ", I_Status = " & sqlText(IM.I_Status)
        strReturn &= ", I_Cancelled = " & sqlText(IM.I_Cancelled)
        strReturn &= ", J_RecNumber = " & IM.J_RecNumber
        strReturn &= ", J_SAPvalue = " & IM.J_SAPvalue
        strReturn &= ", J_EIvalue = " & IM.J_EIvalue
        strReturn &= ", J_SAPrating = " & IM.J_SAPrating
        strReturn &= ", J_EIrating = " & IM.J_EIrating
        strReturn &= ", J_SAPband = " & sqlText(IM.J_SAPband)
        strReturn &= ", J_EIband = " & sqlText(IM.J_EIband)
        strReturn &= ", J_IndicativeCost = " & sqlText(IM.J_IndicativeCost)
        strReturn &= ", J_CostSaving = " & IM.J_CostSaving
        strReturn &= ", J_SAPchange = " & IM.J_SAPchange
        strReturn &= ", J_EIchange = " & IM.J_EIchange
        strReturn &= ", J_Selected = " & BooleanToInt(IM.J_Selected)
        strReturn &= ", J_Status = " & sqlText(IM.J_Status)
        strReturn &= ", J_Cancelled = " & sqlText(IM.J_Cancelled)
        ' K is index 10, so its block fills pairs 141 to 154.
        strReturn &= ", K_RecNumber = " & IM.K_RecNumber
        strReturn &= ", K_SAPvalue = " & IM.K_SAPvalue
        strReturn &= ", K_EIvalue = " & IM.K_EIvalue
        strReturn &= ", K_SAPrating = " & IM.K_SAPrating
        strReturn &= ", K_EIrating = " & IM.K_EIrating
        strReturn &= ", K_SAPband = " & sqlText(IM.K_SAPband)
        strReturn &= ", K_EIband = " & sqlText(IM.K_EIband)
        strReturn &= ", K_IndicativeCost = " & sqlText(IM.K_IndicativeCost)
        strReturn &= ", K_CostSaving = " & IM.K_CostSaving
        strReturn &= ", K_SAPchange = " & IM.K_SAPchange
        strReturn &= ", K_EIchange = " & IM.K_EIchange
        strReturn &= ", K_Selected = " & BooleanToInt(IM.K_Selected)
        strReturn &= ", K_Status = " & sqlText(IM.K_Status)
        strReturn &= ", K_Cancelled = " & sqlText(IM.K_Cancelled)
        strReturn &= ", L_RecNumber = " & IM.L_RecNumber
        strReturn &= ", L_SAPvalue = " & IM.L_SAPvalue
        strReturn &= ", L_EIvalue = " & IM.L_EIvalue
        strReturn &= ", L_SAPrating = " & IM.L_SAPrating
        strReturn &= ", L_EIrating = " & IM.L_EIrating
        strReturn &= ", L_SAPband = " & sqlText(IM.L_SAPband)
        strReturn &= ", L_EIband = " & sqlText(IM.L_EIband)
        strReturn &= ", L_IndicativeCost = " & sqlText(IM.L_IndicativeCost)
        strReturn &= ", L_CostSaving = " & IM.L_CostSaving
        strReturn &= ", L_SAPchange = " & IM.L_SAPchange
        strReturn &= ", L_EIchange = " & IM.L_EIchange
        strReturn &= ", L_Selected = " & BooleanToInt(IM.L_Selected)
        strReturn &= ", L_Status = " & sqlText(IM.L_Status)
        strReturn &= ", L_Cancelled = " & sqlText(IM.L_Cancelled)
        strReturn &= ", M_RecNumber = " & IM.M_RecNumber
        strReturn &= ", M_SAPvalue = " & IM.M_SAPvalue
        strReturn &= ", M_EIvalue = " & IM.M_EIvalue
        strReturn &= ", M_SAPrating = " & IM.M_SAPrating
        strReturn &= ", M_EIrating = " & IM.M_EIrating
        strReturn &= ", M_SAPband = " & sqlText(IM.M_SAPband)
        strReturn &= ", M_EIband = " & sqlText(IM.M_EIband)
        strReturn &= ", M_IndicativeCost = " & sqlText(IM.M_IndicativeCost)
        strReturn &= ", M_CostSaving = " & IM.M_CostSaving
        strReturn &= ", M_SAPchange = " & IM.M_SAPchange
        strReturn &= ", M_EIchange = " & IM.M_EIchange
        strReturn &= ", M_Selected = " & BooleanToInt(IM.M_Selected)
        strReturn &= ", M_Status = " & sqlText(IM.M_Status)
        strReturn &= ", M_Cancelled = " & sqlText(IM.M_Cancelled)
        ' N is index 13, so its block fills pairs 183 to 196.
        strReturn &= ", N_RecNumber = " & IM.N_RecNumber
        strReturn &= ", N_SAPvalue = " & IM.N_SAPvalue
        strReturn &= ", N_EIvalue = " & IM.N_EIvalue
        strReturn &= ", N_SAPrating = " & IM.N_SAPrating
        strReturn &= ", N_EIrating = " & IM.N_EIrating
        strReturn &= ", N_SAPband = " & sqlText(IM.N_SAPband)
        strReturn &= ", N_EIband = " & sqlText(IM.N_EIband)
        strReturn &= ", N_IndicativeCost = " & sqlText(IM.N_IndicativeCost)
        strReturn &= ", N_CostSaving = " & IM.N_CostSaving
        strReturn &= ", N_SAPchange = " & IM.N_SAPchange
        strReturn &= ", N_EIchange = " & IM.N_EIchange
        strReturn &= ", N_Selected = " & BooleanToInt(IM.N_Selected)
        strReturn &= ", N_Status = " & sqlText(IM.N_Status)
        strReturn &= ", N_Cancelled = " & sqlText(IM.N_Cancelled)
        ' O is index 14, so its block fills pairs 197 to 210.
        strReturn &= ", O_RecNumber = " & IM.O_RecNumber
        strReturn &= ", O_SAPvalue = " & IM.O_SAPvalue
        strReturn &= ", O_EIvalue = " & IM.O_EIvalue
        strReturn &= ", O_SAPrating = " & IM.O_SAPrating
        strReturn &= ", O_EIrating = " & IM.O_EIrating
        strReturn &= ", O_SAPband = " & sqlText(IM.O_SAPband)
        strReturn &= ", O_EIband = " & sqlText(IM.O_EIband)
        strReturn &= ", O_IndicativeCost = " & sqlText(IM.O_IndicativeCost)
        strReturn &= ", O_CostSaving = " & IM.O_CostSaving
        strReturn &= ", O_SAPchange = " & IM.O_SAPchange
        strReturn &= ", O_EIchange = " & IM.O_EIchange
        strReturn &= ", O_Selected = " & BooleanToInt(IM.O_Selected)
        strReturn &= ", O_Status = " & sqlText(IM.O_Status)
        strReturn &= ", O_Cancelled = " & sqlText(IM.O_Cancelled)
        strReturn &= ", P_RecNumber = " & IM.P_RecNumber
        strReturn &= ", P_SAPvalue = " & IM.P_SAPvalue
        strReturn &= ", P_EIvalue = " & IM.P_EIvalue
        strReturn &= ", P_SAPrating = " & IM.P_SAPrating
        strReturn &= ", P_EIrating = " & IM.P_EIrating
        strReturn &= ", P_SAPband = " & sqlText(IM.P_SAPband)
        strReturn &= ", P_EIband = " & sqlText(IM.P_EIband)
        strReturn &= ", P_IndicativeCost = " & sqlText(IM.P_IndicativeCost)
        strReturn &= ", P_CostSaving = " & IM.P_CostSaving
        strReturn &= ", P_SAPchange = " & IM.P_SAPchange
        strReturn &= ", P_EIchange = " & IM.P_EIchange
        strReturn &= ", P_Selected = " & BooleanToInt(IM.P_Selected)
        strReturn &= ", P_Status = " & sqlText(IM.P_Status)
        strReturn &= ", P_Cancelled = " & sqlText(IM.P_Cancelled)
        ' Q is index 16, so its block fills pairs 225 to 238. Q is also one of the three letters
        ' with an Affects pair, which is written much later at pair 311 rather than inside this
        ' block.
        strReturn &= ", Q_RecNumber = " & IM.Q_RecNumber
        strReturn &= ", Q_SAPvalue = " & IM.Q_SAPvalue
        strReturn &= ", Q_EIvalue = " & IM.Q_EIvalue
        strReturn &= ", Q_SAPrating = " & IM.Q_SAPrating
        strReturn &= ", Q_EIrating = " & IM.Q_EIrating
        strReturn &= ", Q_SAPband = " & sqlText(IM.Q_SAPband)
        strReturn &= ", Q_EIband = " & sqlText(IM.Q_EIband)
        strReturn &= ", Q_IndicativeCost = " & sqlText(IM.Q_IndicativeCost)
        strReturn &= ", Q_CostSaving = " & IM.Q_CostSaving
        strReturn &= ", Q_SAPchange = " & IM.Q_SAPchange
        strReturn &= ", Q_EIchange = " & IM.Q_EIchange
        strReturn &= ", Q_Selected = " & BooleanToInt(IM.Q_Selected)
        strReturn &= ", Q_Status = " & sqlText(IM.Q_Status)
        strReturn &= ", Q_Cancelled = " & sqlText(IM.Q_Cancelled)
        strReturn &= ", R_RecNumber = " & IM.R_RecNumber
        strReturn &= ", R_SAPvalue = " & IM.R_SAPvalue
        strReturn &= ", R_EIvalue = " & IM.R_EIvalue
        strReturn &= ", R_SAPrating = " & IM.R_SAPrating
        strReturn &= ", R_EIrating = " & IM.R_EIrating
        strReturn &= ", R_SAPband = " & sqlText(IM.R_SAPband)
        strReturn &= ", R_EIband = " & sqlText(IM.R_EIband)
        strReturn &= ", R_IndicativeCost = " & sqlText(IM.R_IndicativeCost)
        strReturn &= ", R_CostSaving = " & IM.R_CostSaving
        strReturn &= ", R_SAPchange = " & IM.R_SAPchange
        strReturn &= ", R_EIchange = " & IM.R_EIchange
        strReturn &= ", R_Selected = " & BooleanToInt(IM.R_Selected)
        strReturn &= ", R_Status = " & sqlText(IM.R_Status)
        strReturn &= ", R_Cancelled = " & sqlText(IM.R_Cancelled)
        ' S is index 18, so its block fills pairs 253 to 266. These S_ names are followed directly
        ' by a field such as RecNumber or SAPvalue, while the S_Potential_ group further down has
        ' Potential_ between them.
        strReturn &= ", S_RecNumber = " & IM.S_RecNumber
        strReturn &= ", S_SAPvalue = " & IM.S_SAPvalue
        strReturn &= ", S_EIvalue = " & IM.S_EIvalue
        strReturn &= ", S_SAPrating = " & IM.S_SAPrating
        strReturn &= ", S_EIrating = " & IM.S_EIrating
        strReturn &= ", S_SAPband = " & sqlText(IM.S_SAPband)
        strReturn &= ", S_EIband = " & sqlText(IM.S_EIband)
        strReturn &= ", S_IndicativeCost = " & sqlText(IM.S_IndicativeCost)
        strReturn &= ", S_CostSaving = " & IM.S_CostSaving
        strReturn &= ", S_SAPchange = " & IM.S_SAPchange
        strReturn &= ", S_EIchange = " & IM.S_EIchange
        strReturn &= ", S_Selected = " & BooleanToInt(IM.S_Selected)
        strReturn &= ", S_Status = " & sqlText(IM.S_Status)
        strReturn &= ", S_Cancelled = " & sqlText(IM.S_Cancelled)
        ' T is index 19, so its block fills pairs 267 to 280.
        strReturn &= ", T_RecNumber = " & IM.T_RecNumber
        strReturn &= ", T_SAPvalue = " & IM.T_SAPvalue
        strReturn &= ", T_EIvalue = " & IM.T_EIvalue
        strReturn &= ", T_SAPrating = " & IM.T_SAPrating
        strReturn &= ", T_EIrating = " & IM.T_EIrating
        strReturn &= ", T_SAPband = " & sqlText(IM.T_SAPband)
        strReturn &= ", T_EIband = " & sqlText(IM.T_EIband)
        strReturn &= ", T_IndicativeCost = " & sqlText(IM.T_IndicativeCost)
        strReturn &= ", T_CostSaving = " & IM.T_CostSaving
        strReturn &= ", T_SAPchange = " & IM.T_SAPchange
        strReturn &= ", T_EIchange = " & IM.T_EIchange
        strReturn &= ", T_Selected = " & BooleanToInt(IM.T_Selected)
        strReturn &= ", T_Status = " & sqlText(IM.T_Status)
        strReturn &= ", T_Cancelled = " & sqlText(IM.T_Cancelled)
        ' U is index 20, so its block fills pairs 281 to 294.
        strReturn &= ", U_RecNumber = " & IM.U_RecNumber
        strReturn &= ", U_SAPvalue = " & IM.U_SAPvalue
        strReturn &= ", U_EIvalue = " & IM.U_EIvalue
        strReturn &= ", U_SAPrating = " & IM.U_SAPrating
        strReturn &= ", U_EIrating = " & IM.U_EIrating
        strReturn &= ", U_SAPband = " & sqlText(IM.U_SAPband)
        strReturn &= ", U_EIband = " & sqlText(IM.U_EIband)
        strReturn &= ", U_IndicativeCost = " & sqlText(IM.U_IndicativeCost)
        strReturn &= ", U_CostSaving = " & IM.U_CostSaving
        strReturn &= ", U_SAPchange = " & IM.U_SAPchange
        strReturn &= ", U_EIchange = " & IM.U_EIchange
        strReturn &= ", U_Selected = " & BooleanToInt(IM.U_Selected)
        strReturn &= ", U_Status = " & sqlText(IM.U_Status)
        strReturn &= ", U_Cancelled = " & sqlText(IM.U_Cancelled)
        ' V is index 21 and the last letter block, filling pairs 295 to 308. After V_Cancelled the
        ' list holds 308 pairs.
        strReturn &= ", V_RecNumber = " & IM.V_RecNumber
        strReturn &= ", V_SAPvalue = " & IM.V_SAPvalue
        strReturn &= ", V_EIvalue = " & IM.V_EIvalue
        strReturn &= ", V_SAPrating = " & IM.V_SAPrating
        strReturn &= ", V_EIrating = " & IM.V_EIrating
        strReturn &= ", V_SAPband = " & sqlText(IM.V_SAPband)
        strReturn &= ", V_EIband = " & sqlText(IM.V_EIband)
        strReturn &= ", V_IndicativeCost = " & sqlText(IM.V_IndicativeCost)
        strReturn &= ", V_CostSaving = " & IM.V_CostSaving
        strReturn &= ", V_SAPchange = " & IM.V_SAPchange
        strReturn &= ", V_EIchange = " & IM.V_EIchange
        strReturn &= ", V_Selected = " & BooleanToInt(IM.V_Selected)
        ' V_Status is pair 307. Only V_Cancelled at pair 308 remains before the Affects group
        ' begins.
        strReturn &= ", V_Status = " & sqlText(IM.V_Status)
        strReturn &= ", V_Cancelled = " & sqlText(IM.V_Cancelled)
        ' Affects is written for improvements A, B and Q only. It comes after all twenty-two
        ' letter blocks rather than inside them, so an Affects field for another letter belongs in
        ' this group. Every name emitted here is used as a field name in the record, so it must
        ' match a column exactly.
        strReturn &= ", A_Affects = " & sqlText(IM.A_Affects)
        strReturn &= ", B_Affects = " & sqlText(IM.B_Affects)
        ' Q_Affects is pair 311, the last pair written for a single letter outside its block
        ' before the per-field groups start.
        strReturn &= ", Q_Affects = " & sqlText(IM.Q_Affects)
        ' CO2emissions, EnergyCost and CO2reduction are grouped by field rather than by letter, so
        ' each group runs from A to V. A letter added to the blocks above also needs one line in
        ' each of these three groups.
        strReturn &= ", A_CO2emissions = " & IM.A_CO2emissions
        strReturn &= ", B_CO2emissions = " & IM.B_CO2emissions
        strReturn &= ", C_CO2emissions = " & IM.C_CO2emissions
        strReturn &= ", D_CO2emissions = " & IM.D_CO2emissions
        strReturn &= ", E_CO2emissions = " & IM.E_CO2emissions
        strReturn &= ", F_CO2emissions = " & IM.F_CO2emissions
        strReturn &= ", G_CO2emissions = " & IM.G_CO2emissions
        strReturn &= ", H_CO2emissions = " & IM.H_CO2emissions
        strReturn &= ", I_CO2emissions = " & IM.I_CO2emissions
        strReturn &= ", J_CO2emissions = " & IM.J_CO2emissions
        strReturn &= ", K_CO2emissions = " & IM.K_CO2emissions
        strReturn &= ", L_CO2emissions = " & IM.L_CO2emissions
        strReturn &= ", M_CO2emissions = " & IM.M_CO2emissions
        strReturn &= ", N_CO2emissions = " & IM.N_CO2emissions
        strReturn &= ", O_CO2emissions = " & IM.O_CO2emissions
        strReturn &= ", P_CO2emissions = " & IM.P_CO2emissions
        ' Q_CO2emissions is the only pair in this group for a letter that also has an Affects pair
        ' written earlier.
        strReturn &= ", Q_CO2emissions = " & IM.Q_CO2emissions
        strReturn &= ", R_CO2emissions = " & IM.R_CO2emissions
        strReturn &= ", S_CO2emissions = " & IM.S_CO2emissions
        strReturn &= ", T_CO2emissions = " & IM.T_CO2emissions
        strReturn &= ", U_CO2emissions = " & IM.U_CO2emissions
        strReturn &= ", V_CO2emissions = " & IM.V_CO2emissions
        ' EnergyCost fills pairs 334 to 355, with the letter at index n at pair 334 + n. A is pair
        ' 334 and V is pair 355.
        strReturn &= ", A_EnergyCost = " & IM.A_EnergyCost
        strReturn &= ", B_EnergyCost = " & IM.B_EnergyCost
        strReturn &= ", C_EnergyCost = " & IM.C_EnergyCost
        strReturn &= ", D_EnergyCost = " & IM.D_EnergyCost
        strReturn &= ", E_EnergyCost = " & IM.E_EnergyCost
        strReturn &= ", F_EnergyCost = " & IM.F_EnergyCost
        strReturn &= ", G_EnergyCost = " & IM.G_EnergyCost
        strReturn &= ", H_EnergyCost = " & IM.H_EnergyCost
        strReturn &= ", I_EnergyCost = " & IM.I_EnergyCost
        strReturn &= ", J_EnergyCost = " & IM.J_EnergyCost
        strReturn &= ", K_EnergyCost = " & IM.K_EnergyCost
        strReturn &= ", L_EnergyCost = " & IM.L_EnergyCost
        strReturn &= ", M_EnergyCost = " & IM.M_EnergyCost
        strReturn &= ", N_EnergyCost = " & IM.N_EnergyCost
        strReturn &= ", O_EnergyCost = " & IM.O_EnergyCost
        strReturn &= ", P_EnergyCost = " & IM.P_EnergyCost
        strReturn &= ", Q_EnergyCost = " & IM.Q_EnergyCost
        strReturn &= ", R_EnergyCost = " & IM.R_EnergyCost
        strReturn &= ", S_EnergyCost = " & IM.S_EnergyCost
        strReturn &= ", T_EnergyCost = " & IM.T_EnergyCost
        strReturn &= ", U_EnergyCost = " & IM.U_EnergyCost
        ' V_EnergyCost closes the EnergyCost group at pair 355. The CO2reduction group starts on
        ' the next line.
        strReturn &= ", V_EnergyCost = " & IM.V_EnergyCost
        ' CO2reduction fills pairs 356 to 377 and is the last group keyed by letter. J, at index
        ' 9, is pair 365.
        strReturn &= ", A_CO2reduction = " & IM.A_CO2reduction
        strReturn &= ", B_CO2reduction = " & IM.B_CO2reduction
        strReturn &= ", C_CO2reduction = " & IM.C_CO2reduction
        strReturn &= ", D_CO2reduction = " & IM.D_CO2reduction
        strReturn &= ", E_CO2reduction = " & IM.E_CO2reduction
        strReturn &= ", F_CO2reduction = " & IM.F_CO2reduction
        strReturn &= ", G_CO2reduction = " & IM.G_CO2reduction
        strReturn &= ", H_CO2reduction = " & IM.H_CO2reduction
        strReturn &= ", I_CO2reduction = " & IM.I_CO2reduction
        strReturn &= ", J_CO2reduction = " & IM.J_CO2reduction
        strReturn &= ", K_CO2reduction = " & IM.K_CO2reduction
        strReturn &= ", L_CO2reduction = " & IM.L_CO2reduction
        strReturn &= ", M_CO2reduction = " & IM.M_CO2reduction
        strReturn &= ", N_CO2reduction = " & IM.N_CO2reduction
        strReturn &= ", O_CO2reduction = " & IM.O_CO2reduction
        strReturn &= ", P_CO2reduction = " & IM.P_CO2reduction
        strReturn &= ", Q_CO2reduction = " & IM.Q_CO2reduction
        strReturn &= ", R_CO2reduction = " & IM.R_CO2reduction
        strReturn &= ", S_CO2reduction = " & IM.S_CO2reduction
        strReturn &= ", T_CO2reduction = " & IM.T_CO2reduction
        strReturn &= ", U_CO2reduction = " & IM.U_CO2reduction
        ' V_CO2reduction is pair 377. From here on every pair belongs to one of the four
        ' eight-field groups, which are not tied to any letter.
        strReturn &= ", V_CO2reduction = " & IM.V_CO2reduction
        ' Current, S_Potential, Potential and Enhanced each write the same eight fields in the
        ' same order. SAPband and EIband go through sqlText and the other six are concatenated
        ' bare.
        strReturn &= ", Current_SAPvalue = " & IM.Current_SAPvalue
        strReturn &= ", Current_SAPrating = " & IM.Current_SAPrating
        strReturn &= ", Current_SAPband = " & sqlText(IM.Current_SAPband)
        strReturn &= ", Current_EIvalue = " & IM.Current_EIvalue
        strReturn &= ", Current_EIrating = " & IM.Current_EIrating
        strReturn &= ", Current_EIband = " & sqlText(IM.Current_EIband)
        strReturn &= ", Current_CO2emissions = " & IM.Current_CO2emissions
        ' Current_EnergyCost is pair 385 and closes the Current group.
        strReturn &= ", Current_EnergyCost = " & IM.Current_EnergyCost
        ' The S_Potential_ names share the "S_" prefix with the fields of improvement S, so a
        ' search or replace on "S_" alone also hits these eight pairs.
        strReturn &= ", S_Potential_SAPvalue = " & IM.S_Potential_SAPvalue
        strReturn &= ", S_Potential_SAPrating = " & IM.S_Potential_SAPrating
        strReturn &= ", S_Potential_SAPband = " & sqlText(IM.S_Potential_SAPband)
        strReturn &= ", S_Potential_EIvalue = " & IM.S_Potential_EIvalue
        strReturn &= ", S_Potential_EIrating = " & IM.S_Potential_EIrating
        strReturn &= ", S_Potential_EIband = " & sqlText(IM.S_Potential_EIband)
        strReturn &= ", S_Potential_CO2emissions = " & IM.S_Potential_CO2emissions
        ' S_Potential_EnergyCost is pair 393. The next group differs from this one only by
        ' dropping the S_ prefix.
        strReturn &= ", S_Potential_EnergyCost = " & IM.S_Potential_EnergyCost
        ' The Potential group fills pairs 394 to 401. Each of its names is also the tail of an
        ' S_Potential_ name, so a search for "Potential_SAPvalue" matches both lines.
        strReturn &= ", Potential_SAPvalue = " & IM.Potential_SAPvalue
        strReturn &= ", Potential_SAPrating = " & IM.Potential_SAPrating
        strReturn &= ", Potential_SAPband = " & sqlText(IM.Potential_SAPband)
        strReturn &= ", Potential_EIvalue = " & IM.Potential_EIvalue
        strReturn &= ", Potential_EIrating = " & IM.Potential_EIrating
        strReturn &= ", Potential_EIband = " & sqlText(IM.Potential_EIband)
        strReturn &= ", Potential_CO2emissions = " & IM.Potential_CO2emissions
        ' Potential_EnergyCost is pair 401, leaving eight pairs for the Enhanced group.
        strReturn &= ", Potential_EnergyCost = " & IM.Potential_EnergyCost
        ' The Enhanced group fills pairs 402 to 409, the last in the list.
        strReturn &= ", Enhanced_SAPvalue = " & IM.Enhanced_SAPvalue
        strReturn &= ", Enhanced_SAPrating = " & IM.Enhanced_SAPrating
        strReturn &= ", Enhanced_SAPband = " & sqlText(IM.Enhanced_SAPband)
        strReturn &= ", Enhanced_EIvalue = " & IM.Enhanced_EIvalue
        strReturn &= ", Enhanced_EIrating = " & IM.Enhanced_EIrating
        strReturn &= ", Enhanced_EIband = " & sqlText(IM.Enhanced_EIband)
        ' Enhanced_CO2emissions is pair 408 and Enhanced_EnergyCost is pair 409.
        strReturn &= ", Enhanced_CO2emissions = " & IM.Enhanced_CO2emissions
        ' No comma follows this last pair, because each pair carries its separator in front and
        ' not behind. A pair added after it needs a leading ", " just like the rest.
        strReturn &= ", Enhanced_EnergyCost = " & IM.Enhanced_EnergyCost
        ' The result always holds text, since the first append is unconditional.
        Return strReturn
        Finally
            ' This line runs whether the body returns or throws. It restores exactly the culture
            ' captured on entry, so the caller's thread is back to its own number format before
            ' the string, or the exception, reaches it.
            System.Threading.Thread.CurrentThread.CurrentCulture = savedCulture
        End Try
    End Function

#End Region

End Class
