Option Compare Text
Option Explicit On

''' <summary>
''' RdSAP 2009 improvement measures (SAP 2009 Appendix T): each applicable measure is applied on
''' top of those already kept, the dwelling is rated again and the measure is kept when the SAP
''' rating rises by at least one point. The measures are tried in letter order, as the CiHA sums
''' take each step from the letter before: lighting (E) and solar water heating (N) in their places
''' here, PV and wind (U, V) after T in SAP2009Outputs.CalculateImprovementMeasures. The potential
''' dwelling is the one after M (the lower and higher cost measures), the enhanced one after V.
''' </summary>
Partial Public Class RdSAP2009Calculations
    Inherits SAP2009Outputs

    Private Delegate Function MeasureChange(ByRef RE As RdSAP2009Data, ByVal Energy_Normal As SAP2009Data) As Boolean

    Public Function RDCalculateImprovementMeasures(ByVal RE_Normal As RdSAP2009Data, ByVal Calculations_Normal As SAP2009Calc, ByRef RE_Enhanced As RdSAP2009Data, ByRef Energy_Enhanced As SAP2009Data, ByRef Calculations_Enhanced As SAP2009Calc, ByRef IM As SAP2009Improvements, ByRef EnergyUse As SAP2009EnergyUse, ByVal intCalculationType As sapCalculationType, ByVal fShowErrorMessage As Boolean) As Boolean
        Dim Energy_Normal As New SAP2009Data
        Dim Calc_Normal As SAP2009Calc = Nothing
        Dim RE_Base As RdSAP2009Data = RE_Normal
        fCalculateImprovements = True
        IM = New SAP2009Improvements
        IM.PropertyCode = RE_Normal.PropertyCode
        For Each strLetter As String In "ABCDEFGHIJKLMNOPQRSTUV".Select(Function(c) CStr(c))
            SetMeasure(IM, strLetter, "Status", "NA")
            ' A measure starts not cancelled; the edit form shows this text beside each measure.
            SetMeasure(IM, strLetter, "Cancelled", "")
        Next
        If Not CalculateRDSAP2009(RE_Base, Energy_Normal, Calc_Normal, intCalculationType, fShowErrorMessage) Then
            fCalculateImprovements = False
            Return False
        End If
        RE_Enhanced = RE_Base
        Energy_Enhanced = Energy_Normal
        Calculations_Enhanced = Calc_Normal

        ' A: loft insulation to 270 mm (rated as the 250 mm row of Table S9).
        TryMeasure("A", 5, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If Not IsRoofPitched(RE.RoofConstructionMain) Or Val(RE.RoofInsulationThicknessMain) >= 150 Or RE.RoofFloorArea > 0 Then Return False
                RE.RoofInsulationTypeMain = "Between Joists"
                RE.RoofInsulationThicknessMain = "250mm"
                Return True
            End Function)
        ' B: cavity wall insulation.
        TryMeasure("B", 6, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If RE.WallConstructionMain <> "Cavity" Or (RE.WallInsulationMain <> "As Built" And RE.WallInsulationMain <> DistributionLossSource_Unknown) Then Return False
                RE.WallInsulationMain = "Filled Cavity"
                Return True
            End Function)
        ' C: cylinder insulation, an 80 mm jacket where the cylinder has less.
        TryMeasure("C", 1, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If Not En.CylinderPresent Or RE.CylinderInsulationType = "Foam" Or Val(RE.CylinderInsulationThickness) >= 80 Then Return False
                RE.CylinderInsulationType = "Jacket"
                RE.CylinderInsulationThickness = "80mm"
                Return True
            End Function)
        ' D: draughtproofing of all windows and doors.
        TryMeasure("D", 10, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If RE._PercentDraughtStripped >= 100 Then Return False
                RE._PercentDraughtStripped = 100
                Return True
            End Function)
        ' E: low energy lights in all fixed outlets, where fewer than three in four have them.
        If RE_Enhanced.LELPercentage >= 75 Then SetMeasure(IM, "E", "Status", "AI")
        TryMeasure("E", 35, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If RE.LELPercentage >= 75 Then Return False
                RE.LELPercentage = 100
                Return True
            End Function)
        ' F: cylinder thermostat.
        TryMeasure("F", 4, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If Not En.CylinderPresent Or RE.CylinderStatPresent Or IsWH_ElectricImmersion(RE.WaterHeatingType) Then Return False
                RE.CylinderStatPresent = True
                Return True
            End Function)
        ' G: programmer, room thermostat and TRVs for a wet system.
        TryMeasure("G", 13, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If RE.PrimaryHeatingGroup <> 1 Or RE.PrimaryHeatingControlType = "Programmer, room thermostat and TRVs" Or Contains(RE.PrimaryHeatingControlType, "zone control") Then Return False
                RE.PrimaryHeatingControlType = "Programmer, room thermostat and TRVs"
                Return True
            End Function)
        ' H: programmer and room thermostat for a warm air system.
        TryMeasure("H", 12, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If RE.PrimaryHeatingGroup <> 5 Or RE.PrimaryHeatingControlType = "Programmer and room thermostat" Or Contains(RE.PrimaryHeatingControlType, "zone control") Then Return False
                RE.PrimaryHeatingControlType = "Programmer and room thermostat"
                RE.HeatingCodeControls = 2504
                Return True
            End Function)
        ' I: replace a non-condensing gas boiler with a condensing one.
        TryMeasure("I", 20, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If RE.PrimaryHeatingGroup <> 1 Or RE.CondensingBoiler Or Not IsMH_Fuel_Gas(RE.PrimaryHeatingType2) Then Return False
                Return InstallGasCondensingBoiler(RE, En)
            End Function)
        ' J: replace a mineral solid fuel boiler with a biomass boiler, where there is no mains gas.
        TryMeasure("J", 21, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If RE.PrimaryHeatingGroup <> 1 Or Not IsMH_Fuel_Solid(RE.PrimaryHeatingType2) Or IsMH_Fuel_Wood(RE.PrimaryHeatingType2) Or RE.MainsGasAvailable Then Return False
                InstallBiomassBoiler(RE)
                RE.HeatingCodePrimary = 151
                Return True
            End Function)
        ' K: replace solid fuel room heaters with a wood pellet stove with boiler and radiators, where there is no mains gas.
        TryMeasure("K", 22, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If RE.PrimaryHeatingGroup <> 6 Or Not IsMH_Fuel_Solid(RE.PrimaryHeatingType2) Or RE.MainsGasAvailable Then Return False
                InstallWoodPelletStove(RE)
                RE.HeatingCodePrimary = 155
                Return True
            End Function)
        ' L: fan storage heaters (and a dual immersion where the water has an immersion) in place of
        ' electric room heaters or storage heaters without fan, where there is no mains gas.
        Dim fDualImmersion As Boolean = IsWH_ElectricImmersion(RE_Enhanced.WaterHeatingType)
        TryMeasure("L", If(fDualImmersion, 24, 25), RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If Not IsMH_Fuel_Electric(RE.PrimaryHeatingType2) Or RE.MainsGasAvailable Or Not ((RE.HeatingCodePrimary >= 401 And RE.HeatingCodePrimary <= 403) Or (RE.HeatingCodePrimary >= 691 And RE.HeatingCodePrimary <= 694)) Then Return False
                InstallStorageHeaters(RE, En, True, fDualImmersion)
                RE.HeatingCodePrimary = 404
                RE.HeatingCodeControls = 2402
                Return True
            End Function)
        ' M: replace a pre-1998 gas warm air unit with a new fan assisted one.
        TryMeasure("M", 26, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If RE.PrimaryHeatingGroup <> 5 Or Not IsMH_Fuel_Gas(RE.PrimaryHeatingType2) Or IsMH_HeatPump(RE.PrimaryHeatingType3) Or Not Contains(RE.PrimaryHeatingType4, "pre-1998") Then Return False
                InstallWarmAirUnit(RE)
                RE.HeatingCodePrimary = 502
                Return True
            End Function)
        ' The potential dwelling: every kept lower and higher cost measure (A to M).
        Dim RE_Potential As RdSAP2009Data = RE_Enhanced
        ' N: solar water heating for a house or bungalow.
        If RE_Enhanced.SolarHeatingPresent Then SetMeasure(IM, "N", "Status", "AI")
        TryMeasure("N", 19, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If RE.SolarHeatingPresent Or (RE.DwellingType1 <> "House" And RE.DwellingType1 <> "Bungalow") Then Return False
                RE.SolarHeatingPresent = True
                Return True
            End Function)
        ' O: double glazing of the single-glazed windows.
        TryMeasure("O", 8, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If RE.DoubleGlazingPercentageMain >= 100 Or RE.WindowAreaMain = "Much Less than Typical" Or RE.WindowAreaMain = "Much Greater than Typical" Then Return False
                RE.DoubleGlazingPercentageMain = 100
                RE.DoubleGlazingInstalledMain = "2002 or later"
                Return True
            End Function)
        ' P: secondary glazing of the single-glazed windows, where double glazing was not kept.
        TryMeasure("P", 9, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If RE.DoubleGlazingPercentageMain >= 100 Or RE.ApplySecondaryGlazing Or RE.WindowAreaMain = "Much Less than Typical" Or RE.WindowAreaMain = "Much Greater than Typical" Then Return False
                RE.ApplySecondaryGlazing = True
                Return True
            End Function)
        ' Q: solid wall insulation.
        TryMeasure("Q", 7, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If RE.WallConstructionMain = "Cavity" Or RE.WallConstructionMain = "Timber Frame" Or RE.WallInsulationMain <> "As Built" Then Return False
                RE.WallInsulationMain = "External"
                Return True
            End Function)
        ' R: oil warm air or oil room heaters replaced by an oil condensing boiler, where there is no mains gas.
        TryMeasure("R", 29, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If (RE.PrimaryHeatingGroup <> 5 And RE.PrimaryHeatingGroup <> 6) Or Not IsMH_Fuel_Oil(RE.PrimaryHeatingType2) Or RE.MainsGasAvailable Then Return False
                InstallOilCondensingBoiler(RE, En)
                Return True
            End Function)
        ' S: gas room heaters replaced by a gas condensing boiler.
        TryMeasure("S", 27, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If RE.PrimaryHeatingGroup <> 6 Or Not IsMH_Fuel_Gas(RE.PrimaryHeatingType2) Then Return False
                Return InstallGasCondensingBoiler(RE, En)
            End Function)
        ' T: any other individual heating but a heat pump changed to a mains gas condensing boiler.
        TryMeasure("T", 28, RE_Enhanced, Energy_Enhanced, Calculations_Enhanced, Energy_Normal, IM, intCalculationType,
            Function(ByRef RE As RdSAP2009Data, ByVal En As SAP2009Data)
                If Not RE.MainsGasAvailable Or IsMH_Fuel_Gas(RE.PrimaryHeatingType2) Or Not IsMH_Individual(RE.PrimaryHeatingType1) Or IsMH_HeatPump(RE.PrimaryHeatingType3) Then Return False
                Return InstallGasCondensingBoiler(RE, En, True, True, False, True)
            End Function)

        ' U, V and the current energy use, on the SAP data; the potential energy use is that of the
        ' dwelling after M, at the latest fuel prices as there.
        Dim Calculations_Enhanced2 As SAP2009Calc = Nothing, Energy_Potential As SAP2009Data = Nothing, Calc_Potential As SAP2009Calc = Nothing
        Dim fOK As Boolean = CalculateImprovementMeasures(Energy_Normal, Energy_Enhanced, Calculations_Enhanced, IM, EnergyUse, Calculations_Enhanced2)
        UseLatestFuelPrices = True
        If CalculateRDSAP2009(RE_Potential, Energy_Potential, Calc_Potential, intCalculationType, False) Then CalculateEnergyUse(Energy_Potential, Calc_Potential, EnergyUse.Potential_EnergyUse, EnergyUse.Potential_CO2Emissions, EnergyUse.Potential_LightingCost, EnergyUse.Potential_HeatingCost, EnergyUse.Potential_HWCost)
        UseLatestFuelPrices = False
        ' The measures are rated with the short statuses; the forms and outputs read the full ones.
        For Each strLetter As String In "ABCDEFGHIJKLMNOPQRSTUV".Select(Function(c) CStr(c))
            Select Case CStr(GetType(SAP2009Improvements).GetField(strLetter & "_Status").GetValue(IM))
                Case "R" : SetMeasure(IM, strLetter, "Status", s_R)
                Case "NA" : SetMeasure(IM, strLetter, "Status", s_NA)
                Case "AI" : SetMeasure(IM, strLetter, "Status", "Already Installed")
                Case "SITS" : SetMeasure(IM, strLetter, "Status", "SAP Improvement Too Small")
            End Select
        Next
        IM.Current_SAPvalue = Energy_Normal.SAPValue
        IM.Current_SAPrating = Energy_Normal.SAPrating
        IM.Current_SAPband = Energy_Normal.SAPBand
        IM.Current_EIvalue = Energy_Normal.EIValue
        IM.Current_EIrating = Energy_Normal.EIRating
        IM.Current_EIband = Energy_Normal.EIBand
        IM.Current_CO2emissions = Energy_Normal.CO2Emissions
        IM.Current_EnergyCost = Energy_Normal.EnergyCost
        IM.Current_PrimaryEnergy = Energy_Normal.PrimaryEnergy
        IM.Current_CO2emissionsKG = Energy_Normal.CO2Emissions * 1000
        ' The CiHA sums take each measure's step from the measure before it in letter order, so a
        ' measure not kept leaves the dwelling as the one before it (the current figures before A);
        ' the potential figures are those after M, the enhanced ones those after V.
        Dim strPrevious As String = "Current"
        For Each strLetter As String In "ABCDEFGHIJKLMNOPQRSTUV".Select(Function(c) CStr(c))
            For Each strName As String In {"SAPvalue", "SAPrating", "SAPband", "EIvalue", "EIrating", "EIband", "CO2emissions", "CO2emissionsKG", "PrimaryEnergy", "EnergyCost"}
                If CStr(GetType(SAP2009Improvements).GetField(strLetter & "_Status").GetValue(IM)) <> s_R Then SetMeasure(IM, strLetter, strName, GetType(SAP2009Improvements).GetField(strPrevious & "_" & strName).GetValue(IM))
                If strLetter = "M" Or strLetter = "V" Then SetMeasure(IM, If(strLetter = "M", "Potential", "Enhanced"), strName, GetType(SAP2009Improvements).GetField(strLetter & "_" & strName).GetValue(IM))
            Next
            strPrevious = strLetter
        Next
        ' A Scottish dwelling's EPCData and Improvements reports and lodgement XML print the potential from the S_Potential_ fields.
        If RE_Normal.Region = "Scotland" Then
            For Each strName As String In {"SAPvalue", "SAPrating", "SAPband", "EIvalue", "EIrating", "EIband", "CO2emissions", "EnergyCost"}
                SetMeasure(IM, "S_Potential", strName, GetType(SAP2009Improvements).GetField("Potential_" & strName).GetValue(IM))
            Next
        End If
        fCalculateImprovements = False
        Return fOK
    End Function

    Private Sub TryMeasure(ByVal strLetter As String, ByVal intRecNumber As Integer, ByRef RE_Enhanced As RdSAP2009Data, ByRef Energy_Enhanced As SAP2009Data, ByRef Calculations_Enhanced As SAP2009Calc, ByVal Energy_Normal As SAP2009Data, ByRef IM As SAP2009Improvements, ByVal intCalculationType As sapCalculationType, ByVal fnChange As MeasureChange)
        Dim RE_Try As RdSAP2009Data = RE_Enhanced
        If Not fnChange(RE_Try, Energy_Normal) Then
            Return
        End If
        strImprovementMeasure = strLetter
        Dim Energy_Try As SAP2009Data = Nothing
        Dim Calc_Try As SAP2009Calc = Nothing
        If Not CalculateRDSAP2009(RE_Try, Energy_Try, Calc_Try, intCalculationType, False) Then
            SetMeasure(IM, strLetter, "Status", "NA")
            Return
        End If
        Dim intSAPChange As Integer = Energy_Try.SAPrating - Energy_Enhanced.SAPrating
        If intSAPChange < 1 Then
            SetMeasure(IM, strLetter, "Status", "SITS")
            Return
        End If
        SetMeasure(IM, strLetter, "Status", "R")
        SetMeasure(IM, strLetter, "Selected", True)
        SetMeasure(IM, strLetter, "RecNumber", intRecNumber)
        SetMeasure(IM, strLetter, "SAPvalue", Energy_Try.SAPValue)
        SetMeasure(IM, strLetter, "SAPrating", Energy_Try.SAPrating)
        SetMeasure(IM, strLetter, "SAPband", Energy_Try.SAPBand)
        SetMeasure(IM, strLetter, "SAPchange", intSAPChange)
        SetMeasure(IM, strLetter, "EIvalue", Energy_Try.EIValue)
        SetMeasure(IM, strLetter, "EIrating", Energy_Try.EIRating)
        SetMeasure(IM, strLetter, "EIband", Energy_Try.EIBand)
        SetMeasure(IM, strLetter, "EIchange", Energy_Try.EIRating - Energy_Enhanced.EIRating)
        SetMeasure(IM, strLetter, "CO2emissions", Energy_Try.CO2Emissions)
        SetMeasure(IM, strLetter, "CO2reduction", Energy_Enhanced.CO2Emissions - Energy_Try.CO2Emissions)
        SetMeasure(IM, strLetter, "CO2emissionsKG", Energy_Try.CO2Emissions * 1000)
        SetMeasure(IM, strLetter, "PrimaryEnergy", Energy_Try.PrimaryEnergy)
        SetMeasure(IM, strLetter, "EnergyCost", Energy_Try.EnergyCost)
        SetMeasure(IM, strLetter, "CostSaving", Energy_Enhanced.EnergyCost - Energy_Try.EnergyCost)
        SetMeasure(IM, strLetter, "IndicativeCost", GetIndicativeCost(strLetter, RE_Enhanced.NoOfLights, RE_Enhanced.NoOfLEL, RE_Try.NoOfRooms))
        RE_Enhanced = RE_Try
        Energy_Enhanced = Energy_Try
        Calculations_Enhanced = Calc_Try
    End Sub

    ''' <summary>Sets field Letter_Name of the improvements (a structure, so it is boxed and unboxed).</summary>
    Private Shared Sub SetMeasure(ByRef IM As SAP2009Improvements, ByVal strLetter As String, ByVal strName As String, ByVal objValue As Object)
        Dim objBoxed As ValueType = IM   ' not Object: Visual Basic copies a boxed structure passed as Object
        Dim objField = GetType(SAP2009Improvements).GetField(strLetter & "_" & strName)
        objField.SetValue(objBoxed, Convert.ChangeType(objValue, objField.FieldType))
        IM = CType(objBoxed, SAP2009Improvements)
    End Sub

End Class
