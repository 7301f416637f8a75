Public Class RdSAP2009Tests

    ' A two-storey semi-detached house of 80 m², gas boiler at 78%, double glazing.
    Private Shared Function TypicalHouse() As SAP2009Calculations.SAP2009Data
        Dim d As New SAP2009Calculations.SAP2009Data
        Dim envs As New List(Of SAP2009Calculations.SAP2009Data_Envelopes)
        Dim e As SAP2009Calculations.SAP2009Data_Envelopes
        For s As Integer = 0 To 1
            e = New SAP2009Calculations.SAP2009Data_Envelopes
            e.EnvelopeTypeCode = SAP2009Calculations.sapEnvelopeType.sapEnvelopeType_InternalFloor
            e.Storey = s : e.Area = 40 : e.Height = 2.4 : e.Perimeter = 26
            envs.Add(e)
        Next
        e = New SAP2009Calculations.SAP2009Data_Envelopes
        e.EnvelopeTypeCode = SAP2009Calculations.sapEnvelopeType.sapEnvelopeType_ExternalWall : e.Area = 26 * 5.05 : e.UValue = 1.5 : e.EnvelopeCode = 3
        envs.Add(e)
        e = New SAP2009Calculations.SAP2009Data_Envelopes
        e.EnvelopeTypeCode = SAP2009Calculations.sapEnvelopeType.sapEnvelopeType_PitchedRoof : e.Area = 40 : e.UValue = 0.4
        envs.Add(e)
        e = New SAP2009Calculations.SAP2009Data_Envelopes
        e.EnvelopeTypeCode = SAP2009Calculations.sapEnvelopeType.sapEnvelopeType_GroundFloor : e.Area = 40 : e.UValue = 0.7
        envs.Add(e)
        d.Envelopes = envs.ToArray()
        Dim w As New SAP2009Calculations.SAP2009Data_Openings
        w.OpeningTypeCode = SAP2009Calculations.sapOpeningType.sapOpeningType_Window
        w.Area = 14 : w.UValue = 2.0 : w.GValue = 0.72 : w.FrameFactor = 0.7 : w.OrientationCode = 1
        d.Openings = {w}
        d.PrimaryHeatingType = "Individual heating system"
        d.PrimaryHeatingFuel = "Gas"
        d.BoilerEfficiency = 78
        d.HeatingCodePrimary = 102
        d.HeatingSystemControlType = "Programmer, room thermostat and TRVs" : d.BoilerInterlock = True
        d.HotWaterHeatingType = "From main heating system"
        d.HotWaterVolume = "110" : d.CylinderStatPresent = True : d.HotWaterInsulationType = "Factory fitted" : d.HotWaterInsulationThickness = "25mm"
        d.NoOfStoreys = 2 : d.NoOfShelteredSides = 1 : d.PercentDraughtStripped = 100
        d.LivingRoomArea = 20
        d.PercentLowEnergyLights = 50
        d.ElectricityTariff = "Standard"
        Return d
    End Function

    <Fact>
    Public Sub Worksheet_RatesTypicalGasHouseInBandD()
        Dim calc As New SAP2009Calculations
        Dim d = TypicalHouse()
        Dim r As SAP2009Calculations.SAP2009Calc = Nothing
        Assert.True(calc.CalculateSAP2009(d, r, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False), calc.ErrorMessage)
        Assert.Equal(80.0, r.dblField4, 6)
        Assert.Equal(192.0, r.dblField5, 6)
        Assert.InRange(r.dblField98, 5000.0, 15000.0)
        Assert.InRange(d.SAPrating, 50, 68)
        Assert.Equal("D", d.SAPBand)
        ' Summer months need no space heating.
        Assert.Equal(0.0, r.aField98(6))
    End Sub

    <Fact>
    Public Sub Worksheet_BetterWallsRaiseTheRating()
        Dim calc As New SAP2009Calculations
        Dim poor = TypicalHouse(), good = TypicalHouse()
        good.Envelopes(2).UValue = 0.3
        Dim r1 As SAP2009Calculations.SAP2009Calc = Nothing, r2 As SAP2009Calculations.SAP2009Calc = Nothing
        calc.CalculateSAP2009(poor, r1, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False)
        calc.CalculateSAP2009(good, r2, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False)
        Assert.True(good.SAPValue > poor.SAPValue)
        Assert.True(r2.dblField272 < r1.dblField272)
    End Sub

    <Fact>
    Public Sub Worksheet_RefusesDwellingWithoutFloors()
        Dim calc As New SAP2009Calculations
        Dim d As New SAP2009Calculations.SAP2009Data
        Dim r As SAP2009Calculations.SAP2009Calc = Nothing
        Assert.False(calc.CalculateSAP2009(d, r, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False))
        Assert.NotEqual("", calc.ErrorMessage)
    End Sub

    <Theory>
    <InlineData(92, "A")>
    <InlineData(91, "B")>
    <InlineData(69, "C")>
    <InlineData(54, "E")>
    <InlineData(20, "G")>
    Public Sub GetSAPBand_FollowsTable14(rating As Integer, band As String)
        Assert.Equal(band, New SAP2009Calculations().GetSAPBand(rating))
    End Sub

    <Fact>
    Public Sub ElectricityTariff_DualMeterWithStorageHeatersIsSevenHour()
        Dim c As New RdSAP2009Calculations
        Assert.Equal("7-hour", c.RDGetElectricityTariff("Dual", Nothing, "Storage rads off peak", Nothing))
        Assert.Equal("10-hour", c.RDGetElectricityTariff("Dual", Nothing, "Electric room htrs", Nothing))
        Assert.Equal("Standard", c.RDGetElectricityTariff("Single"))
    End Sub

    <Fact>
    Public Sub Worksheet_SolarWaterAndPVCutCosts()
        Dim calc As New SAP2009Calculations
        Dim plain = TypicalHouse(), solar = TypicalHouse()
        solar.SolarHeatingPresent = True : solar.SolarHeatingArea = 3 : solar.SolarHeatingCollectorType = "Evacuated tube"
        solar.SolarHeatingCollectorOrientation = "South" : solar.SolarHeatingCollectorAngle = "30 degrees"
        solar.PVPresent = True : solar.PVPower = 2.5 : solar.PVOrientation = "South" : solar.PVAngle = "30 degrees"
        Dim r1 As SAP2009Calculations.SAP2009Calc = Nothing, r2 As SAP2009Calculations.SAP2009Calc = Nothing
        calc.CalculateSAP2009(plain, r1, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False)
        calc.CalculateSAP2009(solar, r2, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False)
        Assert.True(r2.aField63.Sum() < 0)
        Assert.InRange(-r2.dblField233, 1500.0, 2500.0)
        Assert.True(r2.dblField255 < r1.dblField255)
    End Sub

    <Fact>
    Public Sub Worksheet_BoilerWithoutInterlockLosesFivePoints()
        Dim calc As New SAP2009Calculations
        Dim d = TypicalHouse()
        d.BoilerInterlock = False
        Dim r As SAP2009Calculations.SAP2009Calc = Nothing
        calc.CalculateSAP2009(d, r, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False)
        Assert.Equal(73.0, r.dblField206, 9)
        Assert.True(r._fReductionNoInterlock)
    End Sub

End Class
