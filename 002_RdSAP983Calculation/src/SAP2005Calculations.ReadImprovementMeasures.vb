' Copies one row of an improvement-measures query into a SAP2005Improvements object, converting
' each named column to its field's type. The one routine reads twenty-two measure groups lettered
' A to V, each with the same thirteen columns. It then reads Affects text for groups A, B and Q,
' the Current, Potential and Enhanced summary figures, and last six S_Potential columns through
' the NullTo helpers. The caller must already have moved the reader onto a row with Read and keeps
' ownership of it; nothing here advances, closes or disposes it. Option Compare Text makes string
' comparisons in this file case-insensitive.
Option Compare Text

Partial Public Class SAP2005Calculations
    Inherits SQLInterface
#Region "Read From Database"

    ''' <summary>
    ''' Routine to read the Improvement Measures table from the database
    ''' </summary>
    ''' <param name="drImprovementMeasures">Database query to read data from</param>
    ''' <param name="IM">Variable to assign results to</param>
    Public Sub ReadEnergyImprovementMeasures(ByRef drImprovementMeasures As SqlClient.SqlDataReader, ByRef IM As SAP2005Improvements)

        ''----------------------------
        ''Potential Improvement Measures
        ''----------------------------
        IM.A_RecNumber = CInt(drImprovementMeasures("A_RecNumber"))
        ' Every group follows one conversion pattern. RecNumber, the two ratings and CostSaving
        ' become Integer through CInt. SAPvalue, EIvalue and the two change figures become Double
        ' through CDbl. The bands, Status and Cancelled become String through CStr, and Selected
        ' becomes Boolean through CBool. Each lookup is by column name, so a query that leaves out
        ' or renames one of these columns makes the reader throw IndexOutOfRangeException at that
        ' line.
        IM.A_SAPvalue = CDbl(drImprovementMeasures("A_SAPvalue"))
        IM.A_EIvalue = CDbl(drImprovementMeasures("A_EIvalue"))
        ' If the column holds a fractional number, CInt rounds rather than truncates, and halves
        ' go to the even neighbour: 64.5 becomes 64 while 65.5 becomes 66, so any stored decimal
        ' part is not kept in the rating field.
        IM.A_SAPrating = CInt(drImprovementMeasures("A_SAPrating"))
        IM.A_EIrating = CInt(drImprovementMeasures("A_EIrating"))
        ' Bands are kept as the raw text of the column with no trimming, so a fixed-width char
        ' column keeps any trailing spaces it was padded with.
        IM.A_SAPband = CStr(drImprovementMeasures("A_SAPband"))
        IM.A_EIband = CStr(drImprovementMeasures("A_EIband"))
        ' CostSaving is taken as a whole number; a fractional stored saving such as 12.5 is
        ' rounded by CInt to 12, and 13.5 to 14.
        IM.A_CostSaving = CInt(drImprovementMeasures("A_CostSaving"))
        ' SAPchange and EIchange stay Double, so the per-measure differences keep their fractions,
        ' unlike the ratings in the same group.
        IM.A_SAPchange = CDbl(drImprovementMeasures("A_SAPchange"))
        IM.A_EIchange = CDbl(drImprovementMeasures("A_EIchange"))
        ' CBool turns a bit column straight into True or False; if the column is numeric instead,
        ' any nonzero value such as 2 or -1 gives True and only 0 gives False.
        IM.A_Selected = CBool(drImprovementMeasures("A_Selected"))
        IM.A_Status = CStr(drImprovementMeasures("A_Status"))
        ' Cancelled is kept as text rather than converted to Boolean like Selected, so any test of
        ' it has to compare strings, and under Option Compare Text such a comparison written in
        ' this file ignores case.
        IM.A_Cancelled = CStr(drImprovementMeasures("A_Cancelled"))

        ' Group B repeats group A's thirteen columns exactly; the letter prefix is the only thing
        ' telling the groups apart, and each field name matches its column name, so renaming
        ' either side means editing both together.
        IM.B_RecNumber = CInt(drImprovementMeasures("B_RecNumber"))
        IM.B_SAPvalue = CDbl(drImprovementMeasures("B_SAPvalue"))
        IM.B_EIvalue = CDbl(drImprovementMeasures("B_EIvalue"))
        IM.B_SAPrating = CInt(drImprovementMeasures("B_SAPrating"))
        IM.B_EIrating = CInt(drImprovementMeasures("B_EIrating"))
        IM.B_SAPband = CStr(drImprovementMeasures("B_SAPband"))
        IM.B_EIband = CStr(drImprovementMeasures("B_EIband"))
        IM.B_CostSaving = CInt(drImprovementMeasures("B_CostSaving"))
        IM.B_SAPchange = CDbl(drImprovementMeasures("B_SAPchange"))
        IM.B_EIchange = CDbl(drImprovementMeasures("B_EIchange"))
        IM.B_Selected = CBool(drImprovementMeasures("B_Selected"))
        IM.B_Status = CStr(drImprovementMeasures("B_Status"))
        IM.B_Cancelled = CStr(drImprovementMeasures("B_Cancelled"))

        IM.C_RecNumber = CInt(drImprovementMeasures("C_RecNumber"))
        ' Assignments run strictly top to bottom with no error handling, so a failing conversion
        ' stops the routine part way: if C_SAPvalue held DBNull, CDbl would throw here, leaving
        ' the A and B fields and C_RecNumber updated in IM and every later field holding whatever
        ' it had before the call.
        IM.C_SAPvalue = CDbl(drImprovementMeasures("C_SAPvalue"))
        IM.C_EIvalue = CDbl(drImprovementMeasures("C_EIvalue"))
        IM.C_SAPrating = CInt(drImprovementMeasures("C_SAPrating"))
        IM.C_EIrating = CInt(drImprovementMeasures("C_EIrating"))
        IM.C_SAPband = CStr(drImprovementMeasures("C_SAPband"))
        IM.C_EIband = CStr(drImprovementMeasures("C_EIband"))
        IM.C_CostSaving = CInt(drImprovementMeasures("C_CostSaving"))
        IM.C_SAPchange = CDbl(drImprovementMeasures("C_SAPchange"))
        IM.C_EIchange = CDbl(drImprovementMeasures("C_EIchange"))
        IM.C_Selected = CBool(drImprovementMeasures("C_Selected"))
        IM.C_Status = CStr(drImprovementMeasures("C_Status"))
        IM.C_Cancelled = CStr(drImprovementMeasures("C_Cancelled"))

        ' Because IM is passed ByRef, these assignments reach the caller's own variable whether
        ' SAP2005Improvements is a class or a structure; with a structure, changing the parameter
        ' to ByVal would silently discard everything read here.
        IM.D_RecNumber = CInt(drImprovementMeasures("D_RecNumber"))
        IM.D_SAPvalue = CDbl(drImprovementMeasures("D_SAPvalue"))
        IM.D_EIvalue = CDbl(drImprovementMeasures("D_EIvalue"))
        IM.D_SAPrating = CInt(drImprovementMeasures("D_SAPrating"))
        IM.D_EIrating = CInt(drImprovementMeasures("D_EIrating"))
        IM.D_SAPband = CStr(drImprovementMeasures("D_SAPband"))
        IM.D_EIband = CStr(drImprovementMeasures("D_EIband"))
        IM.D_CostSaving = CInt(drImprovementMeasures("D_CostSaving"))
        IM.D_SAPchange = CDbl(drImprovementMeasures("D_SAPchange"))
        IM.D_EIchange = CDbl(drImprovementMeasures("D_EIchange"))
        IM.D_Selected = CBool(drImprovementMeasures("D_Selected"))
        IM.D_Status = CStr(drImprovementMeasures("D_Status"))
        IM.D_Cancelled = CStr(drImprovementMeasures("D_Cancelled"))

        IM.E_RecNumber = CInt(drImprovementMeasures("E_RecNumber"))
        IM.E_SAPvalue = CDbl(drImprovementMeasures("E_SAPvalue"))
        IM.E_EIvalue = CDbl(drImprovementMeasures("E_EIvalue"))
        IM.E_SAPrating = CInt(drImprovementMeasures("E_SAPrating"))
        IM.E_EIrating = CInt(drImprovementMeasures("E_EIrating"))
        IM.E_SAPband = CStr(drImprovementMeasures("E_SAPband"))
        IM.E_EIband = CStr(drImprovementMeasures("E_EIband"))
        IM.E_CostSaving = CInt(drImprovementMeasures("E_CostSaving"))
        IM.E_SAPchange = CDbl(drImprovementMeasures("E_SAPchange"))
        IM.E_EIchange = CDbl(drImprovementMeasures("E_EIchange"))
        IM.E_Selected = CBool(drImprovementMeasures("E_Selected"))
        IM.E_Status = CStr(drImprovementMeasures("E_Status"))
        IM.E_Cancelled = CStr(drImprovementMeasures("E_Cancelled"))

        IM.F_RecNumber = CInt(drImprovementMeasures("F_RecNumber"))
        IM.F_SAPvalue = CDbl(drImprovementMeasures("F_SAPvalue"))
        IM.F_EIvalue = CDbl(drImprovementMeasures("F_EIvalue"))
        IM.F_SAPrating = CInt(drImprovementMeasures("F_SAPrating"))
        IM.F_EIrating = CInt(drImprovementMeasures("F_EIrating"))
        IM.F_SAPband = CStr(drImprovementMeasures("F_SAPband"))
        IM.F_EIband = CStr(drImprovementMeasures("F_EIband"))
        IM.F_CostSaving = CInt(drImprovementMeasures("F_CostSaving"))
        IM.F_SAPchange = CDbl(drImprovementMeasures("F_SAPchange"))
        IM.F_EIchange = CDbl(drImprovementMeasures("F_EIchange"))
        IM.F_Selected = CBool(drImprovementMeasures("F_Selected"))
        IM.F_Status = CStr(drImprovementMeasures("F_Status"))
        IM.F_Cancelled = CStr(drImprovementMeasures("F_Cancelled"))

        ' Columns are fetched only by name, so with the reader's default behaviour the order of
        ' these blocks need not match the order of columns in the query. If the reader were opened
        ' with CommandBehavior.SequentialAccess, columns would have to be read in ascending
        ' ordinal order, and this sequence would then have to follow the query's column order.
        IM.G_RecNumber = CInt(drImprovementMeasures("G_RecNumber"))
        IM.G_SAPvalue = CDbl(drImprovementMeasures("G_SAPvalue"))
        IM.G_EIvalue = CDbl(drImprovementMeasures("G_EIvalue"))
        IM.G_SAPrating = CInt(drImprovementMeasures("G_SAPrating"))
        IM.G_EIrating = CInt(drImprovementMeasures("G_EIrating"))
        IM.G_SAPband = CStr(drImprovementMeasures("G_SAPband"))
        IM.G_EIband = CStr(drImprovementMeasures("G_EIband"))
        IM.G_CostSaving = CInt(drImprovementMeasures("G_CostSaving"))
        IM.G_SAPchange = CDbl(drImprovementMeasures("G_SAPchange"))
        IM.G_EIchange = CDbl(drImprovementMeasures("G_EIchange"))
        IM.G_Selected = CBool(drImprovementMeasures("G_Selected"))
        IM.G_Status = CStr(drImprovementMeasures("G_Status"))
        IM.G_Cancelled = CStr(drImprovementMeasures("G_Cancelled"))

        IM.H_RecNumber = CInt(drImprovementMeasures("H_RecNumber"))
        IM.H_SAPvalue = CDbl(drImprovementMeasures("H_SAPvalue"))
        IM.H_EIvalue = CDbl(drImprovementMeasures("H_EIvalue"))
        IM.H_SAPrating = CInt(drImprovementMeasures("H_SAPrating"))
        IM.H_EIrating = CInt(drImprovementMeasures("H_EIrating"))
        IM.H_SAPband = CStr(drImprovementMeasures("H_SAPband"))
        IM.H_EIband = CStr(drImprovementMeasures("H_EIband"))
        IM.H_CostSaving = CInt(drImprovementMeasures("H_CostSaving"))
        IM.H_SAPchange = CDbl(drImprovementMeasures("H_SAPchange"))
        IM.H_EIchange = CDbl(drImprovementMeasures("H_EIchange"))
        IM.H_Selected = CBool(drImprovementMeasures("H_Selected"))
        IM.H_Status = CStr(drImprovementMeasures("H_Status"))
        IM.H_Cancelled = CStr(drImprovementMeasures("H_Cancelled"))

        IM.I_RecNumber = CInt(drImprovementMeasures("I_RecNumber"))
        IM.I_SAPvalue = CDbl(drImprovementMeasures("I_SAPvalue"))
        IM.I_EIvalue = CDbl(drImprovementMeasures("I_EIvalue"))
        IM.I_SAPrating = CInt(drImprovementMeasures("I_SAPrating"))
        IM.I_EIrating = CInt(drImprovementMeasures("I_EIrating"))
        IM.I_SAPband = CStr(drImprovementMeasures("I_SAPband"))
        IM.I_EIband = CStr(drImprovementMeasures("I_EIband"))
        IM.I_CostSaving = CInt(drImprovementMeasures("I_CostSaving"))
        IM.I_SAPchange = CDbl(drImprovementMeasures("I_SAPchange"))
        IM.I_EIchange = CDbl(drImprovementMeasures("I_EIchange"))
        IM.I_Selected = CBool(drImprovementMeasures("I_Selected"))
        IM.I_Status = CStr(drImprovementMeasures("I_Status"))
        IM.I_Cancelled = CStr(drImprovementMeasures("I_Cancelled"))

        IM.J_RecNumber = CInt(drImprovementMeasures("J_RecNumber"))
        IM.J_SAPvalue = CDbl(drImprovementMeasures("J_SAPvalue"))
        IM.J_EIvalue = CDbl(drImprovementMeasures("J_EIvalue"))
        IM.J_SAPrating = CInt(drImprovementMeasures("J_SAPrating"))
        IM.J_EIrating = CInt(drImprovementMeasures("J_EIrating"))
        IM.J_SAPband = CStr(drImprovementMeasures("J_SAPband"))
        IM.J_EIband = CStr(drImprovementMeasures("J_EIband"))
        IM.J_CostSaving = CInt(drImprovementMeasures("J_CostSaving"))
        IM.J_SAPchange = CDbl(drImprovementMeasures("J_SAPchange"))
        IM.J_EIchange = CDbl(drImprovementMeasures("J_EIchange"))
        IM.J_Selected = CBool(drImprovementMeasures("J_Selected"))
        IM.J_Status = CStr(drImprovementMeasures("J_Status"))
        IM.J_Cancelled = CStr(drImprovementMeasures("J_Cancelled"))

        ' Every column in the lettered groups is converted directly, so none of them may be
        ' DBNull; CInt, CDbl, CStr and CBool all throw InvalidCastException when handed
        ' DBNull.Value.
        IM.K_RecNumber = CInt(drImprovementMeasures("K_RecNumber"))
        IM.K_SAPvalue = CDbl(drImprovementMeasures("K_SAPvalue"))
        IM.K_EIvalue = CDbl(drImprovementMeasures("K_EIvalue"))
        IM.K_SAPrating = CInt(drImprovementMeasures("K_SAPrating"))
        IM.K_EIrating = CInt(drImprovementMeasures("K_EIrating"))
        IM.K_SAPband = CStr(drImprovementMeasures("K_SAPband"))
        IM.K_EIband = CStr(drImprovementMeasures("K_EIband"))
        IM.K_CostSaving = CInt(drImprovementMeasures("K_CostSaving"))
        IM.K_SAPchange = CDbl(drImprovementMeasures("K_SAPchange"))
        IM.K_EIchange = CDbl(drImprovementMeasures("K_EIchange"))
        IM.K_Selected = CBool(drImprovementMeasures("K_Selected"))
        IM.K_Status = CStr(drImprovementMeasures("K_Status"))
        IM.K_Cancelled = CStr(drImprovementMeasures("K_Cancelled"))

        IM.L_RecNumber = CInt(drImprovementMeasures("L_RecNumber"))
        IM.L_SAPvalue = CDbl(drImprovementMeasures("L_SAPvalue"))
        IM.L_EIvalue = CDbl(drImprovementMeasures("L_EIvalue"))
        IM.L_SAPrating = CInt(drImprovementMeasures("L_SAPrating"))
        IM.L_EIrating = CInt(drImprovementMeasures("L_EIrating"))
        IM.L_SAPband = CStr(drImprovementMeasures("L_SAPband"))
        IM.L_EIband = CStr(drImprovementMeasures("L_EIband"))
        IM.L_CostSaving = CInt(drImprovementMeasures("L_CostSaving"))
        IM.L_SAPchange = CDbl(drImprovementMeasures("L_SAPchange"))
        IM.L_EIchange = CDbl(drImprovementMeasures("L_EIchange"))
        IM.L_Selected = CBool(drImprovementMeasures("L_Selected"))
        IM.L_Status = CStr(drImprovementMeasures("L_Status"))
        IM.L_Cancelled = CStr(drImprovementMeasures("L_Cancelled"))

        IM.M_RecNumber = CInt(drImprovementMeasures("M_RecNumber"))
        IM.M_SAPvalue = CDbl(drImprovementMeasures("M_SAPvalue"))
        IM.M_EIvalue = CDbl(drImprovementMeasures("M_EIvalue"))
        IM.M_SAPrating = CInt(drImprovementMeasures("M_SAPrating"))
        IM.M_EIrating = CInt(drImprovementMeasures("M_EIrating"))
        IM.M_SAPband = CStr(drImprovementMeasures("M_SAPband"))
        IM.M_EIband = CStr(drImprovementMeasures("M_EIband"))
        IM.M_CostSaving = CInt(drImprovementMeasures("M_CostSaving"))
        IM.M_SAPchange = CDbl(drImprovementMeasures("M_SAPchange"))
        IM.M_EIchange = CDbl(drImprovementMeasures("M_EIchange"))
        IM.M_Selected = CBool(drImprovementMeasures("M_Selected"))
        IM.M_Status = CStr(drImprovementMeasures("M_Status"))
        IM.M_Cancelled = CStr(drImprovementMeasures("M_Cancelled"))

        IM.N_RecNumber = CInt(drImprovementMeasures("N_RecNumber"))
        IM.N_SAPvalue = CDbl(drImprovementMeasures("N_SAPvalue"))
        IM.N_EIvalue = CDbl(drImprovementMeasures("N_EIvalue"))
        IM.N_SAPrating = CInt(drImprovementMeasures("N_SAPrating"))
        IM.N_EIrating = CInt(drImprovementMeasures("N_EIrating"))
        IM.N_SAPband = CStr(drImprovementMeasures("N_SAPband"))
        IM.N_EIband = CStr(drImprovementMeasures("N_EIband"))
        IM.N_CostSaving = CInt(drImprovementMeasures("N_CostSaving"))
        IM.N_SAPchange = CDbl(drImprovementMeasures("N_SAPchange"))
        IM.N_EIchange = CDbl(drImprovementMeasures("N_EIchange"))
        IM.N_Selected = CBool(drImprovementMeasures("N_Selected"))
        IM.N_Status = CStr(drImprovementMeasures("N_Status"))
        IM.N_Cancelled = CStr(drImprovementMeasures("N_Cancelled"))

        IM.O_RecNumber = CInt(drImprovementMeasures("O_RecNumber"))
        IM.O_SAPvalue = CDbl(drImprovementMeasures("O_SAPvalue"))
        IM.O_EIvalue = CDbl(drImprovementMeasures("O_EIvalue"))
        IM.O_SAPrating = CInt(drImprovementMeasures("O_SAPrating"))
        IM.O_EIrating = CInt(drImprovementMeasures("O_EIrating"))
        IM.O_SAPband = CStr(drImprovementMeasures("O_SAPband"))
        IM.O_EIband = CStr(drImprovementMeasures("O_EIband"))
        IM.O_CostSaving = CInt(drImprovementMeasures("O_CostSaving"))
        IM.O_SAPchange = CDbl(drImprovementMeasures("O_SAPchange"))
        IM.O_EIchange = CDbl(drImprovementMeasures("O_EIchange"))
        IM.O_Selected = CBool(drImprovementMeasures("O_Selected"))
        IM.O_Status = CStr(drImprovementMeasures("O_Status"))
        IM.O_Cancelled = CStr(drImprovementMeasures("O_Cancelled"))

        IM.P_RecNumber = CInt(drImprovementMeasures("P_RecNumber"))
        IM.P_SAPvalue = CDbl(drImprovementMeasures("P_SAPvalue"))
        IM.P_EIvalue = CDbl(drImprovementMeasures("P_EIvalue"))
        IM.P_SAPrating = CInt(drImprovementMeasures("P_SAPrating"))
        IM.P_EIrating = CInt(drImprovementMeasures("P_EIrating"))
        IM.P_SAPband = CStr(drImprovementMeasures("P_SAPband"))
        IM.P_EIband = CStr(drImprovementMeasures("P_EIband"))
        IM.P_CostSaving = CInt(drImprovementMeasures("P_CostSaving"))
        IM.P_SAPchange = CDbl(drImprovementMeasures("P_SAPchange"))
        IM.P_EIchange = CDbl(drImprovementMeasures("P_EIchange"))
        IM.P_Selected = CBool(drImprovementMeasures("P_Selected"))
        IM.P_Status = CStr(drImprovementMeasures("P_Status"))
        IM.P_Cancelled = CStr(drImprovementMeasures("P_Cancelled"))

        ' Q is one of only three groups, with A and B, whose Affects column is also read after the
        ' lettered groups; its thirteen columns here follow the same pattern as every other group.
        IM.Q_RecNumber = CInt(drImprovementMeasures("Q_RecNumber"))
        IM.Q_SAPvalue = CDbl(drImprovementMeasures("Q_SAPvalue"))
        IM.Q_EIvalue = CDbl(drImprovementMeasures("Q_EIvalue"))
        IM.Q_SAPrating = CInt(drImprovementMeasures("Q_SAPrating"))
        IM.Q_EIrating = CInt(drImprovementMeasures("Q_EIrating"))
        IM.Q_SAPband = CStr(drImprovementMeasures("Q_SAPband"))
        IM.Q_EIband = CStr(drImprovementMeasures("Q_EIband"))
        IM.Q_CostSaving = CInt(drImprovementMeasures("Q_CostSaving"))
        IM.Q_SAPchange = CDbl(drImprovementMeasures("Q_SAPchange"))
        IM.Q_EIchange = CDbl(drImprovementMeasures("Q_EIchange"))
        IM.Q_Selected = CBool(drImprovementMeasures("Q_Selected"))
        IM.Q_Status = CStr(drImprovementMeasures("Q_Status"))
        IM.Q_Cancelled = CStr(drImprovementMeasures("Q_Cancelled"))

        IM.R_RecNumber = CInt(drImprovementMeasures("R_RecNumber"))
        IM.R_SAPvalue = CDbl(drImprovementMeasures("R_SAPvalue"))
        IM.R_EIvalue = CDbl(drImprovementMeasures("R_EIvalue"))
        IM.R_SAPrating = CInt(drImprovementMeasures("R_SAPrating"))
        IM.R_EIrating = CInt(drImprovementMeasures("R_EIrating"))
        IM.R_SAPband = CStr(drImprovementMeasures("R_SAPband"))
        IM.R_EIband = CStr(drImprovementMeasures("R_EIband"))
        IM.R_CostSaving = CInt(drImprovementMeasures("R_CostSaving"))
        IM.R_SAPchange = CDbl(drImprovementMeasures("R_SAPchange"))
        IM.R_EIchange = CDbl(drImprovementMeasures("R_EIchange"))
        IM.R_Selected = CBool(drImprovementMeasures("R_Selected"))
        IM.R_Status = CStr(drImprovementMeasures("R_Status"))
        IM.R_Cancelled = CStr(drImprovementMeasures("R_Cancelled"))

        ' These S_ fields belong to measure group S, the nineteenth letter; they are separate from
        ' the S_Potential_ columns at the end, which share the prefix but are read through
        ' different helpers.
        IM.S_RecNumber = CInt(drImprovementMeasures("S_RecNumber"))
        IM.S_SAPvalue = CDbl(drImprovementMeasures("S_SAPvalue"))
        IM.S_EIvalue = CDbl(drImprovementMeasures("S_EIvalue"))
        IM.S_SAPrating = CInt(drImprovementMeasures("S_SAPrating"))
        IM.S_EIrating = CInt(drImprovementMeasures("S_EIrating"))
        IM.S_SAPband = CStr(drImprovementMeasures("S_SAPband"))
        IM.S_EIband = CStr(drImprovementMeasures("S_EIband"))
        IM.S_CostSaving = CInt(drImprovementMeasures("S_CostSaving"))
        IM.S_SAPchange = CDbl(drImprovementMeasures("S_SAPchange"))
        IM.S_EIchange = CDbl(drImprovementMeasures("S_EIchange"))
        IM.S_Selected = CBool(drImprovementMeasures("S_Selected"))
        IM.S_Status = CStr(drImprovementMeasures("S_Status"))
        IM.S_Cancelled = CStr(drImprovementMeasures("S_Cancelled"))

        IM.T_RecNumber = CInt(drImprovementMeasures("T_RecNumber"))
        IM.T_SAPvalue = CDbl(drImprovementMeasures("T_SAPvalue"))
        IM.T_EIvalue = CDbl(drImprovementMeasures("T_EIvalue"))
        IM.T_SAPrating = CInt(drImprovementMeasures("T_SAPrating"))
        IM.T_EIrating = CInt(drImprovementMeasures("T_EIrating"))
        IM.T_SAPband = CStr(drImprovementMeasures("T_SAPband"))
        IM.T_EIband = CStr(drImprovementMeasures("T_EIband"))
        IM.T_CostSaving = CInt(drImprovementMeasures("T_CostSaving"))
        IM.T_SAPchange = CDbl(drImprovementMeasures("T_SAPchange"))
        IM.T_EIchange = CDbl(drImprovementMeasures("T_EIchange"))
        IM.T_Selected = CBool(drImprovementMeasures("T_Selected"))
        IM.T_Status = CStr(drImprovementMeasures("T_Status"))
        IM.T_Cancelled = CStr(drImprovementMeasures("T_Cancelled"))

        IM.U_RecNumber = CInt(drImprovementMeasures("U_RecNumber"))
        IM.U_SAPvalue = CDbl(drImprovementMeasures("U_SAPvalue"))
        IM.U_EIvalue = CDbl(drImprovementMeasures("U_EIvalue"))
        IM.U_SAPrating = CInt(drImprovementMeasures("U_SAPrating"))
        IM.U_EIrating = CInt(drImprovementMeasures("U_EIrating"))
        IM.U_SAPband = CStr(drImprovementMeasures("U_SAPband"))
        IM.U_EIband = CStr(drImprovementMeasures("U_EIband"))
        IM.U_CostSaving = CInt(drImprovementMeasures("U_CostSaving"))
        IM.U_SAPchange = CDbl(drImprovementMeasures("U_SAPchange"))
        IM.U_EIchange = CDbl(drImprovementMeasures("U_EIchange"))
        IM.U_Selected = CBool(drImprovementMeasures("U_Selected"))
        IM.U_Status = CStr(drImprovementMeasures("U_Status"))
        IM.U_Cancelled = CStr(drImprovementMeasures("U_Cancelled"))

        ' V is the last of the twenty-two lettered groups, so the per-measure part of the row
        ' spans 22 × 13 = 286 columns before the Affects and summary columns.
        IM.V_RecNumber = CInt(drImprovementMeasures("V_RecNumber"))
        IM.V_SAPvalue = CDbl(drImprovementMeasures("V_SAPvalue"))
        IM.V_EIvalue = CDbl(drImprovementMeasures("V_EIvalue"))
        IM.V_SAPrating = CInt(drImprovementMeasures("V_SAPrating"))
        IM.V_EIrating = CInt(drImprovementMeasures("V_EIrating"))
        IM.V_SAPband = CStr(drImprovementMeasures("V_SAPband"))
        IM.V_EIband = CStr(drImprovementMeasures("V_EIband"))
        IM.V_CostSaving = CInt(drImprovementMeasures("V_CostSaving"))
        IM.V_SAPchange = CDbl(drImprovementMeasures("V_SAPchange"))
        IM.V_EIchange = CDbl(drImprovementMeasures("V_EIchange"))
        IM.V_Selected = CBool(drImprovementMeasures("V_Selected"))
        IM.V_Status = CStr(drImprovementMeasures("V_Status"))
        IM.V_Cancelled = CStr(drImprovementMeasures("V_Cancelled"))


        ' Affects is read for groups A, B and Q only, as plain text through CStr; the other
        ' nineteen groups have no Affects field filled by this routine.
        IM.A_Affects = CStr(drImprovementMeasures("A_Affects"))
        IM.B_Affects = CStr(drImprovementMeasures("B_Affects"))
        IM.Q_Affects = CStr(drImprovementMeasures("Q_Affects"))


        ' The Current rating and band use the same CInt and CStr conversions as the per-measure
        ' groups, so the same rounding and DBNull rules apply.
        IM.Current_SAPrating = CInt(drImprovementMeasures("Current_SAPrating"))
        IM.Current_SAPband = CStr(drImprovementMeasures("Current_SAPband"))
        IM.Current_EIrating = CInt(drImprovementMeasures("Current_EIrating"))
        IM.Current_EIband = CStr(drImprovementMeasures("Current_EIband"))

        ' Potential and Enhanced carry the same four rating and band fields as Current; the
        ' matching Double values for all three are read together after the bands.
        IM.Potential_SAPrating = CInt(drImprovementMeasures("Potential_SAPrating"))
        IM.Potential_SAPband = CStr(drImprovementMeasures("Potential_SAPband"))
        IM.Potential_EIrating = CInt(drImprovementMeasures("Potential_EIrating"))
        IM.Potential_EIband = CStr(drImprovementMeasures("Potential_EIband"))
        IM.Enhanced_SAPrating = CInt(drImprovementMeasures("Enhanced_SAPrating"))
        IM.Enhanced_SAPband = CStr(drImprovementMeasures("Enhanced_SAPband"))
        IM.Enhanced_EIrating = CInt(drImprovementMeasures("Enhanced_EIrating"))
        IM.Enhanced_EIband = CStr(drImprovementMeasures("Enhanced_EIband"))
        ' The three SAP values and three EI values are kept as Double, so they retain the
        ' fractions that the Integer ratings lose through CInt.
        IM.Current_SAPvalue = CDbl(drImprovementMeasures("Current_SAPvalue"))
        IM.Potential_SAPvalue = CDbl(drImprovementMeasures("Potential_SAPvalue"))
        IM.Enhanced_SAPvalue = CDbl(drImprovementMeasures("Enhanced_SAPvalue"))
        IM.Current_EIvalue = CDbl(drImprovementMeasures("Current_EIvalue"))
        IM.Potential_EIvalue = CDbl(drImprovementMeasures("Potential_EIvalue"))
        IM.Enhanced_EIvalue = CDbl(drImprovementMeasures("Enhanced_EIvalue"))

        ' Unlike every other column read here, the six S_Potential columns go through
        ' NullToDouble, NullToInt and NullToZLS instead of CDbl, CInt and CStr, so a DBNull in
        ' these columns is handed to those helpers rather than making a direct conversion throw.
        IM.S_Potential_SAPvalue = NullToDouble(drImprovementMeasures("S_Potential_SAPvalue"))
        IM.S_Potential_SAPrating = NullToInt(drImprovementMeasures("S_Potential_SAPrating"))
        IM.S_Potential_SAPband = NullToZLS(drImprovementMeasures("S_Potential_SAPband"))
        ' The pairing mirrors the earlier columns: values go through NullToDouble where CDbl was
        ' used, ratings through NullToInt where CInt was used, and bands through NullToZLS where
        ' CStr was used.
        IM.S_Potential_EIvalue = NullToDouble(drImprovementMeasures("S_Potential_EIvalue"))
        IM.S_Potential_EIrating = NullToInt(drImprovementMeasures("S_Potential_EIrating"))
        ' After this assignment IM holds the whole row, and the reader is still on the same row,
        ' so a caller processing several rows must call Read again before invoking this routine
        ' once more.
        IM.S_Potential_EIband = NullToZLS(drImprovementMeasures("S_Potential_EIband"))

    End Sub

#End Region

End Class
