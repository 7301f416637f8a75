Imports RdSAP983Calculation

' 002's flats, batch calculation by property code and zero-carbon test against the shipped database.
Public Class RdSAP983FlatTests
    Implements IClassFixture(Of ShippedSAPDatabase)

    Private ReadOnly objDatabase As ShippedSAPDatabase

    Public Sub New(ByVal objDatabase As ShippedSAPDatabase)
        Me.objDatabase = objDatabase
    End Sub

    ' A mid-floor flat over another dwelling ("Above Heated Space" on the RdSAP 2005 form) is rated with no floor loss.
    <Fact>
    Public Sub FlatAboveAnotherDwellingIsRatedWithoutFloorLoss()
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        Dim floorLoss As New List(Of Double), sap As New List(Of Integer)
        For Each strFloor As String In {"Above Heated Space", "Above Unheated Space"}
            Dim re As SAP2005Calculations.SAP2005DataReduced = RdSAP983DatabaseTests.House(), rd As New SAP2005Calculations.SAP2005Data, ri As New SAP2005Calculations.PhaseOutputs
            re.DwellingType1 = "Flat" : re.DwellingType2 = "Mid-Terrace" : re.BlockFloorType = strFloor
            re.BlockCorridorType = "No Corridor" : re.BlockFloorLevel = 1 : re.BlockNoOfStoreys = 3
            re.RoofConstructionMain = "Another Dwelling Above" : re.FirstFloorArea = 0 : re.NoOfStoreys = 1
            Assert.True(calc.CalculateRDSAP2005(re, rd, ri), calc.ErrorMessage)
            floorLoss.Add(ri.dblField28) : sap.Add(rd.SAPrating)
        Next
        Assert.Equal(0.0, floorLoss(0))
        Assert.True(floorLoss(1) > 0)
        Assert.True(sap(0) > sap(1))
    End Sub

    ' The batch by property code rates the saved survey and writes its calculation rows.
    <Fact>
    Public Sub BatchByPropertyCodeSavesTheCalculation()
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        Dim re As SAP2005Calculations.SAP2005DataReduced = RdSAP983DatabaseTests.House()
        re.PropertyCode = 900101
        calc.sqlOpenConnection()
        calc.sqlAppend("Surveys - Energy Survey - Data Reduced", calc.FormatReducedEnergyFieldNames(), calc.FormatReducedEnergyFieldValues(re))
        calc.sqlCloseConnection()
        Assert.True(calc.CalculateRDSAP2005_PropertyCode(900101), calc.ErrorMessage)
        Dim objSAP As Object = Nothing, objReduced As Object = Nothing
        calc.sqlOpenConnection()
        calc.sqlFindField("Surveys - Energy Survey - Calculations", "SAPRating", objSAP, "PropertyCode = 900101")
        calc.sqlFindField("Surveys - Energy Survey - Calculations Reduced", "SAPRating", objReduced, "PropertyCode = 900101")
        calc.sqlCloseConnection()
        Assert.InRange(CInt(objSAP), 1, 100)
        Assert.True(CInt(objReduced) > CInt(objSAP))
    End Sub

    ' Under a comma-decimal culture the batch still rates and saves: the first run appends the
    ' calculation row, the second updates it, and both store the point-decimal rating.
    <Fact>
    Public Sub BatchByPropertyCodeSavesUnderACommaCulture()
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        Dim re As SAP2005Calculations.SAP2005DataReduced = RdSAP983DatabaseTests.House(), rd As New SAP2005Calculations.SAP2005Data, ri As New SAP2005Calculations.PhaseOutputs
        Assert.True(calc.CalculateRDSAP2005(re, rd, ri), calc.ErrorMessage)
        re = RdSAP983DatabaseTests.House() : re.PropertyCode = 900102
        calc.sqlOpenConnection()
        calc.sqlAppend("Surveys - Energy Survey - Data Reduced", calc.FormatReducedEnergyFieldNames(), calc.FormatReducedEnergyFieldValues(re))
        calc.sqlCloseConnection()
        Dim objCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.True(calc.CalculateRDSAP2005_PropertyCode(900102), calc.ErrorMessage)
            Assert.True(calc.CalculateRDSAP2005_PropertyCode(900102), calc.ErrorMessage)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = objCulture
        End Try
        Dim objSAP As Object = Nothing
        calc.sqlOpenConnection()
        calc.sqlFindField("Surveys - Energy Survey - Calculations", "SAPValue", objSAP, "PropertyCode = 900102")
        calc.sqlCloseConnection()
        Assert.Equal(rd.SAPValue, CDbl(objSAP), 6)
    End Sub

    ' Under a comma-decimal culture the heating codes of every saved survey are filled, and the
    ' batch keeps the survey date (12 March) that its field lists write day first.
    <Fact>
    Public Sub BatchSavesUnderACommaCultureKeepTheSurveyDate()
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        Dim re As SAP2005Calculations.SAP2005DataReduced = RdSAP983DatabaseTests.House()
        re.PropertyCode = 900103 : re.SurveyDate = #3/12/2009#
        Dim objCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' Saved as the program saves it, under the British culture.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
            calc.sqlOpenConnection()
            calc.sqlAppend("Surveys - Energy Survey - Data Reduced", calc.FormatReducedEnergyFieldNames(), calc.FormatReducedEnergyFieldValues(re))
            calc.sqlCloseConnection()
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Assert.True(calc.InsertHeatingCodes_All(False), calc.ErrorMessage)
            Assert.True(calc.CalculateRDSAP2005_PropertyCode(900103), calc.ErrorMessage)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = objCulture
        End Try
        Dim objDate As Object = Nothing, objCode As Object = Nothing
        calc.sqlOpenConnection()
        calc.sqlFindField("Surveys - Energy Survey - Data Reduced", "SurveyDate", objDate, "PropertyCode = 900103")
        calc.sqlFindField("Surveys - Energy Survey - Data Reduced", "HeatingCodePrimary", objCode, "PropertyCode = 900103")
        calc.sqlCloseConnection()
        Assert.Equal({"2009-03-12", "101"}, {CDate(objDate).ToString("yyyy-MM-dd"), CStr(objCode)})
    End Sub

    ' A dwelling that passes the zero-carbon test reaches Code for Sustainable Homes level 6.
    <Fact>
    Public Sub ZeroCarbonDwellingReachesLevelSix()
        Dim calc As New SAP2005Calculations(objDatabase.ConnectionString)
        Dim energy As New SAP2005Calculations.SAP2005Data, c As New SAP2005Calculations.PhaseOutputs, cDER As New SAP2005Calculations.PhaseOutputs
        energy.ZCpresent = True : energy.ZCelectricity = 30 : energy.DERValue = -2 : energy.TERValue = 25 : energy.BRegsRegion = "England and Wales"
        energy.PrimaryHeatingType = "Individual heating system"
        c.dblField5 = 90 : c.dblField38 = 0.7 : c.DERValue = -2 : cDER.DERValue = -2
        calc.sqlOpenConnection()
        Dim fOK As Boolean = calc.CalculateZC(energy, c, cDER)
        calc.sqlCloseConnection()
        calc.CalculateCSH(energy, c)
        Assert.True(fOK)
        Assert.True(energy.ZCpass)
        Assert.Equal(6, energy.CSH)
    End Sub

End Class
