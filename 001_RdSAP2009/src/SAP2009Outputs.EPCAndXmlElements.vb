' Builds the EPC report stream and writes pieces of an XML lodgement document: improvement
' measures, thermal bridges, special features with monthly air change rates, and community heat
' sources. Each writer opens its own element in the given namespace on an XmlWriter the caller has
' already placed inside a parent element. It fills the children through WriteStartElementString
' and then closes the element, so the caller decides where and in what order the pieces appear.
' Several writers write nothing at all when their source text is empty or marks the item as
' absent. Option Compare Text makes every string comparison and Select Case here case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Math
Imports Aspose.Pdf.Kit
Imports System.Xml

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    ''' <summary>
    ''' Does no processing of its own: all inputs go to the RdSAP2009EPC constructor, and the stream
    ''' that GenerateReport returns is passed straight back to the caller.
    ''' </summary>
    Public Function SaveEPC(ByVal objRHI As SAP2009HeatDemand, ByVal objIM As SAP2009Improvements, ByVal objEnergyUse As SAP2009EnergyUse, ByVal objBanding As SAP2009EnergyBanding, ByVal objRec As SAP2009Recommendations, ByVal objProject As SAP2009Project, ByVal objUD As SAP2009General.UserDetails, ByVal objSD As SAP2009General.SchemeDetails, ByVal objRdData As RdSAP2009Data, ByVal objCalc As SAP2009Calc, ByVal objData As SAP2009Data, ByVal AddendaItemText() As String, ByVal strRRN As String, ByVal strRPDText As String) As MemoryStream
        Dim objSap2009EPC As New RdSAP2009EPC(objRHI, objIM, objEnergyUse, objBanding, objRec, objProject, objUD, objSD, objRdData, objCalc, objData, AddendaItemText, strRRN, strRPDText)
        Dim objStream As MemoryStream
        objStream = objSap2009EPC.GenerateReport()
        Return objStream
    End Function

    ''' <summary>
    ''' Writes one Improvement element whose Improvement-Number sits inside a nested
    ''' Improvement-Details element. intSequence is passed ByRef so that a run of calls shares one
    ''' counter.
    ''' </summary>
    Private Sub WriteImprovementMeasure(ByRef objWriter As XmlWriter, ByVal strPrefix As String, ByVal strNameSpace As String, ByVal strStatus As String, ByRef intSequence As Integer, ByVal strRecCategory As RecommendationCost, ByVal strRecType As String, ByVal intRecNumber As Integer, ByVal dblCostSaving As Double, ByVal strIndicativeCost As String, ByVal intSAPrating As Integer, ByVal intEIrating As Integer)
        objWriter.WriteStartElement("Improvement", strNameSpace)
        Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Sequence", CStr(intSequence))
        ' The RecommendationCost value is not written as it stands; RecommendationCategoryCode
        ' turns it into the numeric category code.
        Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Improvement-Category", CStr(RecommendationCategoryCode(strRecCategory)))
        Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Improvement-Type", strRecType)
        objWriter.WriteStartElement("Improvement-Details", strNameSpace)
        Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Improvement-Number", CStr(intRecNumber))
        objWriter.WriteEndElement()
        Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Typical-Saving", CStr(dblCostSaving))
        Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Indicative-Cost", strIndicativeCost)
        Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Energy-Performance-Rating", CStr(intSAPrating))
        Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Environmental-Impact-Rating", CStr(intEIrating))
        objWriter.WriteEndElement()
        ' The counter moves on only after a measure has been written. For example, starting at 1,
        ' three calls write sequences 1, 2 and 3 and leave the caller's counter at 4.
        intSequence += 1
    End Sub

    Private Sub WriteThermalBridge(ByRef objWriter As XmlWriter, ByVal strPrefix As String, ByVal strNameSpace As String, ByVal strTBsource As String, ByVal dblTBlength As Double, ByVal dblTBvalue As Double, ByVal intTBtype As Integer)
        ' In VB, comparing a String with Nothing is also true for "", so both a null and an empty
        ' source skip the whole thermal bridge element.
        If Not strTBsource = Nothing Then
            objWriter.WriteStartElement("SAP-Thermal-Bridge", strNameSpace)
            Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Thermal-Bridge-Type", CStr(intTBtype))
            Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Length", CStr(dblTBlength))
            Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Psi-Value", CStr(dblTBvalue))
            ' The source text is written as a code from GetPsiValueSourceCode. Any text it does
            ' not recognise gives 0.
            Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Psi-Value-Source", CStr(GetPsiValueSourceCode(strTBsource)))
            objWriter.WriteEndElement()
        End If
    End Sub

    ''' <summary>
    ''' Writes a special feature only when fNTPresent is set. It turns the saved and used fuel names
    ''' into numeric fuel codes before writing. It also adds the twelve monthly air change rates,
    ''' but only for the instance named in objData.NTACRNumber.
    ''' </summary>
    Private Sub WriteNT(ByRef objWriter As XmlWriter, ByVal strPrefix As String, ByVal strNameSpace As String, ByVal fNTPresent As Boolean, ByVal strNTDescription As String, ByVal dblNTEnergySaved As Double, ByVal strNTFuelSaved As String, ByVal dblNTEnergyUsed As Double, ByVal strNTFuelUsed As String, ByVal strInstance As String, ByVal objData As SAP2009Data)
        ' Both codes stay 0 when a lookup finds no row or returns null, and 0 is then written as
        ' the fuel.
        Dim lngNTFuelSaved As Integer = 0
        Dim lngNTFuelUsed As Integer = 0

        If fNTPresent Then
            ' A fuel of "Electricity" is replaced by Fuel_Unspecified before the lookup, so the
            ' lookup runs against that value instead.
            If strNTFuelSaved = "Electricity" Then
                strNTFuelSaved = Fuel_Unspecified
            End If
            If strNTFuelUsed = "Electricity" Then
                strNTFuelUsed = Fuel_Unspecified
            End If
            'Get fuel codes from tables 
            Call sqlOpenConnection()
            strTableName = "Product_FuelPrices"
            strFieldName = "FuelCode"
            strCriteria = "FuelType = " & sqlText(strNTFuelSaved)
            If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then
                ' Each lookup result is read into its own variable at once, because the second
                ' lookup reuses objResult.
                lngNTFuelSaved = NullToInt(objResult, 0)
            End If
            strCriteria = "FuelType = " & sqlText(strNTFuelUsed)
            If sqlFindField(strTableName, strFieldName, objResult, strCriteria, Nothing) Then
                lngNTFuelUsed = NullToInt(objResult, 0)
            End If
            Call sqlCloseConnection()

            objWriter.WriteStartElement("SAP-Special-Feature", strNameSpace)
            Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Description", strNTDescription)
            Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Energy-Saved-Or-Generated", CStr(dblNTEnergySaved))
            Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Saved-Or-Generated-Fuel", CStr(lngNTFuelSaved))
            Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Energy-Used", CStr(dblNTEnergyUsed))
            ' Energy-Used is always written, but its fuel is written only when the energy used is
            ' above zero. For example, 0 kWh gives no Energy-Used-Fuel element.
            If dblNTEnergyUsed > 0 Then
                Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Energy-Used-Fuel", CStr(lngNTFuelUsed))
            End If
            ' Matches the instance as a string, case-insensitively. When it matches, months 1 to
            ' 12 are written in order from the NTACR1 to NTACR12 fields.
            If objData.NTACRPresent And objData.NTACRNumber = strInstance Then
                objWriter.WriteStartElement("Air-Change-Rates", strNameSpace)
                Call WriteNTACR(objWriter, strPrefix, strNameSpace, 1, objData.NTACR1)
                Call WriteNTACR(objWriter, strPrefix, strNameSpace, 2, objData.NTACR2)
                Call WriteNTACR(objWriter, strPrefix, strNameSpace, 3, objData.NTACR3)
                Call WriteNTACR(objWriter, strPrefix, strNameSpace, 4, objData.NTACR4)
                Call WriteNTACR(objWriter, strPrefix, strNameSpace, 5, objData.NTACR5)
                Call WriteNTACR(objWriter, strPrefix, strNameSpace, 6, objData.NTACR6)
                Call WriteNTACR(objWriter, strPrefix, strNameSpace, 7, objData.NTACR7)
                Call WriteNTACR(objWriter, strPrefix, strNameSpace, 8, objData.NTACR8)
                Call WriteNTACR(objWriter, strPrefix, strNameSpace, 9, objData.NTACR9)
                Call WriteNTACR(objWriter, strPrefix, strNameSpace, 10, objData.NTACR10)
                Call WriteNTACR(objWriter, strPrefix, strNameSpace, 11, objData.NTACR11)
                Call WriteNTACR(objWriter, strPrefix, strNameSpace, 12, objData.NTACR12)
                objWriter.WriteEndElement()
            End If
            objWriter.WriteEndElement()
        End If
    End Sub

    ''' <summary>
    ''' Writes one month's rate. MonthName with True gives the abbreviated month name in the current
    ''' culture, so month 1 comes out as "Jan" under English settings.
    ''' </summary>
    Private Sub WriteNTACR(ByRef objWriter As XmlWriter, ByVal strPrefix As String, ByVal strNameSpace As String, ByVal intMonth As Integer, ByVal dblACR As Double)
        objWriter.WriteStartElement("Air-Change-Rate", strNameSpace)
        Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Air-Change-Rate-Month", MonthName(intMonth, True))
        Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Air-Change-Rate-Value", CStr(dblACR))
        objWriter.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Skips the element when the heat source is "None", null or empty. The source text is mapped
    ''' to a type code from 1 to 5, and any other text is still written, with type 0.
    ''' </summary>
    Private Sub WriteCommunityHeatSource(ByRef objWriter As XmlWriter, ByVal strPrefix As String, ByVal strNameSpace As String, ByVal strHeatSource As String, ByVal lngFuelCode As Long, ByVal dblFraction As Double, ByVal dblEfficiency As Double, Optional ByVal dblCHPElectricalEfficiency As Double = 0)
        Dim intHeatSource As Integer = 0

        If Not strHeatSource = "None" And Not strHeatSource = Nothing Then
            If strHeatSource = HeatSource_CHP Then
                intHeatSource = 1
            ElseIf strHeatSource = HeatSource_Boilers Then
                intHeatSource = 2
            ElseIf strHeatSource = HeatSource_HeatPump Then
                intHeatSource = 3
            ElseIf strHeatSource = HeatSource_WasteHeat Then
                intHeatSource = 4
            ElseIf strHeatSource = HeatSource_Geothermal Then
                intHeatSource = 5
            End If

            objWriter.WriteStartElement("Community-Heat-Source", strNameSpace)
            Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Heat-Source-Type", CStr(intHeatSource))
            Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Description", Nothing)
            Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Fuel-Type", CStr(lngFuelCode))
            Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Heat-Fraction", CStr(dblFraction))
            ' The written efficiency is the heat efficiency plus the CHP electrical efficiency.
            ' That second value defaults to 0, so for other source types it is just the heat
            ' efficiency. For example, a heat efficiency of 0.5 with an electrical efficiency of
            ' 0.3 writes 0.8.
            Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "Efficiency", CStr(dblEfficiency + dblCHPElectricalEfficiency))
            If strHeatSource = HeatSource_CHP Then
                ' Only CHP gets a heat-to-power ratio: the heat efficiency divided by the
                ' electrical efficiency, passed to RoundUp with 2 places. For example, 0.5 / 0.3
                ' is about 1.667 before rounding.
                Call WriteStartElementString(objWriter, strPrefix, strNameSpace, "CHP-Heat-To-Power-Ratio", CStr(RoundUp(dblEfficiency / dblCHPElectricalEfficiency, 2)))
            End If
            objWriter.WriteEndElement()
        End If
    End Sub

    ''' <summary>
    ''' Maps a psi-value source string to its lodgement code. Approved or accredited gives 2,
    ''' non-approved or other gives 3, and non-accredited gives 4. Anything else, including an empty
    ''' string, gives 0.
    ''' </summary>
    Private Function GetPsiValueSourceCode(ByVal strTBSource As String) As Integer
        Dim intTBSourceCode As Integer = 0
        Select Case strTBSource
            Case TB_SOURCE_APPROVED, TB_SOURCE_ACCREDITED
                intTBSourceCode = 2
            Case TB_SOURCE_NONAPPROVED, TB_SOURCE_OTHER
                intTBSourceCode = 3
            Case TB_SOURCE_NONACCREDITED
                intTBSourceCode = 4
        End Select
        Return intTBSourceCode
    End Function

End Class
