' Exposes one slot at a time from twenty-two lettered result slots, A through V, so callers can
' read and write CO2 reduction, energy cost and cost saving figures through a single property name
' instead of naming each lettered field. Every accessor switches on SelectedIndex. The read-write
' properties map index 0 to the A field and so on up to index 21 and the V field. The read-only
' Previous properties look one slot back: index 0 reads the Current field and index n reads the
' letter before. A caller sets SelectedIndex first and must keep it fixed while reading a slot
' next to its predecessor. For an index outside 0 to 21, every getter returns 0 and every setter
' drops the value without error.
Option Compare Text

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    Partial Public Structure sCarbonInHomes_Results
        ''' <summary>
        ''' Reads or writes the CO2reductionD field of the slot chosen by SelectedIndex, where index
        ''' n maps to the (n+1)th letter: index 0 is A_CO2reductionD and index 21 is
        ''' V_CO2reductionD. SelectedIndex is read again on every access, so changing it between a
        ''' set and a get makes the get read a different field from the one written.
        ''' </summary>
        Public Property CO2reductionD() As Double
            Get
                ' Starts at 0, so an index with no matching Case, such as -1 or 22, yields 0
                ' rather than some field's value; callers cannot tell this apart from a stored
                ' zero.
                Dim m As Double = 0
                Select Case SelectedIndex
                    ' The letter is one step past the index number: with SelectedIndex = 0 the A
                    ' field is used, and with SelectedIndex = 7 the H field is used.
                    Case 0 : m = Me.A_CO2reductionD
                    Case 1 : m = Me.B_CO2reductionD
                    Case 2 : m = Me.C_CO2reductionD
                    Case 3 : m = Me.D_CO2reductionD
                    Case 4 : m = Me.E_CO2reductionD
                    Case 5 : m = Me.F_CO2reductionD
                    Case 6 : m = Me.G_CO2reductionD
                    Case 7 : m = Me.H_CO2reductionD
                    Case 8 : m = Me.I_CO2reductionD
                    Case 9 : m = Me.J_CO2reductionD
                    Case 10 : m = Me.K_CO2reductionD
                    Case 11 : m = Me.L_CO2reductionD
                    Case 12 : m = Me.M_CO2reductionD
                    Case 13 : m = Me.N_CO2reductionD
                    Case 14 : m = Me.O_CO2reductionD
                    Case 15 : m = Me.P_CO2reductionD
                    Case 16 : m = Me.Q_CO2reductionD
                    Case 17 : m = Me.R_CO2reductionD
                    Case 18 : m = Me.S_CO2reductionD
                    Case 19 : m = Me.T_CO2reductionD
                    Case 20 : m = Me.U_CO2reductionD
                    Case 21 : m = Me.V_CO2reductionD
                End Select
                Return m
            End Get
            Set(ByVal value As Double)
                ' There is no Case Else, so an index outside 0 to 21 changes no field and raises
                ' no error, and a write made before SelectedIndex holds a valid slot is lost.
                ' Because this is a Structure, a write made through a copy of the instance changes
                ' only that copy.
                Select Case SelectedIndex
                    Case 0 : Me.A_CO2reductionD = value
                    Case 1 : Me.B_CO2reductionD = value
                    Case 2 : Me.C_CO2reductionD = value
                    Case 3 : Me.D_CO2reductionD = value
                    Case 4 : Me.E_CO2reductionD = value
                    Case 5 : Me.F_CO2reductionD = value
                    Case 6 : Me.G_CO2reductionD = value
                    Case 7 : Me.H_CO2reductionD = value
                    Case 8 : Me.I_CO2reductionD = value
                    Case 9 : Me.J_CO2reductionD = value
                    Case 10 : Me.K_CO2reductionD = value
                    Case 11 : Me.L_CO2reductionD = value
                    Case 12 : Me.M_CO2reductionD = value
                    Case 13 : Me.N_CO2reductionD = value
                    Case 14 : Me.O_CO2reductionD = value
                    Case 15 : Me.P_CO2reductionD = value
                    Case 16 : Me.Q_CO2reductionD = value
                    Case 17 : Me.R_CO2reductionD = value
                    Case 18 : Me.S_CO2reductionD = value
                    Case 19 : Me.T_CO2reductionD = value
                    Case 20 : Me.U_CO2reductionD = value
                    ' Index 21 is the last slot. Adding a slot needs a new Case in this getter and
                    ' setter and in every other accessor in this structure; without it, the new
                    ' index reads 0 and drops writes.
                    Case 21 : Me.V_CO2reductionD = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Returns the CO2emissions value of the slot one position before the selected one. Index 0
        ''' has no earlier lettered slot, so it reads Current_CO2emissions; every other index n
        ''' reads the nth letter. For example, SelectedIndex = 4 reads D_CO2emissions and 21 reads
        ''' U_CO2emissions, so this property never reaches V_CO2emissions.
        ''' </summary>
        Public ReadOnly Property PreviousCO2emissions() As Double
            Get
                ' Returns 0 for an index outside 0 to 21, like the other getters in this
                ' structure.
                Dim m As Double = 0
                Select Case SelectedIndex
                    ' Index 0 treats the Current value as the baseline that comes before slot A.
                    Case 0 : m = Me.Current_CO2emissions
                    Case 1 : m = Me.A_CO2emissions
                    Case 2 : m = Me.B_CO2emissions
                    Case 3 : m = Me.C_CO2emissions
                    Case 4 : m = Me.D_CO2emissions
                    Case 5 : m = Me.E_CO2emissions
                    Case 6 : m = Me.F_CO2emissions
                    Case 7 : m = Me.G_CO2emissions
                    Case 8 : m = Me.H_CO2emissions
                    Case 9 : m = Me.I_CO2emissions
                    Case 10 : m = Me.J_CO2emissions
                    Case 11 : m = Me.K_CO2emissions
                    Case 12 : m = Me.L_CO2emissions
                    Case 13 : m = Me.M_CO2emissions
                    Case 14 : m = Me.N_CO2emissions
                    Case 15 : m = Me.O_CO2emissions
                    Case 16 : m = Me.P_CO2emissions
                    Case 17 : m = Me.Q_CO2emissions
                    Case 18 : m = Me.R_CO2emissions
                    Case 19 : m = Me.S_CO2emissions
                    Case 20 : m = Me.T_CO2emissions
                    ' The top index stops at U, one letter short of the V that the read-write
                    ' properties use at the same index.
                    Case 21 : m = Me.U_CO2emissions
                End Select
                Return m
            End Get
        End Property
        ''' <summary>
        ''' Uses the same one-back mapping as PreviousCO2emissions over the CO2emissionsM2 fields:
        ''' index 0 reads Current_CO2emissionsM2, index 1 reads A_CO2emissionsM2 and index 10 reads
        ''' J_CO2emissionsM2.
        ''' </summary>
        Public ReadOnly Property PreviousCO2emissionsM2() As Double
            Get
                Dim m As Double = 0
                Select Case SelectedIndex
                    ' The Case lists of the three Previous CO2 properties must stay in step. If
                    ' they differ, figures read at one index come from different slots.
                    Case 0 : m = Me.Current_CO2emissionsM2
                    Case 1 : m = Me.A_CO2emissionsM2
                    Case 2 : m = Me.B_CO2emissionsM2
                    Case 3 : m = Me.C_CO2emissionsM2
                    Case 4 : m = Me.D_CO2emissionsM2
                    Case 5 : m = Me.E_CO2emissionsM2
                    Case 6 : m = Me.F_CO2emissionsM2
                    Case 7 : m = Me.G_CO2emissionsM2
                    Case 8 : m = Me.H_CO2emissionsM2
                    Case 9 : m = Me.I_CO2emissionsM2
                    Case 10 : m = Me.J_CO2emissionsM2
                    Case 11 : m = Me.K_CO2emissionsM2
                    Case 12 : m = Me.L_CO2emissionsM2
                    Case 13 : m = Me.M_CO2emissionsM2
                    Case 14 : m = Me.N_CO2emissionsM2
                    Case 15 : m = Me.O_CO2emissionsM2
                    Case 16 : m = Me.P_CO2emissionsM2
                    Case 17 : m = Me.Q_CO2emissionsM2
                    Case 18 : m = Me.R_CO2emissionsM2
                    Case 19 : m = Me.S_CO2emissionsM2
                    Case 20 : m = Me.T_CO2emissionsM2
                    Case 21 : m = Me.U_CO2emissionsM2
                End Select
                Return m
            End Get
        End Property
        ''' <summary>
        ''' Uses the same one-back mapping over the CO2emissionsD fields. With SelectedIndex = 2 it
        ''' returns B_CO2emissionsD, while CO2reductionD at that index addresses C_CO2reductionD, so
        ''' one index pairs slot C's reduction with slot B's emissions.
        ''' </summary>
        Public ReadOnly Property PreviousCO2emissionsD() As Double
            Get
                Dim m As Double = 0
                Select Case SelectedIndex
                    Case 0 : m = Me.Current_CO2emissionsD
                    Case 1 : m = Me.A_CO2emissionsD
                    Case 2 : m = Me.B_CO2emissionsD
                    Case 3 : m = Me.C_CO2emissionsD
                    Case 4 : m = Me.D_CO2emissionsD
                    Case 5 : m = Me.E_CO2emissionsD
                    Case 6 : m = Me.F_CO2emissionsD
                    Case 7 : m = Me.G_CO2emissionsD
                    Case 8 : m = Me.H_CO2emissionsD
                    Case 9 : m = Me.I_CO2emissionsD
                    Case 10 : m = Me.J_CO2emissionsD
                    Case 11 : m = Me.K_CO2emissionsD
                    Case 12 : m = Me.L_CO2emissionsD
                    Case 13 : m = Me.M_CO2emissionsD
                    Case 14 : m = Me.N_CO2emissionsD
                    Case 15 : m = Me.O_CO2emissionsD
                    Case 16 : m = Me.P_CO2emissionsD
                    Case 17 : m = Me.Q_CO2emissionsD
                    Case 18 : m = Me.R_CO2emissionsD
                    Case 19 : m = Me.S_CO2emissionsD
                    Case 20 : m = Me.T_CO2emissionsD
                    Case 21 : m = Me.U_CO2emissionsD
                End Select
                Return m
            End Get
        End Property
        ''' <summary>
        ''' Reads or writes the EnergyCost field of the selected slot, A at index 0 through V at
        ''' index 21. PreviousEnergyCost reads the same fields shifted by one slot. Writing 150 at
        ''' SelectedIndex = 2 stores C_EnergyCost = 150, and after moving to SelectedIndex = 3,
        ''' PreviousEnergyCost returns that 150.
        ''' </summary>
        Public Property EnergyCost() As Double
            Get
                ' Returns 0 for any index without a Case, as in the setter's missing cases, where
                ' nothing is stored.
                Dim m As Double = 0
                Select Case SelectedIndex
                    Case 0 : m = Me.A_EnergyCost
                    Case 1 : m = Me.B_EnergyCost
                    Case 2 : m = Me.C_EnergyCost
                    Case 3 : m = Me.D_EnergyCost
                    Case 4 : m = Me.E_EnergyCost
                    Case 5 : m = Me.F_EnergyCost
                    Case 6 : m = Me.G_EnergyCost
                    Case 7 : m = Me.H_EnergyCost
                    Case 8 : m = Me.I_EnergyCost
                    Case 9 : m = Me.J_EnergyCost
                    Case 10 : m = Me.K_EnergyCost
                    Case 11 : m = Me.L_EnergyCost
                    Case 12 : m = Me.M_EnergyCost
                    Case 13 : m = Me.N_EnergyCost
                    Case 14 : m = Me.O_EnergyCost
                    Case 15 : m = Me.P_EnergyCost
                    Case 16 : m = Me.Q_EnergyCost
                    Case 17 : m = Me.R_EnergyCost
                    Case 18 : m = Me.S_EnergyCost
                    Case 19 : m = Me.T_EnergyCost
                    Case 20 : m = Me.U_EnergyCost
                    Case 21 : m = Me.V_EnergyCost
                End Select
                Return m
            End Get
            Set(ByVal value As Double)
                ' The setter's Case list matches the getter's exactly, and the two must change
                ' together; otherwise a value written at one index would be read back from a
                ' different field.
                Select Case SelectedIndex
                    Case 0 : Me.A_EnergyCost = value
                    Case 1 : Me.B_EnergyCost = value
                    Case 2 : Me.C_EnergyCost = value
                    Case 3 : Me.D_EnergyCost = value
                    Case 4 : Me.E_EnergyCost = value
                    Case 5 : Me.F_EnergyCost = value
                    Case 6 : Me.G_EnergyCost = value
                    Case 7 : Me.H_EnergyCost = value
                    Case 8 : Me.I_EnergyCost = value
                    Case 9 : Me.J_EnergyCost = value
                    Case 10 : Me.K_EnergyCost = value
                    Case 11 : Me.L_EnergyCost = value
                    Case 12 : Me.M_EnergyCost = value
                    Case 13 : Me.N_EnergyCost = value
                    Case 14 : Me.O_EnergyCost = value
                    Case 15 : Me.P_EnergyCost = value
                    Case 16 : Me.Q_EnergyCost = value
                    Case 17 : Me.R_EnergyCost = value
                    Case 18 : Me.S_EnergyCost = value
                    Case 19 : Me.T_EnergyCost = value
                    Case 20 : Me.U_EnergyCost = value
                    Case 21 : Me.V_EnergyCost = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Uses the same slot mapping as EnergyCost over the EnergyCostM2 fields, and
        ''' PreviousEnergyCostM2 at index k+1 reads what is written here at index k.
        ''' </summary>
        Public Property EnergyCostM2() As Double
            Get
                Dim m As Double = 0
                Select Case SelectedIndex
                    Case 0 : m = Me.A_EnergyCostM2
                    Case 1 : m = Me.B_EnergyCostM2
                    Case 2 : m = Me.C_EnergyCostM2
                    Case 3 : m = Me.D_EnergyCostM2
                    Case 4 : m = Me.E_EnergyCostM2
                    Case 5 : m = Me.F_EnergyCostM2
                    Case 6 : m = Me.G_EnergyCostM2
                    Case 7 : m = Me.H_EnergyCostM2
                    Case 8 : m = Me.I_EnergyCostM2
                    Case 9 : m = Me.J_EnergyCostM2
                    Case 10 : m = Me.K_EnergyCostM2
                    Case 11 : m = Me.L_EnergyCostM2
                    Case 12 : m = Me.M_EnergyCostM2
                    Case 13 : m = Me.N_EnergyCostM2
                    Case 14 : m = Me.O_EnergyCostM2
                    Case 15 : m = Me.P_EnergyCostM2
                    Case 16 : m = Me.Q_EnergyCostM2
                    Case 17 : m = Me.R_EnergyCostM2
                    Case 18 : m = Me.S_EnergyCostM2
                    Case 19 : m = Me.T_EnergyCostM2
                    Case 20 : m = Me.U_EnergyCostM2
                    Case 21 : m = Me.V_EnergyCostM2
                End Select
                Return m
            End Get
            Set(ByVal value As Double)
                ' An index outside 0 to 21 drops the write with no error, as in the other setters.
                Select Case SelectedIndex
                    Case 0 : Me.A_EnergyCostM2 = value
                    Case 1 : Me.B_EnergyCostM2 = value
                    Case 2 : Me.C_EnergyCostM2 = value
                    Case 3 : Me.D_EnergyCostM2 = value
                    Case 4 : Me.E_EnergyCostM2 = value
                    Case 5 : Me.F_EnergyCostM2 = value
                    Case 6 : Me.G_EnergyCostM2 = value
                    Case 7 : Me.H_EnergyCostM2 = value
                    Case 8 : Me.I_EnergyCostM2 = value
                    Case 9 : Me.J_EnergyCostM2 = value
                    Case 10 : Me.K_EnergyCostM2 = value
                    Case 11 : Me.L_EnergyCostM2 = value
                    Case 12 : Me.M_EnergyCostM2 = value
                    Case 13 : Me.N_EnergyCostM2 = value
                    Case 14 : Me.O_EnergyCostM2 = value
                    Case 15 : Me.P_EnergyCostM2 = value
                    Case 16 : Me.Q_EnergyCostM2 = value
                    Case 17 : Me.R_EnergyCostM2 = value
                    Case 18 : Me.S_EnergyCostM2 = value
                    Case 19 : Me.T_EnergyCostM2 = value
                    Case 20 : Me.U_EnergyCostM2 = value
                    Case 21 : Me.V_EnergyCostM2 = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Uses the same slot mapping over the EnergyCostD fields: SelectedIndex = 12 reads and
        ''' writes M_EnergyCostD. PreviousEnergyCostD lags this property by one slot.
        ''' </summary>
        Public Property EnergyCostD() As Double
            Get
                Dim m As Double = 0
                Select Case SelectedIndex
                    Case 0 : m = Me.A_EnergyCostD
                    Case 1 : m = Me.B_EnergyCostD
                    Case 2 : m = Me.C_EnergyCostD
                    Case 3 : m = Me.D_EnergyCostD
                    Case 4 : m = Me.E_EnergyCostD
                    Case 5 : m = Me.F_EnergyCostD
                    Case 6 : m = Me.G_EnergyCostD
                    Case 7 : m = Me.H_EnergyCostD
                    Case 8 : m = Me.I_EnergyCostD
                    Case 9 : m = Me.J_EnergyCostD
                    Case 10 : m = Me.K_EnergyCostD
                    Case 11 : m = Me.L_EnergyCostD
                    Case 12 : m = Me.M_EnergyCostD
                    Case 13 : m = Me.N_EnergyCostD
                    Case 14 : m = Me.O_EnergyCostD
                    Case 15 : m = Me.P_EnergyCostD
                    Case 16 : m = Me.Q_EnergyCostD
                    Case 17 : m = Me.R_EnergyCostD
                    Case 18 : m = Me.S_EnergyCostD
                    Case 19 : m = Me.T_EnergyCostD
                    Case 20 : m = Me.U_EnergyCostD
                    Case 21 : m = Me.V_EnergyCostD
                End Select
                Return m
            End Get
            Set(ByVal value As Double)
                Select Case SelectedIndex
                    Case 0 : Me.A_EnergyCostD = value
                    Case 1 : Me.B_EnergyCostD = value
                    Case 2 : Me.C_EnergyCostD = value
                    Case 3 : Me.D_EnergyCostD = value
                    Case 4 : Me.E_EnergyCostD = value
                    Case 5 : Me.F_EnergyCostD = value
                    Case 6 : Me.G_EnergyCostD = value
                    Case 7 : Me.H_EnergyCostD = value
                    Case 8 : Me.I_EnergyCostD = value
                    Case 9 : Me.J_EnergyCostD = value
                    Case 10 : Me.K_EnergyCostD = value
                    Case 11 : Me.L_EnergyCostD = value
                    Case 12 : Me.M_EnergyCostD = value
                    Case 13 : Me.N_EnergyCostD = value
                    Case 14 : Me.O_EnergyCostD = value
                    Case 15 : Me.P_EnergyCostD = value
                    Case 16 : Me.Q_EnergyCostD = value
                    Case 17 : Me.R_EnergyCostD = value
                    Case 18 : Me.S_EnergyCostD = value
                    Case 19 : Me.T_EnergyCostD = value
                    Case 20 : Me.U_EnergyCostD = value
                    Case 21 : Me.V_EnergyCostD = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Reads or writes the CostSaving field of the selected slot, A at index 0 through V at
        ''' index 21. Nothing is computed here; the getter returns whatever value the slot's field
        ''' holds.
        ''' </summary>
        Public Property CostSaving() As Double
            Get
                Dim m As Double = 0
                Select Case SelectedIndex
                    Case 0 : m = Me.A_CostSaving
                    Case 1 : m = Me.B_CostSaving
                    Case 2 : m = Me.C_CostSaving
                    Case 3 : m = Me.D_CostSaving
                    Case 4 : m = Me.E_CostSaving
                    Case 5 : m = Me.F_CostSaving
                    Case 6 : m = Me.G_CostSaving
                    Case 7 : m = Me.H_CostSaving
                    Case 8 : m = Me.I_CostSaving
                    Case 9 : m = Me.J_CostSaving
                    Case 10 : m = Me.K_CostSaving
                    Case 11 : m = Me.L_CostSaving
                    Case 12 : m = Me.M_CostSaving
                    Case 13 : m = Me.N_CostSaving
                    Case 14 : m = Me.O_CostSaving
                    Case 15 : m = Me.P_CostSaving
                    Case 16 : m = Me.Q_CostSaving
                    Case 17 : m = Me.R_CostSaving
                    Case 18 : m = Me.S_CostSaving
                    Case 19 : m = Me.T_CostSaving
                    Case 20 : m = Me.U_CostSaving
                    Case 21 : m = Me.V_CostSaving
                End Select
                Return m
            End Get
            Set(ByVal value As Double)
                ' Writes only this one field for the selected slot. The same slot's CostSavingM2
                ' and CostSavingD values are untouched and must be set through their own
                ' properties.
                Select Case SelectedIndex
                    Case 0 : Me.A_CostSaving = value
                    Case 1 : Me.B_CostSaving = value
                    Case 2 : Me.C_CostSaving = value
                    Case 3 : Me.D_CostSaving = value
                    Case 4 : Me.E_CostSaving = value
                    Case 5 : Me.F_CostSaving = value
                    Case 6 : Me.G_CostSaving = value
                    Case 7 : Me.H_CostSaving = value
                    Case 8 : Me.I_CostSaving = value
                    Case 9 : Me.J_CostSaving = value
                    Case 10 : Me.K_CostSaving = value
                    Case 11 : Me.L_CostSaving = value
                    Case 12 : Me.M_CostSaving = value
                    Case 13 : Me.N_CostSaving = value
                    Case 14 : Me.O_CostSaving = value
                    Case 15 : Me.P_CostSaving = value
                    Case 16 : Me.Q_CostSaving = value
                    Case 17 : Me.R_CostSaving = value
                    Case 18 : Me.S_CostSaving = value
                    Case 19 : Me.T_CostSaving = value
                    Case 20 : Me.U_CostSaving = value
                    Case 21 : Me.V_CostSaving = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Uses the same slot mapping over the CostSavingM2 fields; for example, SelectedIndex = 5
        ''' targets F_CostSavingM2.
        ''' </summary>
        Public Property CostSavingM2() As Double
            Get
                Dim m As Double = 0
                Select Case SelectedIndex
                    Case 0 : m = Me.A_CostSavingM2
                    Case 1 : m = Me.B_CostSavingM2
                    Case 2 : m = Me.C_CostSavingM2
                    Case 3 : m = Me.D_CostSavingM2
                    Case 4 : m = Me.E_CostSavingM2
                    Case 5 : m = Me.F_CostSavingM2
                    Case 6 : m = Me.G_CostSavingM2
                    Case 7 : m = Me.H_CostSavingM2
                    Case 8 : m = Me.I_CostSavingM2
                    Case 9 : m = Me.J_CostSavingM2
                    Case 10 : m = Me.K_CostSavingM2
                    Case 11 : m = Me.L_CostSavingM2
                    Case 12 : m = Me.M_CostSavingM2
                    Case 13 : m = Me.N_CostSavingM2
                    Case 14 : m = Me.O_CostSavingM2
                    Case 15 : m = Me.P_CostSavingM2
                    Case 16 : m = Me.Q_CostSavingM2
                    Case 17 : m = Me.R_CostSavingM2
                    Case 18 : m = Me.S_CostSavingM2
                    Case 19 : m = Me.T_CostSavingM2
                    Case 20 : m = Me.U_CostSavingM2
                    Case 21 : m = Me.V_CostSavingM2
                End Select
                Return m
            End Get
            Set(ByVal value As Double)
                Select Case SelectedIndex
                    Case 0 : Me.A_CostSavingM2 = value
                    Case 1 : Me.B_CostSavingM2 = value
                    Case 2 : Me.C_CostSavingM2 = value
                    Case 3 : Me.D_CostSavingM2 = value
                    Case 4 : Me.E_CostSavingM2 = value
                    Case 5 : Me.F_CostSavingM2 = value
                    Case 6 : Me.G_CostSavingM2 = value
                    Case 7 : Me.H_CostSavingM2 = value
                    Case 8 : Me.I_CostSavingM2 = value
                    Case 9 : Me.J_CostSavingM2 = value
                    Case 10 : Me.K_CostSavingM2 = value
                    Case 11 : Me.L_CostSavingM2 = value
                    Case 12 : Me.M_CostSavingM2 = value
                    Case 13 : Me.N_CostSavingM2 = value
                    Case 14 : Me.O_CostSavingM2 = value
                    Case 15 : Me.P_CostSavingM2 = value
                    Case 16 : Me.Q_CostSavingM2 = value
                    Case 17 : Me.R_CostSavingM2 = value
                    Case 18 : Me.S_CostSavingM2 = value
                    Case 19 : Me.T_CostSavingM2 = value
                    Case 20 : Me.U_CostSavingM2 = value
                    Case 21 : Me.V_CostSavingM2 = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Uses the same slot mapping over the CostSavingD fields: SelectedIndex = 20 targets
        ''' U_CostSavingD and 21 targets V_CostSavingD.
        ''' </summary>
        Public Property CostSavingD() As Double
            Get
                Dim m As Double = 0
                Select Case SelectedIndex
                    Case 0 : m = Me.A_CostSavingD
                    Case 1 : m = Me.B_CostSavingD
                    Case 2 : m = Me.C_CostSavingD
                    Case 3 : m = Me.D_CostSavingD
                    Case 4 : m = Me.E_CostSavingD
                    Case 5 : m = Me.F_CostSavingD
                    Case 6 : m = Me.G_CostSavingD
                    Case 7 : m = Me.H_CostSavingD
                    Case 8 : m = Me.I_CostSavingD
                    Case 9 : m = Me.J_CostSavingD
                    Case 10 : m = Me.K_CostSavingD
                    Case 11 : m = Me.L_CostSavingD
                    Case 12 : m = Me.M_CostSavingD
                    Case 13 : m = Me.N_CostSavingD
                    Case 14 : m = Me.O_CostSavingD
                    Case 15 : m = Me.P_CostSavingD
                    Case 16 : m = Me.Q_CostSavingD
                    Case 17 : m = Me.R_CostSavingD
                    Case 18 : m = Me.S_CostSavingD
                    Case 19 : m = Me.T_CostSavingD
                    Case 20 : m = Me.U_CostSavingD
                    Case 21 : m = Me.V_CostSavingD
                End Select
                Return m
            End Get
            Set(ByVal value As Double)
                Select Case SelectedIndex
                    Case 0 : Me.A_CostSavingD = value
                    Case 1 : Me.B_CostSavingD = value
                    Case 2 : Me.C_CostSavingD = value
                    Case 3 : Me.D_CostSavingD = value
                    Case 4 : Me.E_CostSavingD = value
                    Case 5 : Me.F_CostSavingD = value
                    Case 6 : Me.G_CostSavingD = value
                    Case 7 : Me.H_CostSavingD = value
                    Case 8 : Me.I_CostSavingD = value
                    Case 9 : Me.J_CostSavingD = value
                    Case 10 : Me.K_CostSavingD = value
                    Case 11 : Me.L_CostSavingD = value
                    Case 12 : Me.M_CostSavingD = value
                    Case 13 : Me.N_CostSavingD = value
                    Case 14 : Me.O_CostSavingD = value
                    Case 15 : Me.P_CostSavingD = value
                    Case 16 : Me.Q_CostSavingD = value
                    Case 17 : Me.R_CostSavingD = value
                    Case 18 : Me.S_CostSavingD = value
                    Case 19 : Me.T_CostSavingD = value
                    Case 20 : Me.U_CostSavingD = value
                    Case 21 : Me.V_CostSavingD = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Read-only view of the EnergyCost field one slot before the selected one, with
        ''' Current_EnergyCost placed before slot A. For every index from 1 to 21 it equals what
        ''' EnergyCost returns at the index one lower: at SelectedIndex = 6 it reads F_EnergyCost,
        ''' which EnergyCost reads at SelectedIndex = 5. Comparing EnergyCost with
        ''' PreviousEnergyCost at one index therefore compares a slot with the slot before it,
        ''' without changing SelectedIndex.
        ''' </summary>
        Public ReadOnly Property PreviousEnergyCost() As Double
            Get
                Dim m As Double = 0
                Select Case SelectedIndex
                    ' Index 0 is the only case that reads a field outside the lettered slots.
                    Case 0 : m = Me.Current_EnergyCost
                    Case 1 : m = Me.A_EnergyCost
                    Case 2 : m = Me.B_EnergyCost
                    Case 3 : m = Me.C_EnergyCost
                    Case 4 : m = Me.D_EnergyCost
                    Case 5 : m = Me.E_EnergyCost
                    Case 6 : m = Me.F_EnergyCost
                    Case 7 : m = Me.G_EnergyCost
                    Case 8 : m = Me.H_EnergyCost
                    Case 9 : m = Me.I_EnergyCost
                    Case 10 : m = Me.J_EnergyCost
                    Case 11 : m = Me.K_EnergyCost
                    Case 12 : m = Me.L_EnergyCost
                    Case 13 : m = Me.M_EnergyCost
                    Case 14 : m = Me.N_EnergyCost
                    Case 15 : m = Me.O_EnergyCost
                    Case 16 : m = Me.P_EnergyCost
                    Case 17 : m = Me.Q_EnergyCost
                    Case 18 : m = Me.R_EnergyCost
                    Case 19 : m = Me.S_EnergyCost
                    Case 20 : m = Me.T_EnergyCost
                    ' Ends at U; no index reads V_EnergyCost as a predecessor.
                    Case 21 : m = Me.U_EnergyCost
                End Select
                Return m
            End Get
        End Property
        ''' <summary>
        ''' Uses the same one-back mapping over the EnergyCostM2 fields: index 0 reads
        ''' Current_EnergyCostM2, and index 21 reads U_EnergyCostM2, the field EnergyCostM2
        ''' addresses at index 20.
        ''' </summary>
        Public ReadOnly Property PreviousEnergyCostM2() As Double
            Get
                Dim m As Double = 0
                Select Case SelectedIndex
                    Case 0 : m = Me.Current_EnergyCostM2
                    Case 1 : m = Me.A_EnergyCostM2
                    Case 2 : m = Me.B_EnergyCostM2
                    Case 3 : m = Me.C_EnergyCostM2
                    Case 4 : m = Me.D_EnergyCostM2
                    Case 5 : m = Me.E_EnergyCostM2
                    Case 6 : m = Me.F_EnergyCostM2
                    Case 7 : m = Me.G_EnergyCostM2
                    Case 8 : m = Me.H_EnergyCostM2
                    Case 9 : m = Me.I_EnergyCostM2
                    Case 10 : m = Me.J_EnergyCostM2
                    Case 11 : m = Me.K_EnergyCostM2
                    Case 12 : m = Me.L_EnergyCostM2
                    Case 13 : m = Me.M_EnergyCostM2
                    Case 14 : m = Me.N_EnergyCostM2
                    Case 15 : m = Me.O_EnergyCostM2
                    Case 16 : m = Me.P_EnergyCostM2
                    Case 17 : m = Me.Q_EnergyCostM2
                    Case 18 : m = Me.R_EnergyCostM2
                    Case 19 : m = Me.S_EnergyCostM2
                    Case 20 : m = Me.T_EnergyCostM2
                    Case 21 : m = Me.U_EnergyCostM2
                End Select
                Return m
            End Get
        End Property
        ''' <summary>
        ''' Uses the same one-back mapping over the EnergyCostD fields. At SelectedIndex = 1 it
        ''' returns A_EnergyCostD, the value EnergyCostD holds at index 0; at index 0 it returns
        ''' Current_EnergyCostD.
        ''' </summary>
        Public ReadOnly Property PreviousEnergyCostD() As Double
            Get
                Dim m As Double = 0
                Select Case SelectedIndex
                    Case 0 : m = Me.Current_EnergyCostD
                    Case 1 : m = Me.A_EnergyCostD
                    Case 2 : m = Me.B_EnergyCostD
                    Case 3 : m = Me.C_EnergyCostD
                    Case 4 : m = Me.D_EnergyCostD
                    Case 5 : m = Me.E_EnergyCostD
                    Case 6 : m = Me.F_EnergyCostD
                    Case 7 : m = Me.G_EnergyCostD
                    Case 8 : m = Me.H_EnergyCostD
                    Case 9 : m = Me.I_EnergyCostD
                    Case 10 : m = Me.J_EnergyCostD
                    Case 11 : m = Me.K_EnergyCostD
                    Case 12 : m = Me.L_EnergyCostD
                    Case 13 : m = Me.M_EnergyCostD
                    Case 14 : m = Me.N_EnergyCostD
                    Case 15 : m = Me.O_EnergyCostD
                    Case 16 : m = Me.P_EnergyCostD
                    Case 17 : m = Me.Q_EnergyCostD
                    Case 18 : m = Me.R_EnergyCostD
                    Case 19 : m = Me.S_EnergyCostD
                    Case 20 : m = Me.T_EnergyCostD
                    Case 21 : m = Me.U_EnergyCostD
                End Select
                ' Returns 0 for an index outside 0 to 21, so at such an index both EnergyCostD and
                ' this property read 0 and their difference is zero.
                Return m
            End Get
        End Property

    End Structure

End Class
