Imports System.Data.SqlClient

' 001's public calls not reached by RdSAP2009DatabaseTests, each as the RdSAP 2009 form makes
' them (FormRdSAP2009_Modify.FormEventsAndSaving.cs) on the shipped schema (ShippedDatabase).
Public Class RdSAP2009JobTests
    Implements IClassFixture(Of ShippedDatabase)

    Public Sub New(db As ShippedDatabase)
    End Sub

    ' Rates the gas semi of RdSAP2009DatabaseTests as the form does first.
    Private Shared Function Rated(calc As RdSAP2009Calculations, ByRef re As RdSAP2009Data, ByRef fe As SAP2009Calculations.SAP2009Data, ByRef c As SAP2009Calculations.SAP2009Calc) As Boolean
        re = RdSAP2009DatabaseTests.Dwelling(True)
        calc.CalculateRDSAP2009_Initialise2()
        Return calc.CalculateRDSAP2009(re, fe, c, SAP2009Calculations.sapCalculationType.sapCalculationType_SAP, False)
    End Function

    ' The loft and cavity what-ifs of the plain heat loss run lower the space heating demand.
    <Fact>
    Public Sub HeatDemandFallsWithLoftAndCavityInsulation()
        Dim calc As New RdSAP2009Calculations
        Dim re As RdSAP2009Data = RdSAP2009DatabaseTests.Dwelling(True), reI As RdSAP2009Data = Nothing
        Dim fe As SAP2009Calculations.SAP2009Data = Nothing, feI As SAP2009Calculations.SAP2009Data = Nothing
        Dim c As SAP2009Calculations.SAP2009Calc = Nothing, cI As SAP2009Calculations.SAP2009Calc = Nothing
        Dim hd As New SAP2009Calculations.SAP2009HeatDemand
        calc.CalculateRDSAP2009_Initialise2()
        Assert.True(calc.CalculateRDSAP2009(re, fe, c, SAP2009Calculations.sapCalculationType.sapCalculationType_RHI, False), calc.ErrorMessage)
        Assert.True(calc.RDCalculateHeatDemand(re, reI, feI, cI, hd), calc.ErrorMessage)
        Assert.Equal({"Loft insulation less than 150 mm", "Cavity walls not insulated"}, {hd.RHILoftStatus, hd.RHICavityStatus})
        Assert.True(hd.RHISpaceHeating_LoftAndCavity < hd.RHISpaceHeating_LoftOnly AndAlso hd.RHISpaceHeating_LoftOnly < hd.RHISpaceHeating)
        Assert.True(hd.RHISpaceHeating_CavityOnly < hd.RHISpaceHeating AndAlso hd.RHIWaterHeating > 0)
    End Sub

    ' The EPC's element lines for the rated house.
    <Fact>
    Public Sub EnergyBandingDescribesTheRatedHouse()
        Dim calc As New RdSAP2009Calculations
        Dim re As RdSAP2009Data = Nothing, fe As SAP2009Calculations.SAP2009Data = Nothing, c As SAP2009Calculations.SAP2009Calc = Nothing
        Assert.True(Rated(calc, re, fe, c), calc.ErrorMessage)
        ' As the form saves a house without extensions.
        re.GroundFloorType = "Ground Floor" : re.AgeBandExtension = SAP2009Calculations.s_NA : re.AgeBandExtension2 = SAP2009Calculations.s_NA
        re.AgeBandExtension3 = SAP2009Calculations.s_NA : re.AgeBandExtension4 = SAP2009Calculations.s_NA
        Dim eb As New SAP2009Calculations.SAP2009EnergyBanding
        calc.RDCalculateEnergyBanding(re, fe, c, eb)
        Assert.Equal({"Cavity wall, as built, no insulation (assumed)", "Pitched, 100 mm loft insulation", "Suspended, no insulation (assumed)"},
                     {eb.RdWallsDescription(0), eb.RdRoofDescription(0), eb.RdFloorDescription(0)})
    End Sub

    ' A rated survey saved with the field lists, as the form appends it to
    ' P_Data_RDSAP_Actual, reads back the same.
    <Fact>
    Public Sub RatedSurveySavedWithTheFieldListsReadsBack()
        Dim calc As New RdSAP2009Calculations
        Dim re As RdSAP2009Data = Nothing, fe As SAP2009Calculations.SAP2009Data = Nothing, c As SAP2009Calculations.SAP2009Calc = Nothing
        Assert.True(Rated(calc, re, fe, c), calc.ErrorMessage)
        re.PropertyCode = 2009001
        Dim back As New RdSAP2009Data
        calc.sqlOpenConnection()
        Assert.True(calc.sqlExecuteCommand("insert into [P_Data_RDSAP_Actual] (" & calc.FormatReducedEnergyFieldNames() & ") values (" & calc.FormatReducedEnergyFieldValues(re) & ")"))
        Dim dr As SqlDataReader = Nothing
        Assert.True(calc.sqlOpenDR(dr, "P_Data_RDSAP_Actual", Nothing, "PropertyCode = 2009001"))
        calc.ReadReducedEnergyData(dr, back)
        calc.sqlCloseDR(dr)
        calc.sqlCloseConnection()
        Assert.Equal({re.DwellingType2, re.WallConstructionMain, re.PrimaryHeatingType4, CStr(re.GroundFloorArea), CStr(re.SAPrating), CStr(re.CylinderStatPresent)},
                     {back.DwellingType2, back.WallConstructionMain, back.PrimaryHeatingType4, CStr(back.GroundFloorArea), CStr(back.SAPrating), CStr(back.CylinderStatPresent)})
    End Sub

    ' Where the culture writes decimals with a comma, the field lists still save the survey, and
    ' update it, with a point: it reads back the same.
    <Fact>
    Public Sub SurveySavedUnderACommaDecimalCultureReadsBack()
        Dim calc As New RdSAP2009Calculations
        Dim re As RdSAP2009Data = Nothing, fe As SAP2009Calculations.SAP2009Data = Nothing, c As SAP2009Calculations.SAP2009Calc = Nothing
        Assert.True(Rated(calc, re, fe, c), calc.ErrorMessage)
        re.PropertyCode = 2009002
        Dim saved As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        calc.sqlOpenConnection()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.True(calc.sqlExecuteCommand("insert into [P_Data_RDSAP_Actual] (" & calc.FormatReducedEnergyFieldNames() & ") values (" & calc.FormatReducedEnergyFieldValues(re) & ")"))
            re.GroundFloorArea = 42.5
            Assert.True(calc.sqlExecuteCommand("update [P_Data_RDSAP_Actual] set " & calc.FormatReducedEnergyFields(re) & " where PropertyCode = 2009002"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = saved
        End Try
        Dim back As New RdSAP2009Data, dr As SqlDataReader = Nothing
        Assert.True(calc.sqlOpenDR(dr, "P_Data_RDSAP_Actual", Nothing, "PropertyCode = 2009002"))
        calc.ReadReducedEnergyData(dr, back)
        calc.sqlCloseDR(dr)
        calc.sqlCloseConnection()
        Assert.Equal({CStr(42.5), CStr(re.SAPValue), CStr(re.CO2Emissions)}, {CStr(back.GroundFloorArea), CStr(back.SAPValue), CStr(back.CO2Emissions)})
    End Sub

    ' The SAP worksheet report of the rated house.
    <Fact>
    Public Sub WorksheetReportShowsTheHousesRating()
        Dim calc As New RdSAP2009Calculations
        Dim re As RdSAP2009Data = Nothing, fe As SAP2009Calculations.SAP2009Data = Nothing, c As SAP2009Calculations.SAP2009Calc = Nothing
        Assert.True(Rated(calc, re, fe, c), calc.ErrorMessage)
        Dim project As New SAP2009Calculations.SAP2009Project
        project.Address1 = "1 Mill Lane" : project.PostCode = "YO1 1AA"
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "sap-" & Guid.NewGuid().ToString("N") & ".pdf")
        Call New SAP2009Outputs().Save(strFile, SAP2009Outputs.sapOutputType.sapOutputType_SAP, project, fe, c)
        Dim strText As String = Text(strFile)
        IO.File.Delete(strFile)
        ' The address, and the rating and band of section 11a worked out for the house.
        Assert.Contains("Property Address: 1 Mill Lane, YO1 1AA", strText)
        Assert.Contains(vbLf & re.SAPrating & vbLf & "E" & vbLf, strText.Substring(strText.IndexOf("11a. SAP Rating")))
    End Sub

    ' The text that pdftotext reads from a written report.
    Friend Shared Function Text(ByVal strFile As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo("pdftotext", """" & strFile & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function

    ' Default costs from the shipped Product_IndicativeCosts, per light for E and per
    ' habitable room for L.
    <Fact>
    Public Sub IndicativeCostsScaleByLightsAndRooms()
        Dim objOutputs As New SAP2009Outputs
        Assert.Equal({FormatCurrency(30, 0), FormatCurrency(1200, 0) & " - " & FormatCurrency(1800, 0), FormatCurrency(100, 0) & " - " & FormatCurrency(350, 0)},
                     {objOutputs.GetIndicativeCost("E", 10, 4), objOutputs.GetIndicativeCost("L", 0, 0, 4), objOutputs.GetIndicativeCost("A")})
    End Sub
End Class
