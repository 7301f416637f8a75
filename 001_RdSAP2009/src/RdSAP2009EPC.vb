Option Compare Text
Option Explicit On

Imports System.IO

''' <summary>
''' The Energy Performance Certificate of an RdSAP 2009 assessment as a PDF: the rating charts and
''' estimated costs, the summary of the dwelling's features, the recommendations, the heat demand
''' and the assessor's details.
''' </summary>
Public Class RdSAP2009EPC

    ''' <summary>
    ''' These references are assigned only in the constructor. GenerateReport reads from them the
    ''' calculation results, the project, the assessor and scheme details, the addenda and the
    ''' reference and disclosure texts.
    ''' </summary>
    Private ReadOnly objRHI As SAP2009Calculations.SAP2009HeatDemand
    Private ReadOnly objIM As SAP2009Calculations.SAP2009Improvements
    Private ReadOnly objEnergyUse As SAP2009Calculations.SAP2009EnergyUse
    Private ReadOnly objBanding As SAP2009Calculations.SAP2009EnergyBanding
    Private ReadOnly objRec As SAP2009Outputs.SAP2009Recommendations
    Private ReadOnly objProject As SAP2009Calculations.SAP2009Project
    Private ReadOnly objUD As SAP2009General.UserDetails
    Private ReadOnly objSD As SAP2009General.SchemeDetails
    Private ReadOnly objRdData As RdSAP2009Data
    Private ReadOnly objCalc As SAP2009Calculations.SAP2009Calc
    Private ReadOnly objData As SAP2009Calculations.SAP2009Data
    Private ReadOnly aAddenda() As String
    Private ReadOnly strRRN As String
    Private ReadOnly strRPDText As String

    Private Const strFont As String = "DejaVu Sans"
    ''' <summary>
    ''' objGfx and dblY are the drawing state that every helper shares. NewPage replaces objGfx for
    ''' each page and resets dblY. Each Text call draws at the current dblY without moving it, so
    ''' callers step down the page by adding to dblY between calls.
    ''' </summary>
    Private objGfx As XGraphics
    Private dblY As Double

    ' Band limits and colours of the two charts (SAP 2009 Table 14).
    Private Shared ReadOnly aBands() As String = {"A", "B", "C", "D", "E", "F", "G"}
    ''' <summary>
    ''' These arrays line up by index with aBands and the two colour arrays: index 0 is band A at
    ''' 92-100 and index 6 is band G at 1-20. Chart loops over exactly seven entries, and Arrow
    ''' takes its row and colour from the same index.
    ''' </summary>
    Private Shared ReadOnly aRanges() As String = {"(92-100)", "(81-91)", "(69-80)", "(55-68)", "(39-54)", "(21-38)", "(1-20)"}
    Private Shared ReadOnly aEEColours() As XColor = {XColor.FromArgb(0, 128, 84), XColor.FromArgb(25, 180, 89), XColor.FromArgb(141, 206, 70), XColor.FromArgb(255, 213, 0), XColor.FromArgb(252, 170, 101), XColor.FromArgb(239, 128, 35), XColor.FromArgb(233, 21, 59)}
    Private Shared ReadOnly aEIColours() As XColor = {XColor.FromArgb(206, 232, 250), XColor.FromArgb(165, 212, 245), XColor.FromArgb(105, 180, 232), XColor.FromArgb(40, 140, 210), XColor.FromArgb(150, 150, 150), XColor.FromArgb(110, 110, 110), XColor.FromArgb(70, 70, 70)}

    ''' <summary>
    ''' Only stores the references; nothing is drawn until GenerateReport is called.
    ''' </summary>
    Public Sub New(ByVal objRHI As SAP2009Calculations.SAP2009HeatDemand, ByVal objIM As SAP2009Calculations.SAP2009Improvements, ByVal objEnergyUse As SAP2009Calculations.SAP2009EnergyUse, ByVal objBanding As SAP2009Calculations.SAP2009EnergyBanding, ByVal objRec As SAP2009Outputs.SAP2009Recommendations, ByVal objProject As SAP2009Calculations.SAP2009Project, ByVal objUD As SAP2009General.UserDetails, ByVal objSD As SAP2009General.SchemeDetails, ByVal objRdData As RdSAP2009Data, ByVal objCalc As SAP2009Calculations.SAP2009Calc, ByVal objData As SAP2009Calculations.SAP2009Data, ByVal AddendaItemText() As String, ByVal strRRN As String, ByVal strRPDText As String)
        Me.objRHI = objRHI : Me.objIM = objIM : Me.objEnergyUse = objEnergyUse : Me.objBanding = objBanding
        Me.objRec = objRec : Me.objProject = objProject : Me.objUD = objUD : Me.objSD = objSD
        Me.objRdData = objRdData : Me.objCalc = objCalc : Me.objData = objData
        Me.aAddenda = AddendaItemText : Me.strRRN = strRRN : Me.strRPDText = strRPDText
    End Sub

    ''' <summary>
    ''' Builds three pages in a fixed order, each begun by NewPage, and returns the PDF as a stream
    ''' rewound to position 0 so the caller reads it from the start.
    ''' </summary>
    Public Function GenerateReport() As MemoryStream
        Dim objDoc As New PdfDocument
        objDoc.Info.Title = "Energy Performance Certificate"

        '--- Page 1: the dwelling, costs and the two ratings
        NewPage(objDoc)
        Text("Energy Performance Certificate", 40, 16, XFontStyle.Bold)
        dblY += 24
        ' Blank address parts are dropped before joining, so parts "A", blank and "C" give "A, C"
        ' with no doubled comma.
        Dim strAddress As String = Join(New String() {objProject.Address1, objProject.Address2, objProject.Address3, objProject.Town, objProject.County, objProject.PostCode}.Where(Function(s) s <> vbNullString).ToArray(), ", ")
        Row("Address", strAddress)
        Row("Reference number", strRRN)
        Row("Dwelling type", Trim(objRdData.DwellingType2 & " " & objRdData.DwellingType1))
        Row("Date of assessment", objProject.SurveyDate)
        Row("Date of certificate", Format(objProject.CertificateDate, "dd MMMM yyyy"))
        Row("Type of assessment", "RdSAP, existing dwelling")
        Row("Total floor area", Format(objCalc.dblField4, "0") & " m²")
        dblY += 10
        Text("Estimated energy costs of this home", 40, 11, XFontStyle.Bold)
        dblY += 16
        Text("", 40) : Text("Current costs", 260, 9, XFontStyle.Bold) : Text("Potential costs", 400, 9, XFontStyle.Bold)
        dblY += 14
        CostRow("Lighting", objEnergyUse.Current_LightingCost, objEnergyUse.Potential_LightingCost)
        CostRow("Heating", objEnergyUse.Current_HeatingCost, objEnergyUse.Potential_HeatingCost)
        CostRow("Hot water", objEnergyUse.Current_HWCost, objEnergyUse.Potential_HWCost)
        dblY += 14
        ' The top is saved because Chart moves dblY itself. Both charts start from this same top
        ' so they sit side by side.
        Dim dblChartTop As Double = dblY
        ' Each chart is 250 points wide, so x positions 40 and 310 leave a 20-point gap between
        ' them.
        Chart("Energy Efficiency Rating", 40, dblChartTop, aEEColours, objIM.Current_SAPrating, objIM.Potential_SAPrating, "Very energy efficient - lower running costs", "Not energy efficient - higher running costs")
        Chart("Environmental Impact (CO₂) Rating", 310, dblChartTop, aEIColours, objIM.Current_EIrating, objIM.Potential_EIrating, "Very environmentally friendly - lower CO₂ emissions", "Not environmentally friendly - higher CO₂ emissions")

        '--- Page 2: summary of the dwelling's features and the recommendations
        NewPage(objDoc)
        Text("Summary of this home's energy performance related features", 40, 12, XFontStyle.Bold)
        dblY += 20
        Text("Element", 40, 9, XFontStyle.Bold) : Text("Description", 160, 9, XFontStyle.Bold) : Text("Energy Efficiency", 412, 9, XFontStyle.Bold) : Text("Environmental", 502, 9, XFontStyle.Bold)
        dblY += 14
        Feature(objBanding.WallsElement, objBanding.WallsDescription, objBanding.WallsCostRating, objBanding.WallsCO2Rating)
        Feature(objBanding.RoofElement, objBanding.RoofDescription, objBanding.RoofCostRating, objBanding.RoofCO2Rating)
        Feature(objBanding.FloorElement, objBanding.FloorDescription, objBanding.FloorCostRating, objBanding.FloorCO2Rating)
        Feature(objBanding.WindowsElement, objBanding.WindowsDescription, objBanding.WindowsCostRating, objBanding.WindowsCO2Rating)
        Feature(objBanding.MHElement, objBanding.MHDescription, objBanding.MHCostRating, objBanding.MHCO2Rating)
        Feature(objBanding.MHControlsElement, objBanding.MHControlsDescription, objBanding.MHControlsCostRating, objBanding.MHControlsCO2Rating)
        Feature(objBanding.SHElement, objBanding.SHDescription, objBanding.SHCostRating, objBanding.SHCO2Rating)
        Feature(objBanding.HWElement, objBanding.HWDescription, objBanding.HWCostRating, objBanding.HWCO2Rating)
        Feature(objBanding.LightingElement, objBanding.LightingDescription, objBanding.LightingCostRating, objBanding.LightingCO2Rating)
        dblY += 6
        Text("Current primary energy use per square metre of floor area: " & objEnergyUse.Current_EnergyUse & " kWh/m² per year", 40, 9)
        dblY += 24
        Text("Recommendations", 40, 12, XFontStyle.Bold)
        dblY += 18
        Text("Recommended measure", 40, 9, XFontStyle.Bold) : Text("Indicative cost", 330, 9, XFontStyle.Bold)
        ' The two wrapping headings start from the same top, and the lower finishing point is
        ' kept. If the first takes two lines and the second three, dblY ends 36 points below the
        ' top, plus the 2 added after.
        Dim dblHeadingTop As Double = dblY
        Paragraph("Typical saving per year", 420, 100, XFontStyle.Bold)
        Dim dblHeadingBottom As Double = dblY
        dblY = dblHeadingTop : Paragraph("Rating after", 530, 25, XFontStyle.Bold)
        dblY = Math.Max(dblY, dblHeadingBottom) + 2
        If objRec IsNot Nothing AndAlso objRec.Recommendations IsNot Nothing Then
            For Each r As SAP2009Outputs.CalcRecommendations In objRec.Recommendations
                ' Entries with a RecNumber of zero or less are not listed.
                If r.RecNumber <= 0 Then Continue For
                Text(r.Letter & "  " & r.RecTitle, 40, 9)
                Text(r.IndicativeCost, 330, 9)
                Text("£" & r.CostSaving, 420, 9)
                Text(r.SAPrating & " " & r.SAPband, 530, 9)
                dblY += 13
            Next
        End If

        '--- Page 3: heat demand and about this document
        NewPage(objDoc)
        Text("Heat demand", 40, 12, XFontStyle.Bold)
        dblY += 18
        Row("Space heating (kWh per year)", Format(objRHI.RHISpaceHeating, "#,##0"))
        Row("Water heating (kWh per year)", Format(objRHI.RHIWaterHeating, "#,##0"))
        ' The loft and cavity rows appear only when their status text is set.
        If objRHI.RHILoftStatus <> vbNullString Then Row("Impact of loft insulation", objRHI.RHILoftStatus & " " & Format(objRHI.RHISpaceHeating_LoftOnly, "#,##0"))
        If objRHI.RHICavityStatus <> vbNullString Then Row("Impact of cavity insulation", objRHI.RHICavityStatus & " " & Format(objRHI.RHISpaceHeating_CavityOnly, "#,##0"))
        dblY += 16
        Text("About this document", 40, 12, XFontStyle.Bold)
        dblY += 18
        Row("Assessor's name", Trim(objUD.FirstName & " " & objUD.LastName))
        Row("Assessor's accreditation number", objUD.CertificateNumber)
        Row("Employer / trading name", objUD.CompanyName)
        Row("Telephone", objUD.Telephone)
        Row("Email", objUD.Email)
        Row("Accreditation scheme", objSD.SchemeName)
        Row("Scheme telephone", objSD.Telephone)
        Row("Related party disclosure", strRPDText)
        ' A null addenda array skips the whole section; blank items inside it are skipped one by
        ' one.
        If aAddenda IsNot Nothing Then
            dblY += 10
            Text("Addendum", 40, 11, XFontStyle.Bold)
            dblY += 16
            For Each strItem As String In aAddenda
                If strItem <> vbNullString Then Paragraph(strItem)
            Next
        End If

        ' Only the last page's graphics are left to dispose here, since NewPage disposes each
        ' earlier one when it starts the next page.
        objGfx.Dispose()
        Dim ms As New MemoryStream
        ' False leaves the stream open, so it can still be rewound and returned.
        objDoc.Save(ms, False)
        ms.Position = 0
        Return ms
    End Function

    ''' <summary>
    ''' Every page is A4, and writing restarts 40 points from the top.
    ''' </summary>
    Private Sub NewPage(ByVal objDoc As PdfDocument)
        If objGfx IsNot Nothing Then objGfx.Dispose()
        Dim objPage As PdfPage = objDoc.AddPage()
        objPage.Size = PageSize.A4
        objGfx = XGraphics.FromPdfPage(objPage)
        dblY = 40
    End Sub

    ''' <summary>
    ''' Text is placed by its top-left corner at dblX and the current dblY. Appending "" turns a
    ''' Nothing string into an empty one, and a missing brush means black.
    ''' </summary>
    Private Sub Text(ByVal strText As String, ByVal dblX As Double, Optional ByVal dblSize As Double = 9, Optional ByVal intStyle As XFontStyle = XFontStyle.Regular, Optional ByVal objBrush As XBrush = Nothing)
        objGfx.DrawString(strText & "", New XFont(strFont, dblSize, intStyle), If(objBrush, XBrushes.Black), dblX, dblY, XStringFormats.TopLeft)
    End Sub

    ''' <summary>
    ''' The label sits at x 40 and the value at x 220, then the row moves 13 points down.
    ''' </summary>
    Private Sub Row(ByVal strLabel As String, ByVal strValue As String)
        Text(strLabel & ":", 40, 9, XFontStyle.Bold)
        Text(strValue, 220, 9)
        dblY += 13
    End Sub

    Private Sub CostRow(ByVal strLabel As String, ByVal dblCurrent As Double, ByVal dblPotential As Double)
        Text(strLabel, 40, 9)
        ' Amounts are rounded to whole pounds with thousands separators, so 1234.6 shows as
        ' "£1,235 per year".
        Text("£" & Format(dblCurrent, "#,##0") & " per year", 260, 9)
        Text("£" & Format(dblPotential, "#,##0") & " per year", 400, 9)
        dblY += 13
    End Sub

    Private Sub Feature(ByVal strElement As String, ByVal strDescription As String, ByVal intCost As Integer, ByVal intCO2 As Integer)
        ' A feature with no description draws nothing and takes no vertical space.
        If strDescription = vbNullString Then Return
        Text(strElement, 40, 9)
        Text(RdSAP2009EPCHelper.StarRatings(intCost), 412, 9)
        Text(RdSAP2009EPCHelper.StarRatings(intCO2), 502, 9)
        ' The description is drawn last because Paragraph moves dblY down 12 per wrapped line. The
        ' row's height therefore follows its line count, and the extra point separates rows.
        Paragraph(strDescription, 160, 245)
        dblY += 1
    End Sub

    ''' <summary>Wraps a text to a column, by default the page width.</summary>
    Private Sub Paragraph(ByVal strText As String, Optional ByVal dblX As Double = 40, Optional ByVal dblWidth As Double = 515, Optional ByVal intStyle As XFontStyle = XFontStyle.Regular)
        ' Words are split at single spaces and appended while the measured width stays within
        ' dblWidth. A word that would overflow flushes the line and starts a new one 12 points
        ' lower. A word wider than the column is still drawn alone, since a break only happens
        ' once the line already holds a word.
        Dim objFont As New XFont(strFont, 9, intStyle)
        Dim strLine As String = ""
        For Each strWord As String In strText.Split(" "c)
            Dim strTry As String = If(strLine = "", strWord, strLine & " " & strWord)
            If objGfx.MeasureString(strTry, objFont).Width > dblWidth And strLine <> "" Then
                Text(strLine, dblX, 9, intStyle) : dblY += 12
                strTry = strWord
            End If
            strLine = strTry
        Next
        ' Draws the last unfinished line; an empty text leaves strLine empty and draws nothing.
        If strLine <> "" Then Text(strLine, dblX, 9, intStyle) : dblY += 12
    End Sub

    ''' <summary>A band chart: one bar per band, growing in width, with the current and potential ratings as arrows.</summary>
    Private Sub Chart(ByVal strTitle As String, ByVal dblX As Double, ByVal dblTop As Double, ByVal aColours() As XColor, ByVal intCurrent As Integer, ByVal intPotential As Integer, ByVal strTopNote As String, ByVal strBottomNote As String)
        ' The frame is a 250-point square. Bars are 24 high on a 28-point pitch starting 32 below
        ' the top, so band G's bar ends at 32 + 6 × 28 + 24 = 224, above the bottom note at 234.
        Dim objPen As New XPen(XColors.Black, 0.75)
        objGfx.DrawRectangle(objPen, dblX, dblTop, 250, 250)
        dblY = dblTop + 4
        Text(strTitle, dblX + 6, 10, XFontStyle.Bold)
        dblY = dblTop + 20
        Text(strTopNote, dblX + 6, 6)
        Text("Current", dblX + 160, 7, XFontStyle.Bold) : Text("Potential", dblX + 205, 7, XFontStyle.Bold)
        Dim dblBarTop As Double = dblTop + 32
        For i As Integer = 0 To 6
            Dim dblBarY As Double = dblBarTop + i * 28
            ' Bar width grows 12 points per band, from 60 for A to 132 for G. The band letter is
            ' drawn 16 points before each bar's right end.
            objGfx.DrawRectangle(New XSolidBrush(aColours(i)), dblX + 6, dblBarY, 60 + i * 12, 24)
            dblY = dblBarY + 7
            ' Bands at index 4 and above, E to G, take white text; the others take black.
            Text(aRanges(i), dblX + 9, 7, XFontStyle.Regular, If(i >= 4, XBrushes.White, XBrushes.Black))
            Text(aBands(i), dblX + 50 + i * 12, 12, XFontStyle.Bold, If(i >= 4, XBrushes.White, XBrushes.Black))
        Next
        ' The arrows sit at x+155 and x+200, just under the "Current" and "Potential" headings at
        ' x+160 and x+205.
        Arrow(dblX + 155, dblBarTop, intCurrent, aColours)
        Arrow(dblX + 200, dblBarTop, intPotential, aColours)
        dblY = dblTop + 234
        Text(strBottomNote, dblX + 6, 6)
    End Sub

    Private Sub Arrow(ByVal dblX As Double, ByVal dblBarTop As Double, ByVal intRating As Integer, ByVal aColours() As XColor)
        ' A rating of zero or less draws no arrow.
        If intRating <= 0 Then Return
        ' The band letter returned for the rating is looked up in aBands. Its index picks the row,
        ' so the arrow lines up with that band's bar, and it also picks the fill colour.
        Dim i As Integer = Array.IndexOf(aBands, New SAP2009Calculations().GetSAPBand(intRating))
        Dim dblArrowY As Double = dblBarTop + i * 28
        ' Five points make a left-pointing arrow the height of a bar: the tip at mid-height, 12
        ' down, then a body running from x+8 to x+42.
        Dim aPoints() As XPoint = {New XPoint(dblX, dblArrowY + 12), New XPoint(dblX + 8, dblArrowY), New XPoint(dblX + 42, dblArrowY), New XPoint(dblX + 42, dblArrowY + 24), New XPoint(dblX + 8, dblArrowY + 24)}
        objGfx.DrawPolygon(New XSolidBrush(aColours(i)), aPoints, XFillMode.Winding)
        dblY = dblArrowY + 5
        ' The rating number starts 14 points in, past the tip, and uses the same white-or-black
        ' choice as the bar labels.
        Text(CStr(intRating), dblX + 14, 11, XFontStyle.Bold, If(i >= 4, XBrushes.White, XBrushes.Black))
    End Sub

End Class
