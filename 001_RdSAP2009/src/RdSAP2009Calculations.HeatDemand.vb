' Works out RHI heat demand figures for a dwelling. It makes a base RdSAP 2009 run, then reruns it
' with loft insulation raised to 150mm and with As Built cavity walls filled, recording each
' measure's space heating and a status text for the loft and for the cavities. The base run seeds
' both the Enhanced and the Booster data sets. The loft section must run before the cavity
' section: RE_Enhanced collects both upgrades, while RE_Booster is retaken from RE_Normal before
' each section and carries only that section's changes. Option Compare Text on this line makes the
' = string tests below ignore case, so "cavity" matches "Cavity".
Option Compare Text

Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs

#Region " Heat Demand "

    ''' <summary>
    ''' Returns the Ok flag and passes results out through the ByRef arguments. RE_Enhanced,
    ''' Energy_Enhanced and Calculations_Enhanced end up holding the inputs and outputs of the last
    ''' enhanced run: the base run, the loft-upgraded run or the loft-and-cavity run. HeatDemand
    ''' holds the two statuses and the space heating figures. Every CalculateRDSAP2009 call here
    ''' uses the RHI calculation type and passes False as its last argument.
    ''' </summary>
    Public Function RDCalculateHeatDemand(ByVal RE_Normal As RdSAP2009Data, ByRef RE_Enhanced As RdSAP2009Data, ByRef Energy_Enhanced As SAP2009Data, ByRef Calculations_Enhanced As sap09_calculations, _
                                          ByRef HeatDemand As SAP2009HeatDemand) As Boolean

        ' Three groups of inputs and outputs are used. Normal/Retest is the base run, Enhanced is
        ' the run carrying every upgrade applied, and Booster is the run of one measure at a time.
        ' The assignments after the base run replace these New instances.
        Dim RE_Booster As New RdSAP2009Data
        Dim RE_Retest As New RdSAP2009Data
        Dim Energy_Booster As New SAP2009Data
        Dim Calculations_Booster As New SAP2009Calculations.SAP2009Calc
        Dim Energy_Retest As New SAP2009Data
        Dim Calculations_Retest As New SAP2009Calculations.SAP2009Calc
        ' sLoftNormal and the four LoftInsulationExtension strings hold a verdict inferred from
        ' the age band. Each keeps s_NA unless its roof passes IsRoofSlates and its insulation
        ' type equals DistributionLossSource_Unknown.
        Dim sLoftNormal As String = s_NA
        Dim Ok As Boolean
        Dim LoftInsulationExtension As String = s_NA
        Dim LoftInsulationExtension2 As String = s_NA
        Dim LoftInsulationExtension3 As String = s_NA
        Dim LoftInsulationExtension4 As String = s_NA
        Dim bLoft As Boolean
        Dim bCavities As Boolean

        ' Only the upgraded runs assign Ok, and each one overwrites the last. The returned value
        ' is therefore the result of the final upgraded run, or True when no upgrade applies,
        ' since the base run's result is not assigned to it.
        Ok = True

        ' Now calculate the Base
        ' Calculate the Energy efficiency ratings
        RE_Normal.SolarHeatingPresent = False
        ' SolarHeatingPresent is switched off on RE_Normal just before this base run. Every later
        ' data set here is taken from RE_Normal, so none of them has a solar heating input either.
        CalculateRDSAP2009(RE_Normal, Energy_Retest, Calculations_Retest, SAP2009Calculations.sapCalculationType.sapCalculationType_RHI, False)
        ' The base inputs and results go to both Enhanced and Booster. When neither upgrade
        ' applies, the ByRef Enhanced outputs therefore return the base run unchanged.
        RE_Enhanced = RE_Normal
        Energy_Enhanced = Energy_Retest
        Calculations_Enhanced = Calculations_Retest

        RE_Booster = RE_Normal
        Energy_Booster = Energy_Retest
        Calculations_Booster = Calculations_Retest

        ' Both statuses start as Nothing, and each branch below ends up assigning one. The three
        ' upgrade figures start at 0, and a 0 left in place later marks a measure that was not
        ' modelled.
        HeatDemand = New SAP2009HeatDemand
        HeatDemand.RHILoftStatus = Nothing
        HeatDemand.RHICavityStatus = Nothing
        ' Water heating comes only from the base run. The upgraded runs feed only the space
        ' heating figures.
        HeatDemand.RHISpaceHeating = Energy_Retest.RHISpaceHeating
        HeatDemand.RHIWaterHeating = Energy_Retest.RHIWaterHeating

        HeatDemand.RHISpaceHeating_LoftOnly = 0
        HeatDemand.RHISpaceHeating_CavityOnly = 0
        HeatDemand.RHISpaceHeating_LoftAndCavity = 0

        'work out if loft is insulated without regard to the thickness
        If IsRoofSlates(RE_Normal.RoofConstructionMain) And RE_Normal.RoofInsulationTypeMain = DistributionLossSource_Unknown Then
            ' The verdict depends on the first character of the age band only. For example, a band
            ' starting with J gives "Insulated", and a band starting with C gives "Not Insulated".
            ' The roof thickness plays no part.
            If Me.ContainsPA(Left(RE_Normal.AgeBandMain, 1), "H", "I", "J", "K") Then sLoftNormal = "Insulated" Else sLoftNormal = "Not Insulated"
        End If

        'work out if loft is insulated without regard to the thickness
        If IsRoofSlates(RE_Normal.RoofConstructionExtension) And RE_Normal.RoofInsulationTypeExtension = DistributionLossSource_Unknown Then
            ' Same inference for the first extension. The second to fourth extensions below follow
            ' the identical pattern with their own fields.
            If Me.ContainsPA(Left(RE_Normal.AgeBandExtension, 1), "H", "I", "J", "K") Then LoftInsulationExtension = "Insulated" Else LoftInsulationExtension = "Not Insulated"
        End If

        'work out if loft is insulated without regard to the thickness
        If IsRoofSlates(RE_Normal.RoofConstructionExtension2) And RE_Normal.RoofInsulationTypeExtension2 = DistributionLossSource_Unknown Then
            If Me.ContainsPA(Left(RE_Normal.AgeBandExtension2, 1), "H", "I", "J", "K") Then LoftInsulationExtension2 = "Insulated" Else LoftInsulationExtension2 = "Not Insulated"
        End If

        'work out if loft is insulated without regard to the thickness
        If IsRoofSlates(RE_Normal.RoofConstructionExtension3) And RE_Normal.RoofInsulationTypeExtension3 = DistributionLossSource_Unknown Then
            If Me.ContainsPA(Left(RE_Normal.AgeBandExtension3, 1), "H", "I", "J", "K") Then LoftInsulationExtension3 = "Insulated" Else LoftInsulationExtension3 = "Not Insulated"
        End If

        'work out if loft is insulated without regard to the thickness
        If IsRoofSlates(RE_Normal.RoofConstructionExtension4) And RE_Normal.RoofInsulationTypeExtension4 = DistributionLossSource_Unknown Then
            If Me.ContainsPA(Left(RE_Normal.AgeBandExtension4, 1), "H", "I", "J", "K") Then LoftInsulationExtension4 = "Insulated" Else LoftInsulationExtension4 = "Not Insulated"
        End If


        ' bLoft is True when any of the five roofs is slates and has less than 150mm of loft
        ' insulation. That means between joists with a thickness that Contains finds in the
        ' None-to-100mm list, or type "None", or an inferred "Not Insulated". For example, a main
        ' slate roof between joists at 100mm qualifies. The same roof at 150mm fails here and
        ' falls to the 150-to-300mm test in the Else branch.
        bLoft = (IsRoofSlates(RE_Normal.RoofConstructionMain) And (((RE_Normal.RoofInsulationTypeMain = "Between Joists") And Contains("None,12mm,25mm,50mm,75mm,100mm", RE_Normal.RoofInsulationThicknessMain)) Or (RE_Normal.RoofInsulationTypeMain = "None") Or (sLoftNormal = "Not Insulated"))) _
                Or (IsRoofSlates(RE_Normal.RoofConstructionExtension) And (((RE_Normal.RoofInsulationTypeExtension = "Between Joists") And Contains("None,12mm,25mm,50mm,75mm,100mm", RE_Normal.RoofInsulationThicknessExtension)) Or (RE_Normal.RoofInsulationTypeExtension = "None") Or (LoftInsulationExtension = "Not Insulated"))) _
                Or (IsRoofSlates(RE_Normal.RoofConstructionExtension2) And (((RE_Normal.RoofInsulationTypeExtension2 = "Between Joists") And Contains("None,12mm,25mm,50mm,75mm,100mm", RE_Normal.RoofInsulationThicknessExtension2)) Or (RE_Normal.RoofInsulationTypeExtension2 = "None") Or (LoftInsulationExtension2 = "Not Insulated"))) _
                Or (IsRoofSlates(RE_Normal.RoofConstructionExtension3) And (((RE_Normal.RoofInsulationTypeExtension3 = "Between Joists") And Contains("None,12mm,25mm,50mm,75mm,100mm", RE_Normal.RoofInsulationThicknessExtension3)) Or (RE_Normal.RoofInsulationTypeExtension3 = "None") Or (LoftInsulationExtension3 = "Not Insulated"))) _
                Or (IsRoofSlates(RE_Normal.RoofConstructionExtension4) And (((RE_Normal.RoofInsulationTypeExtension4 = "Between Joists") And Contains("None,12mm,25mm,50mm,75mm,100mm", RE_Normal.RoofInsulationThicknessExtension4)) Or (RE_Normal.RoofInsulationTypeExtension4 = "None") Or (LoftInsulationExtension4 = "Not Insulated")))
        If bLoft Then
            ' The Enhanced and Booster outputs are cleared before the upgraded runs. The results
            ' read after those runs therefore come from them and not from the base run.
            Energy_Enhanced = Nothing
            Calculations_Enhanced = Nothing
            ' RE_Booster is taken again from RE_Normal, so the loft booster run starts from the
            ' base inputs.
            RE_Booster = RE_Normal
            Energy_Booster = Nothing
            Calculations_Booster = Nothing

            ' Each roof is tested again with the same condition as bLoft. Only the roofs that
            ' qualify are set to 150mm between joists, and the other roofs keep their recorded
            ' values. Every match writes the same status text, so repeats simply overwrite it.
            If IsRoofSlates(RE_Normal.RoofConstructionMain) And ((((RE_Normal.RoofInsulationTypeMain = "Between Joists") And Contains("None,12mm,25mm,50mm,75mm,100mm", RE_Normal.RoofInsulationThicknessMain)) Or (RE_Normal.RoofInsulationTypeMain = "None") Or (sLoftNormal = "Not Insulated"))) Then
                HeatDemand.RHILoftStatus = "Loft insulation less than 150 mm"
                RE_Enhanced.RoofInsulationTypeMain = "Between Joists"
                RE_Booster.RoofInsulationTypeMain = "Between Joists"            '  RE_Booster
                RE_Enhanced.RoofInsulationThicknessMain = "150mm"
                RE_Booster.RoofInsulationThicknessMain = "150mm"                 '  RE_Booster
            End If

            If IsRoofSlates(RE_Normal.RoofConstructionExtension) And ((((RE_Normal.RoofInsulationTypeExtension = "Between Joists") And Contains("None,12mm,25mm,50mm,75mm,100mm", RE_Normal.RoofInsulationThicknessExtension)) Or (RE_Normal.RoofInsulationTypeExtension = "None") Or ( _
                 LoftInsulationExtension = "Not Insulated"))) Then
                HeatDemand.RHILoftStatus = "Loft insulation less than 150 mm"
                RE_Enhanced.RoofInsulationTypeExtension = "Between Joists"
                RE_Booster.RoofInsulationTypeExtension = "Between Joists"            '  RE_Booster
                RE_Enhanced.RoofInsulationThicknessExtension = "150mm"
                RE_Booster.RoofInsulationThicknessExtension = "150mm"                 '  RE_Booster
            End If
            If IsRoofSlates(RE_Normal.RoofConstructionExtension2) And ((((RE_Normal.RoofInsulationTypeExtension2 = "Between Joists") And Contains("None,12mm,25mm,50mm,75mm,100mm", RE_Normal.RoofInsulationThicknessExtension2)) Or (RE_Normal.RoofInsulationTypeExtension2 = "None") Or ( _
                                        LoftInsulationExtension2 = "Not Insulated"))) Then
                HeatDemand.RHILoftStatus = "Loft insulation less than 150 mm"
                RE_Enhanced.RoofInsulationTypeExtension2 = "Between Joists"
                RE_Booster.RoofInsulationTypeExtension2 = "Between Joists"            '  RE_Booster
                RE_Enhanced.RoofInsulationThicknessExtension2 = "150mm"
                RE_Booster.RoofInsulationThicknessExtension2 = "150mm"                 '  RE_Booster
            End If

            If IsRoofSlates(RE_Normal.RoofConstructionExtension3) And ((((RE_Normal.RoofInsulationTypeExtension3 = "Between Joists") And Contains("None,12mm,25mm,50mm,75mm,100mm", RE_Normal.RoofInsulationThicknessExtension3)) Or (RE_Normal.RoofInsulationTypeExtension3 = "None") Or ( _
                      LoftInsulationExtension3 = "Not Insulated"))) Then
                HeatDemand.RHILoftStatus = "Loft insulation less than 150 mm"
                RE_Enhanced.RoofInsulationTypeExtension3 = "Between Joists"
                RE_Booster.RoofInsulationTypeExtension3 = "Between Joists"            '  RE_Booster
                RE_Enhanced.RoofInsulationThicknessExtension3 = "150mm"
                RE_Booster.RoofInsulationThicknessExtension3 = "150mm"                 '  RE_Booster
            End If
            If IsRoofSlates(RE_Normal.RoofConstructionExtension4) And ((((RE_Normal.RoofInsulationTypeExtension4 = "Between Joists") And Contains("None,12mm,25mm,50mm,75mm,100mm", RE_Normal.RoofInsulationThicknessExtension4)) Or (RE_Normal.RoofInsulationTypeExtension4 = "None") Or ( _
                      LoftInsulationExtension4 = "Not Insulated"))) Then
                HeatDemand.RHILoftStatus = "Loft insulation less than 150 mm"
                RE_Booster.RoofInsulationTypeExtension4 = "Between Joists"            '  RE_Booster
                RE_Enhanced.RoofInsulationTypeExtension4 = "Between Joists"
                RE_Enhanced.RoofInsulationThicknessExtension4 = "150mm"
                RE_Booster.RoofInsulationThicknessExtension4 = "150mm"                 '  RE_Booster
            End If
            ' At this point the enhanced run carries only the loft change. Its Ok result is
            ' overwritten by the booster run on the next line.
            Ok = CalculateRDSAP2009(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, SAP2009Calculations.sapCalculationType.sapCalculationType_RHI, False)
            Ok = CalculateRDSAP2009(RE_Booster, Energy_Booster, Calculations_Booster, SAP2009Calculations.sapCalculationType.sapCalculationType_RHI, False)
            ' The booster's space heating becomes the loft-only figure. A value above 0 here is
            ' one of the two conditions for filling the combined figure at the end.
            HeatDemand.RHISpaceHeating_LoftOnly = Energy_Booster.RHISpaceHeating

        Else
            ' We have some loft insulation 
            bLoft = (IsRoofSlates(RE_Normal.RoofConstructionMain) And ((RE_Normal.RoofInsulationTypeMain = "Between Joists") And Me.EqualsPA(RE_Normal.RoofInsulationThicknessMain, "150mm", "200mm", "250mm", "300mm")) Or (sLoftNormal = "Insulated")) _
                    Or (IsRoofSlates(RE_Normal.RoofConstructionExtension) And ((RE_Normal.RoofInsulationTypeExtension = "Between Joists") And Me.EqualsPA(RE_Normal.RoofInsulationThicknessExtension, "150mm", "200mm", "250mm", "300mm")) Or (LoftInsulationExtension = "Insulated")) _
                    Or (IsRoofSlates(RE_Normal.RoofConstructionExtension2) And ((RE_Normal.RoofInsulationTypeExtension2 = "Between Joists") And Me.EqualsPA(RE_Normal.RoofInsulationThicknessExtension2, "150mm", "200mm", "250mm", "300mm")) Or (LoftInsulationExtension2 = "Insulated")) _
                    Or (IsRoofSlates(RE_Normal.RoofConstructionExtension3) And ((RE_Normal.RoofInsulationTypeExtension3 = "Between Joists") And Me.EqualsPA(RE_Normal.RoofInsulationThicknessExtension3, "150mm", "200mm", "250mm", "300mm")) Or (LoftInsulationExtension3 = "Insulated")) _
                    Or (IsRoofSlates(RE_Normal.RoofConstructionExtension4) And ((RE_Normal.RoofInsulationTypeExtension4 = "Between Joists") And Me.EqualsPA(RE_Normal.RoofInsulationThicknessExtension4, "150mm", "200mm", "250mm", "300mm")) Or (LoftInsulationExtension4 = "Insulated"))
            ' In the test just above, And binds tighter than Or, so each inferred "Insulated"
            ' verdict is tested apart from IsRoofSlates. The result is the same, because a verdict
            ' is only ever set for a slate roof. Only exact thicknesses from 150mm to 300mm in
            ' 50mm steps count.
            If bLoft Then
                ' Each roof is checked again in turn. All matches write the same text, so the
                ' status reads "150 mm or more" if any roof qualifies.
                bLoft = (IsRoofSlates(RE_Normal.RoofConstructionMain) And ((RE_Normal.RoofInsulationTypeMain = "Between Joists") And Me.EqualsPA(RE_Normal.RoofInsulationThicknessMain, "150mm", "200mm", "250mm", "300mm")) Or (sLoftNormal = "Insulated"))
                If bLoft Then HeatDemand.RHILoftStatus = "Loft insulation 150 mm or more"

                bLoft = (IsRoofSlates(RE_Normal.RoofConstructionExtension) And ((RE_Normal.RoofInsulationTypeExtension = "Between Joists") And Me.EqualsPA(RE_Normal.RoofInsulationThicknessExtension, "150mm", "200mm", "250mm", "300mm")) Or (LoftInsulationExtension = "Insulated"))
                If bLoft Then HeatDemand.RHILoftStatus = "Loft insulation 150 mm or more"

                bLoft = (IsRoofSlates(RE_Normal.RoofConstructionExtension2) And ((RE_Normal.RoofInsulationTypeExtension2 = "Between Joists") And Me.EqualsPA(RE_Normal.RoofInsulationThicknessExtension2, "150mm", "200mm", "250mm", "300mm")) Or (LoftInsulationExtension2 = "Insulated"))
                If bLoft Then HeatDemand.RHILoftStatus = "Loft insulation 150 mm or more"

                bLoft = (IsRoofSlates(RE_Normal.RoofConstructionExtension3) And ((RE_Normal.RoofInsulationTypeExtension3 = "Between Joists") And Me.EqualsPA(RE_Normal.RoofInsulationThicknessExtension3, "150mm", "200mm", "250mm", "300mm")) Or (LoftInsulationExtension3 = "Insulated"))
                If bLoft Then HeatDemand.RHILoftStatus = "Loft insulation 150 mm or more"

                bLoft = (IsRoofSlates(RE_Normal.RoofConstructionExtension4) And ((RE_Normal.RoofInsulationTypeExtension4 = "Between Joists") And Me.EqualsPA(RE_Normal.RoofInsulationThicknessExtension4, "150mm", "200mm", "250mm", "300mm")) Or (LoftInsulationExtension4 = "Insulated"))
                If bLoft Then HeatDemand.RHILoftStatus = "Loft insulation 150 mm or more"
            Else
                ' Reached when no roof is slates, or when each slate roof has an insulation type
                ' or thickness that appears in neither list.
                HeatDemand.RHILoftStatus = "Loft insulation not applicable"
            End If

        End If

        ' A wall needs an upgrade when its construction is "Cavity", its insulation is "As Built"
        ' and its stored U-value is above 0.6. For example, an As Built cavity at 1.6 qualifies,
        ' but one at exactly 0.6 does not and is later reported as insulated. Six walls are
        ' checked, including the Alt wall, which has no matching roof in the loft section.
        bCavities = (RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "As Built" And RE_Normal._WallUValueMain > 0.6) Or _
                    (RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "As Built" And RE_Normal._WallUValueExtension > 0.6) Or _
                    (RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "As Built" And RE_Normal._WallUValueExtension2 > 0.6) Or _
                    (RE_Normal.WallConstructionExtension3 = "Cavity" And RE_Normal.WallInsulationExtension3 = "As Built" And RE_Normal._WallUValueExtension3 > 0.6) Or _
                    (RE_Normal.WallConstructionExtension4 = "Cavity" And RE_Normal.WallInsulationExtension4 = "As Built" And RE_Normal._WallUValueExtension4 > 0.6) Or _
                    (RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "As Built" And RE_Normal._WallUValueAlt > 0.6)

        If bCavities Then
            ' The Enhanced outputs are cleared again. RE_Enhanced is not retaken, so it still
            ' carries any loft fields set above. RE_Booster is taken again from RE_Normal.
            Energy_Enhanced = Nothing
            Calculations_Enhanced = Nothing
            RE_Booster = RE_Normal
            Energy_Booster = Nothing
            Calculations_Booster = Nothing

            ' add to the calc 
            If RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "As Built" And RE_Normal._WallUValueMain > 0.6 Then
                ' Each qualifying wall has only its insulation field changed, to "Filled Cavity",
                ' in both data sets. The stored U-value field is left as it was.
                HeatDemand.RHICavityStatus = "Cavity walls not insulated"
                RE_Enhanced.WallInsulationMain = "Filled Cavity"
                RE_Booster.WallInsulationMain = "Filled Cavity"
            End If

            If RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "As Built" And RE_Normal._WallUValueExtension > 0.6 Then
                HeatDemand.RHICavityStatus = "Cavity walls not insulated"
                RE_Enhanced.WallInsulationExtension = "Filled Cavity"
                RE_Booster.WallInsulationExtension = "Filled Cavity"
            End If

            If RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "As Built" And RE_Normal._WallUValueExtension2 > 0.6 Then
                HeatDemand.RHICavityStatus = "Cavity walls not insulated"
                RE_Enhanced.WallInsulationExtension2 = "Filled Cavity"
                RE_Booster.WallInsulationExtension2 = "Filled Cavity"
            End If

            If RE_Normal.WallConstructionExtension3 = "Cavity" And RE_Normal.WallInsulationExtension3 = "As Built" And RE_Normal._WallUValueExtension3 > 0.6 Then
                HeatDemand.RHICavityStatus = "Cavity walls not insulated"
                RE_Enhanced.WallInsulationExtension3 = "Filled Cavity"
                RE_Booster.WallInsulationExtension3 = "Filled Cavity"
            End If

            If RE_Normal.WallConstructionExtension4 = "Cavity" And RE_Normal.WallInsulationExtension4 = "As Built" And RE_Normal._WallUValueExtension4 > 0.6 Then
                HeatDemand.RHICavityStatus = "Cavity walls not insulated"
                RE_Enhanced.WallInsulationExtension4 = "Filled Cavity"
                RE_Booster.WallInsulationExtension4 = "Filled Cavity"
            End If

            If RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "As Built" And RE_Normal._WallUValueAlt > 0.6 Then
                HeatDemand.RHICavityStatus = "Cavity walls not insulated"
                RE_Enhanced.WallInsulationAlt = "Filled Cavity"
                RE_Booster.WallInsulationAlt = "Filled Cavity"
            End If

            ' The enhanced run now includes every loft and cavity change applied above. The
            ' combined figure copies its space heating.
            Ok = CalculateRDSAP2009(RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, SAP2009Calculations.sapCalculationType.sapCalculationType_RHI, False)
            Ok = CalculateRDSAP2009(RE_Booster, Energy_Booster, Calculations_Booster, SAP2009Calculations.sapCalculationType.sapCalculationType_RHI, False)
            ' The booster's space heating becomes the cavity-only figure. Together with the
            ' loft-only figure, it decides whether the combined figure is filled.
            HeatDemand.RHISpaceHeating_CavityOnly = Energy_Booster.RHISpaceHeating

        Else
            ' Cavities already insulated
            bCavities = (RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "As Built" And RE_Normal._WallUValueMain <= 0.6) Or _
                        (RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "As Built" And RE_Normal._WallUValueExtension <= 0.6) Or _
                        (RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "As Built" And RE_Normal._WallUValueExtension2 <= 0.6) Or _
                        (RE_Normal.WallConstructionExtension3 = "Cavity" And RE_Normal.WallInsulationExtension3 = "As Built" And RE_Normal._WallUValueExtension3 <= 0.6) Or _
                        (RE_Normal.WallConstructionExtension4 = "Cavity" And RE_Normal.WallInsulationExtension4 = "As Built" And RE_Normal._WallUValueExtension4 <= 0.6) Or _
                        (RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "As Built" And RE_Normal._WallUValueAlt <= 0.6)

            ' This branch is reached only if no wall met the upgrade test. A wall that matches
            ' here is an As Built cavity with a U-value of 0.6 or less, and each such wall writes
            ' the same "insulated" text.
            If bCavities Then
                bCavities = (RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "As Built" And RE_Normal._WallUValueMain <= 0.6)

                If bCavities Then HeatDemand.RHICavityStatus = "Cavity walls insulated"

                bCavities = (RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "As Built" And RE_Normal._WallUValueExtension <= 0.6)

                If bCavities Then HeatDemand.RHICavityStatus = "Cavity walls insulated"

                bCavities = (RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "As Built" And RE_Normal._WallUValueExtension2 <= 0.6)

                If bCavities Then HeatDemand.RHICavityStatus = "Cavity walls insulated"

                bCavities = (RE_Normal.WallConstructionExtension3 = "Cavity" And RE_Normal.WallInsulationExtension3 = "As Built" And RE_Normal._WallUValueExtension3 <= 0.6)

                If bCavities Then HeatDemand.RHICavityStatus = "Cavity walls insulated"

                bCavities = (RE_Normal.WallConstructionExtension4 = "Cavity" And RE_Normal.WallInsulationExtension4 = "As Built" And RE_Normal._WallUValueExtension4 <= 0.6)

                If bCavities Then HeatDemand.RHICavityStatus = "Cavity walls insulated"

                bCavities = (RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "As Built" And RE_Normal._WallUValueAlt <= 0.6)

                If bCavities Then HeatDemand.RHICavityStatus = "Cavity walls insulated"
            Else
                ' No As Built cavity wall exists. A cavity wall recorded as "Filled Cavity" gives
                ' "insulated". Any other case, including a cavity wall with some other insulation
                ' value, gives "not present".
                bCavities = (RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "Filled Cavity") Or _
                            (RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "Filled Cavity") Or _
                            (RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "Filled Cavity") Or _
                            (RE_Normal.WallConstructionExtension3 = "Cavity" And RE_Normal.WallInsulationExtension3 = "Filled Cavity") Or _
                            (RE_Normal.WallConstructionExtension4 = "Cavity" And RE_Normal.WallInsulationExtension4 = "Filled Cavity") Or _
                            (RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "Filled Cavity")

                If bCavities Then

                    bCavities = (RE_Normal.WallConstructionMain = "Cavity" And RE_Normal.WallInsulationMain = "Filled Cavity")

                    If bCavities Then HeatDemand.RHICavityStatus = "Cavity walls insulated"

                    bCavities = (RE_Normal.WallConstructionExtension = "Cavity" And RE_Normal.WallInsulationExtension = "Filled Cavity")

                    If bCavities Then HeatDemand.RHICavityStatus = "Cavity walls insulated"

                    bCavities = (RE_Normal.WallConstructionExtension2 = "Cavity" And RE_Normal.WallInsulationExtension2 = "Filled Cavity")

                    If bCavities Then HeatDemand.RHICavityStatus = "Cavity walls insulated"

                    bCavities = (RE_Normal.WallConstructionExtension3 = "Cavity" And RE_Normal.WallInsulationExtension3 = "Filled Cavity")

                    If bCavities Then HeatDemand.RHICavityStatus = "Cavity walls insulated"

                    bCavities = (RE_Normal.WallConstructionExtension4 = "Cavity" And RE_Normal.WallInsulationExtension4 = "Filled Cavity")

                    If bCavities Then HeatDemand.RHICavityStatus = "Cavity walls insulated"

                    bCavities = (RE_Normal.WallConstructionAlt = "Cavity" And RE_Normal.WallInsulationAlt = "Filled Cavity")

                    If bCavities Then HeatDemand.RHICavityStatus = "Cavity walls insulated"
                Else
                    HeatDemand.RHICavityStatus = "Cavity walls not present"
                End If
            End If
        End If

        ' The combined figure is copied only when both single-measure figures are above 0, which
        ' means both the loft and the cavity runs took place. In that case Energy_Enhanced holds
        ' the run with both upgrades. If only one measure applied, the combined figure stays 0,
        ' even though Energy_Enhanced still returns that single upgraded run.
        If HeatDemand.RHISpaceHeating_LoftOnly > 0 And HeatDemand.RHISpaceHeating_CavityOnly > 0 Then
            HeatDemand.RHISpaceHeating_LoftAndCavity = Energy_Enhanced.RHISpaceHeating
        End If

        ' Ok is the result of the last upgraded run, or True when neither upgrade ran.
        Return Ok
    End Function


#End Region

End Class
