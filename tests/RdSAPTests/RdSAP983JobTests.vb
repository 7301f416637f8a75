Imports System.Data.SqlClient
Imports RdSAP983Calculation

' 002's public calls not reached by RdSAP983DatabaseTests, each on the shipped schema
' (ShippedSAPDatabase) with the house its tests enter.
Public Class RdSAP983JobTests
    Implements IClassFixture(Of ShippedSAPDatabase)

    Private ReadOnly objDatabase As ShippedSAPDatabase

    Public Sub New(ByVal objDatabase As ShippedSAPDatabase)
        Me.objDatabase = objDatabase
    End Sub

    ' Rates the house; returns the calculation object with its results.
    Private Function Rated(ByRef re As SAP2005Calculations.SAP2005DataReduced, ByRef rd As SAP2005Calculations.SAP2005Data, ByRef ri As SAP2005Calculations.PhaseOutputs) As SAP2005Calculations
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        re = RdSAP983DatabaseTests.House() : rd = New SAP2005Calculations.SAP2005Data : ri = New SAP2005Calculations.PhaseOutputs
        Assert.True(calc.CalculateRDSAP2005(re, rd, ri), calc.ErrorMessage)
        Return calc
    End Function

    ' The edited survey gets its measures again on the same improvements object.
    <Fact>
    Public Sub RecalculateGivesTheEditedSurveyItsOwnMeasures()
        Dim objCalc As New CalculateRdSAP983(objDatabase.ConnectionString)
        Dim im As SAP2005Calculations.SAP2005Improvements = objCalc.RdSAP2005_Improvement(RdSAP983DatabaseTests.House())
        Dim re As SAP2005Calculations.SAP2005DataReduced = RdSAP983DatabaseTests.House()
        re.RoofInsulationThicknessMain = "25mm" : re.RoofAccessMain = True
        Dim im2 As SAP2005Calculations.SAP2005Improvements = objCalc.RdSAP2005_Improvement_Recalculate(re, im)
        Assert.Equal("Recommended", im2.A_Status)
        Assert.True(im2.A_SAPchange > 0)
    End Sub

    ' The EPC's element lines and bands for the rated house.
    <Fact>
    Public Sub ElementBandsDescribeTheRatedHouse()
        Dim re As SAP2005Calculations.SAP2005DataReduced = Nothing, rd As SAP2005Calculations.SAP2005Data = Nothing, ri As SAP2005Calculations.PhaseOutputs = Nothing
        Dim calc = Rated(re, rd, ri)
        Dim eb As New SAP2005Calculations.SAP2005Elements
        Assert.True(calc.CreateElementBands(re, rd, ri, eb), calc.ErrorMessage)
        Assert.Equal({"Walls", "Cavity wall, as built, no insulation (assumed)", "Poor", "Poor"}, {eb.Element1_1, eb.Description1_1, eb.CostBand1_1, eb.CO2Band1_1})
    End Sub

    ' An extension's room in roof is banded on its own walls and ceiling: uninsulated walls
    ' (U 2.3) beside a 250 mm ceiling (U 0.16) average Poor; its plain roof (U 1.5) plays no part.
    <Fact>
    Public Sub ExtensionRoomInRoofIsBandedOnItsOwnWalls()
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        Dim re As SAP2005Calculations.SAP2005DataReduced = RdSAP983DatabaseTests.House(), rd As New SAP2005Calculations.SAP2005Data, ri As New SAP2005Calculations.PhaseOutputs
        re.AgeBandExtension = "C" : re.NoOfStoreysExtension = 1 : re.GroundFloorAreaExtension = 30 : re.GroundFloorHeightExtension = 2.4 : re.GroundFloorPerimeterExtension = 16
        re.WallConstructionExtension = "Cavity" : re.WallInsulationExtension = "As Built" : re.GroundFloorConstructionExtension = "Solid" : re.GroundFloorInsulationExtension = "As Built"
        re.RoofConstructionExtension = "Pitched (Slates or Tiles)" : re.RoofInsulationTypeExtension = "Between Joists" : re.RoofInsulationThicknessExtension = "12mm"
        re.AgeBandRoofExtension = "C" : re.RoofFloorAreaExtension = 25 : re.RoomsInRoofInsulationTypeExtension = "Flat Ceiling Only" : re.RoomsInRoofInsulationThicknessExtension = "250mm"
        Assert.True(calc.CalculateRDSAP2005(re, rd, ri), calc.ErrorMessage)
        Dim eb As New SAP2005Calculations.SAP2005Elements
        Assert.True(calc.CreateElementBands(re, rd, ri, eb), calc.ErrorMessage)
        Assert.Equal({"Roof room(s), ceiling insulated", "Poor"}, {eb.Description2_2, eb.CostBand2_2})
    End Sub

    ' The EPC's estimates in the units it shows them.
    <Fact>
    Public Sub EstimatesGiveTonnesAndYearlyCosts()
        Dim re As SAP2005Calculations.SAP2005DataReduced = Nothing, rd As SAP2005Calculations.SAP2005Data = Nothing, ri As SAP2005Calculations.PhaseOutputs = Nothing
        Dim calc = Rated(re, rd, ri)
        Dim pe, co2, lighting, heating, water As Double
        calc.CreateEstimates(re, ri, pe, co2, lighting, heating, water)
        Assert.Equal({Math.Round(re.PrimaryEnergyM2), Math.Round(ri.dblField112 / 1000, 1)}, {pe, co2})
        Assert.True(heating > water AndAlso water > 0 AndAlso lighting > 0)
    End Sub

    ' Every saved survey gets its heating and fuel codes from the lookups by its texts.
    <Fact>
    Public Sub HeatingCodesAreFilledForEverySavedSurvey()
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        Dim re As SAP2005Calculations.SAP2005DataReduced = RdSAP983DatabaseTests.House()
        re.PropertyCode = 983002
        Using cn As New SqlConnection(objDatabase.ConnectionString)
            cn.Open()
            Call New SqlCommand("insert into [Surveys - Energy Survey - Data Reduced] (" & calc.FormatReducedEnergyFieldNames() & ") values (" & calc.FormatReducedEnergyFieldValues(re) & ")", cn).ExecuteNonQuery()
            Assert.True(calc.InsertHeatingCodes_All(False), calc.ErrorMessage)
            Using dr As SqlDataReader = New SqlCommand("select HeatingCodePrimary, FuelCodePrimary, WaterHeatingFuel from [Surveys - Energy Survey - Data Reduced] where PropertyCode = 983002", cn).ExecuteReader()
                dr.Read()
                Assert.Equal({"101", "1", "Gas"}, {CStr(dr(0)), CStr(dr(1)), CStr(dr(2))})
            End Using
        End Using
    End Sub

    ' Hot water from electric secondary heaters on a 24-hour main tariff is charged as the
    ' secondary heating is: at the 24-hour heating tariff.
    <Fact>
    Public Sub WaterFromSecondaryHeatersTakesTheSecondaryFuel()
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        Dim re As SAP2005Calculations.SAP2005DataReduced = RdSAP983DatabaseTests.House()
        re.PrimaryHeatingType2 = "Electricity (24-hour)" : re.SecondaryHeatingType1 = "Electricity" : re.WaterHeatingType = "From secondary heating system"
        calc.sqlOpenConnection()
        calc.InsertHeatingCodes(re)
        calc.sqlCloseConnection()
        Assert.Equal({"Electricity (24 hour heating tariff)", "35"}, {re.WaterHeatingFuel, CStr(re.FuelCodeWater)})
    End Sub

    ' TER, DER and the Code for Sustainable Homes reduction for the rated house.
    <Fact>
    Public Sub TargetAndDwellingEmissionRatesGiveTheCodeReduction()
        Dim re As SAP2005Calculations.SAP2005DataReduced = Nothing, rd As SAP2005Calculations.SAP2005Data = Nothing, ri As SAP2005Calculations.PhaseOutputs = Nothing
        Dim calc = Rated(re, rd, ri)
        rd.BRegsRegion = "England and Wales"
        Assert.True(calc.CalculateTER2005(rd, ri), calc.ErrorMessage)
        Assert.True(calc.CalculateDER2005(rd, ri), calc.ErrorMessage)
        Dim dblTER As Double = rd.TERValue
        Assert.True(calc.CalculateCSH(rd, ri), calc.ErrorMessage)
        ' The 1930s house emits more than the new-build target: a negative reduction, no Code level.
        Assert.True(dblTER > 0 AndAlso rd.DERValue > dblTER)
        Assert.Equal({-25, 0}, {ri.CO2reduction, ri.CSH})
    End Sub

    ' A survey saved with the field lists reads back the same.
    <Fact>
    Public Sub ReducedSurveySavedWithTheFieldListsReadsBack()
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        Dim re As SAP2005Calculations.SAP2005DataReduced = RdSAP983DatabaseTests.House()
        re.PropertyCode = 983001
        Dim back As New SAP2005Calculations.SAP2005DataReduced
        Using cn As New SqlConnection(objDatabase.ConnectionString)
            cn.Open()
            Call New SqlCommand("insert into [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] (" & calc.FormatReducedEnergyFieldNames() & ") values (" & calc.FormatReducedEnergyFieldValues(re) & ")", cn).ExecuteNonQuery()
            Using dr As SqlDataReader = New SqlCommand("select * from [983 RdSAP2005-Surveys - Energy Survey - Data Reduced] where PropertyCode = 983001", cn).ExecuteReader()
                dr.Read()
                calc.ReadReducedEnergyData(dr, back)
            End Using
        End Using
        Assert.Equal({re.DwellingType2, re.WallConstructionMain, re.PrimaryHeatingType4, CStr(re.GroundFloorArea), CStr(re.CylinderStatPresent), CStr(re.SurveyDate)},
                     {back.DwellingType2, back.WallConstructionMain, back.PrimaryHeatingType4, CStr(back.GroundFloorArea), CStr(back.CylinderStatPresent), CStr(back.SurveyDate)})
    End Sub

    ' The deflator is written on its row of the fuel prices.
    <Fact>
    Public Sub EnergyCostDeflatorIsWrittenOnItsRow()
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        calc.sqlOpenConnection()
        Assert.True(calc.SetEnergyCostDeflator(0.91))
        Dim objValue As Object = Nothing
        calc.sqlFindField("983 RdSAP2005-SAP - Fuel Prices", "EnergyCostDeflator", objValue, "FuelType = 'Energy Cost Deflator'")
        calc.SetEnergyCostDeflator(0.94)
        calc.sqlCloseConnection()
        Assert.Equal(0.91, CDbl(objValue), 6)
    End Sub
End Class
