' Builds encrypted PDF reports from SAP 2009 and RdSAP 2009 dwelling data, and Carbon In Homes
' reports from assessment results. Both entry points follow the same order. They store the output
' type, version strings and report title in class fields, pick an orientation code and create a
' new PdfDocument with fixed permissions. Then they fill the aCol column-edge table, start the
' first page with PageHandler, open the SQL connection and call one section writer chosen by
' output type, before closing the connection and writing the file. The short overloads only supply
' Nothing, empty strings or True and forward to the full versions. Because this state lives in
' shared fields, calls on one instance must not overlap, and under Option Compare Text every
' string = and <> test here ignores case.
Option Compare Text

Imports System.Drawing.Printing

Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts

Imports System.Data.SqlClient

Partial Public Class SAP2009Outputs
  Inherits SAP2009Calculations

#Region " Class Variables "

  ''' <summary>
  ''' Layout constants. The three width values set the column grid built in Save and SaveALTAZO:
  ''' intFirstColWidth is the offset from aCol(1) to aCol(2), and intColWidth and intColWidthALTAZO
  ''' are the narrow and wide steps between later edges.
  ''' </summary>
  Private Const strFontName As String = "Arial"
  Private Const dblHeaderFontSize As Double = 12
  Private Const dblSubHeaderFontSize As Double = 10
  Private Const dblStandardFontSize As Double = 8
  Private Const intTopMargin As Integer = 20
  Private Const intLeftMargin As Integer = 20
  Private Const intHeaderSpacing As Integer = 20
  Private Const intSubHeaderSpacing As Integer = 17
  Private Const intLineSpacing As Integer = 10
  Private Const dblLineWidth As Double = 0.5
  Private Const dblBoxLineWidth As Double = 1.5
  Private Const intFirstColWidth As Integer = 200
  Private Const intColWidth As Integer = 45
  Private Const intColWidthALTAZO As Integer = 75
  Private Const intDigits As Integer = 4
  Private Const fShowCoolingGains As Boolean = True

  ''' <summary>
  ''' Compared with objDef.AssessmentType and objALTAZO.DatasetType in SaveALTAZO. Because of Option
  ''' Compare Text, a value such as "actual assessment" still matches.
  ''' </summary>
  Private Const strAssessmentType_Notional As String = "Potential Assessment"
  Private Const strAssessmentType_Actual As String = "Actual Assessment"

  Private Const strDatasetType_Notional As String = "Potential Data"
  Private Const strDatasetType_Reference As String = "Reference Data"
  Private Const strDatasetType_Actual As String = "Actual Data"


  ''' <summary>
  ''' Drawing objects and position counters are held at class level, so they persist between calls
  ''' on this instance. Each Save or SaveALTAZO call replaces objDoc with a fresh document.
  ''' </summary>
  Private objDoc As PdfDocument                        ' PDF Document
  Private objPage As PdfPage
  Private objGFX As XGraphics = Nothing
  Private objForm As XForm
  Private objFormGFX As XGraphics
  Private objFont As XFont                             ' Text font
  Private objXRect As XRect
  Private objXPen As XPen                              ' Colour for drawing lines
  Private objRect As Rectangle
  Private objPdfRect As PdfRectangle
  Private objBitmap As Bitmap
  Private intOrientation As Integer
  Private intX As Integer
  Private intX2 As Integer
  Private intY As Integer
  Private intWidth As Integer
  Private intHeight As Integer
  Private intBottom As Integer
  ''' <summary>
  ''' Copied from the requested output type at the start of every Save and SaveALTAZO call.
  ''' </summary>
  Private intType As sapOutputType
  Private strSAPVersion As String = Nothing
  Private strLifespanVersion As String = Nothing
  Private strReportType As String = Nothing
  Private strSAPSystem As String
  Private strAddress As String
  Private objSurveyDate As Object
  Private fNewPage As Boolean = True
  Private intPageNumber As Integer = 0
  ''' <summary>
  ''' Declares elements 0 to 15. Both Save routines fill only 1 to 15, so aCol(0) stays 0.
  ''' </summary>
  Private aCol(15) As Integer

  ''' <summary>
  ''' These Carbon In Homes header values are assigned only by SaveALTAZO.
  ''' </summary>
  Private strCIHtitle As String
  Private fCIHdwellingsSelected As Boolean
  Private strCIHdataSet As String

  Private intMonth As Integer
  Private strMonth As String
  Private strOrientation As String
  Private strHeatingDuration As String

  ''' <summary>
  ''' Query state kept at class level. The connection is opened and closed inside each Save call, so
  ''' the reader is only usable between those two points.
  ''' </summary>
  Private dr As SqlDataReader = Nothing
  Private strTableName As String
  Private strFieldName As String
  Private strCriteria As String
  Private objResult As Object = Nothing
  Private strOverhangWidth As String


  Private dblZBlinds As Double
  Private intIndex As Integer
  Private i As Integer

#End Region

  ' --------------------------------------------------------------------------------------------------------------

  Public Sub Save(ByVal strFileName As String, ByVal intOutputType As sapOutputType, ByVal objProject As SAP2009Project, ByVal objData As SAP2009Data, ByRef objCalc As SAP2009Calc, ByVal objDataImproved As SAP2009Data, ByVal objIM As SAP2009Improvements, ByVal objEnergyUse As SAP2009EnergyUse, ByVal objBanding As SAP2009EnergyBanding, ByVal objHeatDemand As SAP2009HeatDemand)
    ' Every short overload passes True for fRdSAP. Only a direct call to the full overload, which
    ' defaults to False, gets the plain SAP version strings and titles.
    Save(strFileName, intOutputType, objProject, objData, objCalc, Nothing, objDataImproved, objIM, objEnergyUse, objBanding, objHeatDemand, Nothing, True)
  End Sub

  Public Sub Save(ByVal strFileName As String, ByVal intOutputType As sapOutputType, ByVal objProject As SAP2009Project, ByVal objData As SAP2009Data, ByRef objCalc As SAP2009Calc, ByVal objRdData As RdSAP2009Data)
    Save(strFileName, intOutputType, objProject, objData, objCalc, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, objRdData, True)
  End Sub

  Public Sub Save(ByVal strFileName As String, ByVal intOutputType As sapOutputType, ByVal objProject As SAP2009Project, ByVal objData As SAP2009Data, ByRef objCalc As SAP2009Calc)
    Save(strFileName, intOutputType, objProject, objData, objCalc, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
  End Sub

  Public Sub Save(ByVal strFileName As String, ByVal intOutputType As sapOutputType, ByVal objProject As SAP2009Project, ByVal objData As SAP2009Data, ByRef objCalc As SAP2009Calc, ByVal objDataImproved As SAP2009Data, ByVal objIM As SAP2009Improvements)
    Save(strFileName, intOutputType, objProject, objData, objCalc, Nothing, objDataImproved, objIM, Nothing, Nothing, Nothing, Nothing, True)
  End Sub

  Public Sub Save(ByVal strFileName As String, ByVal intOutputType As sapOutputType, ByVal objProject As SAP2009Project, ByVal objData As SAP2009Data)
    Save(strFileName, intOutputType, objProject, objData, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
  End Sub

  ''' <summary>
  ''' objProject and objData are read unconditionally below, so every output type needs both.
  ''' objCalcDER reaches SaveBRegs only through this overload, because all shorter overloads pass
  ''' Nothing for it.
  ''' </summary>
  Public Sub Save(ByVal strFileName As String, ByVal intOutputType As sapOutputType, ByVal objProject As SAP2009Project, ByVal objData As SAP2009Data, ByRef objCalc As SAP2009Calc, ByRef objCalcDER As SAP2009Calc, ByVal objDataImproved As SAP2009Data, ByVal objIM As SAP2009Improvements, ByVal objEnergyUse As SAP2009EnergyUse, ByVal objBanding As SAP2009EnergyBanding, ByVal objHeatDemand As SAP2009HeatDemand, ByVal objRdData As RdSAP2009Data, Optional ByVal fRdSAP As Boolean = False)
    intType = intOutputType

    If fRdSAP Then
      strSAPVersion = "RDSAP 2009 (Worksheet 9.90)"
      ' The lifespan string is derived from SAP_VERSION, not LIFESPAN_VERSION. A value of the form
      ' "X SAP 2009 Y" becomes "X RDSAP 2009 Y".
      strLifespanVersion = Replace(SAP_VERSION, "SAP 2009", "RDSAP 2009")
    Else
      strSAPVersion = SAP_VERSION
      strLifespanVersion = LIFESPAN_VERSION
    End If

    ' Sets the title and an orientation code of 0 or 1. A type not listed here leaves
    ' strReportType and intOrientation as the previous call on this instance left them.
    Select Case intOutputType
      Case sapOutputType.sapOutputType_InputData
        ' With fRdSAP True, as every short overload passes, this picks "SAP2009 Expanded Data".
        strReportType = IIf(fRdSAP, "SAP2009 Expanded Data", "SAP 2009 Input Data")
        intOrientation = 0
      Case sapOutputType.sapOutputType_InputDataI
        ' Same title choice as the plain input-data case, with the improvements suffix appended.
        strReportType = IIf(fRdSAP, "SAP2009 Expanded Data", "SAP 2009 Input Data") & " with Improvements Applied"
        intOrientation = 0
      Case sapOutputType.sapOutputType_RHI
        strReportType = "Calculation of Renewable Heat Incentive"
        intOrientation = 1
      Case sapOutputType.sapOutputType_FEE
        strReportType = "Calculation of Fabric Energy Efficiency"
        intOrientation = 1
      Case sapOutputType.sapOutputType_SAP
        strReportType = "Calculation of Energy Ratings"
        intOrientation = 1
      Case sapOutputType.sapOutputType_DER
        strReportType = "Calculation of Dwelling Emissions"
        intOrientation = 1
      Case sapOutputType.sapOutputType_TER
        strReportType = "Calculation of Target Emissions"
        intOrientation = 1
      Case sapOutputType.sapOutputType_SAPI
        strReportType = "Calculation of Energy Ratings with Improvements Applied"
        intOrientation = 1
      Case sapOutputType.sapOutputType_Summary
        strReportType = "Calculation Summary"
        intOrientation = 0
      Case sapOutputType.sapOutputType_BRegs
        strReportType = "Regulations Compliance"
        intOrientation = 0
      Case sapOutputType.sapOutputType_Overheating
        strReportType = "Summer Overheating Assessment"
        intOrientation = 0
      Case sapOutputType.sapOutputType_ZCHCertificate
        strReportType = "Zero Carbon Home Certificate"
        intOrientation = 0
      Case sapOutputType.sapOutputType_Improvements
        strReportType = "Improvement Measures"
        intOrientation = 0
      Case sapOutputType.sapOutputType_EPCDataRDSAP
        strReportType = "EPC Data"
        intOrientation = 0
      Case sapOutputType.sapOutputType_InputDataRDSAP
        strReportType = "Reduced Input Data"
        intOrientation = 0
      Case sapOutputType.sapOutputType_InputDataIRDSAP
        strReportType = "Reduced Input Data with Improvements Applied"
        intOrientation = 0
      Case sapOutputType.sapOutputType_ImprovementsRDSAP
        strReportType = "Improvement Measures"
        intOrientation = 0
      Case sapOutputType.sapOutputType_BoilerDetails
        strReportType = "Product Details"
        intOrientation = 0
    End Select

    strSAPSystem = objData.SAPSystem
    ' Builds a comma-separated address from only the non-empty parts; VB treats a Nothing string
    ' as equal to "", so those parts are skipped too. For example, Address1 "A", Address2 empty
    ' and Town "T" give "A, T".
    strAddress = objProject.Address1
    If objProject.Address2 <> "" Then strAddress = strAddress & ", " & objProject.Address2
    If objProject.Address3 <> "" Then strAddress = strAddress & ", " & objProject.Address3
    If objProject.Town <> "" Then strAddress = strAddress & ", " & objProject.Town
    If objProject.PostCode <> "" Then strAddress = strAddress & ", " & objProject.PostCode
    ' Only orientation-0 reports cap the address at 90 characters; orientation 1 keeps the full
    ' text.
    If intOrientation = 0 Then strAddress = Left(strAddress, 90)
    objSurveyDate = objProject.SurveyDate

    ' A new document is created on every call. The permissions allow printing at full quality and
    ' form filling, but block modification, annotation, page assembly and content extraction,
    ' under 128-bit encryption.
    objDoc = New PdfDocument
    objDoc.SecuritySettings.OwnerPassword = "<OWNER_PASSWORD>"
    objDoc.SecuritySettings.PermitPrint = True
    objDoc.SecuritySettings.PermitFullQualityPrint = True
    objDoc.SecuritySettings.PermitModifyDocument = False
    objDoc.SecuritySettings.PermitAnnotations = False
    objDoc.SecuritySettings.PermitFormsFill = True
    objDoc.SecuritySettings.PermitAssembleDocument = False
    objDoc.SecuritySettings.PermitExtractContent = False
    objDoc.SecuritySettings.PermitAccessibilityExtractContent = False
    objDoc.SecuritySettings.DocumentSecurityLevel = Security.PdfDocumentSecurityLevel.Encrypted128Bit

    ' Standard grid: a 200-wide first column from 20 to 220, then fourteen 45-wide steps, giving
    ' edges 265, 310 and so on up to aCol(15) = 805.
    aCol(1) = 20
    aCol(2) = aCol(1) + intFirstColWidth
    aCol(3) = aCol(2) + intColWidth
    aCol(4) = aCol(3) + intColWidth
    aCol(5) = aCol(4) + intColWidth
    aCol(6) = aCol(5) + intColWidth
    aCol(7) = aCol(6) + intColWidth
    aCol(8) = aCol(7) + intColWidth
    aCol(9) = aCol(8) + intColWidth
    aCol(10) = aCol(9) + intColWidth
    aCol(11) = aCol(10) + intColWidth
    aCol(12) = aCol(11) + intColWidth
    aCol(13) = aCol(12) + intColWidth
    aCol(14) = aCol(13) + intColWidth
    aCol(15) = aCol(14) + intColWidth

    ' The first page is started before the connection opens, and the connection is open before any
    ' section writer runs.
    PageHandler()
    sqlOpenConnection()

    ' InputData and InputDataI share SaveInputData, and all six calculation types share
    ' SaveCalculations, which receives intOutputType to tell them apart. A type with no case here
    ' produces a document holding only what PageHandler drew.
    Select Case intOutputType
      Case sapOutputType.sapOutputType_InputData, sapOutputType.sapOutputType_InputDataI
        SaveInputData(objProject, objData, objCalc)
      Case sapOutputType.sapOutputType_RHI, sapOutputType.sapOutputType_FEE, sapOutputType.sapOutputType_SAP, sapOutputType.sapOutputType_DER, sapOutputType.sapOutputType_TER, sapOutputType.sapOutputType_SAPI
        SaveCalculations(intOutputType, objData, objCalc)
      Case sapOutputType.sapOutputType_Summary
        SaveSummary(objData, objDataImproved)
      Case sapOutputType.sapOutputType_BRegs
        SaveBRegs(objData, objCalc, objCalcDER)
      Case sapOutputType.sapOutputType_Overheating
        SaveOverheating(objData, objCalc)
      Case sapOutputType.sapOutputType_ZCHCertificate
        SaveZCHCertificate(objData, objCalc)
      Case sapOutputType.sapOutputType_Improvements
        SaveImprovements(objData, objCalc, objIM)
      Case sapOutputType.sapOutputType_EPCDataRDSAP
        SaveEPCDataRDSAP(objData, objCalc, objEnergyUse, objBanding, objIM, objHeatDemand)
      Case sapOutputType.sapOutputType_InputDataRDSAP, sapOutputType.sapOutputType_InputDataIRDSAP
        ' Only the RdSAP input reports use objRdData, which is supplied by the overload that takes
        ' it or by the full overload.
        SaveInputDataRDSAP(objProject, objRdData, objCalc)
      Case sapOutputType.sapOutputType_ImprovementsRDSAP
        SaveImprovementsRDSAP(objData, objCalc, objIM)
      Case sapOutputType.sapOutputType_BoilerDetails
        SaveBoilerDetails(objData)
    End Select

    ' The connection is closed before the file is written. Both steps run only when the section
    ' writer returns normally.
    sqlCloseConnection()
    objDoc.Save(strFileName)
  End Sub

  ' --------------------------------------------------------------------------------------------------------------

  Public Sub SaveALTAZO(ByVal strFileName As String, ByVal intOutputType As sapOutputType, ByVal strTitle As String, ByVal objDef As sCarbonInHomes_Def, ByVal objALTAZO As sCarbonInHomes_Results)
    ' Passes empty property codes, which suits the Summary and AnalysisCO2 types that read only
    ' objDef and objALTAZO.
    SaveALTAZO(strFileName, intOutputType, strTitle, "", "", objDef, objALTAZO)
  End Sub

  Public Sub SaveALTAZO(ByVal strFileName As String, ByVal intOutputType As sapOutputType, ByVal strTitle As String, ByVal objDef As sCarbonInHomes_Def)
    ' Passes Nothing for objALTAZO, which suits AnalysisCO2, the type that reads only objDef.
    SaveALTAZO(strFileName, intOutputType, strTitle, "", "", objDef, Nothing)
  End Sub

  Public Sub SaveALTAZO(ByVal strFileName As String, ByVal intOutputType As sapOutputType, ByVal strTitle As String, ByVal strAffectedPropertyCodes As String, ByVal strSelectedPropertyCodes As String)
    ' For the two list reports, which read only the property-code strings.
    SaveALTAZO(strFileName, intOutputType, strTitle, strAffectedPropertyCodes, strSelectedPropertyCodes, Nothing, Nothing)
  End Sub

  Public Sub SaveALTAZO(ByVal strFileName As String, ByVal intOutputType As sapOutputType, ByVal strTitle As String, ByVal strPropertyCodes As String)
    SaveALTAZO(strFileName, intOutputType, strTitle, strPropertyCodes, Nothing, Nothing, Nothing)
  End Sub

  ''' <summary>
  ''' Fixes the RdSAP version strings regardless of input, as Save does when fRdSAP is True.
  ''' </summary>
  Public Sub SaveALTAZO(ByVal strFileName As String, ByVal intOutputType As sapOutputType, ByVal strTitle As String, ByVal strAffectedPropertyCodes As String, ByVal strSelectedPropertyCodes As String, ByVal objDef As sCarbonInHomes_Def, ByVal objALTAZO As sCarbonInHomes_Results)
    intType = intOutputType
    strSAPVersion = "RDSAP 2009 (Worksheet 9.90)"
    strLifespanVersion = Replace(SAP_VERSION, "SAP 2009", "RDSAP 2009")

    Select Case intOutputType
      Case sapOutputType.altazoOutputType_Summary
        strReportType = "Carbon In Homes Assessment - Summary"
        intOrientation = 1
        ' For Summary, the flag is True when the assessment type matches "Potential Assessment",
        ' ignoring case.
        fCIHdwellingsSelected = (objDef.AssessmentType = strAssessmentType_Notional)
      Case sapOutputType.altazoOutputType_AnalysisCO2
        strReportType = "Carbon In Homes Assessment - Carbon Tracker"
        intOrientation = 1
        fCIHdwellingsSelected = False
      Case sapOutputType.altazoOutputType_ErrorList
        strReportType = "Carbon In Homes Assessment - Dwellings Affected By"
        intOrientation = 0
        fCIHdwellingsSelected = (strSelectedPropertyCodes <> "")
      Case sapOutputType.altazoOutputType_PropertyList
        strReportType = "Carbon In Homes Assessment"
        intOrientation = 0
        fCIHdwellingsSelected = False
    End Select

    ' Carbon In Homes reports always use the SAP_SYSTEM_EXISTING system label rather than one read
    ' from dwelling data.
    strSAPSystem = SAP_SYSTEM_EXISTING
    strCIHtitle = strTitle

    If intOutputType = sapOutputType.altazoOutputType_Summary Then
      ' The summary type needs objALTAZO as well as objDef; only an actual assessment on actual
      ' data adds the dataset name.
      If objDef.AssessmentType = strAssessmentType_Actual And objALTAZO.DatasetType = strDatasetType_Actual Then
        ' The type is tested ignoring case but stored as given. For example, "Actual Data" with
        ' dataset name N is shown as "Actual Data (N)".
        strCIHdataSet = objALTAZO.DatasetType & " (" & objALTAZO.DatasetName & ")"
      Else
        strCIHdataSet = objALTAZO.DatasetType
      End If
    Else
      strCIHdataSet = Nothing
    End If

    ' No address appears on Carbon In Homes reports.
    strAddress = Nothing
    ' The two list reports do not assign objSurveyDate here, so it keeps whatever value it already
    ' holds on this instance.
    If intOutputType = sapOutputType.altazoOutputType_Summary Or intOutputType = sapOutputType.altazoOutputType_AnalysisCO2 Then objSurveyDate = objDef.AssessmentDate

    objDoc = New PdfDocument
    objDoc.SecuritySettings.OwnerPassword = "<OWNER_PASSWORD>"
    objDoc.SecuritySettings.PermitPrint = True
    objDoc.SecuritySettings.PermitFullQualityPrint = True
    objDoc.SecuritySettings.PermitModifyDocument = False
    objDoc.SecuritySettings.PermitAnnotations = False
    objDoc.SecuritySettings.PermitFormsFill = True
    objDoc.SecuritySettings.PermitAssembleDocument = False
    objDoc.SecuritySettings.PermitExtractContent = False
    objDoc.SecuritySettings.PermitAccessibilityExtractContent = False
    objDoc.SecuritySettings.DocumentSecurityLevel = Security.PdfDocumentSecurityLevel.Encrypted128Bit

    aCol(1) = 20
    ' Summary and AnalysisCO2 both put aCol(2) at 20 + 200 + 20 = 240. The list reports use a
    ' single 75-wide first column, ending at 95.
    If intOutputType = sapOutputType.altazoOutputType_Summary Then
      aCol(2) = aCol(1) + intFirstColWidth + 20
    ElseIf intOutputType = sapOutputType.altazoOutputType_AnalysisCO2 Then
      aCol(2) = aCol(1) + intFirstColWidth + 20
    Else
      aCol(2) = aCol(1) + intColWidthALTAZO
    End If

    ' Summary edges mix wide and narrow steps: 240, 315, 360, 435, 480, 555, 600, 645, 690, 735,
    ' 810, 855, 900 and 945.
    If intOutputType = sapOutputType.altazoOutputType_Summary Then
      aCol(3) = aCol(2) + intColWidthALTAZO
      aCol(4) = aCol(3) + intColWidth
      aCol(5) = aCol(4) + intColWidthALTAZO
      aCol(6) = aCol(5) + intColWidth
      aCol(7) = aCol(6) + intColWidthALTAZO
      aCol(8) = aCol(7) + intColWidth
      aCol(9) = aCol(8) + intColWidth
      aCol(10) = aCol(9) + intColWidth
      aCol(11) = aCol(10) + intColWidth
      aCol(12) = aCol(11) + intColWidthALTAZO
      aCol(13) = aCol(12) + intColWidth
      aCol(14) = aCol(13) + intColWidth
      aCol(15) = aCol(14) + intColWidth
    Else
      ' Other ALTAZO edges: 95, 140, 215, 290, 335, 410, 485, 530, 605, 680, 725, 770, 815, 860.
      aCol(3) = aCol(2) + intColWidth
      aCol(4) = aCol(3) + intColWidthALTAZO
      aCol(5) = aCol(4) + intColWidthALTAZO
      aCol(6) = aCol(5) + intColWidth
      aCol(7) = aCol(6) + intColWidthALTAZO
      aCol(8) = aCol(7) + intColWidthALTAZO
      aCol(9) = aCol(8) + intColWidth
      aCol(10) = aCol(9) + intColWidthALTAZO
      aCol(11) = aCol(10) + intColWidthALTAZO
      aCol(12) = aCol(11) + intColWidth
      aCol(13) = aCol(12) + intColWidth
      aCol(14) = aCol(13) + intColWidth
      aCol(15) = aCol(14) + intColWidth
    End If

    ' Same order as Save: first page, then connection, then the section writer.
    PageHandler()
    sqlOpenConnection()

    ' ErrorList and PropertyList share one writer, and PropertyList passes "" so that no selected
    ' codes reach it. Any other output type writes nothing further.
    Select Case intOutputType
      Case sapOutputType.altazoOutputType_Summary
        SaveALTAZO_Summary(objDef, objALTAZO)
      Case sapOutputType.altazoOutputType_AnalysisCO2
        SaveALTAZO_AnalysisCO2(objDef)
      Case sapOutputType.altazoOutputType_ErrorList
        SaveALTAZO_PropertyList(strAffectedPropertyCodes, strSelectedPropertyCodes)
      Case sapOutputType.altazoOutputType_PropertyList
        SaveALTAZO_PropertyList(strAffectedPropertyCodes, "")
    End Select

    sqlCloseConnection()
    ' The document is written to strFileName only after the connection has been closed.
    objDoc.Save(strFileName)
  End Sub

  ' --------------------------------------------------------------------------------------------------------------
End Class
