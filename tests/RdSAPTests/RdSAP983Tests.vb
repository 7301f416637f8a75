Imports RdSAP983Calculation

' Tests of the SAP 2005 worksheet helpers of 002 that need no database.
Public Class RdSAP983Tests

    Private ReadOnly objSAP As New SAP2005Calculations("Server=127.0.0.1;Database=none")

    <Fact>
    Public Sub SAPValueFollowsBothBranchesOfTheECFFormula()
        ' SAP 2005: 100 - 13.95 ECF below 3.5, 117 - 121 log10(ECF) from 3.5; the two meet at 3.5.
        Assert.Equal(72.1, objSAP.SAPFromECF(2.0), 6)
        Assert.Equal(117 - 121 * Math.Log10(5.0), objSAP.SAPFromECF(5.0), 6)
        Assert.Equal(objSAP.SAPFromECF(3.4999999), objSAP.SAPFromECF(3.5), 1)
    End Sub

    <Fact>
    Public Sub SAPRatingRoundsHalvesUpAndIsBounded()
        Assert.Equal(73, objSAP.SAPRatingFromValue(72.5, False))
        Assert.Equal(1, objSAP.SAPRatingFromValue(-12.0, False))
        Assert.Equal(100, objSAP.SAPRatingFromValue(104.4, False))
        Assert.Equal(104, objSAP.SAPRatingFromValue(104.4, True))
        Assert.Equal("B", objSAP.GetSAPBand(objSAP.SAPRatingFromValue(80.5, False)))
    End Sub

    <Fact>
    Public Sub OccupancyFollowsTable1AndCapsAt420m2()
        Assert.Equal(0.035 * 100 - 0.000038 * 100 ^ 2, objSAP.GetOccupancy(100), 9)
        Assert.Equal(8.0, objSAP.GetOccupancy(500), 9)
    End Sub

    <Fact>
    Public Sub ControlsGiveTable4eTypeAndTemperatureAdjustment()
        Dim dblAdjustment As Double
        Assert.Equal(2, objSAP.ControlTypeFromText(1, "Programmer, room thermostat and TRVs", dblAdjustment))
        Assert.Equal(0.0, dblAdjustment)
        Assert.Equal(1, objSAP.ControlTypeFromText(1, "No thermo ctl", dblAdjustment))
        Assert.Equal(0.6, dblAdjustment)
        Assert.Equal(2, objSAP.ControlTypeFromText(6, "No thermo ctl", dblAdjustment))
        Assert.Equal(0.3, dblAdjustment)
        Assert.Equal(3, objSAP.ControlTypeFromText(4, "Manual charge control", dblAdjustment))
        Assert.Equal(0.7, dblAdjustment)
    End Sub

    <Fact>
    Public Sub HeatingTypeAndSecondaryFractionFollowResponsivenessAndTable11()
        Assert.Equal(4, objSAP.RespondingHeatingType(0.25))
        Assert.Equal(2, objSAP.RespondingHeatingType(0.75))
        Assert.Equal(0.2, objSAP.GetSecondaryFraction(6, "Room heaters", "Electricity"))
        Assert.Equal(0.0, objSAP.GetSecondaryFraction(1, "Boiler", "None"))
    End Sub

    <Fact>
    Public Sub DegreeDayInterpolationIsLinearBetweenTableRows()
        ' Table 10 rows 14.0 -> 2000 and 15.0 -> 2200: base 14.4 gives 2080.
        Assert.Equal(2080.0, objSAP.InterPolate(14.0, 15.0, 14.4, 2000, 2200), 6)
        Assert.Equal(2000.0, objSAP.InterPolate(14.0, 15.0, 13.0, 2000, 2200), 6)
    End Sub

End Class
