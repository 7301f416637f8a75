' Works out which of a fixed series of improvement measures, lettered A to V in the fields of IM,
' to recommend for a dwelling. It applies each candidate change to the survey data and re-runs the
' RDSAP2005 calculation. Two working states go through the measures in letter order. RE_Enhanced
' is calculated with SetUseLatestFuelPrices(False) to judge the SAP gain, and RENormal with the
' flag True to price the saving. A measure that misses its gain threshold has both states put
' back, so accepted measures stack and each later gain is measured on top of them. Option Compare
' Text makes every string comparison here case-insensitive.
Option Compare Text
Option Explicit On


Partial Public Class SAP2005Calculations
    Inherits SQLInterface

#Region "Population of Improvements"

    ''' <summary>
    ''' RE_Normal is the survey input that every applicability test reads. RE_Enhanced,
    ''' Energy_Enhanced and Calculations_Enhanced come back holding the state after all accepted
    ''' measures. IM supplies any status already set to s_RC and receives the per-measure results
    ''' and the Current, Potential and Enhanced ratings. Est is rebuilt from scratch. The return
    ''' value is the result of the last CalculateRDSAP2005 call made while a measure was being
    ''' tried, or True if no measure got that far.
    ''' </summary>
    Public Function CreateImprovementMeasures(ByVal RE_Normal As SAP2005DataReduced, ByRef RE_Enhanced As SAP2005DataReduced, ByRef Energy_Enhanced As SAP2005Data, ByRef Calculations_Enhanced As PhaseOutputs, ByRef IM As SAP2005Improvements, ByRef Est As SAP2005Estimates) As Boolean
        ' CalcsOrig receives the calculation of the data as surveyed. CalcsNormalCosts and
        ' CalcsCosts pair with the normal and cost states and are what CreateEstimates reads.
        Dim CalcsOrig As PhaseOutputs
        Dim CalcsCosts As PhaseOutputs
        Dim CalcsNormalCosts As PhaseOutputs
        ' Energy_EnhancedForChanges is the energy output handed to the Install* helpers for both
        ' states. After those calls, its OtherHotWaterVolume decides between paired recommendation
        ' numbers in measures I, R, S and T.
        Dim Energy_EnhancedForChanges As SAP2005Data
        Dim Energy_Normalised As SAP2005Data
        Dim Energy_Costs As SAP2005Data
        ' REMod and REModPlusImp record the normal and enhanced states as they stood before the
        ' current measure. They are the baseline for the SAP and EI change and the cost saving,
        ' and they are what both states are set back to when a measure is rejected or superseded.
        Dim REMod As SAP2005DataReduced
        Dim REModPlusImp As SAP2005DataReduced
        Dim RENormal As SAP2005DataReduced
        ' RECosts is calculated once with the latest-fuel-price flag on. It feeds only the three
        ' opening estimate sets and is never changed by a measure.
        Dim RECosts As SAP2005DataReduced
        REModPlusImp = New SAP2005DataReduced
        Dim REApplied As Boolean
        Dim Res_RE As Boolean

        ' These are per-part flags for the main building, the two extensions and the alternative
        ' wall. They are cleared before measures A, B and Q and handed to FormatAffects to record
        ' which parts the measure touches or already satisfies.
        Dim LIWall As Boolean
        Dim LIWallExt1 As Boolean
        Dim LIWallExt2 As Boolean
        Dim LIWallAlt As Boolean
        Dim binResult As Boolean
        Dim bResult As Boolean
        ' DG and SG are the double and secondary glazing percentages read from the input. DG is
        ' re-read before measures O and P, although nothing in between changes the input's value.
        Dim DG As Double
        Dim SG As Double

        ' The hourglass shown here is hidden again only just before the return, after the last
        ' measure.
        ShowHourglass(True)
        fDebug = False
        ' bResult starts as True and is overwritten only by the recalculations inside the
        ' measures.
        bResult = True

        'Set output values
        RE_Enhanced = New SAP2005DataReduced
        ' The output parameters start from new instances, so nothing the caller passed in through
        ' them is read. RE_Enhanced is reassigned from the input a few steps later in any case.
        Energy_EnhancedForChanges = New SAP2005Data
        Energy_Enhanced = New SAP2005Data
        Calculations_Enhanced = New PhaseOutputs
        Est = New SAP2005Estimates

        'Set the booleans
        REApplied = False

        ' This runs the calculation on the data exactly as surveyed, before the resets below. Its
        ' energy output in Energy_EnhancedForChanges is replaced once the switched enhanced state
        ' has been calculated.
        Res_RE = CalculateRDSAP2005(RE_Normal, Energy_EnhancedForChanges, CalcsOrig)
        ' Draught stripping, secondary glazing and PV power are cleared on the input, so every
        ' working state taken from it starts without them. Measures D, P and U later set these
        ' same fields, and their gains are measured from this zero.
        RE_Normal._PercentDraughtStripped = 0
        RE_Normal.ApplySecondaryGlazing = False
        RE_Normal._PVPower = 0
        ' RECosts, RE_Enhanced and RENormal are all taken from the reset input. The first serves
        ' the opening estimates. The other two are the enhanced and normal states that every
        ' measure below changes in step.
        RECosts = RE_Normal
        RE_Enhanced = RE_Normal
        RENormal = RE_Normal

        ' The enhanced state is always calculated with the latest-fuel-price flag off, and the
        ' normal and cost states with it on. Every measure repeats this pairing in the same order,
        ' and the flag is switched off again before returning.
        Res_RE = SetUseLatestFuelPrices(False)
        Res_RE = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
        Res_RE = SetUseLatestFuelPrices(True)
        Res_RE = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
        Res_RE = CalculateRDSAP2005(RECosts, Energy_Costs, CalcsCosts)

        ' The heating switch is applied to the enhanced and normal states but not to RECosts. The
        ' Current estimates therefore describe the data before switching, while the ratings copied
        ' below are taken after it.
        SwitchHeatingSystemsImprovements(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
        SwitchHeatingSystemsImprovements(RENormal, Energy_Normalised, CalcsNormalCosts)

        ' From here, Energy_EnhancedForChanges starts as the switched enhanced energy output. Both
        ' states' Install* calls share it.
        Energy_EnhancedForChanges = Energy_Enhanced

        'SAPvalue, EIvalue, SAPrating, EIrating, SAPband, EIband
        IM.Current_SAPvalue = RE_Enhanced.SAPValue
        ' Current, Potential and Enhanced ratings all start equal to the switched enhanced result.
        ' Each accepted measure from A to M overwrites Potential, and every accepted measure
        ' overwrites Enhanced. Potential therefore ends at the last accepted measure up to M, and
        ' Enhanced at the last accepted measure overall.
        IM.Current_SAPrating = RE_Enhanced.SAPrating
        IM.Current_SAPband = RE_Enhanced.SAPBand
        IM.Current_EIvalue = RE_Enhanced.EIValue
        IM.Current_EIrating = RE_Enhanced.EIRating
        IM.Current_EIband = RE_Enhanced.EIBand

        IM.Potential_SAPvalue = RE_Enhanced.SAPValue
        IM.Potential_SAPrating = RE_Enhanced.SAPrating
        IM.Potential_SAPband = RE_Enhanced.SAPBand
        IM.Potential_EIvalue = RE_Enhanced.EIValue
        IM.Potential_EIrating = RE_Enhanced.EIRating
        IM.Potential_EIband = RE_Enhanced.EIBand

        If RE_Normal.Region = "Scotland" Then
            IM.S_Potential_SAPvalue = RE_Enhanced.SAPValue
            IM.S_Potential_SAPrating = RE_Enhanced.SAPrating
            IM.S_Potential_SAPband = RE_Enhanced.SAPBand
            IM.S_Potential_EIvalue = RE_Enhanced.EIValue
            IM.S_Potential_EIrating = RE_Enhanced.EIRating
            IM.S_Potential_EIband = RE_Enhanced.EIBand
        Else
            IM.S_Potential_SAPvalue = 0
            IM.S_Potential_SAPrating = 0
            IM.S_Potential_SAPband = Nothing
            IM.S_Potential_EIvalue = 0
            IM.S_Potential_EIrating = 0
            IM.S_Potential_EIband = 0
        End If


        ' The Enhanced figures start from the same switched result as Current and Potential.
        IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
        IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
        IM.Enhanced_SAPband = RE_Enhanced.SAPBand
        IM.Enhanced_EIvalue = RE_Enhanced.EIValue
        IM.Enhanced_EIrating = RE_Enhanced.EIRating
        IM.Enhanced_EIband = RE_Enhanced.EIBand

        'Populate energy estimates
        Me.CreateEstimates(RECosts, CalcsCosts, Est.Current_PrimaryEnergy, Est.Current_CO2Emissions, Est.Current_LightingCost, Est.Current_HeatingCost, Est.Current_WaterCost)
        Me.CreateEstimates(RECosts, CalcsCosts, Est.Potential_PrimaryEnergy, Est.Potential_CO2Emissions, Est.Potential_LightingCost, Est.Potential_HeatingCost, Est.Potential_WaterCost)
        Me.CreateEstimates(RECosts, CalcsCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)

        ' The flags are cleared so measure A's Affects text reflects only roof parts.
        LIWall = False
        LIWallExt1 = False
        LIWallExt2 = False
        LIWallAlt = False

        ' A measure whose status comes in as s_RC is not reassessed, and nothing is recalculated
        ' for it. Its result fields are cleared in the else part further down. Some letters
        ' restore a fixed recommendation number for it; others keep whatever number IM already
        ' held.
        If IM.A_Status <> s_RC Then
            ' This qualifies when any of the three roof parts passes IsRoofSlates and has roof
            ' access, and either has insulation type "None" or has "Between Joists" insulation
            ' whose thickness is found through Contains in the listed text. The brackets keep each
            ' part's conditions together.
            If (IsRoofSlates(RE_Normal.RoofConstructionMain) And RE_Normal.RoofAccessMain And ((RE_Normal.RoofInsulationTypeMain = "Between Joists" And Contains("None,12mm,25mm,50mm,75mm,100mm,150mm", RE_Normal.RoofInsulationThicknessMain)) Or (RE_Normal.RoofInsulationTypeMain = "None"))) Or (IsRoofSlates(RE_Normal.RoofConstructionExtension) And RE_Normal.RoofAccessExtension And ((RE_Normal.RoofInsulationTypeExtension = "Between Joists" And Contains("None,12mm,25mm,75mm,100mm,150mm", RE_Normal.RoofInsulationThicknessExtension)) Or (RE_Normal.RoofInsulationTypeExtension = "None"))) Or (IsRoofSlates(RE_Normal.RoofConstructionExtension2) And RE_Normal.RoofAccessExtension2 And ((RE_Normal.RoofInsulationTypeExtension2 = "Between Joists" And Contains("None,12mm,25mm,75mm,100mm,150mm", RE_Normal.RoofInsulationThicknessExtension2)) Or (RE_Normal.RoofInsulationTypeExtension2 = "None"))) Then
                ' The pre-measure states are captured before anything changes: REModPlusImp for
                ' the enhanced state and REMod for the normal one. Every measure that changes data
                ' repeats this capture first.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                ' Each part is upgraded on its own test, which accepts a listed thickness or a
                ' "None" type. For example, an accessible slated main roof with 100mm between
                ' joists becomes "Between Joists" at 250mm on both states and sets LIWall.
                If IsRoofSlates(RE_Normal.RoofConstructionMain) And RE_Normal.RoofAccessMain And (Contains("None,12mm,25mm,50mm,75mm,100mm,150mm", RE_Normal.RoofInsulationThicknessMain) Or RE_Normal.RoofInsulationTypeMain = "None") Then
                    LIWall = True
                    RE_Enhanced.RoofInsulationTypeMain = "Between Joists"
                    RENormal.RoofInsulationTypeMain = "Between Joists"
                    RE_Enhanced.RoofInsulationThicknessMain = "250mm"
                    RENormal.RoofInsulationThicknessMain = "250mm"
                End If
                If IsRoofSlates(RE_Normal.RoofConstructionExtension) And RE_Normal.RoofAccessExtension And (Contains("None,12mm,25mm,50mm,75mm,100mm,150mm", RE_Normal.RoofInsulationThicknessExtension) Or RE_Normal.RoofInsulationTypeExtension = "None") Then
                    LIWallExt1 = True
                    RE_Enhanced.RoofInsulationTypeExtension = "Between Joists"
                    RENormal.RoofInsulationTypeExtension = "Between Joists"
                    RE_Enhanced.RoofInsulationThicknessExtension = "250mm"
                    RENormal.RoofInsulationThicknessExtension = "250mm"
                End If
                If IsRoofSlates(RE_Normal.RoofConstructionExtension2) And RE_Normal.RoofAccessExtension2 And (Contains("None,12mm,25mm,50mm,75mm,100mm,150mm", RE_Normal.RoofInsulationThicknessExtension2) Or RE_Normal.RoofInsulationTypeExtension2 = "None") Then
                    LIWallExt2 = True
                    RE_Enhanced.RoofInsulationTypeExtension2 = "Between Joists"
                    RENormal.RoofInsulationTypeExtension2 = "Between Joists"
                    RE_Enhanced.RoofInsulationThicknessExtension2 = "250mm"
                    RENormal.RoofInsulationThicknessExtension2 = "250mm"
                End If
                'Calc re apply with REImproved
                Res_RE = SetUseLatestFuelPrices(False)
                ' Both states are recalculated with the usual fuel-price pairing. The SAPValue,
                ' EIValue and EnergyCost read in the threshold test and the result block come from
                ' these recalculated states.
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                ' The measure is accepted only if the enhanced SAP value rises by at least 0.95. A
                ' rise from 52.40 to 53.60 (1.20) gives s_R. A rise from 52.40 to 53.20 (0.80)
                ' gives s_ETS and puts both states back, so later measures are assessed without
                ' this one.
                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.A_Status = s_R
                Else
                    IM.A_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf (IsRoofSlates(RE_Normal.RoofConstructionMain) And RE_Normal.RoofInsulationTypeMain = "Between Joists" And EqualsPA(RE_Normal.RoofInsulationThicknessMain, "200mm", "250mm", "300mm")) Or (IsRoofSlates(RE_Normal.RoofConstructionExtension) And RE_Normal.RoofInsulationTypeExtension = "Between Joists" And EqualsPA(RE_Normal.RoofInsulationThicknessExtension, "200mm", "250mm", "300mm")) Or (IsRoofSlates(RE_Normal.RoofConstructionExtension2) And RE_Normal.RoofInsulationTypeExtension2 = "Between Joists" And EqualsPA(RE_Normal.RoofInsulationThicknessExtension2, "200mm", "250mm", "300mm")) Then
                ' This is reached when no roof part qualifies for the upgrade but a slated part
                ' already has 200mm, 250mm or 300mm between joists. Those parts are flagged for
                ' the Affects text, and the measure becomes s_AI without any recalculation.
                If (IsRoofSlates(RE_Normal.RoofConstructionMain) And RE_Normal.RoofInsulationTypeMain = "Between Joists" And EqualsPA(RE_Normal.RoofInsulationThicknessMain, "200mm", "250mm", "300mm")) Then
                    LIWall = True
                End If
                If (IsRoofSlates(RE_Normal.RoofConstructionExtension) And RE_Normal.RoofInsulationTypeExtension = "Between Joists" And EqualsPA(RE_Normal.RoofInsulationThicknessExtension, "200mm", "250mm", "300mm")) Then
                    LIWallExt1 = True
                End If
                If (IsRoofSlates(RE_Normal.RoofConstructionExtension2) And RE_Normal.RoofInsulationTypeExtension2 = "Between Joists" And EqualsPA(RE_Normal.RoofInsulationThicknessExtension2, "200mm", "250mm", "300mm")) Then
                    LIWallExt2 = True
                End If
                IM.A_Affects = FormatAffects(LIWall, LIWallExt1, LIWallExt2, False)
                IM.A_Status = s_AI
            ElseIf IsRoofSlates(RE_Normal.RoofConstructionMain) And RE_Normal.RoofInsulationTypeMain = "Between Rafters" Then
                ' The tests run in order. A slated main roof insulated between rafters is s_NA, a
                ' non-slated main roof is s_NA, and only a slated main roof of type "Unknown"
                ' reaches s_EU. Extension roofs play no part in these outcomes.
                IM.A_Status = s_NA
            ElseIf (Not IsRoofSlates(RE_Normal.RoofConstructionMain)) Then
                IM.A_Status = s_NA
            ElseIf (IsRoofSlates(RE_Normal.RoofConstructionMain) And RE_Normal.RoofInsulationTypeMain = "Unknown") Then
                IM.A_Status = s_EU
            Else
                IM.A_Status = s_NA
            End If
        End If

        ' Measure A records recommendation 5 with the enhanced state's resulting values and
        ' ratings. The SAP and EI changes are rounded to two decimals against the captured
        ' enhanced state.
        If IM.A_Status = s_R Then
            IM.A_RecNumber = 5
            IM.A_SAPvalue = RE_Enhanced.SAPValue
            IM.A_EIvalue = RE_Enhanced.EIValue
            IM.A_SAPrating = RE_Enhanced.SAPrating
            IM.A_EIrating = RE_Enhanced.EIRating
            IM.A_SAPband = RE_Enhanced.SAPBand
            IM.A_EIband = RE_Enhanced.EIBand
            ' The cost saving comes from the normal states: the pre-measure EnergyCost minus the
            ' new one. A fall from 820 to 760 records 60, and a rise would record a negative
            ' figure.
            IM.A_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.A_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.A_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.A_Selected = True
            IM.A_Cancelled = Nothing
            ' The Affects text is rebuilt from the part flags set during the upgrade. False is
            ' always passed for the alternative part, which roofs do not have.
            IM.A_Affects = FormatAffects(LIWall, LIWallExt1, LIWallExt2, False)
            If RE_Normal.Region = "Scotland" Then
                IM.S_Potential_SAPrating = RE_Enhanced.SAPrating
                IM.S_Potential_SAPband = RE_Enhanced.SAPBand
                IM.S_Potential_EIrating = RE_Enhanced.EIRating
                IM.S_Potential_EIband = RE_Enhanced.EIBand
                IM.S_Potential_SAPvalue = RE_Enhanced.SAPValue
                IM.S_Potential_EIvalue = RE_Enhanced.EIValue
            End If
            ' An accepted measure up to M moves Potential to the new state. Enhanced is moved as
            ' well, so both stay equal after each accepted A to H measure.
            IM.Potential_SAPrating = RE_Enhanced.SAPrating
            IM.Potential_SAPband = RE_Enhanced.SAPBand
            IM.Potential_EIrating = RE_Enhanced.EIRating
            IM.Potential_EIband = RE_Enhanced.EIBand
            IM.Potential_SAPvalue = RE_Enhanced.SAPValue
            IM.Potential_EIvalue = RE_Enhanced.EIValue

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            ' The Potential estimates are recomputed from the normal state and its calculation,
            ' replacing the opening cost-state figures.
            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Potential_PrimaryEnergy, Est.Potential_CO2Emissions, Est.Potential_LightingCost, Est.Potential_HeatingCost, Est.Potential_WaterCost)
        Else
            ' For s_RC the number 5 is put back; every other outcome not accepted gets 0. In both
            ' cases the values and changes are zeroed, the bands set to Nothing and the measure
            ' left unselected.
            If IM.A_Status <> s_RC Then
                IM.A_RecNumber = 0
            Else
                IM.A_RecNumber = 5
            End If
            IM.A_SAPvalue = 0
            IM.A_EIvalue = 0
            IM.A_SAPrating = 0
            IM.A_EIrating = 0
            IM.A_SAPband = Nothing
            IM.A_EIband = Nothing
            IM.A_CostSaving = 0
            IM.A_SAPchange = 0
            IM.A_EIchange = 0
            IM.A_Selected = False
            IM.A_Cancelled = Nothing
        End If

        ' The flags are cleared again so measure B's Affects text covers only wall parts.
        LIWall = False
        LIWallExt1 = False
        LIWallExt2 = False
        LIWallAlt = False

        If IM.B_Status <> s_RC Then
            'Check for cavity walls with unfilled or unknown insulation
            If (RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "As Built" And RE_Normal._WallUValueMain > 0.6) Or (RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "As Built" And RE_Normal._WallUValueExtension > 0.6) Or (RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "As Built" And RE_Normal._WallUValueExtension2 > 0.6) Or (RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "As Built" And RE_Normal._WallUValueAlt > 0.6) Then
                ' This branch is entered when any of the four wall parts is "Cavity" and "As
                ' Built" with a U-value above 0.6. A part at exactly 0.6 does not count here and
                ' is handled by the s_AI branch below.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                ' Only parts passing the same test become "Filled Cavity". For example, a main
                ' cavity wall "As Built" at a U-value of 1.5 is filled and flagged, while an
                ' extension cavity wall at 0.5 is left as it is.
                If (RE_Normal.WallConstructionMain = "Cavity") And (RE_Normal.WallInsulationMain = "As Built") And (RE_Normal._WallUValueMain > 0.6) Then
                    LIWall = True
                    RE_Enhanced.WallInsulationMain = "Filled Cavity"
                    RENormal.WallInsulationMain = "Filled Cavity"
                End If
                If (RE_Normal.WallConstructionExtension = "Cavity") And (RE_Normal.WallInsulationExtension = "As Built") And (RE_Normal._WallUValueExtension > 0.6) Then
                    LIWallExt1 = True
                    RE_Enhanced.WallInsulationExtension = "Filled Cavity"
                    RENormal.WallInsulationExtension = "Filled Cavity"
                End If
                If (RE_Normal.WallConstructionExtension2 = "Cavity") And (RE_Normal.WallInsulationExtension2 = "As Built") And (RE_Normal._WallUValueExtension2 > 0.6) Then
                    LIWallExt2 = True
                    RE_Enhanced.WallInsulationExtension2 = "Filled Cavity"
                    RENormal.WallInsulationExtension2 = "Filled Cavity"
                End If
                If (RE_Normal.WallConstructionAlt = "Cavity") And (RE_Normal.WallInsulationAlt = "As Built") And (RE_Normal._WallUValueAlt > 0.6) Then
                    LIWallAlt = True
                    RE_Enhanced.WallInsulationAlt = "Filled Cavity"
                    RENormal.WallInsulationAlt = "Filled Cavity"
                End If
                'Calc re apply with REImproved
                Res_RE = SetUseLatestFuelPrices(False)
                ' The recalculation runs once for all the parts filled above, so the gain tested
                ' is the combined effect of every part changed.
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                ' This uses the same 0.95 SAP acceptance test as the roof measure. When it fails,
                ' both states go back to the captured ones and the wall insulation changes are
                ' discarded.
                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.B_Status = s_R
                Else
                    IM.B_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf (RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "As Built" And RE_Normal._WallUValueMain <= 0.6) Or (RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "As Built" And RE_Normal._WallUValueExtension <= 0.6) Or (RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "As Built" And RE_Normal._WallUValueExtension2 <= 0.6) Or (RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "As Built" And RE_Normal._WallUValueAlt <= 0.6) Then
                ' Unfilled cavity parts already at or below 0.6 make the measure s_AI. Their flags
                ' feed the Affects text.
                If (RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "As Built" And RE_Normal._WallUValueMain <= 0.6) Then
                    LIWall = True
                End If
                If (RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "As Built" And RE_Normal._WallUValueExtension <= 0.6) Then
                    LIWallExt1 = True
                End If
                If (RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "As Built" And RE_Normal._WallUValueExtension2 <= 0.6) Then
                    LIWallExt2 = True
                End If
                If (RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "As Built" And RE_Normal._WallUValueAlt <= 0.6) Then
                    LIWallAlt = True
                End If
                IM.B_Affects = FormatAffects(LIWall, LIWallExt1, LIWallExt2, LIWallAlt)
                IM.B_Status = s_AI
            ElseIf (RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "Filled Cavity") Or (RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "Filled Cavity") Or (RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "Filled Cavity") Or (RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "Filled Cavity") Then
                ' Parts already "Filled Cavity" count as s_AI whatever their U-value.
                If (RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "Filled Cavity") Then
                    LIWall = True
                End If
                If (RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "Filled Cavity") Then
                    LIWallExt1 = True
                End If
                If (RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "Filled Cavity") Then
                    LIWallExt2 = True
                End If
                If (RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "Filled Cavity") Then
                    LIWallAlt = True
                End If
                IM.B_Affects = FormatAffects(LIWall, LIWallExt1, LIWallExt2, LIWallAlt)
                IM.B_Status = s_AI
            ElseIf (RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "Internal" And RE_Normal._WallUValueMain <= 0.6) Or (RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "Internal" And RE_Normal._WallUValueExtension <= 0.6) Or (RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "Internal" And RE_Normal._WallUValueExtension2 <= 0.6) Or (RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "Internal" And RE_Normal._WallUValueAlt <= 0.6) Then
                ' Cavity parts with internal insulation at or below 0.6 give s_EAI rather than
                ' s_AI. The tests run in order, so this branch is reached only when no part
                ' matched an earlier one.
                If (RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "Internal" And RE_Normal._WallUValueMain <= 0.6) Then
                    LIWall = True
                End If
                If (RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "Internal" And RE_Normal._WallUValueExtension <= 0.6) Then
                    LIWallExt1 = True
                End If
                If (RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "Internal" And RE_Normal._WallUValueExtension2 <= 0.6) Then
                    LIWallExt2 = True
                End If
                If (RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "Internal" And RE_Normal._WallUValueAlt <= 0.6) Then
                    LIWallAlt = True
                End If
                IM.B_Affects = FormatAffects(LIWall, LIWallExt1, LIWallExt2, LIWallAlt)
                IM.B_Status = s_EAI
            ElseIf (RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "External" And RE_Normal._WallUValueMain <= 0.6) Or (RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "External" And RE_Normal._WallUValueExtension <= 0.6) Or (RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "External" And RE_Normal._WallUValueExtension2 <= 0.6) Or (RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "External" And RE_Normal._WallUValueAlt <= 0.6) Then
                ' External insulation is treated like internal insulation: parts at or below 0.6
                ' give s_EAI.
                If (RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "External" And RE_Normal._WallUValueMain <= 0.6) Then
                    LIWall = True
                End If
                If (RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "External" And RE_Normal._WallUValueExtension <= 0.6) Then
                    LIWallExt1 = True
                End If
                If (RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "External" And RE_Normal._WallUValueExtension2 <= 0.6) Then
                    LIWallExt2 = True
                End If
                If (RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "External" And RE_Normal._WallUValueAlt <= 0.6) Then
                    LIWallAlt = True
                End If
                IM.B_Affects = FormatAffects(LIWall, LIWallExt1, LIWallExt2, LIWallAlt)
                IM.B_Status = s_EAI
            ElseIf (Not RE_Normal.WallConstructionMain = "Cavity" Or Not RE_Normal.WallConstructionExtension = "Cavity" Or Not RE_Normal.WallConstructionExtension2 = "Cavity" Or Not RE_Normal.WallConstructionAlt = "Cavity") Then
                ' This is s_NA when any part is not "Cavity". If every part is a cavity wall but
                ' matches none of the tests above, for example internal insulation at a U-value
                ' above 0.6, B_Status keeps the value it came in with.
                IM.B_Status = s_NA
            End If
        End If

        ' Measure B records recommendation 6 with the same value, change and cost-saving pattern
        ' as A.
        If IM.B_Status = s_R Then
            IM.B_RecNumber = 6
            IM.B_SAPvalue = RE_Enhanced.SAPValue
            IM.B_EIvalue = RE_Enhanced.EIValue
            IM.B_SAPrating = RE_Enhanced.SAPrating
            IM.B_EIrating = RE_Enhanced.EIRating
            IM.B_SAPband = RE_Enhanced.SAPBand
            IM.B_EIband = RE_Enhanced.EIBand
            IM.B_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.B_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.B_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.B_Selected = True
            IM.B_Cancelled = Nothing
            ' Walls have four parts, so the alternative wall's flag is passed to FormatAffects as
            ' well.
            IM.B_Affects = FormatAffects(LIWall, LIWallExt1, LIWallExt2, LIWallAlt)

            If RE_Normal.Region = "Scotland" Then
                IM.S_Potential_SAPrating = RE_Enhanced.SAPrating
                IM.S_Potential_SAPband = RE_Enhanced.SAPBand
                IM.S_Potential_EIrating = RE_Enhanced.EIRating
                IM.S_Potential_EIband = RE_Enhanced.EIBand
                IM.S_Potential_SAPvalue = RE_Enhanced.SAPValue
                IM.S_Potential_EIvalue = RE_Enhanced.EIValue
            End If
            IM.Potential_SAPrating = RE_Enhanced.SAPrating
            IM.Potential_SAPband = RE_Enhanced.SAPBand
            IM.Potential_EIrating = RE_Enhanced.EIRating
            IM.Potential_EIband = RE_Enhanced.EIBand
            IM.Potential_SAPvalue = RE_Enhanced.SAPValue
            IM.Potential_EIvalue = RE_Enhanced.EIValue

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Potential_PrimaryEnergy, Est.Potential_CO2Emissions, Est.Potential_LightingCost, Est.Potential_HeatingCost, Est.Potential_WaterCost)
        Else
            If IM.B_Status <> s_RC Then
                IM.B_RecNumber = 0
            Else
                ' For s_RC the number 6 is put back; any other status not accepted gets 0.
                IM.B_RecNumber = 6
            End If
            IM.B_SAPvalue = 0
            IM.B_EIvalue = 0
            IM.B_SAPrating = 0
            IM.B_EIrating = 0
            IM.B_SAPband = Nothing
            IM.B_EIband = Nothing
            IM.B_CostSaving = 0
            IM.B_SAPchange = 0
            IM.B_EIchange = 0
            IM.B_Selected = False
            IM.B_Cancelled = Nothing
        End If

        ' Measure C leaves the part flags alone and works only on the cylinder insulation fields.
        If IM.C_Status <> s_RC Then
            ' A cylinder with no insulation gets a 160mm jacket on both states.
            If RE_Normal.CylinderInsulationType = "None" Then
                ' The recommendation number is set before the gain test. If the measure is then
                ' rejected, the result section clears it to 0.
                IM.C_RecNumber = 1
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                RE_Enhanced.CylinderInsulationType = "Jacket"
                RE_Enhanced.CylinderInsulationThickness = "160mm"
                RENormal.CylinderInsulationType = "Jacket"
                RENormal.CylinderInsulationThickness = "160mm"

                'Calc re apply with REImproved
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.C_Status = s_R
                Else
                    IM.C_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf RE_Normal.CylinderInsulationType = "Foam" And EqualsPA(RE_Normal.CylinderInsulationThickness, "12mm", "25mm") Then
                ' Thin foam of 12mm or 25mm keeps its foam type and is thickened: 12mm becomes
                ' 38mm and 25mm becomes 50mm. This is recommendation 3.
                IM.C_RecNumber = 3
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                RE_Enhanced.CylinderInsulationType = "Foam"
                RENormal.CylinderInsulationType = "Foam"

                If RE_Normal.CylinderInsulationThickness = "12mm" Then
                    RE_Enhanced.CylinderInsulationThickness = "38mm"
                    RENormal.CylinderInsulationThickness = "38mm"
                ElseIf RE_Normal.CylinderInsulationThickness = "25mm" Then
                    RE_Enhanced.CylinderInsulationThickness = "50mm"
                    RENormal.CylinderInsulationThickness = "50mm"
                End If
                'Calc re apply with REImproved
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.C_Status = s_R
                Else
                    IM.C_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf RE_Normal.CylinderInsulationType = "Jacket" And EqualsPA(RE_Normal.CylinderInsulationThickness, "12mm", "25mm", "38mm", "50mm", "80mm") Then
                ' A jacket with one of the listed thicknesses from 12mm to 80mm is replaced by a
                ' 160mm jacket. This is recommendation 2.
                IM.C_RecNumber = 2
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                RE_Enhanced.CylinderInsulationType = "Jacket"
                RE_Enhanced.CylinderInsulationThickness = "160mm"
                RENormal.CylinderInsulationType = "Jacket"
                RENormal.CylinderInsulationThickness = "160mm"

                'Calc re apply with REImproved
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.C_Status = s_R
                Else
                    IM.C_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf RE_Normal.CylinderInsulationType = "Foam" And Val(RE_Normal.CylinderInsulationThickness) > 25 Then
                ' Val reads the leading number of the thickness text, so foam at "38mm" gives 38
                ' and is s_AI. Foam at 12mm or 25mm never reaches this test because the branch
                ' above takes it.
                IM.C_Status = s_AI
            ElseIf RE_Normal.CylinderInsulationType = "Jacket" And Val(RE_Normal.CylinderInsulationThickness) >= 100 Then
                ' A jacket of 100mm or more is s_AI; for example Val("160mm") is 160. A jacket
                ' thickness outside the upgrade list and under 100 matches neither test.
                IM.C_Status = s_AI
            ElseIf RE_Normal.WaterHeatingType = "CPSU" Or RE_Normal.WaterHeatingType = "Electric CPSU" Then
                ' CPSU water heating rules out cylinder insulation whatever the insulation fields
                ' hold.
                IM.C_Status = s_NA
            ElseIf RE_Normal.CylinderInsulationType = s_NA Then
                IM.C_Status = s_NA
            ElseIf RE_Normal.CylinderInsulationType = "No Access" Then
                ' If none of these tests matches, C_Status keeps the value it came in with.
                IM.C_Status = s_EU
            End If
        End If

        ' No recommendation number is assigned here; the number chosen during selection (1, 2 or
        ' 3) is kept.
        If IM.C_Status = s_R Then
            IM.C_SAPvalue = RE_Enhanced.SAPValue
            IM.C_EIvalue = RE_Enhanced.EIValue
            IM.C_SAPrating = RE_Enhanced.SAPrating
            IM.C_EIrating = RE_Enhanced.EIRating
            IM.C_SAPband = RE_Enhanced.SAPBand
            IM.C_EIband = RE_Enhanced.EIBand
            IM.C_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.C_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.C_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.C_Selected = True
            IM.C_Cancelled = Nothing
            If RE_Normal.Region = "Scotland" Then
                IM.S_Potential_SAPrating = RE_Enhanced.SAPrating
                IM.S_Potential_SAPband = RE_Enhanced.SAPBand
                IM.S_Potential_EIrating = RE_Enhanced.EIRating
                IM.S_Potential_EIband = RE_Enhanced.EIBand
                IM.S_Potential_SAPvalue = RE_Enhanced.SAPValue
                IM.S_Potential_EIvalue = RE_Enhanced.EIValue
            End If
            IM.Potential_SAPrating = RE_Enhanced.SAPrating
            IM.Potential_SAPband = RE_Enhanced.SAPBand
            IM.Potential_EIrating = RE_Enhanced.EIRating
            IM.Potential_EIband = RE_Enhanced.EIBand
            IM.Potential_SAPvalue = RE_Enhanced.SAPValue
            IM.Potential_EIvalue = RE_Enhanced.EIValue

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Potential_PrimaryEnergy, Est.Potential_CO2Emissions, Est.Potential_LightingCost, Est.Potential_HeatingCost, Est.Potential_WaterCost)
        Else
            ' Unlike most measures, C does not restore a fixed number for s_RC: C_RecNumber stays
            ' as supplied.
            If IM.C_Status <> s_RC Then
                IM.C_RecNumber = 0
            End If
            IM.C_SAPvalue = 0
            IM.C_EIvalue = 0
            IM.C_SAPrating = 0
            IM.C_EIrating = 0
            IM.C_SAPband = Nothing
            IM.C_EIband = Nothing
            IM.C_CostSaving = 0
            IM.C_SAPchange = 0
            IM.C_EIchange = 0
            IM.C_Selected = False
            IM.C_Cancelled = Nothing
        End If

        ' SG is read only for measure D, where it is added to DG.
        SG = RE_Normal._SGPercentage

        DG = RE_Normal._DGPercentage

        If IM.D_Status <> s_RC Then
            ' Draught stripping applies only when DG is above 50 and no more than 80; anything
            ' else gives s_NA. For example, DG 70 and SG 20 set _PercentDraughtStripped to 90 on
            ' both states.
            If DG > 50 And DG <= 80 Then
                REModPlusImp = RE_Enhanced
                REMod = RENormal

                RE_Enhanced._PercentDraughtStripped = SG + DG
                RENormal._PercentDraughtStripped = SG + DG
                ' Secondary glazing is kept off on both states while the draught-stripping gain is
                ' assessed.
                RE_Enhanced.ApplySecondaryGlazing = False
                RENormal.ApplySecondaryGlazing = False

                'Calc re apply with REImproved
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.D_Status = s_R
                Else
                    IM.D_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            Else
                IM.D_Status = s_NA
            End If
        End If

        If IM.D_Status = s_R Then
            ' D's recommendation number is the value of TARGET_PRESSURE_TEST_LEAKAGE_RATE. The
            ' same constant is used for s_RC in the else part.
            IM.D_RecNumber = TARGET_PRESSURE_TEST_LEAKAGE_RATE
            IM.D_SAPvalue = RE_Enhanced.SAPValue
            IM.D_EIvalue = RE_Enhanced.EIValue
            IM.D_SAPrating = RE_Enhanced.SAPrating
            IM.D_EIrating = RE_Enhanced.EIRating
            IM.D_SAPband = RE_Enhanced.SAPBand
            IM.D_EIband = RE_Enhanced.EIBand
            IM.D_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.D_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.D_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.D_Selected = True
            IM.D_Cancelled = Nothing
            If RE_Normal.Region = "Scotland" Then
                IM.S_Potential_SAPrating = RE_Enhanced.SAPrating
                IM.S_Potential_SAPband = RE_Enhanced.SAPBand
                IM.S_Potential_EIrating = RE_Enhanced.EIRating
                IM.S_Potential_EIband = RE_Enhanced.EIBand
                IM.S_Potential_SAPvalue = RE_Enhanced.SAPValue
                IM.S_Potential_EIvalue = RE_Enhanced.EIValue
            End If
            IM.Potential_SAPrating = RE_Enhanced.SAPrating
            IM.Potential_SAPband = RE_Enhanced.SAPBand
            IM.Potential_EIrating = RE_Enhanced.EIRating
            IM.Potential_EIband = RE_Enhanced.EIBand
            IM.Potential_SAPvalue = RE_Enhanced.SAPValue
            IM.Potential_EIvalue = RE_Enhanced.EIValue

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Potential_PrimaryEnergy, Est.Potential_CO2Emissions, Est.Potential_LightingCost, Est.Potential_HeatingCost, Est.Potential_WaterCost)
        Else
            If IM.D_Status <> s_RC Then
                IM.D_RecNumber = 0
            Else
                IM.D_RecNumber = TARGET_PRESSURE_TEST_LEAKAGE_RATE
            End If
            IM.D_SAPvalue = 0
            IM.D_EIvalue = 0
            IM.D_SAPrating = 0
            IM.D_EIrating = 0
            IM.D_SAPband = Nothing
            IM.D_EIband = Nothing
            IM.D_CostSaving = 0
            IM.D_SAPchange = 0
            IM.D_EIchange = 0
            IM.D_Selected = False
            IM.D_Cancelled = Nothing
        End If

        If IM.E_Status <> s_RC Then
            ' LELPercentage is raised to the value of MAXIMUM_SAP when it is lower. A value equal
            ' to it gives s_AI, and a higher value matches neither test, leaving E_Status
            ' unchanged.
            If RE_Normal.LELPercentage < MAXIMUM_SAP Then
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                RE_Enhanced.LELPercentage = MAXIMUM_SAP
                RENormal.LELPercentage = MAXIMUM_SAP
                'Calc re apply with REImproved
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                ' Measure E accepts a smaller gain of 0.45. A rise from 60.10 to 60.60 (0.50) is
                ' accepted here but would be rejected by the 0.95 test the other measures use.
                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.45 Then
                    IM.E_Status = s_R
                Else
                    IM.E_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf RE_Normal.LELPercentage = MAXIMUM_SAP Then
                IM.E_Status = s_AI
            End If
        End If

        If IM.E_Status = s_R Then
            ' E is recommendation 35, which is also restored for s_RC.
            IM.E_RecNumber = 35
            IM.E_SAPvalue = RE_Enhanced.SAPValue
            IM.E_EIvalue = RE_Enhanced.EIValue
            IM.E_SAPrating = RE_Enhanced.SAPrating
            IM.E_EIrating = RE_Enhanced.EIRating
            IM.E_SAPband = RE_Enhanced.SAPBand
            IM.E_EIband = RE_Enhanced.EIBand
            IM.E_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.E_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.E_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.E_Selected = True
            IM.E_Cancelled = Nothing
            If RE_Normal.Region = "Scotland" Then
                IM.S_Potential_SAPrating = RE_Enhanced.SAPrating
                IM.S_Potential_SAPband = RE_Enhanced.SAPBand
                IM.S_Potential_EIrating = RE_Enhanced.EIRating
                IM.S_Potential_EIband = RE_Enhanced.EIBand
                IM.S_Potential_SAPvalue = RE_Enhanced.SAPValue
                IM.S_Potential_EIvalue = RE_Enhanced.EIValue
            End If
            IM.Potential_SAPrating = RE_Enhanced.SAPrating
            IM.Potential_SAPband = RE_Enhanced.SAPBand
            IM.Potential_EIrating = RE_Enhanced.EIRating
            IM.Potential_EIband = RE_Enhanced.EIBand
            IM.Potential_SAPvalue = RE_Enhanced.SAPValue
            IM.Potential_EIvalue = RE_Enhanced.EIValue

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Potential_PrimaryEnergy, Est.Potential_CO2Emissions, Est.Potential_LightingCost, Est.Potential_HeatingCost, Est.Potential_WaterCost)
        Else
            If IM.E_Status <> s_RC Then
                IM.E_RecNumber = 0
            Else
                IM.E_RecNumber = 35
            End If
            IM.E_SAPvalue = 0
            IM.E_EIvalue = 0
            IM.E_SAPrating = 0
            IM.E_EIrating = 0
            IM.E_SAPband = Nothing
            IM.E_EIband = Nothing
            IM.E_CostSaving = 0
            IM.E_SAPchange = 0
            IM.E_EIchange = 0
            IM.E_Selected = False
            IM.E_Cancelled = Nothing
        End If

        If IM.F_Status <> s_RC Then
            ' This qualifies when there is a cylinder, meaning its size is not "No Access", s_NA
            ' or "None", or when water heating is an electric immersion, and no cylinder stat is
            ' recorded.
            If ((RE_Normal.CylinderSize <> "No Access" And RE_Normal.CylinderSize <> s_NA And RE_Normal.CylinderSize <> "None") Or (IsElectricImmersion(RE_Normal.WaterHeatingType) = True)) And RE_Normal.CylinderStatPresent = False Then
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                ' Both states get the same Replace of ", no interlock" on the control type along
                ' with the new cylinder stat. For example, "Prog + roomstat, no interlock" is
                ' assessed as "Prog + roomstat".
                RE_Enhanced.PrimaryHeatingControlType = Replace(RE_Enhanced.PrimaryHeatingControlType, ", no interlock", Nothing)
                RENormal.PrimaryHeatingControlType = Replace(RENormal.PrimaryHeatingControlType, ", no interlock", Nothing)
                RE_Enhanced.CylinderStatPresent = True
                RENormal.CylinderStatPresent = True

                'Calc re apply with REImproved
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                ' Measure F compares the SAP values after rounding each to two decimals, unlike
                ' the other measures, which subtract the raw values.
                If Math.Round(RE_Enhanced.SAPValue, 2) - Math.Round(REModPlusImp.SAPValue, 2) >= 0.95 Then
                    IM.F_Status = s_R
                Else
                    IM.F_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If

            Else
                ' The tests run in order. A cylinder or immersion that already has a stat is s_AI
                ' before the size is examined; size s_NA then gives s_NA, and "No Access" gives
                ' s_EU.
                If ((RE_Normal.CylinderSize <> "No Access" And RE_Normal.CylinderSize <> s_NA And RE_Normal.CylinderSize <> "None") Or (IsElectricImmersion(RE_Normal.WaterHeatingType) = True)) And RE_Normal.CylinderStatPresent = True Then
                    IM.F_Status = s_AI
                ElseIf RE_Normal.CylinderSize = s_NA Then
                    IM.F_Status = s_NA
                ElseIf RE_Normal.CylinderSize = "No Access" Then
                    IM.F_Status = s_EU
                End If
            End If
        End If

        If IM.F_Status = s_R Then
            ' F is recommendation 4, which is also restored for s_RC.
            IM.F_RecNumber = 4
            IM.F_SAPvalue = RE_Enhanced.SAPValue
            IM.F_EIvalue = RE_Enhanced.EIValue
            IM.F_SAPrating = RE_Enhanced.SAPrating
            IM.F_EIrating = RE_Enhanced.EIRating
            IM.F_SAPband = RE_Enhanced.SAPBand
            IM.F_EIband = RE_Enhanced.EIBand
            IM.F_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.F_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.F_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.F_Selected = True
            IM.F_Cancelled = Nothing
            If RE_Normal.Region = "Scotland" Then
                IM.S_Potential_SAPrating = RE_Enhanced.SAPrating
                IM.S_Potential_SAPband = RE_Enhanced.SAPBand
                IM.S_Potential_EIrating = RE_Enhanced.EIRating
                IM.S_Potential_EIband = RE_Enhanced.EIBand
                IM.S_Potential_SAPvalue = RE_Enhanced.SAPValue
                IM.S_Potential_EIvalue = RE_Enhanced.EIValue
            End If
            IM.Potential_SAPrating = RE_Enhanced.SAPrating
            IM.Potential_SAPband = RE_Enhanced.SAPBand
            IM.Potential_EIrating = RE_Enhanced.EIRating
            IM.Potential_EIband = RE_Enhanced.EIBand
            IM.Potential_SAPvalue = RE_Enhanced.SAPValue
            IM.Potential_EIvalue = RE_Enhanced.EIValue

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Potential_PrimaryEnergy, Est.Potential_CO2Emissions, Est.Potential_LightingCost, Est.Potential_HeatingCost, Est.Potential_WaterCost)
        Else
            If IM.F_Status <> s_RC Then
                IM.F_RecNumber = 0
            Else
                IM.F_RecNumber = 4
            End If
            IM.F_SAPvalue = 0
            IM.F_EIvalue = 0
            IM.F_SAPrating = 0
            IM.F_EIrating = 0
            IM.F_SAPband = Nothing
            IM.F_EIband = Nothing
            IM.F_CostSaving = 0
            IM.F_SAPchange = 0
            IM.F_EIchange = 0
            IM.F_Selected = False
            IM.F_Cancelled = Nothing
        End If

        Dim iHeatID As Integer

        'Check application
        iHeatID = IM.G_RecNumber

        ' Measure G covers heating controls. The number IM held on entry is kept in iHeatID before
        ' any branch changes it.
        If IM.G_Status <> s_RC Then
            ' No primary heating rules G out before any heating group is examined.
            If RE_Normal.PrimaryHeatingType1 = "None" Then
                IM.G_Status = s_NA
            ElseIf (RE_Normal.PrimaryHeatingGroup = 1 And RE_Normal.PrimaryHeatingEmitterType = "Radiators") Then
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                ' For group 1 with radiators, each weaker control is raised to "Prog + roomstat +
                ' TRVs" with its own number: 11, 12, the value of
                ' ASSUMED_PRESSURE_TEST_LEAKAGE_RATE, 13 and 14. A programmer with several room
                ' stats goes to "Zone ctl" as 16. Each ", no interlock" variant maps like its
                ' plain form.
                If RE_Normal.PrimaryHeatingControlType = "No thermo ctl" Then
                    RE_Enhanced.PrimaryHeatingControlType = "Prog + roomstat + TRVs"
                    RENormal.PrimaryHeatingControlType = "Prog + roomstat + TRVs"
                    IM.G_Status = s_R
                    IM.G_RecNumber = 11
                ElseIf RE_Normal.PrimaryHeatingControlType = "Prog" Or RE_Normal.PrimaryHeatingControlType = "Prog, no interlock" Then
                    RE_Enhanced.PrimaryHeatingControlType = "Prog + roomstat + TRVs"
                    RENormal.PrimaryHeatingControlType = "Prog + roomstat + TRVs"
                    IM.G_Status = s_R
                    IM.G_RecNumber = 12
                ElseIf RE_Normal.PrimaryHeatingControlType = "Roomstat" Or RE_Normal.PrimaryHeatingControlType = "Roomstat, no interlock" Then
                    RE_Enhanced.PrimaryHeatingControlType = "Prog + roomstat + TRVs"
                    RENormal.PrimaryHeatingControlType = "Prog + roomstat + TRVs"
                    IM.G_Status = s_R
                    IM.G_RecNumber = ASSUMED_PRESSURE_TEST_LEAKAGE_RATE
                ElseIf RE_Normal.PrimaryHeatingControlType = "Prog + roomstat" Or RE_Normal.PrimaryHeatingControlType = "Prog + roomstat, no interlock" Then
                    RE_Enhanced.PrimaryHeatingControlType = "Prog + roomstat + TRVs"
                    RENormal.PrimaryHeatingControlType = "Prog + roomstat + TRVs"
                    IM.G_Status = s_R
                    IM.G_RecNumber = 13
                ElseIf RE_Normal.PrimaryHeatingControlType = "Prog + TRVs + bypass" Or RE_Normal.PrimaryHeatingControlType = "Prog + TRVs + bypass, no interlock" Then
                    RE_Enhanced.PrimaryHeatingControlType = "Prog + roomstat + TRVs"
                    RENormal.PrimaryHeatingControlType = "Prog + roomstat + TRVs"
                    IM.G_Status = s_R
                    IM.G_RecNumber = 14
                ElseIf RE_Normal.PrimaryHeatingControlType = "Prog + multiple roomstat" Or RE_Normal.PrimaryHeatingControlType = "Prog + multiple roomstat, no interlock" Then
                    RE_Enhanced.PrimaryHeatingControlType = "Zone ctl"
                    RENormal.PrimaryHeatingControlType = "Zone ctl"
                    IM.G_Status = s_R
                    IM.G_RecNumber = 16
                Else
                    ' Any other control on a group 1 radiator system, including one already at
                    ' "Prog + roomstat + TRVs" or "Zone ctl", is s_AI, and nothing is
                    ' recalculated.
                    IM.G_Status = s_AI
                End If
                ' Recalculation happens only when a control upgrade was actually chosen, so the
                ' s_AI case leaves both states untouched.
                If IM.G_Status = s_R Then
                    'Calc re apply with REImproved
                    Res_RE = SetUseLatestFuelPrices(False)
                    bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                    Res_RE = SetUseLatestFuelPrices(True)
                    bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                End If
            ElseIf (RE_Normal.PrimaryHeatingGroup = 1 And RE_Normal.PrimaryHeatingControlType <> "Zone ctl") Then
                ' A group 1 system that is not on radiators and not already zoned moves to "Zone
                ' ctl" as recommendation 16.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                RE_Enhanced.PrimaryHeatingControlType = "Zone ctl"
                RENormal.PrimaryHeatingControlType = "Zone ctl"
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                IM.G_Status = s_R
                IM.G_RecNumber = 16
            ElseIf (RE_Normal.PrimaryHeatingGroup = 2 And Me.IsHeatPumpWetSystem(RE_Normal.PrimaryHeatingType3) And RE_Normal.PrimaryHeatingControlType <> "Prog and zone ctl") Then
                ' A group 2 wet heat pump without "Prog and zone ctl" is given it, also as
                ' recommendation 16.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                RE_Enhanced.PrimaryHeatingControlType = "Prog and zone ctl"
                RENormal.PrimaryHeatingControlType = "Prog and zone ctl"
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                IM.G_Status = s_R
                IM.G_RecNumber = 16
            ElseIf RE_Normal.PrimaryHeatingGroup = 1 And RE_Normal.PrimaryHeatingEmitterType = "Underfloor" And RE_Normal.PrimaryHeatingControlType = "Zone ctl" Then
                ' Group 1 underfloor heating already on "Zone ctl" is s_AI. A group 1 system with
                ' another emitter that is already zoned falls through to s_NA.
                IM.G_Status = s_AI
            ElseIf RE_Normal.PrimaryHeatingGroup = 2 And Me.IsHeatPumpWetSystem(RE_Normal.PrimaryHeatingType3) And RE_Normal.PrimaryHeatingControlType = "Prog and zone ctl" Then
                IM.G_Status = s_AI
            Else
                IM.G_Status = s_NA
            End If
            ' All three upgrade paths share this 0.95 gain test. A rejected G keeps its chosen
            ' number only until the result section clears it to 0.
            If IM.G_Status = s_R Then
                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.G_Status = s_R
                Else
                    IM.G_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            End If
        End If

        If IM.G_Status = s_R Then
            IM.G_SAPvalue = RE_Enhanced.SAPValue
            IM.G_EIvalue = RE_Enhanced.EIValue
            IM.G_SAPrating = RE_Enhanced.SAPrating
            IM.G_EIrating = RE_Enhanced.EIRating
            IM.G_SAPband = RE_Enhanced.SAPBand
            IM.G_EIband = RE_Enhanced.EIBand
            IM.G_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.G_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.G_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.G_Selected = True
            IM.G_Cancelled = Nothing
            If RE_Normal.Region = "Scotland" Then
                IM.S_Potential_SAPrating = RE_Enhanced.SAPrating
                IM.S_Potential_SAPband = RE_Enhanced.SAPBand
                IM.S_Potential_EIrating = RE_Enhanced.EIRating
                IM.S_Potential_EIband = RE_Enhanced.EIBand
                IM.S_Potential_SAPvalue = RE_Enhanced.SAPValue
                IM.S_Potential_EIvalue = RE_Enhanced.EIValue
            End If
            IM.Potential_SAPrating = RE_Enhanced.SAPrating
            IM.Potential_SAPband = RE_Enhanced.SAPBand
            IM.Potential_EIrating = RE_Enhanced.EIRating
            IM.Potential_EIband = RE_Enhanced.EIBand
            IM.Potential_SAPvalue = RE_Enhanced.SAPValue
            IM.Potential_EIvalue = RE_Enhanced.EIValue

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Potential_PrimaryEnergy, Est.Potential_CO2Emissions, Est.Potential_LightingCost, Est.Potential_HeatingCost, Est.Potential_WaterCost)
        Else
            ' For s_RC, G_RecNumber stays as supplied, because G's number depends on the control
            ' found rather than being fixed.
            If IM.G_Status <> s_RC Then
                IM.G_RecNumber = 0
            End If
            IM.G_SAPvalue = 0
            IM.G_EIvalue = 0
            IM.G_SAPrating = 0
            IM.G_EIrating = 0
            IM.G_SAPband = Nothing
            IM.G_EIband = Nothing
            IM.G_CostSaving = 0
            IM.G_SAPchange = 0
            IM.G_EIchange = 0
            IM.G_Selected = False
            IM.G_Cancelled = Nothing
        End If

        If IM.H_Status <> s_RC Then
            ' Group 5 systems or dry heat pumps with no thermostatic control move to "Prog +
            ' roomstat" as recommendation 17, set before the gain test.
            If (RE_Normal.PrimaryHeatingGroup = 5 Or Me.IsHeatPumpDrySystem(RE_Normal.PrimaryHeatingType3)) And RE_Normal.PrimaryHeatingControlType = "No thermo ctl" Then
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                RE_Enhanced.PrimaryHeatingControlType = "Prog + roomstat"
                RENormal.PrimaryHeatingControlType = "Prog + roomstat"
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                IM.H_RecNumber = 17
                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.H_Status = s_R
                Else
                    IM.H_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf (RE_Normal.PrimaryHeatingGroup = 5 Or Me.IsHeatPumpDrySystem(RE_Normal.PrimaryHeatingType3)) And (RE_Normal.PrimaryHeatingControlType = "Roomstat only" Or RE_Normal.PrimaryHeatingControlType = "Prog") Then
                ' "Roomstat only" or "Prog" on the same systems also moves to "Prog + roomstat",
                ' but as recommendation 18.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                RE_Enhanced.PrimaryHeatingControlType = "Prog + roomstat"
                RENormal.PrimaryHeatingControlType = "Prog + roomstat"
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                IM.H_RecNumber = 18
                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.H_Status = s_R
                Else
                    IM.H_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf (RE_Normal.PrimaryHeatingGroup = 5 Or Me.IsHeatPumpDrySystem(RE_Normal.PrimaryHeatingType3)) And RE_Normal.PrimaryHeatingControlType <> "No thermo ctl" And RE_Normal.PrimaryHeatingControlType <> "Roomstat only" And RE_Normal.PrimaryHeatingControlType <> "Prog" Then
                ' Any other control on these systems is s_AI; systems outside group 5 that are not
                ' dry heat pumps are s_NA.
                IM.H_Status = s_AI
            Else
                IM.H_Status = s_NA
            End If
        End If

        If IM.H_Status = s_R Then
            IM.H_SAPvalue = RE_Enhanced.SAPValue
            IM.H_EIvalue = RE_Enhanced.EIValue
            IM.H_SAPrating = RE_Enhanced.SAPrating
            IM.H_EIrating = RE_Enhanced.EIRating
            IM.H_SAPband = RE_Enhanced.SAPBand
            IM.H_EIband = RE_Enhanced.EIBand
            IM.H_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.H_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.H_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.H_Selected = True
            IM.H_Cancelled = Nothing
            If RE_Normal.Region = "Scotland" Then
                IM.S_Potential_SAPrating = RE_Enhanced.SAPrating
                IM.S_Potential_SAPband = RE_Enhanced.SAPBand
                IM.S_Potential_EIrating = RE_Enhanced.EIRating
                IM.S_Potential_EIband = RE_Enhanced.EIBand
                IM.S_Potential_SAPvalue = RE_Enhanced.SAPValue
                IM.S_Potential_EIvalue = RE_Enhanced.EIValue
            End If
            IM.Potential_SAPrating = RE_Enhanced.SAPrating
            IM.Potential_SAPband = RE_Enhanced.SAPBand
            IM.Potential_EIrating = RE_Enhanced.EIRating
            IM.Potential_EIband = RE_Enhanced.EIBand
            IM.Potential_SAPvalue = RE_Enhanced.SAPValue
            IM.Potential_EIvalue = RE_Enhanced.EIValue

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Potential_PrimaryEnergy, Est.Potential_CO2Emissions, Est.Potential_LightingCost, Est.Potential_HeatingCost, Est.Potential_WaterCost)
        Else
            ' For s_RC, H_RecNumber stays as supplied; otherwise a rejected or unsuitable H is
            ' cleared to 0.
            If IM.H_Status <> s_RC Then
                IM.H_RecNumber = 0
            End If
            IM.H_SAPvalue = 0
            IM.H_EIvalue = 0
            IM.H_SAPrating = 0
            IM.H_EIrating = 0
            IM.H_SAPband = Nothing
            IM.H_EIband = Nothing
            IM.H_CostSaving = 0
            IM.H_SAPchange = 0
            IM.H_EIchange = 0
            IM.H_Selected = False
            IM.H_Cancelled = Nothing
        End If

        'Boiler and central heating systems

        'Check application
        iHeatID = IM.I_RecNumber

        If IM.I_Status <> s_RC Then
            ' Entry requires group 1, fuel "Gas", "LPG" or "Oil", and a boiler source that is the
            ' gas database, the list, or "Manufacturers Declared Value". Everything else is s_NA
            ' with number 0.
            If (RE_Normal.PrimaryHeatingGroup = 1 And (RE_Normal.PrimaryHeatingType2 = "Gas" Or RE_Normal.PrimaryHeatingType2 = "LPG" Or RE_Normal.PrimaryHeatingType2 = "Oil") And (RE_Normal.BoilerSelect = BOILER_SOURCE_DATABASE_GAS Or RE_Normal.BoilerSelect = BOILER_SOURCE_LIST Or RE_Normal.BoilerSelect = "Manufacturers Declared Value")) Then
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                'Can apply two ways from gas/LPG/Oil Central or from gas/LPG/Oil System Boiler to Combi
                If ((RE_Normal.BoilerSelect = BOILER_SOURCE_DATABASE_GAS And RE_Normal._MainType <> "CPSU") And (RE_Normal.CondensingBoiler = False)) Then
                    ' A database-source boiler that is not a CPSU and not condensing is replaced.
                    ' Oil gets InstallOilCondensingBoiler and gas or LPG gets
                    ' InstallGasCondensingBoiler, each called for both states with the shared
                    ' energy output.
                    If RE_Normal.PrimaryHeatingType2 = "Oil" Then
                        Res_RE = Me.InstallOilCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, False, True)
                        Res_RE = Me.InstallOilCondensingBoiler(RENormal, Energy_EnhancedForChanges, False, True)
                    Else
                        Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, False, False, True)
                        Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, False, False, True)
                    End If

                    ' After the installs, a positive OtherHotWaterVolume picks recommendation 20;
                    ' otherwise the value of SAP_NO_OF_IMPROVEMENT_ROWS is used.
                    If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                        IM.I_RecNumber = 20
                    Else
                        IM.I_RecNumber = SAP_NO_OF_IMPROVEMENT_ROWS
                    End If
                    IM.I_Status = s_R

                ElseIf (RE_Normal.BoilerSelect <> BOILER_SOURCE_DATABASE_GAS And RE_Normal.PrimaryHeatingType3 <> "Combined primary storage unit" And Me.Contains(RE_Normal.PrimaryHeatingType3, "range cooker boilers") = False) And (RE_Normal.CondensingBoiler = False) Then
                    ' List or declared-value boilers that are not a combined primary storage unit,
                    ' not a range cooker boiler and not condensing get the same install calls and
                    ' numbering.
                    If RE_Normal.PrimaryHeatingType2 = "Oil" Then
                        Res_RE = Me.InstallOilCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, False, True)
                        Res_RE = Me.InstallOilCondensingBoiler(RENormal, Energy_EnhancedForChanges, False, True)
                    Else
                        Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, False, False, True)
                        Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, False, False, True)
                    End If
                    If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                        IM.I_RecNumber = 20
                    Else
                        IM.I_RecNumber = SAP_NO_OF_IMPROVEMENT_ROWS
                    End If
                    IM.I_Status = s_R
                ElseIf RE_Normal.BoilerSelect <> BOILER_SOURCE_DATABASE_GAS And RE_Normal.PrimaryHeatingType3 = "Combined primary storage unit" And RE_Normal.CondensingBoiler = False Then 'should only be combi
                    ' A non-condensing combined primary storage unit from a non-database source
                    ' becomes a condensing CPSU with the last argument False. This is
                    ' recommendation 36.
                    Res_RE = Me.InstallCondensingCPSU(RE_Enhanced, Energy_EnhancedForChanges, False)
                    Res_RE = Me.InstallCondensingCPSU(RENormal, Energy_EnhancedForChanges, False)
                    IM.I_RecNumber = 36
                    IM.I_Status = s_R

                    'new gas CPSU
                ElseIf (RE_Normal.BoilerSelect = BOILER_SOURCE_DATABASE_GAS And RE_Normal._MainType = "CPSU") And (RE_Normal.CondensingBoiler = False) Then
                    ' A non-condensing database CPSU passes True to InstallCondensingCPSU only
                    ' when the fuel is exactly "Gas", so LPG or oil passes False.
                    binResult = (RE_Normal.PrimaryHeatingType2 = "Gas")
                    Res_RE = Me.InstallCondensingCPSU(RE_Enhanced, Energy_EnhancedForChanges, binResult)
                    Res_RE = Me.InstallCondensingCPSU(RENormal, Energy_EnhancedForChanges, binResult)
                    IM.I_RecNumber = 36
                    IM.I_Status = s_R

                ElseIf (RE_Normal.BoilerSelect <> BOILER_SOURCE_DATABASE_GAS And Me.Contains(RE_Normal.PrimaryHeatingType3, "range cooker boilers")) Then
                    ' A range cooker boiler from a non-database source is replaced whether or not
                    ' it is condensing. It gets number 37 with a positive hot-water volume, 38
                    ' otherwise.
                    If RE_Normal.PrimaryHeatingType2 = "Oil" Then
                        Res_RE = Me.InstallOilCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, False, True)
                        Res_RE = Me.InstallOilCondensingBoiler(RENormal, Energy_EnhancedForChanges, False, True)
                    Else
                        Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, False, False, True)
                        Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, False, False, True)
                    End If
                    If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                        IM.I_RecNumber = 37
                    Else
                        IM.I_RecNumber = 38
                    End If
                    IM.I_Status = s_R
                ElseIf (RE_Normal.BoilerSelect = BOILER_SOURCE_DATABASE_GAS And RE_Normal._MainType <> "CPSU" And RE_Normal.CondensingBoiler = True) Then
                    ' Boilers already condensing in the three source and type combinations are
                    ' s_AI with number 0.
                    IM.I_RecNumber = 0
                    IM.I_Status = s_AI
                ElseIf (RE_Normal.BoilerSelect <> BOILER_SOURCE_DATABASE_GAS And RE_Normal.PrimaryHeatingType3 <> "Combined primary storage unit" And Me.Contains(RE_Normal.PrimaryHeatingType3, "range cooker boilers") = False) And (RE_Normal.CondensingBoiler = True) Then
                    IM.I_RecNumber = 0
                    IM.I_Status = s_AI
                ElseIf (RE_Normal.BoilerSelect <> BOILER_SOURCE_DATABASE_GAS And RE_Normal.PrimaryHeatingType3 = "Combined primary storage unit") And (RE_Normal.CondensingBoiler = True) Then
                    IM.I_RecNumber = 0
                    IM.I_Status = s_AI
                Else
                    ' Any remaining combination, such as a database CPSU that is already
                    ' condensing, is s_NA.
                    IM.I_RecNumber = 0
                    IM.I_Status = s_NA
                End If
            Else
                IM.I_RecNumber = 0
                IM.I_Status = s_NA
            End If
            If IM.I_Status = s_R Then
                ' If IsHeatingSuperseded holds, the install changes are discarded: both states go
                ' back to the captured ones and the status becomes s_S without any recalculation.
                If IsHeatingSuperseded(RE_Normal) = True Then
                    IM.I_Status = s_S
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                Else
                    'Calc re apply with REImproved
                    Res_RE = SetUseLatestFuelPrices(False)
                    bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                    Res_RE = SetUseLatestFuelPrices(True)
                    bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                    fDebug = False
                    If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                        IM.I_Status = s_R
                    Else
                        IM.I_Status = s_ETS
                        RE_Enhanced = REModPlusImp
                        RENormal = REMod
                    End If
                End If
            End If
        End If

        If IM.I_Status = s_R Then
            IM.I_SAPvalue = RE_Enhanced.SAPValue
            IM.I_EIvalue = RE_Enhanced.EIValue
            IM.I_SAPrating = RE_Enhanced.SAPrating
            IM.I_EIrating = RE_Enhanced.EIRating
            IM.I_SAPband = RE_Enhanced.SAPBand
            IM.I_EIband = RE_Enhanced.EIBand
            IM.I_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.I_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.I_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.I_Selected = True
            IM.I_Cancelled = Nothing


            IM.Potential_SAPrating = RE_Enhanced.SAPrating
            IM.Potential_SAPband = RE_Enhanced.SAPBand
            IM.Potential_EIrating = RE_Enhanced.EIRating
            IM.Potential_EIband = RE_Enhanced.EIBand
            IM.Potential_SAPvalue = RE_Enhanced.SAPValue
            IM.Potential_EIvalue = RE_Enhanced.EIValue

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            ' Outside Scotland the new estimates go to the Potential set. In Scotland they go to
            ' the Enhanced set, so the Scottish Potential estimates stay at the last accepted A to
            ' H measure or the opening figures.
            If RE_Normal.Region <> "Scotland" Then
                Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Potential_PrimaryEnergy, Est.Potential_CO2Emissions, Est.Potential_LightingCost, Est.Potential_HeatingCost, Est.Potential_WaterCost)
            Else
                Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)
            End If
        Else
            If IM.I_Status <> s_RC Then
                IM.I_RecNumber = 0
            End If
            IM.I_SAPvalue = 0
            IM.I_EIvalue = 0
            IM.I_SAPrating = 0
            IM.I_EIrating = 0
            IM.I_EIband = Nothing
            IM.I_SAPband = Nothing
            IM.I_CostSaving = 0
            IM.I_SAPchange = 0
            IM.I_EIchange = 0
            IM.I_Selected = False
            IM.I_Cancelled = Nothing
        End If

        If IM.J_Status <> s_RC Then
            ' This applies to group 1 mineral-fuel central heating with radiators and a
            ' manual-feed appliance, from a source other than the boiler database, with no mains
            ' gas.
            If (RE_Normal.PrimaryHeatingGroup = 1 And IsMineral(RE_Normal.PrimaryHeatingType2) And RE_Normal.PrimaryHeatingType3 = "Central htg with rads" And Me.Contains(RE_Normal.PrimaryHeatingType4, "Manual feed") And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) And Not RE_Normal.MainsGasAvailable) Then
                ' IsHeatingSuperseded is checked before any change here, so a superseded case
                ' gives s_S without touching either state.
                If IsHeatingSuperseded(RE_Normal) = True Then
                    IM.J_Status = s_S
                Else
                    REModPlusImp = RE_Enhanced
                    REMod = RENormal
                    InstallBiomassBoiler(RE_Enhanced)
                    InstallBiomassBoiler(RENormal)
                    Res_RE = SetUseLatestFuelPrices(False)
                    bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                    Res_RE = SetUseLatestFuelPrices(True)
                    bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                    If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                        IM.J_Status = s_R
                    Else
                        IM.J_Status = s_ETS
                        RE_Enhanced = REModPlusImp
                        RENormal = REMod
                    End If
                End If
            ElseIf (RE_Normal.PrimaryHeatingGroup = 1 And IsWood(RE_Normal.PrimaryHeatingType2) And RE_Normal.PrimaryHeatingType3 = "Central htg with rads" And RE_Normal.PrimaryHeatingType4 = "Manual feed, heated space" And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect)) Then
                ' Group 1 wood-fuelled central heating with a "Manual feed, heated space"
                ' appliance from a non-database source is s_AI.
                IM.J_Status = s_AI
            Else
                IM.J_Status = s_NA
            End If
        End If

        If IM.J_Status = s_R Then
            ' J is recommendation 22, which is also restored for s_RC.
            IM.J_RecNumber = 22
            IM.J_SAPvalue = RE_Enhanced.SAPValue
            IM.J_EIvalue = RE_Enhanced.EIValue
            IM.J_SAPrating = RE_Enhanced.SAPrating
            IM.J_EIrating = RE_Enhanced.EIRating
            IM.J_SAPband = RE_Enhanced.SAPBand
            IM.J_EIband = RE_Enhanced.EIBand
            IM.J_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.J_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.J_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.J_Selected = True
            IM.J_Cancelled = Nothing


            IM.Potential_SAPrating = RE_Enhanced.SAPrating
            IM.Potential_SAPband = RE_Enhanced.SAPBand
            IM.Potential_EIrating = RE_Enhanced.EIRating
            IM.Potential_EIband = RE_Enhanced.EIBand
            IM.Potential_SAPvalue = RE_Enhanced.SAPValue
            IM.Potential_EIvalue = RE_Enhanced.EIValue

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            If RE_Normal.Region <> "Scotland" Then
                Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Potential_PrimaryEnergy, Est.Potential_CO2Emissions, Est.Potential_LightingCost, Est.Potential_HeatingCost, Est.Potential_WaterCost)
            Else
                Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)
            End If
        Else
            If IM.J_Status <> s_RC Then
                IM.J_RecNumber = 0
            Else
                IM.J_RecNumber = 22
            End If
            IM.J_SAPvalue = 0
            IM.J_EIvalue = 0
            IM.J_SAPrating = 0
            IM.J_EIrating = 0
            IM.J_SAPband = Nothing
            IM.J_EIband = Nothing
            IM.J_CostSaving = 0
            IM.J_SAPchange = 0
            IM.J_EIchange = 0
            IM.J_Selected = False
            IM.J_Cancelled = Nothing
        End If

        If IM.K_Status <> s_RC Then
            ' This applies to an open fire on mineral fuel in group 1 or 6, on central heating
            ' with radiators or room heaters, from a non-database source, with no mains gas.
            ' InstallWoodPelletStove is applied to both states as recommendation 23.
            If ((RE_Normal.PrimaryHeatingGroup = 1 Or RE_Normal.PrimaryHeatingGroup = 6) And IsMineral(RE_Normal.PrimaryHeatingType2) And (RE_Normal.PrimaryHeatingType3 = "Central htg with rads" Or Me.Contains(RE_Normal.PrimaryHeatingType3, "Room htrs")) And Me.Contains(RE_Normal.PrimaryHeatingType4, "Open fire") And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) And Not RE_Normal.MainsGasAvailable) Then
                If IsHeatingSuperseded(RE_Normal) = True Then
                    IM.K_Status = s_S
                Else
                    REModPlusImp = RE_Enhanced
                    REMod = RENormal
                    InstallWoodPelletStove(RE_Enhanced)
                    InstallWoodPelletStove(RENormal)
                    Res_RE = SetUseLatestFuelPrices(False)
                    bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                    Res_RE = SetUseLatestFuelPrices(True)
                    bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                    ' The number is set before the gain test, and the result section clears it if
                    ' K is rejected.
                    IM.K_RecNumber = 23
                    If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                        IM.K_Status = s_R
                    Else
                        IM.K_Status = s_ETS
                        RE_Enhanced = REModPlusImp
                        RENormal = REMod
                    End If
                End If
            ElseIf ((RE_Normal.PrimaryHeatingGroup = 6 And IsMineral(RE_Normal.PrimaryHeatingType2)) And Me.Contains(RE_Normal.PrimaryHeatingType3, "Room htrs") And Me.Contains(RE_Normal.PrimaryHeatingType4, "Closed room htr") And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) And Not RE_Normal.MainsGasAvailable) Then
                ' A group 6 mineral-fuel closed room heater without mains gas gets the same stove
                ' install, numbered 39 instead of 23.
                If IsHeatingSuperseded(RE_Normal) = True Then
                    IM.K_Status = s_S
                Else
                    REModPlusImp = RE_Enhanced
                    REMod = RENormal
                    InstallWoodPelletStove(RE_Enhanced)
                    InstallWoodPelletStove(RENormal)
                    Res_RE = SetUseLatestFuelPrices(False)
                    bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                    Res_RE = SetUseLatestFuelPrices(True)
                    bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                    IM.K_RecNumber = 39
                    If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                        IM.K_Status = s_R
                    Else
                        IM.K_Status = s_ETS
                        RE_Enhanced = REModPlusImp
                        RENormal = REMod
                    End If
                End If
            ElseIf (RE_Normal.PrimaryHeatingGroup = 1 And RE_Normal.PrimaryHeatingType2 = "Wood pellets" And RE_Normal.PrimaryHeatingType3 = "Central htg with rads" And RE_Normal.PrimaryHeatingType4 = "Wood chip/pellet boiler" And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect)) Then
                ' An existing group 1 wood pellet boiler on central heating from a non-database
                ' source is s_AI.
                IM.K_Status = s_AI
            Else
                IM.K_Status = s_NA
            End If
        End If


        If IM.K_Status = s_R Then
            IM.K_SAPvalue = RE_Enhanced.SAPValue
            IM.K_EIvalue = RE_Enhanced.EIValue
            IM.K_SAPrating = RE_Enhanced.SAPrating
            IM.K_EIrating = RE_Enhanced.EIRating
            IM.K_SAPband = RE_Enhanced.SAPBand
            IM.K_EIband = RE_Enhanced.EIBand
            IM.K_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.K_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.K_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.K_Selected = True
            IM.K_Cancelled = Nothing

            IM.Potential_SAPrating = RE_Enhanced.SAPrating
            IM.Potential_SAPband = RE_Enhanced.SAPBand
            IM.Potential_EIrating = RE_Enhanced.EIRating
            IM.Potential_EIband = RE_Enhanced.EIBand
            IM.Potential_SAPvalue = RE_Enhanced.SAPValue
            IM.Potential_EIvalue = RE_Enhanced.EIValue

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            If RE_Normal.Region <> "Scotland" Then
                Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Potential_PrimaryEnergy, Est.Potential_CO2Emissions, Est.Potential_LightingCost, Est.Potential_HeatingCost, Est.Potential_WaterCost)
            Else
                Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)
            End If
        Else
            ' For s_RC, K_RecNumber stays as supplied, since K's number depends on which appliance
            ' was found.
            If IM.K_Status <> s_RC Then
                IM.K_RecNumber = 0
            End If
            IM.K_SAPvalue = 0
            IM.K_EIvalue = 0
            IM.K_SAPrating = 0
            IM.K_EIrating = 0
            IM.K_SAPband = Nothing
            IM.K_EIband = Nothing
            IM.K_CostSaving = 0
            IM.K_SAPchange = 0
            IM.K_EIchange = 0
            IM.K_Selected = False
            IM.K_Cancelled = Nothing
        End If

        'Check application
        iHeatID = IM.L_RecNumber
        If IM.L_Status <> s_RC Then
            'Storage Heaters
            If RE_Normal.PrimaryHeatingGroup = 4 And IsElectric(RE_Normal.PrimaryHeatingType2) And Me.Contains(RE_Normal.PrimaryHeatingType3, "Storage") And (RE_Normal.PrimaryHeatingType4 = "Modern storage htrs" Or RE_Normal.PrimaryHeatingType4 = "Old peak (large vol) storage htrs") And (Me.Contains(RE_Normal.WaterHeatingType, "single immersion") Or RE_Normal.WaterHeatingType = "Elec standard immersion" Or (IsSolidFuel(RE_Normal.SecondaryHeatingType1) And RE_Normal.WaterHeatingType = "From secondary heating system")) And Not RE_Normal.MainsGasAvailable Then
                ' This covers group 4 electric storage heaters of the two listed kinds, with
                ' immersion-type or secondary-solid-fuel hot water and no mains gas. It installs
                ' InstallStorageHeaters with False, True as recommendation 24. A superseded system
                ' instead gets s_S and number 0 with no change.
                If IsHeatingSuperseded(RE_Normal) = True Then
                    IM.L_RecNumber = 0
                    IM.L_Status = s_S
                Else
                    REModPlusImp = RE_Enhanced
                    REMod = RENormal
                    Res_RE = Me.InstallStorageHeaters(RE_Enhanced, Energy_EnhancedForChanges, False, True)

                    Res_RE = Me.InstallStorageHeaters(RENormal, Energy_EnhancedForChanges, False, True)

                    Res_RE = SetUseLatestFuelPrices(False)
                    bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                    Res_RE = SetUseLatestFuelPrices(True)
                    bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                    IM.L_RecNumber = 24
                    IM.L_Status = s_R
                End If
            ElseIf RE_Normal.PrimaryHeatingGroup = 4 And IsElectric(RE_Normal.PrimaryHeatingType2) And Me.Contains(RE_Normal.PrimaryHeatingType3, "Storage") And (RE_Normal.PrimaryHeatingType4 = "Modern storage htrs" Or RE_Normal.PrimaryHeatingType4 = "Old peak (large vol) storage htrs") And Not (Me.Contains(RE_Normal.WaterHeatingType, "single immersion")) And RE_Normal.WaterHeatingType <> "Elec standard immersion" And RE_Normal.WaterHeatingType <> "From secondary heating system" And Not RE_Normal.MainsGasAvailable Then
                If IsHeatingSuperseded(RE_Normal) = True Then
                    IM.L_RecNumber = 0
                    IM.L_Status = s_S
                Else
                    REModPlusImp = RE_Enhanced
                    REMod = RENormal
                    ' The same storage heaters with any other water heating pass False, False and
                    ' become recommendation 25.
                    Res_RE = Me.InstallStorageHeaters(RE_Enhanced, Energy_EnhancedForChanges, False, False)

                    Res_RE = Me.InstallStorageHeaters(RENormal, Energy_EnhancedForChanges, False, False)


                    Res_RE = SetUseLatestFuelPrices(False)
                    bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                    Res_RE = SetUseLatestFuelPrices(True)
                    bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                    IM.L_RecNumber = 25
                    IM.L_Status = s_R
                End If
            ElseIf (RE_Normal.PrimaryHeatingGroup = 6 Or RE_Normal.PrimaryHeatingGroup = 7) And IsElectric(RE_Normal.PrimaryHeatingType2) And (RE_Normal.PrimaryHeatingType3 = "Electric room htrs" Or RE_Normal.PrimaryHeatingType3 = "Ceiling htg") And (Me.Contains(RE_Normal.WaterHeatingType, "single immersion") Or RE_Normal.WaterHeatingType = "Elec standard immersion" Or (IsSolidFuel(RE_Normal.SecondaryHeatingType1) And RE_Normal.WaterHeatingType = "From secondary heating system")) And Not RE_Normal.MainsGasAvailable Then
                If IsHeatingSuperseded(RE_Normal) = True Then
                    IM.L_RecNumber = 0
                    IM.L_Status = s_S
                Else
                    REModPlusImp = RE_Enhanced
                    REMod = RENormal
                    ' Group 6 or 7 electric room or ceiling heating with immersion-type or
                    ' secondary-solid-fuel hot water passes True, True as recommendation 30.
                    Res_RE = Me.InstallStorageHeaters(RE_Enhanced, Energy_EnhancedForChanges, True, True)

                    Res_RE = Me.InstallStorageHeaters(RENormal, Energy_EnhancedForChanges, True, True)

                    Res_RE = SetUseLatestFuelPrices(False)
                    bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                    Res_RE = SetUseLatestFuelPrices(True)
                    bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                    IM.L_RecNumber = 30
                    IM.L_Status = s_R
                End If
            ElseIf (RE_Normal.PrimaryHeatingGroup = 6 Or RE_Normal.PrimaryHeatingGroup = 7) And IsElectric(RE_Normal.PrimaryHeatingType2) And (RE_Normal.PrimaryHeatingType3 = "Electric room htrs" Or RE_Normal.PrimaryHeatingType3 = "Ceiling htg") And Not Me.Contains(RE_Normal.WaterHeatingType, "single immersion") And Not RE_Normal.WaterHeatingType = "Elec standard immersion" And Not RE_Normal.WaterHeatingType = "From secondary heating system" And Not RE_Normal.MainsGasAvailable Then
                If IsHeatingSuperseded(RE_Normal) = True Then
                    IM.L_RecNumber = 0
                    IM.L_Status = s_S
                Else
                    REModPlusImp = RE_Enhanced
                    REMod = RENormal
                    ' The same room or ceiling heating with any other water heating passes True,
                    ' False as recommendation 31.
                    Res_RE = Me.InstallStorageHeaters(RE_Enhanced, Energy_EnhancedForChanges, True, False)

                    Res_RE = Me.InstallStorageHeaters(RENormal, Energy_EnhancedForChanges, True, False)

                    Res_RE = SetUseLatestFuelPrices(False)
                    bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                    Res_RE = SetUseLatestFuelPrices(True)
                    bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                    IM.L_RecNumber = 31
                    IM.L_Status = s_R
                End If
            ElseIf RE_Normal.PrimaryHeatingType1 = "None" And ((RE_Normal.WaterHeatingType = "None" Or Me.Contains(RE_Normal.WaterHeatingType, "single immersion") Or (IsSolidFuel(RE_Normal.SecondaryHeatingType1) And RE_Normal.WaterHeatingType = "From secondary heating system")) And Not RE_Normal.MainsGasAvailable) Then
                If IsHeatingSuperseded(RE_Normal) = True Then
                    IM.L_RecNumber = 0
                    IM.L_Status = s_S
                Else
                    REModPlusImp = RE_Enhanced
                    REMod = RENormal
                    ' With no primary heating, and hot water that is "None", a single immersion or
                    ' from secondary solid fuel, and no mains gas, the install passes True, True
                    ' as recommendation 30, the same as for room heaters.
                    Res_RE = Me.InstallStorageHeaters(RE_Enhanced, Energy_EnhancedForChanges, True, True)

                    Res_RE = Me.InstallStorageHeaters(RENormal, Energy_EnhancedForChanges, True, True)
                    Res_RE = SetUseLatestFuelPrices(False)
                    bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                    Res_RE = SetUseLatestFuelPrices(True)
                    bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                    IM.L_RecNumber = 30
                    IM.L_Status = s_R
                End If
            ElseIf RE_Enhanced.PrimaryHeatingType3 = "Storage rads off peak" And RE_Enhanced.PrimaryHeatingType4 = "Fan storage htrs" Then
                ' Fan storage heaters are detected from RE_Enhanced's heating fields, which by
                ' this point include any heating change accepted earlier on that state.
                IM.L_Status = s_AI
            Else
                IM.L_RecNumber = 0
                IM.L_Status = s_NA
            End If
        End If

        If IM.L_Status = s_R Then
            ' Measure L's 0.95 gain test runs after selection and covers all five install paths at
            ' once.
            If RE_Enhanced.SAPValue - REModPlusImp.SAPValue >= 0.95 Then
                IM.L_Status = s_R
            Else
                IM.L_Status = s_ETS
                RE_Enhanced = REModPlusImp
                RENormal = REMod
            End If
        End If

        If IM.L_Status = s_R Then
            IM.L_SAPvalue = RE_Enhanced.SAPValue
            IM.L_EIvalue = RE_Enhanced.EIValue
            IM.L_SAPrating = RE_Enhanced.SAPrating
            IM.L_EIrating = RE_Enhanced.EIRating
            IM.L_SAPband = RE_Enhanced.SAPBand
            IM.L_EIband = RE_Enhanced.EIBand
            IM.L_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.L_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.L_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.L_Selected = True
            IM.L_Cancelled = Nothing


            IM.Potential_SAPrating = RE_Enhanced.SAPrating
            IM.Potential_SAPband = RE_Enhanced.SAPBand
            IM.Potential_EIrating = RE_Enhanced.EIRating
            IM.Potential_EIband = RE_Enhanced.EIBand
            IM.Potential_SAPvalue = RE_Enhanced.SAPValue
            IM.Potential_EIvalue = RE_Enhanced.EIValue

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            If RE_Normal.Region <> "Scotland" Then
                Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Potential_PrimaryEnergy, Est.Potential_CO2Emissions, Est.Potential_LightingCost, Est.Potential_HeatingCost, Est.Potential_WaterCost)
            Else
                Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)
            End If
        Else
            If IM.L_Status <> s_RC Then
                IM.L_RecNumber = 0
            End If
            IM.L_SAPvalue = 0
            IM.L_EIvalue = 0
            IM.L_SAPrating = 0
            IM.L_EIrating = 0
            IM.L_SAPband = Nothing
            IM.L_EIband = Nothing
            IM.L_CostSaving = 0
            IM.L_SAPchange = 0
            IM.L_EIchange = 0
            IM.L_Selected = False
            IM.L_Cancelled = Nothing
        End If

        If IM.M_Status <> s_RC Then
            ' This applies to group 5 gas or LPG warm air, balanced or open flue, whose type text
            ' contains "pre-1998", when the heating is not superseded. InstallWarmAirUnit is
            ' applied to both states.
            If Not IsHeatingSuperseded(RE_Normal) And RE_Normal.PrimaryHeatingGroup = 5 And (RE_Normal.PrimaryHeatingType2 = "Gas" Or RE_Normal.PrimaryHeatingType2 = "LPG") And RE_Normal.PrimaryHeatingType3 = "Gas fired warm air, bal or open flue" And Me.Contains(RE_Normal.PrimaryHeatingType4, "pre-1998") Then
                If IsHeatingSuperseded(RE_Normal) = True Then
                    IM.M_Status = s_S
                Else
                    REModPlusImp = RE_Enhanced
                    REMod = RENormal
                    InstallWarmAirUnit(RE_Enhanced)
                    InstallWarmAirUnit(RENormal)
                    Res_RE = SetUseLatestFuelPrices(False)
                    bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                    Res_RE = SetUseLatestFuelPrices(True)
                    bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                    If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                        IM.M_Status = s_R
                    Else
                        IM.M_Status = s_ETS
                        RE_Enhanced = REModPlusImp
                        RENormal = REMod
                    End If
                End If
            ElseIf RE_Normal.PrimaryHeatingGroup = 5 And (RE_Normal.PrimaryHeatingType2 = "Gas" Or RE_Normal.PrimaryHeatingType2 = "LPG") And RE_Normal.PrimaryHeatingType3 = "Gas fired warm air, bal or open flue" And RE_Normal.PrimaryHeatingType4 = "Ducted on/off control, post-1998" Then
                ' Gas or LPG warm air with "Ducted on/off control, post-1998" is s_AI.
                IM.M_Status = s_AI
            Else
                IM.M_Status = s_NA
            End If
        End If

        If IM.M_Status = s_R Then
            ' M is recommendation 26, which is also restored for s_RC.
            IM.M_RecNumber = 26
            IM.M_SAPvalue = RE_Enhanced.SAPValue
            IM.M_EIvalue = RE_Enhanced.EIValue
            IM.M_SAPrating = RE_Enhanced.SAPrating
            IM.M_EIrating = RE_Enhanced.EIRating
            IM.M_SAPband = RE_Enhanced.SAPBand
            IM.M_EIband = RE_Enhanced.EIBand
            IM.M_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.M_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.M_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.M_Selected = True
            IM.M_Cancelled = Nothing
            IM.Potential_SAPrating = RE_Enhanced.SAPrating
            IM.Potential_SAPband = RE_Enhanced.SAPBand
            IM.Potential_EIrating = RE_Enhanced.EIRating
            IM.Potential_EIband = RE_Enhanced.EIBand
            IM.Potential_SAPvalue = RE_Enhanced.SAPValue
            IM.Potential_EIvalue = RE_Enhanced.EIValue

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            If RE_Normal.Region <> "Scotland" Then
                Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Potential_PrimaryEnergy, Est.Potential_CO2Emissions, Est.Potential_LightingCost, Est.Potential_HeatingCost, Est.Potential_WaterCost)
            Else
                Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)
            End If
        Else
            If IM.M_Status <> s_RC Then
                IM.M_RecNumber = 0
            Else
                IM.M_RecNumber = 26
            End If
            IM.M_SAPvalue = 0
            IM.M_EIvalue = 0
            IM.M_SAPrating = 0
            IM.M_EIrating = 0
            IM.M_SAPband = Nothing
            IM.M_EIband = Nothing
            IM.M_CostSaving = 0
            IM.M_SAPchange = 0
            IM.M_EIchange = 0
            IM.M_Selected = False
            IM.M_Cancelled = Nothing
        End If

        If IM.N_Status <> s_RC Then
            ' With no water heating, solar water heating is s_NA before the dwelling type is
            ' examined.
            If RE_Normal.WaterHeatingType = "None" Then
                IM.N_Status = s_NA
            ElseIf (RE_Normal.DwellingType1 = "House" Or RE_Normal.DwellingType1 = "Bungalow") And Not IsRoofThatched(RE_Normal.RoofConstructionMain) And Not RE_Normal.SolarHeatingPresent Then
                ' Houses and bungalows without a thatched main roof and without solar water
                ' heating get SolarHeatingPresent on both states.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                RE_Enhanced.SolarHeatingPresent = True
                RENormal.SolarHeatingPresent = True
                ' A "Normal (90-130 litres)" cylinder on a system that is not a CPSU and not
                ' instantaneous is enlarged to "Medium (131-170 litres)". The test reads
                ' RE_Enhanced, so it sees any cylinder change accepted earlier on that state.
                If RE_Enhanced.CylinderSize = "Normal (90-130 litres)" And RE_Enhanced.WaterHeatingType <> "CPSU" And RE_Enhanced.WaterHeatingType <> "Electric CPSU" And IsInstantaneous(RE_Enhanced.WaterHeatingType) = False Then
                    RE_Enhanced.CylinderSize = "Medium (131-170 litres)"
                    RENormal.CylinderSize = "Medium (131-170 litres)"
                End If

                Res_RE = SetUseLatestFuelPrices(False)

                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                fDebug = True
                ' This uses the standard 0.95 gain test. A rejection also discards the cylinder
                ' enlargement, since both states are put back whole.
                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.N_Status = s_R
                Else
                    IM.N_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf (RE_Normal.DwellingType1 = "House" Or RE_Normal.DwellingType1 = "Bungalow") And Not IsRoofThatched(RE_Normal.RoofConstructionMain) And RE_Normal.SolarHeatingPresent Then
                IM.N_Status = s_AI

            ElseIf (RE_Normal.DwellingType1 = "House" Or RE_Normal.DwellingType1 = "Bungalow") And IsRoofThatched(RE_Normal.RoofConstructionMain) Then
                ' A thatched main roof or any dwelling type other than house or bungalow gives
                ' s_NA. A house or bungalow that matches no branch keeps its incoming status.
                IM.N_Status = s_NA
            ElseIf Not (RE_Normal.DwellingType1 = "House" Or RE_Normal.DwellingType1 = "Bungalow") Then
                IM.N_Status = s_NA
            End If
        End If

        If IM.N_Status = s_R Then
            IM.N_RecNumber = 19
            IM.N_SAPvalue = RE_Enhanced.SAPValue
            IM.N_EIvalue = RE_Enhanced.EIValue
            IM.N_SAPrating = RE_Enhanced.SAPrating
            IM.N_EIrating = RE_Enhanced.EIRating
            IM.N_SAPband = RE_Enhanced.SAPBand
            IM.N_EIband = RE_Enhanced.EIBand
            IM.N_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.N_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.N_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.N_Selected = True
            IM.N_Cancelled = Nothing

            ' From N onward, accepted measures update only the Enhanced ratings and Enhanced
            ' estimates; Potential stays at what A to M produced.
            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)
        Else
            If IM.N_Status <> s_RC Then
                IM.N_RecNumber = 0
            Else
                IM.N_RecNumber = 19
            End If
            IM.N_SAPvalue = 0
            IM.N_EIvalue = 0
            IM.N_SAPrating = 0
            IM.N_EIrating = 0
            IM.N_SAPband = Nothing
            IM.N_EIband = Nothing
            IM.N_CostSaving = 0
            IM.N_SAPchange = 0
            IM.N_EIchange = 0
            IM.N_Selected = False
            IM.N_Cancelled = Nothing
        End If


        DG = RE_Normal._DGPercentage

        If IM.O_Status <> s_RC Then
            ' Double glazing is considered when DG is 50 or less. Exactly 100 gives s_AI, and any
            ' value between those gives s_NA.
            If DG <= 50 Then
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                ' When the main window area is much smaller or larger than typical, or the glazing
                ' is recorded as multiple, windows are upgraded one by one. Otherwise the main
                ' glazing percentage is raised as a whole.
                If RE_Normal.WindowAreaMain = "Much Less than Typical" Or RE_Normal.WindowAreaMain = "Much Greater than Typical" Or RE_Normal.DoubleGlazingMultipleMain = True Then
                    Dim wtLowE As String
                    Dim wtLowEAge As String
                    ' Only windows whose type equals this single-glazing value are changed; any
                    ' other window type is left alone.
                    wtLowE = "E] Single"
                    ' The replacement type depends on the region: "England and Wales" and any
                    ' unlisted region use the 2002 value, "Scotland" the 2003 value, and "Northern
                    ' Ireland" the 2006 value.
                    If RE_Normal.Region = "England and Wales" Then
                        wtLowEAge = "B] Double, 2002 or Later"
                    ElseIf RE_Normal.Region = "Scotland" Then
                        wtLowEAge = "B] Double, 2003 or Later"
                    ElseIf RE_Normal.Region = "Northern Ireland" Then
                        wtLowEAge = "B] Double, 2006 or Later"
                    Else
                        wtLowEAge = "B] Double, 2002 or Later"
                    End If

                    ' Window 1 is always checked; windows 2 to 12 only when their location is not
                    ' s_NA. For example, window 3 of type "E] Single" becomes the regional double
                    ' type, while a window already double glazed keeps its type.
                    If RE_Normal.WindowType1 = wtLowE Then
                        RE_Enhanced.WindowType1 = wtLowEAge
                        RENormal.WindowType1 = wtLowEAge
                    End If
                    If RE_Normal.WindowLocation2 <> s_NA Then
                        If RE_Normal.WindowType2 = wtLowE Then
                            RE_Enhanced.WindowType2 = wtLowEAge
                            RENormal.WindowType2 = wtLowEAge
                        End If
                    End If
                    If RE_Normal.WindowLocation3 <> s_NA Then
                        If RE_Normal.WindowType3 = wtLowE Then
                            RE_Enhanced.WindowType3 = wtLowEAge
                            RENormal.WindowType3 = wtLowEAge
                        End If
                    End If
                    If RE_Normal.WindowLocation4 <> s_NA Then
                        If RE_Normal.WindowType4 = wtLowE Then
                            RE_Enhanced.WindowType4 = wtLowEAge
                            RENormal.WindowType4 = wtLowEAge
                        End If
                    End If
                    If RE_Normal.WindowLocation5 <> s_NA Then
                        If RE_Normal.WindowType5 = wtLowE Then
                            RE_Enhanced.WindowType5 = wtLowEAge
                            RENormal.WindowType5 = wtLowEAge
                        End If
                    End If
                    If RE_Normal.WindowLocation6 <> s_NA Then
                        If RE_Normal.WindowType6 = wtLowE Then
                            RE_Enhanced.WindowType6 = wtLowEAge
                            RENormal.WindowType6 = wtLowEAge
                        End If
                    End If
                    If RE_Normal.WindowLocation7 <> s_NA Then
                        If RE_Normal.WindowType7 = wtLowE Then
                            RE_Enhanced.WindowType7 = wtLowEAge
                            RENormal.WindowType7 = wtLowEAge
                        End If
                    End If
                    If RE_Normal.WindowLocation8 <> s_NA Then
                        If RE_Normal.WindowType8 = wtLowE Then
                            RE_Enhanced.WindowType8 = wtLowEAge
                            RENormal.WindowType8 = wtLowEAge
                        End If
                    End If
                    If RE_Normal.WindowLocation9 <> s_NA Then
                        If RE_Normal.WindowType9 = wtLowE Then
                            RE_Enhanced.WindowType9 = wtLowEAge
                            RENormal.WindowType9 = wtLowEAge
                        End If
                    End If
                    If RE_Normal.WindowLocation10 <> s_NA Then
                        If RE_Normal.WindowType10 = wtLowE Then
                            RE_Enhanced.WindowType10 = wtLowEAge
                            RENormal.WindowType10 = wtLowEAge
                        End If
                    End If
                    If RE_Normal.WindowLocation11 <> s_NA Then
                        If RE_Normal.WindowType11 = wtLowE Then
                            RE_Enhanced.WindowType11 = wtLowEAge
                            RENormal.WindowType11 = wtLowEAge
                        End If
                    End If
                    If RE_Normal.WindowLocation12 <> s_NA Then
                        If RE_Normal.WindowType12 = wtLowE Then
                            RE_Enhanced.WindowType12 = wtLowEAge
                            RENormal.WindowType12 = wtLowEAge
                        End If
                    End If
                Else
                    Dim wtLowEAge As String
                    ' The same regional choice is made, using the age values without the "Double,"
                    ' prefix that the whole-dwelling fields take.
                    If RE_Normal.Region = "England and Wales" Then
                        wtLowEAge = "B] 2002 or Later"
                    ElseIf RE_Normal.Region = "Scotland" Then
                        wtLowEAge = "B] 2003 or Later"
                    ElseIf RE_Normal.Region = "Northern Ireland" Then
                        wtLowEAge = "B] 2006 or Later"
                    Else
                        wtLowEAge = "B] 2002 or Later"
                    End If
                    ' The main glazing is set to the value of MAXIMUM_SAP as its percentage, type
                    ' "Double" and the regional install age, on both states.
                    RE_Enhanced.DoubleGlazingPercentageMain = MAXIMUM_SAP
                    RE_Enhanced.DoubleGlazingTypeMain = "Double"
                    RE_Enhanced.DoubleGlazingInstalledMain = wtLowEAge
                    RENormal.DoubleGlazingPercentageMain = MAXIMUM_SAP
                    RENormal.DoubleGlazingTypeMain = "Double"
                    RENormal.DoubleGlazingInstalledMain = wtLowEAge
                End If
                ' Secondary glazing is kept off on both states so the gain reflects the new double
                ' glazing alone.
                RE_Enhanced.ApplySecondaryGlazing = False
                RENormal.ApplySecondaryGlazing = False

                'Calc re apply with REImproved
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.O_Status = s_R
                Else
                    IM.O_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf DG = 100 Then
                IM.O_Status = s_AI
            Else
                IM.O_Status = s_NA
            End If
        End If

        If IM.O_Status = s_R Then
            IM.O_RecNumber = 8
            IM.O_SAPvalue = RE_Enhanced.SAPValue
            IM.O_EIvalue = RE_Enhanced.EIValue
            IM.O_SAPrating = RE_Enhanced.SAPrating
            IM.O_EIrating = RE_Enhanced.EIRating
            IM.O_SAPband = RE_Enhanced.SAPBand
            IM.O_EIband = RE_Enhanced.EIBand
            IM.O_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.O_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.O_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.O_Selected = True
            IM.O_Cancelled = Nothing

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)
        Else
            If IM.O_Status <> s_RC Then
                IM.O_RecNumber = 0
            Else
                IM.O_RecNumber = 8
            End If
            IM.O_SAPvalue = 0
            IM.O_EIvalue = 0
            IM.O_SAPrating = 0
            IM.O_EIrating = 0
            IM.O_SAPband = Nothing
            IM.O_EIband = Nothing
            IM.O_CostSaving = 0
            IM.O_SAPchange = 0
            IM.O_EIchange = 0
            IM.O_Selected = False
            IM.O_Cancelled = Nothing
        End If

        DG = RE_Normal._DGPercentage

        If IM.P_Status <> s_RC Then
            ' Secondary glazing is assessed only when O came in as s_RC and DG is 50 or less.
            ' Every other O outcome, including acceptance, makes P s_NA.
            If IM.O_Status = s_RC And DG <= 50 Then
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                If RE_Normal.WindowAreaMain = "Much Less than Typical" Or RE_Normal.WindowAreaMain = "Much Greater than Typical" Or RE_Normal.DoubleGlazingMultipleMain = True Then
                    Dim wtLowEAge As String
                    wtLowEAge = "D] Secondary"
                    ' Here every located window is set to "D] Secondary" whatever its current
                    ' type: window 1 always, and windows 2 to 12 only when their location is not
                    ' s_NA.
                    RE_Enhanced.WindowType1 = wtLowEAge
                    RENormal.WindowType1 = wtLowEAge
                    If RE_Normal.WindowLocation2 <> s_NA Then
                        RE_Enhanced.WindowType2 = wtLowEAge
                        RENormal.WindowType2 = wtLowEAge
                    End If
                    If RE_Normal.WindowLocation3 <> s_NA Then
                        RE_Enhanced.WindowType3 = wtLowEAge
                        RENormal.WindowType3 = wtLowEAge
                    End If
                    If RE_Normal.WindowLocation4 <> s_NA Then
                        RE_Enhanced.WindowType4 = wtLowEAge
                        RENormal.WindowType4 = wtLowEAge
                    End If
                    If RE_Normal.WindowLocation5 <> s_NA Then
                        RE_Enhanced.WindowType5 = wtLowEAge
                        RENormal.WindowType5 = wtLowEAge
                    End If
                    If RE_Normal.WindowLocation6 <> s_NA Then
                        RE_Enhanced.WindowType6 = wtLowEAge
                        RENormal.WindowType6 = wtLowEAge
                    End If
                    If RE_Normal.WindowLocation7 <> s_NA Then
                        RE_Enhanced.WindowType7 = wtLowEAge
                        RENormal.WindowType7 = wtLowEAge
                    End If
                    If RE_Normal.WindowLocation8 <> s_NA Then
                        RE_Enhanced.WindowType8 = wtLowEAge
                        RENormal.WindowType8 = wtLowEAge
                    End If
                    If RE_Normal.WindowLocation9 <> s_NA Then
                        RE_Enhanced.WindowType9 = wtLowEAge
                        RENormal.WindowType9 = wtLowEAge
                    End If
                    If RE_Normal.WindowLocation10 <> s_NA Then
                        RE_Enhanced.WindowType10 = wtLowEAge
                        RENormal.WindowType10 = wtLowEAge
                    End If
                    If RE_Normal.WindowLocation11 <> s_NA Then
                        RE_Enhanced.WindowType11 = wtLowEAge
                        RENormal.WindowType11 = wtLowEAge
                    End If
                    If RE_Normal.WindowLocation12 <> s_NA Then
                        RE_Enhanced.WindowType12 = wtLowEAge
                        RENormal.WindowType12 = wtLowEAge
                    End If
                Else
                    ' Without per-window detail, the main glazing percentage is set to the value
                    ' of MAXIMUM_SAP with install type "D] Secondary", leaving
                    ' DoubleGlazingTypeMain unchanged.
                    RE_Enhanced.DoubleGlazingPercentageMain = MAXIMUM_SAP
                    RE_Enhanced.DoubleGlazingInstalledMain = "D] Secondary"
                    RENormal.DoubleGlazingPercentageMain = MAXIMUM_SAP
                    RENormal.DoubleGlazingInstalledMain = "D] Secondary"
                End If
                ' ApplySecondaryGlazing is switched on for both states, reversing the reset made
                ' on the input at the start.
                RE_Enhanced.ApplySecondaryGlazing = True
                RENormal.ApplySecondaryGlazing = True

                'Calc re apply with REImproved
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.P_Status = s_R
                Else
                    IM.P_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            Else
                IM.P_Status = s_NA
            End If
        End If

        If IM.P_Status = s_R Then
            IM.P_RecNumber = 9
            IM.P_SAPvalue = RE_Enhanced.SAPValue
            IM.P_EIvalue = RE_Enhanced.EIValue
            IM.P_SAPrating = RE_Enhanced.SAPrating
            IM.P_EIrating = RE_Enhanced.EIRating
            IM.P_SAPband = RE_Enhanced.SAPBand
            IM.P_EIband = RE_Enhanced.EIBand
            IM.P_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.P_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.P_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.P_Selected = True
            IM.P_Cancelled = Nothing

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)
        Else
            If IM.P_Status <> s_RC Then
                IM.P_RecNumber = 0
            Else
                IM.P_RecNumber = 9
            End If
            IM.P_SAPvalue = 0
            IM.P_EIvalue = 0
            IM.P_SAPrating = 0
            IM.P_EIrating = 0
            IM.P_SAPband = Nothing
            IM.P_EIband = Nothing
            IM.P_CostSaving = 0
            IM.P_SAPchange = 0
            IM.P_EIchange = 0
            IM.P_Selected = False
            IM.P_Cancelled = Nothing

        End If

        LIWall = False
        LIWallExt1 = False
        LIWallExt2 = False
        LIWallAlt = False

        If IM.Q_Status <> s_RC Then
            ' A wall part qualifies when its construction contains "Stone" or is "Solid brick",
            ' its insulation is "As built" and its U-value is above 0.6. And binds tighter than
            ' Or, so each part's three conditions group together without extra brackets, and
            ' Option Compare Text lets "As built" match "As Built".
            If (Me.Contains(RE_Normal.WallConstructionMain, "Stone") Or RE_Normal.WallConstructionMain = "Solid brick") And RE_Normal.WallInsulationMain = "As built" And RE_Normal._WallUValueMain > 0.6 Or (Me.Contains(RE_Normal.WallConstructionExtension, "Stone") Or RE_Normal.WallConstructionExtension = "Solid brick") And RE_Normal.WallInsulationExtension = "As built" And RE_Normal._WallUValueExtension > 0.6 Or (Me.Contains(RE_Normal.WallConstructionExtension2, "Stone") Or RE_Normal.WallConstructionExtension2 = "Solid brick") And RE_Normal.WallInsulationExtension2 = "As built" And RE_Normal._WallUValueExtension2 > 0.6 Or (Me.Contains(RE_Normal.WallConstructionAlt, "Stone") Or RE_Normal.WallConstructionAlt = "Solid brick") And RE_Normal.WallInsulationAlt = "As built" And RE_Normal._WallUValueAlt > 0.6 Then
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                If (Me.Contains(RE_Normal.WallConstructionMain, "Stone") Or RE_Normal.WallConstructionMain = "Solid brick") And RE_Normal.WallInsulationMain = "As built" And RE_Normal._WallUValueMain > 0.6 Then
                    LIWall = True
                    ' Qualifying parts change to "Internal" insulation on both states and set
                    ' their flags. The other parts are not changed.
                    RE_Enhanced.WallInsulationMain = "Internal"
                    RENormal.WallInsulationMain = "Internal"
                End If
                If (Me.Contains(RE_Normal.WallConstructionExtension, "Stone") Or RE_Normal.WallConstructionExtension = "Solid brick") And RE_Normal.WallInsulationExtension = "As built" And RE_Normal._WallUValueExtension > 0.6 Then
                    LIWallExt1 = True
                    RE_Enhanced.WallInsulationExtension = "Internal"
                    RENormal.WallInsulationExtension = "Internal"
                End If
                If (Me.Contains(RE_Normal.WallConstructionExtension2, "Stone") Or RE_Normal.WallConstructionExtension2 = "Solid brick") And RE_Normal.WallInsulationExtension2 = "As built" And RE_Normal._WallUValueExtension2 > 0.6 Then
                    LIWallExt2 = True
                    RE_Enhanced.WallInsulationExtension2 = "Internal"
                    RENormal.WallInsulationExtension2 = "Internal"
                End If
                If (Me.Contains(RE_Normal.WallConstructionAlt, "Stone") Or RE_Normal.WallConstructionAlt = "Solid brick") And RE_Normal.WallInsulationAlt = "As built" And RE_Normal._WallUValueAlt > 0.6 Then
                    LIWallAlt = True
                    RE_Enhanced.WallInsulationAlt = "Internal"
                    RENormal.WallInsulationAlt = "Internal"
                End If
                'Calc re apply with REImproved
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.Q_Status = s_R
                Else
                    IM.Q_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf (Me.Contains(RE_Normal.WallConstructionMain, "Stone") Or RE_Normal.WallConstructionMain = "Solid brick") And (Not RE_Normal.WallInsulationMain = "As built" And Not RE_Normal.WallInsulationMain = "Unknown") Or (Me.Contains(RE_Normal.WallConstructionExtension, "Stone") Or RE_Normal.WallConstructionExtension = "Solid brick") And (Not RE_Normal.WallInsulationExtension = "As built" And Not RE_Normal.WallInsulationExtension = "Unknown") Or (Me.Contains(RE_Normal.WallConstructionExtension2, "Stone") Or RE_Normal.WallConstructionExtension2 = "Solid brick") And (Not RE_Normal.WallInsulationExtension2 = "As built" And Not RE_Normal.WallInsulationExtension2 = "Unknown") Or (Me.Contains(RE_Normal.WallConstructionAlt, "Stone") Or RE_Normal.WallConstructionAlt = "Solid brick") And (Not RE_Normal.WallInsulationAlt = "As built" And Not RE_Normal.WallInsulationAlt = "Unknown") Then
                ' Solid or stone parts whose insulation is neither "As built" nor "Unknown" give
                ' s_AI, whatever their U-value.
                If (Me.Contains(RE_Normal.WallConstructionMain, "Stone") Or RE_Normal.WallConstructionMain = "Solid brick") And (Not RE_Normal.WallInsulationMain = "As built" And Not RE_Normal.WallInsulationMain = "Unknown") Then
                    LIWall = True
                End If
                If (Me.Contains(RE_Normal.WallConstructionExtension, "Stone") Or RE_Normal.WallConstructionExtension = "Solid brick") And (Not RE_Normal.WallInsulationExtension = "As built" And Not RE_Normal.WallInsulationExtension = "Unknown") Then
                    LIWallExt1 = True
                End If
                If (Me.Contains(RE_Normal.WallConstructionExtension2, "Stone") Or RE_Normal.WallConstructionExtension2 = "Solid brick") And (Not RE_Normal.WallInsulationExtension2 = "As built" And Not RE_Normal.WallInsulationExtension2 = "Unknown") Then
                    LIWallExt2 = True
                End If
                If (Me.Contains(RE_Normal.WallConstructionAlt, "Stone") Or RE_Normal.WallConstructionAlt = "Solid brick") And (Not RE_Normal.WallInsulationAlt = "As built" And Not RE_Normal.WallInsulationAlt = "Unknown") Then
                    LIWallAlt = True
                End If
                ' False is passed for the alternative wall, so the Affects text covers at most the
                ' main building and the two extensions.
                IM.Q_Affects = FormatAffects(LIWall, LIWallExt1, LIWallExt2, False)
                IM.Q_Status = s_AI
            ElseIf Me.Contains(RE_Normal.WallConstructionMain, "Stone") And RE_Normal.WallInsulationMain = "Unknown" Or Me.Contains(RE_Normal.WallConstructionExtension, "Stone") And RE_Normal.WallInsulationExtension = "Unknown" Or Me.Contains(RE_Normal.WallConstructionExtension2, "Stone") And RE_Normal.WallInsulationExtension2 = "Unknown" Or Me.Contains(RE_Normal.WallConstructionAlt, "Stone") And RE_Normal.WallInsulationAlt = "Unknown" Then
                ' Only stone parts with "Unknown" insulation give s_EU; a solid brick part with
                ' "Unknown" insulation ends as s_NA.
                IM.Q_Status = s_EU
            Else
                IM.Q_Status = s_NA
            End If
        End If

        If IM.Q_Status = s_R Then
            IM.Q_RecNumber = 7
            IM.Q_SAPvalue = RE_Enhanced.SAPValue
            IM.Q_EIvalue = RE_Enhanced.EIValue
            IM.Q_SAPrating = RE_Enhanced.SAPrating
            IM.Q_EIrating = RE_Enhanced.EIRating
            IM.Q_SAPband = RE_Enhanced.SAPBand
            IM.Q_EIband = RE_Enhanced.EIBand
            IM.Q_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.Q_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.Q_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.Q_Selected = True
            IM.Q_Cancelled = Nothing
            IM.Q_Affects = FormatAffects(LIWall, LIWallExt1, LIWallExt2, False)

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)
        Else
            If IM.Q_Status <> s_RC Then
                IM.Q_RecNumber = 0
            Else
                IM.Q_RecNumber = 7
            End If
            IM.Q_SAPvalue = 0
            IM.Q_EIvalue = 0
            IM.Q_SAPrating = 0
            IM.Q_EIrating = 0
            IM.Q_SAPband = Nothing
            IM.Q_EIband = Nothing
            IM.Q_CostSaving = 0
            IM.Q_SAPchange = 0
            IM.Q_EIchange = 0
            IM.Q_Selected = False
            IM.Q_Cancelled = Nothing
        End If

        If IM.R_Status <> s_RC Then
            ' Group 5 oil-fired warm air with no mains gas gets InstallOilCondensingBoiler with
            ' True, False on both states. The same system with mains gas is handled by T instead.
            If RE_Normal.PrimaryHeatingGroup = 5 And RE_Normal.PrimaryHeatingType2 = "Oil" And RE_Normal.PrimaryHeatingType3 = "Oil fired warm air" And Not RE_Normal.MainsGasAvailable Then
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                Res_RE = Me.InstallOilCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, True, False)
                Res_RE = Me.InstallOilCondensingBoiler(RENormal, Energy_EnhancedForChanges, True, False)
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.R_Status = s_R
                Else
                    IM.R_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf RE_Normal.PrimaryHeatingGroup = 1 And RE_Normal.PrimaryHeatingType2 = "Oil boilers" And (RE_Normal.PrimaryHeatingType3 = "Condensing" Or RE_Normal.PrimaryHeatingType3 = "Condensing combi") Then
                ' An existing group 1 condensing oil boiler, listed under "Oil boilers", is s_AI.
                IM.R_Status = s_AI
            Else
                IM.R_Status = s_NA
            End If
        End If

        If IM.R_Status = s_R Then
            ' R's number is chosen only after acceptance, from OtherHotWaterVolume on the shared
            ' energy output after the install: 28 when it is positive, 43 otherwise.
            If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                IM.R_RecNumber = 28
            Else
                'no water volume
                IM.R_RecNumber = 43
            End If
            IM.R_SAPvalue = RE_Enhanced.SAPValue
            IM.R_EIvalue = RE_Enhanced.EIValue
            IM.R_SAPrating = RE_Enhanced.SAPrating
            IM.R_EIrating = RE_Enhanced.EIRating
            IM.R_SAPband = RE_Enhanced.SAPBand
            IM.R_EIband = RE_Enhanced.EIBand
            IM.R_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.R_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.R_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.R_Selected = True
            IM.R_Cancelled = Nothing

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)
        Else
            If IM.R_Status <> s_RC Then
                IM.R_RecNumber = 0
            Else
                ' For s_RC the same volume test picks 28 or 43, reading whatever
                ' Energy_EnhancedForChanges last held, since R's own install did not run.
                If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                    IM.R_RecNumber = 28
                Else
                    'no water volume
                    IM.R_RecNumber = 43
                End If
            End If
            IM.R_SAPvalue = 0
            IM.R_EIvalue = 0
            IM.R_SAPrating = 0
            IM.R_EIrating = 0
            IM.R_SAPband = Nothing
            IM.R_EIband = Nothing
            IM.R_CostSaving = 0
            IM.R_SAPchange = 0
            IM.R_EIchange = 0
            IM.R_Selected = False
            IM.R_Cancelled = Nothing
        End If

        If IM.S_Status <> s_RC Then
            ' Group 6 gas or LPG room heaters are replaced through InstallGasCondensingBoiler with
            ' True, True, False on both states.
            If RE_Normal.PrimaryHeatingGroup = 6 And (RE_Normal.PrimaryHeatingType2 = "Gas" Or RE_Normal.PrimaryHeatingType2 = "LPG") And RE_Normal.PrimaryHeatingType3 = "Gas fired room htrs" Then
                REModPlusImp = RE_Enhanced
                REMod = RENormal

                Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, True, True, False)
                Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, True, True, False)
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                ' The number depends on the hot-water volume after the install: 40 when it is
                ' positive, 41 otherwise. It is set before the gain test and cleared if S is
                ' rejected.
                If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                    IM.S_RecNumber = 40
                Else
                    IM.S_RecNumber = 41
                End If
                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.S_Status = s_R
                Else
                    IM.S_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf RE_Normal.PrimaryHeatingGroup = 1 And (RE_Normal.PrimaryHeatingType2 = "Gas" Or RE_Normal.PrimaryHeatingType2 = "LPG") And Me.Contains(RE_Normal.PrimaryHeatingType3, "Gas boilers") And RE_Normal.CondensingBoiler Then
                ' A group 1 gas or LPG boiler that is already condensing is s_AI.
                IM.S_Status = s_AI
            Else
                IM.S_Status = s_NA
            End If
        End If

        If IM.S_Status = s_R Then
            IM.S_SAPvalue = RE_Enhanced.SAPValue
            IM.S_EIvalue = RE_Enhanced.EIValue
            IM.S_SAPrating = RE_Enhanced.SAPrating
            IM.S_EIrating = RE_Enhanced.EIRating
            IM.S_SAPband = RE_Enhanced.SAPBand
            IM.S_EIband = RE_Enhanced.EIBand
            IM.S_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.S_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.S_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.S_Selected = True
            IM.S_Cancelled = Nothing
            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)
        Else
            ' For s_RC, S_RecNumber stays as supplied.
            If IM.S_Status <> s_RC Then
                IM.S_RecNumber = 0
            End If
            IM.S_SAPvalue = 0
            IM.S_EIvalue = 0
            IM.S_SAPrating = 0
            IM.S_EIrating = 0
            IM.S_SAPband = Nothing
            IM.S_EIband = Nothing
            IM.S_CostSaving = 0
            IM.S_SAPchange = 0
            IM.S_EIchange = 0
            IM.S_Selected = False
            IM.S_Cancelled = Nothing
        End If

        'Get IM record number
        iHeatID = IM.S_RecNumber

        ' Every upgrade path in measure T needs MainsGasAvailable; only the two s_AI checks ignore
        ' it. Branches are tried in order, so the first matching heating type decides the install.
        If IM.T_Status <> s_RC Then 'CentHeatingPumpInstall
            ' Group 1 mineral fuel from a non-database source gets a gas condensing boiler with
            ' True, True, False. It is numbered 29 with a positive hot-water volume, 32 otherwise,
            ' like most T paths.
            If RE_Normal.PrimaryHeatingGroup = 1 And IsMineral(RE_Normal.PrimaryHeatingType2) And IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) = False And RE_Normal.MainsGasAvailable = True Then
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, True, True, False)


                Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, True, True, False)

                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                    IM.T_RecNumber = 29
                Else
                    IM.T_RecNumber = 32
                End If
                IM.T_Status = s_R

            ElseIf RE_Normal.PrimaryHeatingGroup = 1 And RE_Normal.PrimaryHeatingType2 = "LPG" And IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) = False And RE_Normal.MainsGasAvailable = True Then
                ' Group 1 LPG from a non-database source takes the same install and numbering.
                REModPlusImp = RE_Enhanced


                REMod = RENormal

                Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, True, True, False)


                Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, True, True, False)


                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                    IM.T_RecNumber = 29
                Else
                    IM.T_RecNumber = 32
                End If
                IM.T_Status = s_R
            ElseIf RE_Normal.PrimaryHeatingGroup = 1 And RE_Normal.PrimaryHeatingType2 = "Oil" And (RE_Normal.BoilerSelect = BOILER_SOURCE_LIST Or RE_Normal.BoilerSelect = BOILER_SOURCE_DATABASE_COOKER) And RE_Normal.MainsGasAvailable = True Then
                ' A group 1 oil boiler from the list or database-cooker source is the only
                ' gas-boiler path here that passes True as the last argument.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, True, True, True)
                Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, True, True, True)
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                    IM.T_RecNumber = 29
                Else
                    IM.T_RecNumber = 32
                End If
                IM.T_Status = s_R
            ElseIf RE_Normal.PrimaryHeatingGroup = 6 And RE_Normal.PrimaryHeatingType2 = "LPG" And RE_Normal.PrimaryHeatingType3 = "Gas fired room htrs" And IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) = False And RE_Normal.MainsGasAvailable Then
                ' Group 6 LPG room heaters from a non-database source get the gas condensing
                ' boiler with True, True, False.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, True, True, False)
                Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, True, True, False)
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                    IM.T_RecNumber = 29
                Else
                    IM.T_RecNumber = 32
                End If
                IM.T_Status = s_R

            ElseIf RE_Normal.PrimaryHeatingGroup = 5 And RE_Normal.PrimaryHeatingType2 = "Oil" And RE_Normal.PrimaryHeatingType3 = "Oil fired warm air" And IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) = False And RE_Normal.MainsGasAvailable Then
                ' Group 5 oil-fired warm air with mains gas comes here; without mains gas it was
                ' handled by R.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, True, True, False)
                Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, True, True, False)
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                    IM.T_RecNumber = 29
                Else
                    IM.T_RecNumber = 32
                End If
                IM.T_Status = s_R
            ElseIf RE_Normal.PrimaryHeatingGroup = 6 And IsSolidFuel(RE_Normal.PrimaryHeatingType2) And Me.Contains(RE_Normal.PrimaryHeatingType3, "room htrs") And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) And RE_Normal.MainsGasAvailable Then


                ' Group 6 solid-fuel room heaters from a non-database source are replaced by the
                ' gas condensing boiler.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, True, True, False)
                Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, True, True, False)
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                    IM.T_RecNumber = 29
                Else
                    IM.T_RecNumber = 32
                End If
                IM.T_Status = s_R


            ElseIf RE_Normal.PrimaryHeatingGroup = 4 And IsElectric(RE_Normal.PrimaryHeatingType2) And (RE_Normal.PrimaryHeatingType3 = "Storage htrs 24 hour" Or RE_Normal.PrimaryHeatingType3 = "Storage rads off peak") And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) And RE_Normal.MainsGasAvailable Then
                ' Group 4 electric storage heaters, "Storage htrs 24 hour" or "Storage rads off
                ' peak", take the same gas install.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, True, True, False)
                Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, True, True, False)
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                    IM.T_RecNumber = 29
                Else
                    IM.T_RecNumber = 32
                End If
                IM.T_Status = s_R
            ElseIf RE_Normal.PrimaryHeatingGroup = 7 And IsElectric(RE_Normal.PrimaryHeatingType2) And RE_Normal.PrimaryHeatingType3 = "Electric underfloor htg" And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) And RE_Normal.MainsGasAvailable Then


                ' Group 7 electric underfloor heating takes the same gas install.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, True, True, False)
                Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, True, True, False)
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                    IM.T_RecNumber = 29
                Else
                    IM.T_RecNumber = 32
                End If
                IM.T_Status = s_R
            ElseIf RE_Normal.PrimaryHeatingGroup = 6 And IsElectric(RE_Normal.PrimaryHeatingType2) And RE_Normal.PrimaryHeatingType3 = "Electric room htrs" And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) And RE_Normal.MainsGasAvailable Then
                ' Group 6 electric room heaters take the same gas install.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, True, True, False)
                Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, True, True, False)
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                    IM.T_RecNumber = 29
                Else
                    IM.T_RecNumber = 32
                End If
                IM.T_Status = s_R
            ElseIf RE_Normal.PrimaryHeatingGroup = 7 And IsElectric(RE_Normal.PrimaryHeatingType2) And RE_Normal.PrimaryHeatingType3 = "Ceiling htg" And Not IsBoilerEfficiencySourceDatabase(RE_Normal.BoilerSelect) And RE_Normal.MainsGasAvailable Then


                ' Group 7 electric ceiling heating takes the same gas install.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, True, True, False)
                Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, True, True, False)
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)

                If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                    IM.T_RecNumber = 29
                Else
                    IM.T_RecNumber = 32
                End If
                IM.T_Status = s_R


            ElseIf RE_Normal.PrimaryHeatingGroup = 1 And RE_Normal.PrimaryHeatingType2 = "LPG" And RE_Normal.PrimaryHeatingType3 = "Combined primary storage unit" And RE_Normal.MainsGasAvailable Then
                ' A group 1 LPG combined primary storage unit becomes a condensing CPSU with the
                ' last argument True. Its number 42 does not depend on the hot-water volume.
                REModPlusImp = RE_Enhanced
                REMod = RENormal


                Res_RE = Me.InstallCondensingCPSU(RE_Enhanced, Energy_EnhancedForChanges, True)
                Res_RE = Me.InstallCondensingCPSU(RENormal, Energy_EnhancedForChanges, True)

                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)


                IM.T_RecNumber = 42
                IM.T_Status = s_R


            ElseIf RE_Normal.PrimaryHeatingType1 = "None" And RE_Normal.MainsGasAvailable Then
                ' A dwelling with no primary heating gets the gas condensing boiler when mains gas
                ' is available.
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                Res_RE = Me.InstallGasCondensingBoiler(RE_Enhanced, Energy_EnhancedForChanges, True, True, False)

                Res_RE = Me.InstallGasCondensingBoiler(RENormal, Energy_EnhancedForChanges, True, True, False)
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                If Energy_EnhancedForChanges.OtherHotWaterVolume > 0 Then
                    IM.T_RecNumber = 29
                Else
                    IM.T_RecNumber = 32
                End If
                IM.T_Status = s_R

            ElseIf RE_Normal.PrimaryHeatingGroup = 1 And (RE_Normal.PrimaryHeatingType2 = "Gas" Or RE_Normal.PrimaryHeatingType2 = "LPG") And _
                    Me.Contains(RE_Normal.PrimaryHeatingType3, "Gas boilers") And RE_Normal.CondensingBoiler = True Then
                ' A group 1 gas or LPG boiler that is already condensing is s_AI with number 0.
                IM.T_RecNumber = 0

                IM.T_Status = s_AI

            ElseIf RE_Normal.PrimaryHeatingGroup = 1 And RE_Normal.PrimaryHeatingType2 = "Gas" And RE_Normal.PrimaryHeatingType3 = "Combined primary storage unit" And _
                    RE_Normal.PrimaryHeatingType4 = "Auto ignition, condensing" Then
                ' A group 1 gas combined primary storage unit with "Auto ignition, condensing" is
                ' s_AI.
                IM.T_RecNumber = 0

                IM.T_Status = s_AI


            Else
                IM.T_RecNumber = 0
                IM.T_Status = s_NA


            End If
        End If

        If IM.T_Status = s_R Then
            ' The 0.95 gain test runs once after selection for every upgrade path in T.
            If RE_Enhanced.SAPValue - REModPlusImp.SAPValue >= 0.95 Then
                IM.T_Status = s_R
            Else
                IM.T_Status = s_ETS
                RE_Enhanced = REModPlusImp
                RENormal = REMod
            End If
        End If

        If IM.T_Status = s_R Then


            IM.T_SAPvalue = RE_Enhanced.SAPValue
            IM.T_EIvalue = RE_Enhanced.EIValue
            IM.T_SAPrating = RE_Enhanced.SAPrating
            IM.T_EIrating = RE_Enhanced.EIRating
            IM.T_SAPband = RE_Enhanced.SAPBand
            IM.T_EIband = RE_Enhanced.EIBand
            IM.T_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.T_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.T_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.T_Selected = True
            IM.T_Cancelled = Nothing


            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)
        Else
            If IM.T_Status <> s_RC Then
                IM.T_RecNumber = 0
            End If
            IM.T_SAPvalue = 0
            IM.T_EIvalue = 0
            IM.T_SAPrating = 0
            IM.T_EIrating = 0
            IM.T_SAPband = Nothing
            IM.T_EIband = Nothing
            IM.T_CostSaving = 0
            IM.T_SAPchange = 0
            IM.T_EIchange = 0
            IM.T_Selected = False
            IM.T_Cancelled = Nothing
        End If

        If IM.U_Status <> s_RC Then
            ' A house or bungalow with a non-thatched main roof, whose PVPower in Energy_Enhanced
            ' is below 1, gets 2.5 of PV on both states. Energy_Enhanced holds the output of the
            ' most recent enhanced-state calculation.
            If (RE_Normal.DwellingType1 = "House" Or RE_Normal.DwellingType1 = "Bungalow") And Not IsRoofThatched(RE_Normal.RoofConstructionMain) And Energy_Enhanced.PVPower < 1 Then
                REModPlusImp = RE_Enhanced
                REMod = RENormal

                RE_Enhanced.PVPresent = True
                RE_Enhanced._PVPower = 2.5
                RENormal.PVPresent = True
                RENormal._PVPower = 2.5

                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.U_Status = s_R
                Else
                    IM.U_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf (RE_Normal.DwellingType1 = "House" Or RE_Normal.DwellingType1 = "Bungalow") And Not IsRoofThatched(RE_Normal.RoofConstructionMain) And Energy_Enhanced.PVPower >= 1 Then
                ' A PVPower of 1 or more on the same kind of dwelling is s_AI.
                IM.U_Status = s_AI

            ElseIf (RE_Normal.DwellingType1 = "House" Or RE_Normal.DwellingType1 = "Bungalow") And IsRoofThatched(RE_Normal.RoofConstructionMain) Then
                IM.U_Status = s_NA
            ElseIf Not (RE_Normal.DwellingType1 = "House" Or RE_Normal.DwellingType1 = "Bungalow") Then
                IM.U_Status = s_NA
            End If
        End If

        If IM.U_Status = s_R Then
            ' U is recommendation 34, which is also restored for s_RC.
            IM.U_RecNumber = 34
            IM.U_SAPvalue = RE_Enhanced.SAPValue
            IM.U_EIvalue = RE_Enhanced.EIValue
            IM.U_SAPrating = RE_Enhanced.SAPrating
            IM.U_EIrating = RE_Enhanced.EIRating
            IM.U_SAPband = RE_Enhanced.SAPBand
            IM.U_EIband = RE_Enhanced.EIBand
            IM.U_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.U_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.U_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.U_Selected = True
            IM.U_Cancelled = Nothing

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)
        Else
            If IM.U_Status <> s_RC Then
                IM.U_RecNumber = 0
            Else
                IM.U_RecNumber = 34
            End If
            IM.U_SAPvalue = 0
            IM.U_EIvalue = 0
            IM.U_SAPrating = 0
            IM.U_EIrating = 0
            IM.U_SAPband = Nothing
            IM.U_EIband = Nothing
            IM.U_CostSaving = 0
            IM.U_SAPchange = 0
            IM.U_EIchange = 0
            IM.U_Selected = False
            IM.U_Cancelled = Nothing

        End If

        If IM.V_Status <> s_RC Then
            ' A house or bungalow without WTPresent gets it set on both states. Roof type plays no
            ' part in this measure.
            If (RE_Normal.DwellingType1 = "House" Or RE_Normal.DwellingType1 = "Bungalow") And Not RE_Normal.WTPresent Then
                REModPlusImp = RE_Enhanced
                REMod = RENormal
                RE_Enhanced.WTPresent = True
                RENormal.WTPresent = True
                Res_RE = SetUseLatestFuelPrices(False)
                bResult = CalculateRDSAP2005(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced)
                Res_RE = SetUseLatestFuelPrices(True)
                bResult = CalculateRDSAP2005(RENormal, Energy_Normalised, CalcsNormalCosts)
                fDebug = True
                If (RE_Enhanced.SAPValue - REModPlusImp.SAPValue) >= 0.95 Then
                    IM.V_Status = s_R
                Else
                    IM.V_Status = s_ETS
                    RE_Enhanced = REModPlusImp
                    RENormal = REMod
                End If
            ElseIf (RE_Normal.DwellingType1 = "House" Or RE_Normal.DwellingType1 = "Bungalow") And RE_Normal.WTPresent Then
                IM.V_Status = s_AI

            ElseIf Not (RE_Normal.DwellingType1 = "House" Or RE_Normal.DwellingType1 = "Bungalow") Then
                IM.V_Status = s_NA
            End If
        End If

        If IM.V_Status = s_R Then
            ' V is recommendation 44, which is also restored for s_RC.
            IM.V_RecNumber = 44
            IM.V_SAPvalue = RE_Enhanced.SAPValue
            IM.V_EIvalue = RE_Enhanced.EIValue
            IM.V_SAPrating = RE_Enhanced.SAPrating
            IM.V_EIrating = RE_Enhanced.EIRating
            IM.V_SAPband = RE_Enhanced.SAPBand
            IM.V_EIband = RE_Enhanced.EIBand
            IM.V_CostSaving = REMod.EnergyCost - RENormal.EnergyCost
            IM.V_SAPchange = Math.Round(RE_Enhanced.SAPValue - REModPlusImp.SAPValue, 2)
            IM.V_EIchange = Math.Round(RE_Enhanced.EIValue - REModPlusImp.EIValue, 2)
            IM.V_Selected = True
            IM.V_Cancelled = Nothing

            IM.Enhanced_SAPrating = RE_Enhanced.SAPrating
            IM.Enhanced_SAPband = RE_Enhanced.SAPBand
            IM.Enhanced_EIrating = RE_Enhanced.EIRating
            IM.Enhanced_EIband = RE_Enhanced.EIBand
            IM.Enhanced_SAPvalue = RE_Enhanced.SAPValue
            IM.Enhanced_EIvalue = RE_Enhanced.EIValue

            Me.CreateEstimates(RENormal, CalcsNormalCosts, Est.Enhanced_PrimaryEnergy, Est.Enhanced_CO2Emissions, Est.Enhanced_LightingCost, Est.Enhanced_HeatingCost, Est.Enhanced_WaterCost)
        Else
            If IM.V_Status <> s_RC Then
                IM.V_RecNumber = 0
            Else
                IM.V_RecNumber = 44
            End If
            IM.V_SAPvalue = 0
            IM.V_EIvalue = 0
            IM.V_SAPrating = 0
            IM.V_EIrating = 0
            IM.V_SAPband = Nothing
            IM.V_EIband = Nothing
            IM.V_CostSaving = 0
            IM.V_SAPchange = 0
            IM.V_EIchange = 0
            IM.V_Selected = False
            IM.V_Cancelled = Nothing
        End If
        ' The fuel-price flag is left off on exit, matching the setting used for the enhanced
        ' state.
        Res_RE = SetUseLatestFuelPrices(False)
        ShowHourglass(False)
        ' The returned value is the outcome of the last recalculation run while a measure was
        ' being tried, not a summary of all of them.
        Return bResult
    End Function

#End Region

End Class
