Imports RdSAP983Calculation

' 001's Carbon in Homes report (SaveALTAZO), as the CiHA form's View PDF makes it
' (FormRdSAP2009_ALTAZO.CalculateAndOutputs.cs, btnViewPDF_Click), on the shipped schema (ShippedDatabase).
Public Class RdSAP2009AltazoJobTests
    Implements IClassFixture(Of ShippedDatabase)

    Public Sub New(db As ShippedDatabase)
    End Sub

    ' The summary report of a potential assessment with loft insulation chosen.
    <Fact>
    Public Sub CarbonInHomesSummaryShowsTheChosenMeasures()
        Dim def As New SAP2009Outputs.sCarbonInHomes_Def
        def.ProjectCode = 9073 : def.AssessmentName = "Estate P" : def.AssessmentDate = #3/1/2026# : def.AssessmentType = "Potential Assessment"
        def.SubsetType = "All Properties" : def.SubsetName = ""
        For i As Integer = 0 To 21
            def.SelectedIndex = i
            def.Selected = (i = 0) : def.Letter = Chr(65 + i) : def.Measure = If(i = 0, "Loft insulation", "Measure " & Chr(65 + i))
        Next
        Dim results As New SAP2009Outputs.sCarbonInHomes_Results
        results.Init(False)
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "ciha-" & Guid.NewGuid().ToString("N") & ".pdf")
        Call New SAP2009Outputs().SaveALTAZO(strFile, SAP2009Outputs.sapOutputType.altazoOutputType_Summary, "Assessment Name : Estate P", def, results)
        Dim strText As String = RdSAP2009JobTests.Text(strFile)
        IO.File.Delete(strFile)
        ' The assessment named, loft insulation marked chosen and the other measures not.
        Assert.Contains("Assessment Name : Estate P", strText)
        Assert.Contains("(Y) A. Loft insulation" & vbLf & "(N) B. Measure B", strText)
    End Sub

    ' A measure's list of affected dwellings (the form's View list) shows a property whose address
    ' leaves some parts empty (NULL) with the parts it has, and one with no address by its UPRN.
    <Fact>
    Public Sub PropertyListShowsAnAddressWithEmptyParts()
        Dim objOutputs As New SAP2009Outputs
        Assert.True(objOutputs.sqlOpenConnection() AndAlso objOutputs.sqlExecuteCommand("insert into [Surveys - Properties] ([PropertyCode], [UPRN], [Address1], [Town]) values (907301, 'CIH-1', '4 Mill Lane', 'York'), (907302, 'CIH-2', NULL, NULL)"))
        objOutputs.sqlCloseConnection()
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "ciha-" & Guid.NewGuid().ToString("N") & ".pdf")
        objOutputs.SaveALTAZO(strFile, SAP2009Outputs.sapOutputType.altazoOutputType_PropertyList, "Improvement Measure A (Loft insulation)", "907301|907302|", "")
        Dim strText As String = RdSAP2009JobTests.Text(strFile)
        IO.File.Delete(strFile)
        Assert.Contains("4 Mill Lane, York" & vbLf, strText)
        Assert.Contains("CIH-1", strText)
        Assert.Contains("CIH-2", strText)
    End Sub
End Class

' 002's SQL Server helper base (SQLInterface), through the calculation object that the services
' stand-in makes, on the shipped schema (ShippedSAPDatabase).
Public Class RdSAP983SqlInterfaceJobTests
    Implements IClassFixture(Of ShippedSAPDatabase)

    Private ReadOnly objDatabase As ShippedSAPDatabase

    Public Sub New(ByVal objDatabase As ShippedSAPDatabase)
        Me.objDatabase = objDatabase
    End Sub

    ' A row appended, updated, found, counted and deleted through the helper's calls.
    <Fact>
    Public Sub RowIsAppendedUpdatedFoundCountedAndDeleted()
        Dim sql As New SAP2005Calculations(objDatabase.ConnectionString)
        Dim strTable As String = "Surveys - Properties", strWhere As String = "[UPRN] = " & sql.sqlText("SQ-14")
        Dim objAddress As Object = Nothing
        Assert.True(sql.sqlOpenConnection())
        Dim fDone As Boolean = sql.sqlAppend(strTable, "[UPRN], [Address1]", sql.sqlText("SQ-14") & ", " & sql.sqlText("1 Mill Lane")) _
            And sql.sqlUpdate(strTable, "[Address1] = " & sql.sqlText("3 Mill Lane"), strWhere) _
            And sql.sqlFindField(strTable, "[Address1]", objAddress, strWhere)
        Dim lngCount As Long = sql.sqlCount(strTable, strWhere)
        Dim fDeleted As Boolean = sql.sqlDelete(strTable, strWhere) And Not sql.sqlHasRecords(strTable, strWhere)
        sql.sqlCloseConnection()
        Assert.Equal(New Object() {True, "3 Mill Lane", 1L, True}, New Object() {fDone, CStr(objAddress), lngCount, fDeleted})
    End Sub
End Class
