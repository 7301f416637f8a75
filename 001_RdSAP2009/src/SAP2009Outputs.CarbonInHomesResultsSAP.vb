' Holds one run's carbon-in-homes results: dataset identity and counts, base totals split by end
' use with per-dwelling and per-square-metre forms, the current, potential and enhanced figures,
' and a bank of per-improvement slots. Init sets every value to zero or an empty string, then
' steps SelectedIndex from 0 to NoOfImprovements so that the indexed properties clear one slot per
' pass. Those properties send each read and write to the lettered field, A_ through V_, that
' SelectedIndex names, so callers must set the index first. PreviousSAPvalue reads one slot
' behind. Option Compare Text makes string comparisons in this file ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class SAP2009Outputs
	Inherits SAP2009Calculations

#Region "Carbon In Homes: Global Variables - Results"

	Partial Public Structure sCarbonInHomes_Results

		''' <summary>
		''' Returns the structure to a blank state. When fUseTotalDwellingsSelected is True, each
		''' slot keeps its affected and selected counts and property-code strings, and only the
		''' result figures are cleared. When it is False, those are cleared as well. For example,
		''' with A_SelectedCount at 40, Init(True) leaves it at 40 while A_SAPvalue drops to 0, and
		''' Init(False) sets both to 0. Because this is a structure, Init changes only the instance
		''' it is called on, not copies taken earlier.
		''' </summary>
		Public Sub Init(ByVal fUseTotalDwellingsSelected As Boolean)

            ' Identity and tally fields start at zero, at empty strings or at today's date, and
            ' each count is cleared together with its matching property-code list.
            ProjectCode = 0
            DatasetType = ""
            DatasetName = ""
            ' Today gives the system date with the time of day at midnight, so DatasetDate carries
            ' no time component unless something assigns it later.
            DatasetDate = Today
            TotalCount = 0
            ' The code lists start as an empty string rather than Nothing, so string members can
            ' be called on them straight after Init.
            TotalPropertyCodes = ""
            ErrorCount = 0
            ErrorPropertyCodes = ""

            'Results Tables
            'Base Data
            CO2emissionsHeating = 0
            ' Heating, water, cooling and lighting each carry a CO2, cost and primary-energy
            ' figure. All twelve base values are zeroed, so nothing from an earlier use of this
            ' structure survives into the new totals.
            CO2emissionsWater = 0
            CO2emissionsCooling = 0
            CO2emissionsLighting = 0
            EnergyCostHeating = 0
            EnergyCostWater = 0
            EnergyCostCooling = 0
            EnergyCostLighting = 0
            PrimaryEnergyHeating = 0
            PrimaryEnergyWater = 0
            PrimaryEnergyCooling = 0
            PrimaryEnergyLighting = 0
            'Average/dwelling
            CO2emissionsHeatingD = 0
            ' The D set matches the base set one for one: the same four end uses and the same
            ' three measures.
            CO2emissionsWaterD = 0
            CO2emissionsCoolingD = 0
            CO2emissionsLightingD = 0
            EnergyCostHeatingD = 0
            EnergyCostWaterD = 0
            EnergyCostCoolingD = 0
            EnergyCostLightingD = 0
            PrimaryEnergyHeatingD = 0
            PrimaryEnergyWaterD = 0
            PrimaryEnergyCoolingD = 0
            PrimaryEnergyLightingD = 0
            'Average/m2
            CO2emissionsHeatingM2 = 0
            ' The M2 set follows the same twelve-field pattern as the base and D sets, so a new
            ' end use needs a field in all three lists.
            CO2emissionsWaterM2 = 0
            CO2emissionsCoolingM2 = 0
            CO2emissionsLightingM2 = 0
            EnergyCostHeatingM2 = 0
            EnergyCostWaterM2 = 0
            EnergyCostCoolingM2 = 0
            EnergyCostLightingM2 = 0
            PrimaryEnergyHeatingM2 = 0
            PrimaryEnergyWaterM2 = 0
            PrimaryEnergyCoolingM2 = 0
            PrimaryEnergyLightingM2 = 0

            ' The current-state block pairs each numeric score with its band string. The bands
            ' reset to an empty string and every number resets to 0. The totals again come in
            ' plain, M2 and D forms.
            Current_SAPvalue = 0
            Current_SAPrating = 0
            Current_SAPband = ""
            Current_EIvalue = 0
            Current_EIrating = 0
            Current_EIband = ""
            Current_CO2emissions = 0
            Current_EnergyCost = 0
            Current_PrimaryEnergy = 0
            Current_CO2emissionsM2 = 0
            Current_EnergyCostM2 = 0
            Current_PrimaryEnergyM2 = 0
            Current_CO2emissionsD = 0
            Current_EnergyCostD = 0
            Current_PrimaryEnergyD = 0

            ' The potential block carries the same figures as the current block, plus change,
            ' reduction and saving fields, each also in plain, M2 and D forms.
            Potential_SAPvalue = 0
            Potential_SAPrating = 0
            Potential_SAPband = ""
            Potential_EIvalue = 0
            Potential_EIrating = 0
            Potential_EIband = ""
            Potential_CO2emissions = 0
            Potential_CO2reduction = 0
            Potential_SAPchange = 0
            Potential_EIchange = 0
            Potential_EnergyCost = 0
            Potential_CostSaving = 0
            Potential_PrimaryEnergy = 0
            Potential_PEreduction = 0
            Potential_CO2emissionsM2 = 0
            Potential_EnergyCostM2 = 0
            Potential_PrimaryEnergyM2 = 0
            Potential_CO2reductionM2 = 0
            Potential_CostSavingM2 = 0
            Potential_PEreductionM2 = 0
            Potential_CO2emissionsD = 0
            Potential_EnergyCostD = 0
            Potential_PrimaryEnergyD = 0
            Potential_CO2reductionD = 0
            Potential_CostSavingD = 0
            Potential_PEreductionD = 0

            ' Enhanced matches Potential field for field, twenty-six values each, so a change to
            ' one block's field list needs the same change here to keep them in step.
            Enhanced_SAPvalue = 0
            Enhanced_SAPrating = 0
            Enhanced_SAPband = ""
            Enhanced_EIvalue = 0
            Enhanced_EIrating = 0
            Enhanced_EIband = ""
            Enhanced_CO2emissions = 0
            Enhanced_CO2reduction = 0
            Enhanced_SAPchange = 0
            Enhanced_EIchange = 0
            Enhanced_EnergyCost = 0
            Enhanced_CostSaving = 0
            Enhanced_PrimaryEnergy = 0
            Enhanced_PEreduction = 0
            Enhanced_CO2emissionsM2 = 0
            Enhanced_EnergyCostM2 = 0
            Enhanced_PrimaryEnergyM2 = 0
            Enhanced_CO2reductionM2 = 0
            Enhanced_CostSavingM2 = 0
            Enhanced_PEreductionM2 = 0
            Enhanced_CO2emissionsD = 0
            Enhanced_EnergyCostD = 0
            Enhanced_PrimaryEnergyD = 0
            Enhanced_CO2reductionD = 0
            Enhanced_CostSavingD = 0
            Enhanced_PEreductionD = 0

            'Indexed Variables
            SelectedIndex = 0
            ' SelectedIndex itself is the loop counter, so each pass points every indexed property
            ' at one slot and the assignments below clear that slot. With NoOfImprovements = 3 the
            ' passes clear slots A to D, and the loop leaves SelectedIndex at 4, one past the last
            ' slot. Callers must therefore set SelectedIndex again before reading any indexed
            ' property. A negative NoOfImprovements runs no pass. Values above 21 add passes that
            ' the shown properties ignore, since they have no slot past V.
            For SelectedIndex = 0 To NoOfImprovements
                ' Only the four selection members are guarded by the flag. With True, the slot's
                ' counts and code lists survive the reset untouched.
                If Not fUseTotalDwellingsSelected Then
                    AffectedCount = 0
                    AffectedPropertyCodes = ""
                    SelectedCount = 0
                    SelectedPropertyCodes = ""
                End If
                ' Every result figure in the slot is cleared whatever the flag, so a slot whose
                ' selection was kept still starts its results from zero.
                CO2emissions = 0
                CO2reduction = 0
                EnergyCost = 0
                CostSaving = 0
                ' SAPvalue, SAPrating and SAPband go through the properties below and land in the
                ' lettered field for the current pass, for instance B_SAPvalue on the pass where
                ' SelectedIndex is 1.
                SAPvalue = 0
                SAPrating = 0
                SAPband = ""
                EIvalue = 0
                EIrating = 0
                EIband = ""
                IndicativeCost = 0
                Payback = 0
                PrimaryEnergy = 0
                PEreduction = 0
                CO2emissionsM2 = 0
                EnergyCostM2 = 0
                PrimaryEnergyM2 = 0
                CO2reductionM2 = 0
                CostSavingM2 = 0
                PEreductionM2 = 0
                CO2emissionsD = 0
                EnergyCostD = 0
                PrimaryEnergyD = 0
                CO2reductionD = 0
                CostSavingD = 0
                PEreductionD = 0
            Next

        End Sub

        ''' <summary>
        ''' Exposes one of twenty-two lettered counts, A_AffectedCount to V_AffectedCount, as a
        ''' single value chosen by SelectedIndex 0 to 21. The same dispatch shape repeats in every
        ''' indexed property below, so adding a slot means adding a Case to each getter and each
        ''' setter.
        ''' </summary>
        Public Property AffectedCount() As Integer
            'The Strategy Index is the value of the current Strategy
            'used by the model run/calc functs
            Get
                ' The default of 0 is what the getter returns when SelectedIndex falls outside 0
                ' to 21, because the Select has no Case Else. For example, it returns 0 at index
                ' 22, which is where Init leaves the index when NoOfImprovements is 21.
                AffectedCount = 0
                Select Case SelectedIndex
                    Case 0 : AffectedCount = A_AffectedCount
                    Case 1 : AffectedCount = B_AffectedCount
                    Case 2 : AffectedCount = C_AffectedCount
                    Case 3 : AffectedCount = D_AffectedCount
                    Case 4 : AffectedCount = E_AffectedCount
                    Case 5 : AffectedCount = F_AffectedCount
                    Case 6 : AffectedCount = G_AffectedCount
                    Case 7 : AffectedCount = H_AffectedCount
                    Case 8 : AffectedCount = I_AffectedCount
                    Case 9 : AffectedCount = J_AffectedCount
                    Case 10 : AffectedCount = K_AffectedCount
                    Case 11 : AffectedCount = L_AffectedCount
                    Case 12 : AffectedCount = M_AffectedCount
                    Case 13 : AffectedCount = N_AffectedCount
                    Case 14 : AffectedCount = O_AffectedCount
                    Case 15 : AffectedCount = P_AffectedCount
                    Case 16 : AffectedCount = Q_AffectedCount
                    Case 17 : AffectedCount = R_AffectedCount
                    Case 18 : AffectedCount = S_AffectedCount
                    Case 19 : AffectedCount = T_AffectedCount
                    Case 20 : AffectedCount = U_AffectedCount
                    Case 21 : AffectedCount = V_AffectedCount
                End Select
            End Get
            Set(ByVal Value As Integer)
                ' With no Case Else, a write while SelectedIndex is outside 0 to 21 is discarded
                ' without any error, so the value cannot be read back afterwards.
                Select Case SelectedIndex
                    Case 0 : A_AffectedCount = Value
                    Case 1 : B_AffectedCount = Value
                    Case 2 : C_AffectedCount = Value
                    Case 3 : D_AffectedCount = Value
                    Case 4 : E_AffectedCount = Value
                    Case 5 : F_AffectedCount = Value
                    Case 6 : G_AffectedCount = Value
                    Case 7 : H_AffectedCount = Value
                    Case 8 : I_AffectedCount = Value
                    Case 9 : J_AffectedCount = Value
                    Case 10 : K_AffectedCount = Value
                    Case 11 : L_AffectedCount = Value
                    Case 12 : M_AffectedCount = Value
                    Case 13 : N_AffectedCount = Value
                    Case 14 : O_AffectedCount = Value
                    Case 15 : P_AffectedCount = Value
                    Case 16 : Q_AffectedCount = Value
                    Case 17 : R_AffectedCount = Value
                    Case 18 : S_AffectedCount = Value
                    Case 19 : T_AffectedCount = Value
                    Case 20 : U_AffectedCount = Value
                    Case 21 : V_AffectedCount = Value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Uses the same slot dispatch as AffectedCount, applied to the lettered affected
        ''' property-code strings.
        ''' </summary>
        Public Property AffectedPropertyCodes() As String
            'The Strategy Index is the value of the current Strategy
            'used by the model run/calc functs
            Get
                ' Out of range, the getter yields Nothing, not the empty string that Init stores.
                ' The = operator treats Nothing and "" as equal, but a member call such as .Length
                ' on the result would throw.
                AffectedPropertyCodes = Nothing
                Select Case SelectedIndex
                    Case 0 : AffectedPropertyCodes = A_AffectedPropertyCodes
                    Case 1 : AffectedPropertyCodes = B_AffectedPropertyCodes
                    Case 2 : AffectedPropertyCodes = C_AffectedPropertyCodes
                    Case 3 : AffectedPropertyCodes = D_AffectedPropertyCodes
                    Case 4 : AffectedPropertyCodes = E_AffectedPropertyCodes
                    Case 5 : AffectedPropertyCodes = F_AffectedPropertyCodes
                    Case 6 : AffectedPropertyCodes = G_AffectedPropertyCodes
                    Case 7 : AffectedPropertyCodes = H_AffectedPropertyCodes
                    Case 8 : AffectedPropertyCodes = I_AffectedPropertyCodes
                    Case 9 : AffectedPropertyCodes = J_AffectedPropertyCodes
                    Case 10 : AffectedPropertyCodes = K_AffectedPropertyCodes
                    Case 11 : AffectedPropertyCodes = L_AffectedPropertyCodes
                    Case 12 : AffectedPropertyCodes = M_AffectedPropertyCodes
                    Case 13 : AffectedPropertyCodes = N_AffectedPropertyCodes
                    Case 14 : AffectedPropertyCodes = O_AffectedPropertyCodes
                    Case 15 : AffectedPropertyCodes = P_AffectedPropertyCodes
                    Case 16 : AffectedPropertyCodes = Q_AffectedPropertyCodes
                    Case 17 : AffectedPropertyCodes = R_AffectedPropertyCodes
                    Case 18 : AffectedPropertyCodes = S_AffectedPropertyCodes
                    Case 19 : AffectedPropertyCodes = T_AffectedPropertyCodes
                    Case 20 : AffectedPropertyCodes = U_AffectedPropertyCodes
                    Case 21 : AffectedPropertyCodes = V_AffectedPropertyCodes
                End Select
            End Get
            Set(ByVal Value As String)
                ' Out-of-range writes fall through the Select and are dropped, as in
                ' AffectedCount.
                Select Case SelectedIndex
                    Case 0 : A_AffectedPropertyCodes = Value
                    Case 1 : B_AffectedPropertyCodes = Value
                    Case 2 : C_AffectedPropertyCodes = Value
                    Case 3 : D_AffectedPropertyCodes = Value
                    Case 4 : E_AffectedPropertyCodes = Value
                    Case 5 : F_AffectedPropertyCodes = Value
                    Case 6 : G_AffectedPropertyCodes = Value
                    Case 7 : H_AffectedPropertyCodes = Value
                    Case 8 : I_AffectedPropertyCodes = Value
                    Case 9 : J_AffectedPropertyCodes = Value
                    Case 10 : K_AffectedPropertyCodes = Value
                    Case 11 : L_AffectedPropertyCodes = Value
                    Case 12 : M_AffectedPropertyCodes = Value
                    Case 13 : N_AffectedPropertyCodes = Value
                    Case 14 : O_AffectedPropertyCodes = Value
                    Case 15 : P_AffectedPropertyCodes = Value
                    Case 16 : Q_AffectedPropertyCodes = Value
                    Case 17 : R_AffectedPropertyCodes = Value
                    Case 18 : S_AffectedPropertyCodes = Value
                    Case 19 : T_AffectedPropertyCodes = Value
                    Case 20 : U_AffectedPropertyCodes = Value
                    Case 21 : V_AffectedPropertyCodes = Value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' SelectedCount uses the same index-to-letter mapping: with SelectedIndex 4 it reads and
        ''' writes E_SelectedCount.
        ''' </summary>
        Public Property SelectedCount() As Integer
            'The Strategy Index is the value of the current Strategy
            'used by the model run/calc functs
            Get
                ' Starts at 0 so that an index outside 0 to 21 reads as a count of zero.
                SelectedCount = 0
                Select Case SelectedIndex
                    Case 0 : SelectedCount = A_SelectedCount
                    Case 1 : SelectedCount = B_SelectedCount
                    Case 2 : SelectedCount = C_SelectedCount
                    Case 3 : SelectedCount = D_SelectedCount
                    Case 4 : SelectedCount = E_SelectedCount
                    Case 5 : SelectedCount = F_SelectedCount
                    Case 6 : SelectedCount = G_SelectedCount
                    Case 7 : SelectedCount = H_SelectedCount
                    Case 8 : SelectedCount = I_SelectedCount
                    Case 9 : SelectedCount = J_SelectedCount
                    Case 10 : SelectedCount = K_SelectedCount
                    Case 11 : SelectedCount = L_SelectedCount
                    Case 12 : SelectedCount = M_SelectedCount
                    Case 13 : SelectedCount = N_SelectedCount
                    Case 14 : SelectedCount = O_SelectedCount
                    Case 15 : SelectedCount = P_SelectedCount
                    Case 16 : SelectedCount = Q_SelectedCount
                    Case 17 : SelectedCount = R_SelectedCount
                    Case 18 : SelectedCount = S_SelectedCount
                    Case 19 : SelectedCount = T_SelectedCount
                    Case 20 : SelectedCount = U_SelectedCount
                    Case 21 : SelectedCount = V_SelectedCount
                End Select
            End Get
            Set(ByVal Value As Integer)
                ' A write at an unmapped index is dropped, so a later read at that index returns
                ' 0.
                Select Case SelectedIndex
                    Case 0 : A_SelectedCount = Value
                    Case 1 : B_SelectedCount = Value
                    Case 2 : C_SelectedCount = Value
                    Case 3 : D_SelectedCount = Value
                    Case 4 : E_SelectedCount = Value
                    Case 5 : F_SelectedCount = Value
                    Case 6 : G_SelectedCount = Value
                    Case 7 : H_SelectedCount = Value
                    Case 8 : I_SelectedCount = Value
                    Case 9 : J_SelectedCount = Value
                    Case 10 : K_SelectedCount = Value
                    Case 11 : L_SelectedCount = Value
                    Case 12 : M_SelectedCount = Value
                    Case 13 : N_SelectedCount = Value
                    Case 14 : O_SelectedCount = Value
                    Case 15 : P_SelectedCount = Value
                    Case 16 : Q_SelectedCount = Value
                    Case 17 : R_SelectedCount = Value
                    Case 18 : S_SelectedCount = Value
                    Case 19 : T_SelectedCount = Value
                    Case 20 : U_SelectedCount = Value
                    Case 21 : V_SelectedCount = Value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' The selected property codes follow the same mapping. Index 21 reaches
        ''' V_SelectedPropertyCodes, the last slot.
        ''' </summary>
        Public Property SelectedPropertyCodes() As String
            'The Strategy Index is the value of the current Strategy
            'used by the model run/calc functs
            Get
                ' As with the affected codes, an index outside 0 to 21 returns Nothing here rather
                ' than "".
                SelectedPropertyCodes = Nothing
                Select Case SelectedIndex
                    Case 0 : SelectedPropertyCodes = A_SelectedPropertyCodes
                    Case 1 : SelectedPropertyCodes = B_SelectedPropertyCodes
                    Case 2 : SelectedPropertyCodes = C_SelectedPropertyCodes
                    Case 3 : SelectedPropertyCodes = D_SelectedPropertyCodes
                    Case 4 : SelectedPropertyCodes = E_SelectedPropertyCodes
                    Case 5 : SelectedPropertyCodes = F_SelectedPropertyCodes
                    Case 6 : SelectedPropertyCodes = G_SelectedPropertyCodes
                    Case 7 : SelectedPropertyCodes = H_SelectedPropertyCodes
                    Case 8 : SelectedPropertyCodes = I_SelectedPropertyCodes
                    Case 9 : SelectedPropertyCodes = J_SelectedPropertyCodes
                    Case 10 : SelectedPropertyCodes = K_SelectedPropertyCodes
                    Case 11 : SelectedPropertyCodes = L_SelectedPropertyCodes
                    Case 12 : SelectedPropertyCodes = M_SelectedPropertyCodes
                    Case 13 : SelectedPropertyCodes = N_SelectedPropertyCodes
                    Case 14 : SelectedPropertyCodes = O_SelectedPropertyCodes
                    Case 15 : SelectedPropertyCodes = P_SelectedPropertyCodes
                    Case 16 : SelectedPropertyCodes = Q_SelectedPropertyCodes
                    Case 17 : SelectedPropertyCodes = R_SelectedPropertyCodes
                    Case 18 : SelectedPropertyCodes = S_SelectedPropertyCodes
                    Case 19 : SelectedPropertyCodes = T_SelectedPropertyCodes
                    Case 20 : SelectedPropertyCodes = U_SelectedPropertyCodes
                    Case 21 : SelectedPropertyCodes = V_SelectedPropertyCodes
                End Select
            End Get
            Set(ByVal Value As String)
                ' Writes go only to the slot named by SelectedIndex. The other twenty-one code
                ' strings are left as they were.
                Select Case SelectedIndex
                    Case 0 : A_SelectedPropertyCodes = Value
                    Case 1 : B_SelectedPropertyCodes = Value
                    Case 2 : C_SelectedPropertyCodes = Value
                    Case 3 : D_SelectedPropertyCodes = Value
                    Case 4 : E_SelectedPropertyCodes = Value
                    Case 5 : F_SelectedPropertyCodes = Value
                    Case 6 : G_SelectedPropertyCodes = Value
                    Case 7 : H_SelectedPropertyCodes = Value
                    Case 8 : I_SelectedPropertyCodes = Value
                    Case 9 : J_SelectedPropertyCodes = Value
                    Case 10 : K_SelectedPropertyCodes = Value
                    Case 11 : L_SelectedPropertyCodes = Value
                    Case 12 : M_SelectedPropertyCodes = Value
                    Case 13 : N_SelectedPropertyCodes = Value
                    Case 14 : O_SelectedPropertyCodes = Value
                    Case 15 : P_SelectedPropertyCodes = Value
                    Case 16 : Q_SelectedPropertyCodes = Value
                    Case 17 : R_SelectedPropertyCodes = Value
                    Case 18 : S_SelectedPropertyCodes = Value
                    Case 19 : T_SelectedPropertyCodes = Value
                    Case 20 : U_SelectedPropertyCodes = Value
                    Case 21 : V_SelectedPropertyCodes = Value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' SAPvalue keeps a Double per slot. SAPrating below is a separate Integer slot and is not
        ''' derived from this value anywhere in this structure, so the two must be set
        ''' independently.
        ''' </summary>
        Public Property SAPvalue() As Double
            'The Strategy Index is the value of the current Strategy
            'used by the model run/calc functs
            Get
                ' An index outside 0 to 21 reads as 0.
                SAPvalue = 0
                Select Case SelectedIndex
                    Case 0 : SAPvalue = A_SAPvalue
                    Case 1 : SAPvalue = B_SAPvalue
                    Case 2 : SAPvalue = C_SAPvalue
                    Case 3 : SAPvalue = D_SAPvalue
                    Case 4 : SAPvalue = E_SAPvalue
                    Case 5 : SAPvalue = F_SAPvalue
                    Case 6 : SAPvalue = G_SAPvalue
                    Case 7 : SAPvalue = H_SAPvalue
                    Case 8 : SAPvalue = I_SAPvalue
                    Case 9 : SAPvalue = J_SAPvalue
                    Case 10 : SAPvalue = K_SAPvalue
                    Case 11 : SAPvalue = L_SAPvalue
                    Case 12 : SAPvalue = M_SAPvalue
                    Case 13 : SAPvalue = N_SAPvalue
                    Case 14 : SAPvalue = O_SAPvalue
                    Case 15 : SAPvalue = P_SAPvalue
                    Case 16 : SAPvalue = Q_SAPvalue
                    Case 17 : SAPvalue = R_SAPvalue
                    Case 18 : SAPvalue = S_SAPvalue
                    Case 19 : SAPvalue = T_SAPvalue
                    Case 20 : SAPvalue = U_SAPvalue
                    Case 21 : SAPvalue = V_SAPvalue
                End Select
            End Get
            Set(ByVal Value As Double)
                ' For SelectedIndex 2, a value of 65.4 is stored in C_SAPvalue and can be read
                ' back only while the index is still 2.
                Select Case SelectedIndex
                    Case 0 : A_SAPvalue = Value
                    Case 1 : B_SAPvalue = Value
                    Case 2 : C_SAPvalue = Value
                    Case 3 : D_SAPvalue = Value
                    Case 4 : E_SAPvalue = Value
                    Case 5 : F_SAPvalue = Value
                    Case 6 : G_SAPvalue = Value
                    Case 7 : H_SAPvalue = Value
                    Case 8 : I_SAPvalue = Value
                    Case 9 : J_SAPvalue = Value
                    Case 10 : K_SAPvalue = Value
                    Case 11 : L_SAPvalue = Value
                    Case 12 : M_SAPvalue = Value
                    Case 13 : N_SAPvalue = Value
                    Case 14 : O_SAPvalue = Value
                    Case 15 : P_SAPvalue = Value
                    Case 16 : Q_SAPvalue = Value
                    Case 17 : R_SAPvalue = Value
                    Case 18 : S_SAPvalue = Value
                    Case 19 : T_SAPvalue = Value
                    Case 20 : U_SAPvalue = Value
                    Case 21 : V_SAPvalue = Value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Returns the SAP value of the slot one before the current one, so for slot n it gives
        ''' slot n minus 1. With SelectedIndex 5 it returns E_SAPvalue, the value held for index 4.
        ''' It is read-only, and V_SAPvalue is never returned because no case maps past slot 21.
        ''' </summary>
        Public ReadOnly Property PreviousSAPvalue() As Double
            'The Strategy Index is the value of the current Strategy
            'used by the model run/calc functs
            Get
                ' An index outside 0 to 21, such as 22, returns 0 rather than V_SAPvalue.
                PreviousSAPvalue = 0
                Select Case SelectedIndex
                    ' Slot 0 has no earlier slot, so it falls back to Current_SAPvalue from the
                    ' current-state block.
                    Case 0 : PreviousSAPvalue = Current_SAPvalue
                    ' From here each case reads the letter one step behind its own slot's letter.
                    Case 1 : PreviousSAPvalue = A_SAPvalue
                    Case 2 : PreviousSAPvalue = B_SAPvalue
                    Case 3 : PreviousSAPvalue = C_SAPvalue
                    Case 4 : PreviousSAPvalue = D_SAPvalue
                    Case 5 : PreviousSAPvalue = E_SAPvalue
                    Case 6 : PreviousSAPvalue = F_SAPvalue
                    Case 7 : PreviousSAPvalue = G_SAPvalue
                    Case 8 : PreviousSAPvalue = H_SAPvalue
                    Case 9 : PreviousSAPvalue = I_SAPvalue
                    Case 10 : PreviousSAPvalue = J_SAPvalue
                    Case 11 : PreviousSAPvalue = K_SAPvalue
                    Case 12 : PreviousSAPvalue = L_SAPvalue
                    Case 13 : PreviousSAPvalue = M_SAPvalue
                    Case 14 : PreviousSAPvalue = N_SAPvalue
                    Case 15 : PreviousSAPvalue = O_SAPvalue
                    Case 16 : PreviousSAPvalue = P_SAPvalue
                    Case 17 : PreviousSAPvalue = Q_SAPvalue
                    Case 18 : PreviousSAPvalue = R_SAPvalue
                    Case 19 : PreviousSAPvalue = S_SAPvalue
                    Case 20 : PreviousSAPvalue = T_SAPvalue
                    Case 21 : PreviousSAPvalue = U_SAPvalue
                End Select
            End Get
        End Property

        ''' <summary>
        ''' SAPrating uses SAPvalue's slot mapping with an Integer per slot. Nothing here checks a
        ''' stored rating against the band held in SAPband.
        ''' </summary>
        Public Property SAPrating() As Integer
            'The Strategy Index is the value of the current Strategy
            'used by the model run/calc functs
            Get
                ' An index outside 0 to 21 reads as a rating of 0.
                SAPrating = 0
                Select Case SelectedIndex
                    Case 0 : SAPrating = A_SAPrating
                    Case 1 : SAPrating = B_SAPrating
                    Case 2 : SAPrating = C_SAPrating
                    Case 3 : SAPrating = D_SAPrating
                    Case 4 : SAPrating = E_SAPrating
                    Case 5 : SAPrating = F_SAPrating
                    Case 6 : SAPrating = G_SAPrating
                    Case 7 : SAPrating = H_SAPrating
                    Case 8 : SAPrating = I_SAPrating
                    Case 9 : SAPrating = J_SAPrating
                    Case 10 : SAPrating = K_SAPrating
                    Case 11 : SAPrating = L_SAPrating
                    Case 12 : SAPrating = M_SAPrating
                    Case 13 : SAPrating = N_SAPrating
                    Case 14 : SAPrating = O_SAPrating
                    Case 15 : SAPrating = P_SAPrating
                    Case 16 : SAPrating = Q_SAPrating
                    Case 17 : SAPrating = R_SAPrating
                    Case 18 : SAPrating = S_SAPrating
                    Case 19 : SAPrating = T_SAPrating
                    Case 20 : SAPrating = U_SAPrating
                    Case 21 : SAPrating = V_SAPrating
                End Select
            End Get
            Set(ByVal Value As Integer)
                ' For SelectedIndex 21 the rating goes to V_SAPrating. Higher indices store
                ' nothing.
                Select Case SelectedIndex
                    Case 0 : A_SAPrating = Value
                    Case 1 : B_SAPrating = Value
                    Case 2 : C_SAPrating = Value
                    Case 3 : D_SAPrating = Value
                    Case 4 : E_SAPrating = Value
                    Case 5 : F_SAPrating = Value
                    Case 6 : G_SAPrating = Value
                    Case 7 : H_SAPrating = Value
                    Case 8 : I_SAPrating = Value
                    Case 9 : J_SAPrating = Value
                    Case 10 : K_SAPrating = Value
                    Case 11 : L_SAPrating = Value
                    Case 12 : M_SAPrating = Value
                    Case 13 : N_SAPrating = Value
                    Case 14 : O_SAPrating = Value
                    Case 15 : P_SAPrating = Value
                    Case 16 : Q_SAPrating = Value
                    Case 17 : R_SAPrating = Value
                    Case 18 : S_SAPrating = Value
                    Case 19 : T_SAPrating = Value
                    Case 20 : U_SAPrating = Value
                    Case 21 : V_SAPrating = Value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' SAPband holds the band string for the selected slot. Init writes "" here, while an
        ''' out-of-range read gives Nothing.
        ''' </summary>
        Public Property SAPband() As String
            'The Strategy Index is the value of the current Strategy
            'used by the model run/calc functs
            Get
                ' Under Option Compare Text, a band compared with = ignores case, so "c" and "C"
                ' match, and Nothing also matches "".
                SAPband = Nothing
                Select Case SelectedIndex
                    Case 0 : SAPband = A_SAPband
                    Case 1 : SAPband = B_SAPband
                    Case 2 : SAPband = C_SAPband
                    Case 3 : SAPband = D_SAPband
                    Case 4 : SAPband = E_SAPband
                    Case 5 : SAPband = F_SAPband
                    Case 6 : SAPband = G_SAPband
                    Case 7 : SAPband = H_SAPband
                    Case 8 : SAPband = I_SAPband
                    Case 9 : SAPband = J_SAPband
                    Case 10 : SAPband = K_SAPband
                    Case 11 : SAPband = L_SAPband
                    Case 12 : SAPband = M_SAPband
                    Case 13 : SAPband = N_SAPband
                    Case 14 : SAPband = O_SAPband
                    Case 15 : SAPband = P_SAPband
                    Case 16 : SAPband = Q_SAPband
                    Case 17 : SAPband = R_SAPband
                    Case 18 : SAPband = S_SAPband
                    Case 19 : SAPband = T_SAPband
                    Case 20 : SAPband = U_SAPband
                    Case 21 : SAPband = V_SAPband
                End Select
            End Get
            Set(ByVal Value As String)
                ' Writes follow the same mapping: for SelectedIndex 0 the band lands in A_SAPband.
                Select Case SelectedIndex
                    Case 0 : A_SAPband = Value
                    Case 1 : B_SAPband = Value
                    Case 2 : C_SAPband = Value
                    Case 3 : D_SAPband = Value
                    Case 4 : E_SAPband = Value
                    Case 5 : F_SAPband = Value
                    Case 6 : G_SAPband = Value
                    Case 7 : H_SAPband = Value
                    Case 8 : I_SAPband = Value
                    Case 9 : J_SAPband = Value
                    Case 10 : K_SAPband = Value
                    Case 11 : L_SAPband = Value
                    Case 12 : M_SAPband = Value
                    Case 13 : N_SAPband = Value
                    Case 14 : O_SAPband = Value
                    Case 15 : P_SAPband = Value
                    Case 16 : Q_SAPband = Value
                    Case 17 : R_SAPband = Value
                    Case 18 : S_SAPband = Value
                    Case 19 : T_SAPband = Value
                    Case 20 : U_SAPband = Value
                    Case 21 : V_SAPband = Value
                End Select
            End Set
        End Property

    End Structure

#End Region

End Class
