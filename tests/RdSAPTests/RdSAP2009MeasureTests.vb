Public Class RdSAP2009MeasureTests
    Implements IClassFixture(Of ShippedDatabase)

    Public Sub New(db As ShippedDatabase)
    End Sub

    ''' <summary>Rates a pre-1919 stone house with an old floor-standing gas boiler and the given cylinder and tries the measures on it.</summary>
    Private Shared Function Measures(strCylinderSize As String, strCylinderInsulation As String) As SAP2009Calculations.SAP2009Improvements
        Dim r As New RdSAP2009Data
        r.Region = "England and Wales" : r.WindowAreaMain = "Typical" : r.DoubleGlazingPercentageMain = 0
        r.DwellingType1 = "House" : r.DwellingType2 = "End-Terrace" : r.AgeBandMain = "A" : r.WallConstructionMain = "Stone"
        r.RoofConstructionMain = "Pitched (Slates or Tiles)" : r.RoofInsulationTypeMain = "Between Joists" : r.RoofInsulationThicknessMain = "25mm"
        r.GroundFloorInsulation = "As Built" : r.WallInsulationMain = "As Built" : r.GroundFloorConstruction = "Suspended Timber"
        r.GroundFloorArea = 42 : r.FirstFloorArea = 42 : r.GroundFloorPerimeter = 27 : r.FirstFloorPerimeter = 27 : r.GroundFloorHeight = 2.6 : r.FirstFloorHeight = 2.5
        r.NoOfRooms = 5 : r.NoOfStoreys = 2 : r.MainsGasAvailable = True : r.MeterType = "Single"
        r.PrimaryHeatingType1 = "Individual heating system" : r.BoilerSelect = BOILER_SOURCE_LIST : r.PrimaryHeatingType2 = "Gas"
        r.PrimaryHeatingType3 = "Gas boilers pre 1998" : r.PrimaryHeatingType4 = "Floor mounted, pre 1979" : r.HeatingCodePrimary = 108 : r.PrimaryHeatingGroup = 1
        r.PrimaryHeatingControlType = "Programmer, no room thermostat"
        r.WaterHeatingType = "From main heating system" : r.WaterHeatingFuel = "Gas" : r.CylinderSize = strCylinderSize
        r.CylinderInsulationType = strCylinderInsulation : r.CylinderInsulationThickness = "25mm"
        Dim calc As New RdSAP2009Calculations, reI As RdSAP2009Data = Nothing
        Dim fe As SAP2009Calculations.SAP2009Data = Nothing, feI As SAP2009Calculations.SAP2009Data = Nothing
        Dim c As SAP2009Calculations.SAP2009Calc = Nothing, cI As SAP2009Calculations.SAP2009Calc = Nothing
        Dim im As New SAP2009Calculations.SAP2009Improvements, eu As New SAP2009Calculations.SAP2009EnergyUse
        calc.CalculateRDSAP2009_Initialise2()
        Assert.True(calc.CalculateRDSAP2009(r, fe, c, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
        Assert.True(calc.RDCalculateImprovementMeasures(r, c, reI, feI, cI, im, eu, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
        Return im
    End Function

    ' The CiHA sums take each measure's step from the measure before it: a pre-1919 stone house with
    ' an old floor-standing gas boiler gets some measures and not others, and each measure not kept
    ' shows the figures the dwelling has after the measure before it, while E's figures are its own.
    ' The measures are tried in letter order, so each kept one steps up from the letter before it and
    ' the steps lead to the potential figures (after M) and the enhanced ones (after V).
    <Fact>
    Public Sub MeasureNotKeptCarriesTheFiguresBeforeIt()
        Dim im As SAP2009Calculations.SAP2009Improvements = Measures("Normal (90-130 litres)", "Jacket")
        Dim f = Function(strLetter As String, strName As String) CDbl(GetType(SAP2009Calculations.SAP2009Improvements).GetField(strLetter & "_" & strName).GetValue(im))
        Assert.Equal(SAP2009Calculations.s_R, im.A_Status)
        Assert.Equal(SAP2009Calculations.s_NA, im.B_Status)
        Assert.Equal(SAP2009Calculations.s_R, im.E_Status)
        Assert.Equal(im.E_CO2emissionsKG / 1000, im.E_CO2emissions, 6)
        Assert.True(im.E_EnergyCost > 0 And im.E_CO2reduction > 0)
        Dim strPrevious As String = "Current"
        For Each strLetter As String In "ABCDEFGHIJKLMNOPQRSTUV".Select(Function(x) CStr(x))
            Dim fKept As Boolean = im.GetType().GetField(strLetter & "_Status").GetValue(im).ToString() = SAP2009Calculations.s_R
            For Each strName As String In {"SAPvalue", "EIvalue", "CO2emissions", "EnergyCost", "PrimaryEnergy"}
                If Not fKept Then Assert.Equal(f(strPrevious, strName), f(strLetter, strName))
                If fKept Then Assert.True((f(strLetter, strName) - f(strPrevious, strName)) * If(strName.EndsWith("value"), 1, -1) >= 0, strLetter & " " & strName)
            Next
            strPrevious = strLetter
        Next
        Assert.Equal({f("M", "SAPvalue"), f("M", "CO2emissions"), f("V", "SAPvalue"), f("V", "EnergyCost")}, {im.Potential_SAPvalue, im.Potential_CO2emissions, im.Enhanced_SAPvalue, im.Enhanced_EnergyCost})
    End Sub

    ' A dwelling whose cylinder size is "None" (a value of the form's list) has no cylinder, so neither
    ' cylinder measure, insulation (C) nor a thermostat (F), is offered to it.
    <Fact>
    Public Sub NoCylinderIsOfferedNoCylinderMeasure()
        Dim im As SAP2009Calculations.SAP2009Improvements = Measures("None", "None")
        Assert.Equal({SAP2009Calculations.s_NA, SAP2009Calculations.s_NA}, {im.C_Status, im.F_Status})
    End Sub

    ' Gas room heaters in one room of five, with no secondary system recorded: portable electric
    ' heaters are assumed and, heating most of the dwelling, become the main system, fuel and all;
    ' the gas heaters become the secondary system.
    <Fact>
    Public Sub SwitchedHeatingTakesTheSecondaryFuel()
        Dim r As New RdSAP2009Data
        r.NoOfRooms = 5 : r.NoOfHeatedRooms = 1 : r.PrimaryHeatingType1 = "Individual heating system" : r.PrimaryHeatingType2 = "Gas"
        r.PrimaryHeatingType3 = "Gas fired room htrs" : r.PrimaryHeatingGroup = 6 : r.HeatingCodePrimary = 602 : r.FuelCodePrimary = 1 : r.SecondaryHeatingType1 = "None"
        Dim fMain As Boolean = False, fSecondary As Boolean = False
        Dim calc As New RdSAP2009Calculations
        calc.SwitchHeatingSystemsElements(r, Nothing, Nothing, fMain, fSecondary)
        Assert.Equal({693L, 30L, 602L, 1L}, {r.HeatingCodePrimary, r.FuelCodePrimary, r.HeatingCodeSecondary, r.FuelCodeSecondary})
    End Sub

End Class
