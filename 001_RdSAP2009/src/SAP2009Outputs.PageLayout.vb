' Lays out PDF report pages with PdfSharp by moving a cursor (intX, intY, intX2, intBottom) down
' the current page. Each row helper draws its cells, moves intY down and then calls PageHandler.
' Once the cursor reaches intBottom, PageHandler opens a new page with a logo and header. Rows put
' a label in aCol(1), a value in a later aCol column and, when given, a bracketed field number in
' blue in the next column. Option Compare Text makes the <> tests against Nothing case-insensitive
' but does not change String.EndsWith.
Option Compare Text
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports System.Reflection

Partial Public Class SAP2009Outputs
  Inherits SAP2009Calculations

  '
  '
  '

  '
  ' Variables used for Calculation Results and CIHRS Summary and Analysis
  '

  '
  Private Sub PageHandler()
    ' Handle the creation of new pages if required
    If intY >= intBottom Then
      ' Add new page
      intPageNumber += 1
      ' Runs only once intY has reached intBottom, so callers move the cursor first and then call
      ' PageHandler. The geometry below is recomputed from the new page: 20-point margins on each
      ' side, and intBottom a further 10 points up to leave room under the last row.
      objPage = objDoc.AddPage
      objPage.Orientation = intOrientation
      objGFX = XGraphics.FromPdfPage(objPage)
      intWidth = objPage.Width.Value - 40
      intHeight = objPage.Height.Value - 40
      intY = 20
      intX = 20
      intX2 = objPage.Width.Value - 20
      intBottom = objPage.Height.Value - 20 - 10
      '
      Using objLogoStream As System.IO.Stream = GetManifestResourceStream("LifespanFdSAP.png")
        objBitmap = Bitmap.FromStream(objLogoStream)
        objForm = New XForm(objDoc, XUnit.FromPoint(objBitmap.Width), XUnit.FromPoint(objBitmap.Height))
        objFormGFX = XGraphics.FromForm(objForm)
        objFormGFX.DrawImage(XImage.FromStream(Function() GetManifestResourceStream("LifespanFdSAP.png")), 0, 0)
        objFormGFX.Dispose()
        objBitmap.Dispose()
      End Using
      ' This forces the sFAP logo on a page
      objGFX.DrawImage(objForm, objPage.Width.Value - 20 - 100, 20)
      '
      ' This draws the report header title
      If intType = sapOutputType.sapOutputType_FEE Then
        ' The header colour follows the output type: SAP and SAPI are purple, DER green, TER blue
        ' and the rest navy. The ALTAZO types drop the version prefix. A type matching no branch
        ' gets no title, but intY still moves down 17 points.
        DrawStringNavy(strSAPVersion & " - " & strReportType, intX, XFontStyle.Bold, dblHeaderFontSize, False)
      ElseIf intType = sapOutputType.sapOutputType_SAP Then
        DrawStringPurple(strSAPVersion & " - " & strReportType, intX, XFontStyle.Bold, dblHeaderFontSize, False)
      ElseIf intType = sapOutputType.sapOutputType_DER Then
        DrawStringGreen(strSAPVersion & " - " & strReportType, intX, XFontStyle.Bold, dblHeaderFontSize, False)
      ElseIf intType = sapOutputType.sapOutputType_TER Then
        DrawStringBlue(strSAPVersion & " - " & strReportType, intX, XFontStyle.Bold, dblHeaderFontSize, False)
      ElseIf intType = sapOutputType.sapOutputType_RHI Then
        DrawStringNavy(strSAPVersion & " - " & strReportType, intX, XFontStyle.Bold, dblHeaderFontSize, False)
      ElseIf intType = sapOutputType.sapOutputType_Summary Then
        DrawStringNavy(strSAPVersion & " - " & strReportType, intX, XFontStyle.Bold, dblHeaderFontSize, False)
      ElseIf intType = sapOutputType.sapOutputType_SAPI Then
        DrawStringPurple(strSAPVersion & " - " & strReportType, intX, XFontStyle.Bold, dblHeaderFontSize, False)
      ElseIf intType = sapOutputType.sapOutputType_Overheating Or intType = sapOutputType.sapOutputType_ZCHCertificate _
      Or intType = sapOutputType.sapOutputType_BRegs Or intType = sapOutputType.sapOutputType_InputData _
      Or intType = sapOutputType.sapOutputType_InputDataI Or intType = sapOutputType.sapOutputType_Improvements _
        Or intType = sapOutputType.sapOutputType_EPCDataRDSAP Or intType = sapOutputType.sapOutputType_InputDataRDSAP _
        Or intType = sapOutputType.sapOutputType_InputDataIRDSAP Or intType = sapOutputType.sapOutputType_ImprovementsRDSAP Then
        DrawStringNavy(strSAPVersion & " - " & strReportType, intX, XFontStyle.Bold, dblHeaderFontSize, False)
      ElseIf intType = sapOutputType.sapOutputType_BoilerDetails Then
        DrawStringNavy(strSAPVersion & " - " & strReportType, intX, XFontStyle.Bold, dblHeaderFontSize, False)
      ElseIf intType = sapOutputType.altazoOutputType_Summary Or intType = sapOutputType.altazoOutputType_AnalysisCO2 Or intType = sapOutputType.altazoOutputType_PropertyList Or intType = sapOutputType.altazoOutputType_ErrorList Then
        DrawStringNavy(strReportType, intX, XFontStyle.Bold, dblHeaderFontSize, False)
      End If
      ' Starting from intY = 20, the title sits at 20, the red marker at 37, software and page
      ' number at 47 and the first rule at 57. The address row is a third of a line lower, the
      ' second rule 10 points below it, and the body starts about 8 points under that rule.
      intY += 17
      ' The ALTAZO reports show their own title in place of the sample-calculation marker.
      If intType = sapOutputType.altazoOutputType_Summary Or intType = sapOutputType.altazoOutputType_AnalysisCO2 Or intType = sapOutputType.altazoOutputType_PropertyList Or intType = sapOutputType.altazoOutputType_ErrorList Then
        DrawStringRed(strCIHtitle, 0, XFontStyle.BoldItalic, 10, True)
      Else
        DrawStringRed(strSAPSystem, 0, XFontStyle.BoldItalic, 10, True)
      End If
      intY += 10
      DrawStringNavy("Software: " & strLifespanVersion, intX, XFontStyle.Bold, 8, False)
      ' The page number is placed 30 points in from the right text edge, on the same row as the
      ' software version.
      DrawStringNavy("Page: " & intPageNumber, intX2 - 30, , 8, False)
      intY += 10
      objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Black), 0.5)
      objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
      intY += (10 / 3)
      If intType = sapOutputType.altazoOutputType_Summary Or intType = sapOutputType.altazoOutputType_AnalysisCO2 Then
        ' VB treats Nothing as an empty string in this comparison, so both a null and an empty
        ' dataset name skip the row.
        If strCIHdataSet <> Nothing Then
          DrawString("Dataset Type : " & strCIHdataSet, intX, XFontStyle.Regular, 8, False)
        End If
      ElseIf intType = sapOutputType.altazoOutputType_PropertyList Or intType = sapOutputType.altazoOutputType_ErrorList Then
        ' For the list reports, the second header row becomes column titles instead of address and
        ' date. "Selected" over aCol(10) appears only on the property list when
        ' fCIHdwellingsSelected is set.
        DrawString("UPRN", intX, XFontStyle.Regular, 8, False)
      Else
        DrawString("Property Address: " & strAddress, intX, XFontStyle.Regular, 8, False)
      End If
      If intType = sapOutputType.altazoOutputType_Summary Or intType = sapOutputType.altazoOutputType_AnalysisCO2 Then
        DrawString("Assessment Date: " & objSurveyDate, intX2 - 108, , 8, False)
      ElseIf intType = sapOutputType.altazoOutputType_PropertyList Or intType = sapOutputType.altazoOutputType_ErrorList Then
        DrawString("Property Address", aCol(2), , 8, False)
        If intType = sapOutputType.altazoOutputType_PropertyList And fCIHdwellingsSelected = True Then
          DrawString("Selected", aCol(10), , 8, False)
        End If
      Else
        DrawString("Assessment Date: " & objSurveyDate, intX2 - 108, , 8, False)
      End If
      intY += 10
      objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Black), 0.5)
      objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
      intY += (15 / 3)
      objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gray), dblBoxLineWidth)
      ' A gray vertical rule at aCol(2) - 3 runs from 10 points below the header to 5 points past
      ' intBottom. It divides the labels in aCol(1) from the values for the whole page body.
      objGFX.DrawLine(objXPen, New Point(aCol(2) - 3, intY + 10), New Point(aCol(2) - 3, intBottom + 5))
      ' NewLine calls PageHandler again, but intY is now far above intBottom, so that call does
      ' nothing. fNewPage then tells NewPage that a fresh page is already open.
      NewLine()
      fNewPage = True
    End If
  End Sub

  ''' <summary>
  ''' Searches the calling assembly's manifest resource names by suffix. The loop does not stop, so
  ''' with several matches the last one listed wins. With no match it reports through InfoMessage
  ''' and returns Nothing. PageHandler disposes the stream it opens here with Using.
  ''' </summary>
  Private Function GetManifestResourceStream(ByVal strNameEndsWith As String) As System.IO.Stream
    Dim objAssembly As Assembly = Assembly.GetCallingAssembly()
    Dim arrNames As String() = objAssembly.GetManifestResourceNames()
    Dim objStream As System.IO.Stream = Nothing
    For Each strName As String In arrNames
      If strName.EndsWith(strNameEndsWith) Then
        objStream = objAssembly.GetManifestResourceStream(strName)
      End If
    Next
    If IsNull(objStream) Then
      InfoMessage("Could not locate Embedded Resource ending with '" & strNameEndsWith & "'")
    End If
    Return objStream
  End Function


  ''' <summary>
  ''' Draws a separator: a third-of-a-line gap, a thin silver rule across the full text width, then
  ''' another gap. Either NewLine can break the page, so the rule may land just under a new header.
  ''' </summary>
  Private Sub DrawLine()
    ' Draws A Line
    NewLine()
    objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Silver), 0.5)
    objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
    NewLine()
  End Sub

  ''' <summary>
  ''' Same spacing as DrawLine, but with a 2.5-point gray rule for a stronger divider.
  ''' </summary>
  Private Sub DrawThickLine()
    ' Draws A Thick Horizontal Line
    NewLine()
    objXPen = New XPen(XColor.FromKnownColor(XKnownColor.Gray), 2.5)
    objGFX.DrawLine(objXPen, New Point(intX, intY), New Point(intX2, intY))
    NewLine()
  End Sub

  ''' <summary>
  ''' Heading row for monthly tables: abbreviated month names from MonthName(i, True) in the current
  ''' culture fill aCol(2) to aCol(13), with an optional summary title in aCol(14). objFont is bold
  ''' only for this row. The row's 10-point advance does not call PageHandler; the next row's helper
  ''' does.
  ''' </summary>
  Private Sub DrawMonthlyHeadings(Optional fShowSummary As Boolean = False, Optional strSummaryTitle As String = "Total")
    objFont = New XFont(strFontName, 8, XFontStyle.Bold)
    For intMonth = 1 To 12
      strMonth = MonthName(intMonth, True)
      DrawString(strMonth, aCol(intMonth + 1), , 8, False)
    Next
    If fShowSummary Then
      DrawString(strSummaryTitle, aCol(14), , 8, False)
    End If
    objFont = New XFont(strFontName, 8, XFontStyle.Regular)
    intY += 10
  End Sub

  ''' <summary>
  ''' Months 1 to 12 read aMonthlyValues(0) to (11), so the array needs at least 12 entries. The
  ''' annual total is drawn only when a field number is also given, and -9999999 means "no total".
  ''' Example: ("Gains", a, "5", 1234.56789) puts 1234.5679 in aCol(14) and "(5)" in aCol(15), then
  ''' DrawStringYBlue ends the row.
  ''' </summary>
  Private Sub DrawMonthlyValues(strLabel As String, aMonthlyValues() As Double, Optional strSAPFieldNumber As String = Nothing, Optional dblAnnualTotal As Double = -9999999)
    DrawString(strLabel, aCol(1), , 8, False)
    For intMonth = 1 To 12
      DrawString(RoundSAP(aMonthlyValues(intMonth - 1)), aCol(intMonth + 1), , 8, False)
    Next
    If strSAPFieldNumber <> Nothing Then
      If dblAnnualTotal <> -9999999 Then
        DrawString(RoundSAP(dblAnnualTotal), aCol(14), , 8, False)
      End If
      DrawStringYBlue("(" & strSAPFieldNumber & ")", aCol(15))
    Else
      intY += 10
      PageHandler()
    End If
  End Sub

  ''' <summary>
  ''' Integer form of DrawMonthlyValues, with no rounding. An Integer compared with Nothing is
  ''' compared with 0, so a real annual total of 0 is not printed, the same as leaving it out.
  ''' </summary>
  Private Sub DrawMonthlyValuesInt(strLabel As String, aMonthlyValues() As Integer, Optional strSAPFieldNumber As String = Nothing, Optional intAnnualTotal As Integer = 0)
    DrawString(strLabel, aCol(1), , 8, False)
    For intMonth = 1 To 12
      DrawString(aMonthlyValues(intMonth - 1), aCol(intMonth + 1), , 8, False)
    Next
    If strSAPFieldNumber <> Nothing Then
      If intAnnualTotal <> Nothing Then
        DrawString(intAnnualTotal, aCol(14), , 8, False)
      End If
      DrawStringYBlue("(" & strSAPFieldNumber & ")", aCol(15))
    Else
      intY += 10
      PageHandler()
    End If
  End Sub

  ''' <summary>
  ''' Row layout shared by the DrawValueC* and DrawStringC2 helpers: label at aCol(1), value at
  ''' aCol(n) and, when given, "(field)" in blue at aCol(n+1). Whichever branch runs, the Y call
  ''' that ends the row moves intY down 10 points and checks for a page break.
  ''' </summary>
  Private Sub DrawValueC2(ByVal strLabel As String, dblValue As Double, Optional ByVal strSAPFieldNumber As String = Nothing)
    ' Draw a value in column 2 with the optional SAP Field Number in column 3
    DrawString(strLabel, aCol(1), XFontStyle.Regular, 8, False)
    If strSAPFieldNumber <> Nothing Then
      DrawString(RoundSAP(dblValue), aCol(2), , 8, False)
      DrawStringYBlue("(" & strSAPFieldNumber & ")", aCol(3))
    Else
      DrawStringY(RoundSAP(dblValue), aCol(2))
    End If
  End Sub

  ''' <summary>
  ''' Like DrawValueC2, but the text is printed as given, without RoundSAP.
  ''' </summary>
  Private Sub DrawStringC2(ByVal strLabel As String, strValue As String, Optional ByVal strSAPFieldNumber As String = Nothing)
    ' Draw a value in column 2 with the optional SAP Field Number in column 3
    DrawString(strLabel, aCol(1), XFontStyle.Regular, 8, False)
    If strSAPFieldNumber <> Nothing Then
      DrawString(strValue, aCol(2), , 8, False)
      DrawStringYBlue("(" & strSAPFieldNumber & ")", aCol(3))
    Else
      DrawStringY(strValue, aCol(2))
    End If
  End Sub

  ''' <summary>
  ''' DrawValueC2 layout shifted to aCol(4) and aCol(5), leaving aCol(2) and aCol(3) empty on this
  ''' row.
  ''' </summary>
  Private Sub DrawValueC4(ByVal strLabel As String, dblValue As Double, Optional ByVal strSAPFieldNumber As String = Nothing)
    ' Draw a value in column 4 with the optional SAP Field Number in column 5
    DrawString(strLabel, aCol(1), XFontStyle.Regular, 8, False)
    If strSAPFieldNumber <> Nothing Then
      DrawString(RoundSAP(dblValue), aCol(4), , 8, False)
      DrawStringYBlue("(" & strSAPFieldNumber & ")", aCol(5))
    Else
      DrawStringY(RoundSAP(dblValue), aCol(4))
    End If
  End Sub


  ''' <summary>
  ''' Same layout with the value in aCol(6) and the field number in aCol(7).
  ''' </summary>
  Private Sub DrawValueC6(ByVal strLabel As String, dblValue As Double, Optional ByVal strSAPFieldNumber As String = Nothing)
    ' Draw a value in column 6 with the optional SAP Field Number in column 7
    DrawString(strLabel, aCol(1), XFontStyle.Regular, 8, False)
    If strSAPFieldNumber <> Nothing Then
      DrawString(RoundSAP(dblValue), aCol(6), , 8, False)
      DrawStringYBlue("(" & strSAPFieldNumber & ")", aCol(7))
    Else
      DrawStringY(RoundSAP(dblValue), aCol(6))
    End If
  End Sub

  ''' <summary>
  ''' Puts a single value in the monthly tables' total column, aCol(14), with its field number in
  ''' aCol(15).
  ''' </summary>
  Private Sub DrawValueC14(ByVal strLabel As String, dblValue As Double, Optional ByVal strSAPFieldNumber As String = Nothing)
    ' Draw a value in column 14 with the optional SAP Field Number in column 15
    DrawString(strLabel, aCol(1), XFontStyle.Regular, 8, False)
    If strSAPFieldNumber <> Nothing Then
      DrawString(RoundSAP(dblValue), aCol(14), , 8, False)
      DrawStringYBlue("(" & strSAPFieldNumber & ")", aCol(15))
    Else
      DrawStringY(RoundSAP(dblValue), aCol(14))
    End If
  End Sub

  ''' <summary>
  ''' Value one column further right than DrawValueC14, with the field number in aCol(16).
  ''' </summary>
  Private Sub DrawValueC15(ByVal strLabel As String, dblValue As Double, Optional ByVal strSAPFieldNumber As String = Nothing)
    ' Draw a value in column 15 with the optional SAP Field Number in column 16
    DrawString(strLabel, aCol(1), XFontStyle.Regular, 8, False)
    If strSAPFieldNumber <> Nothing Then
      DrawString(RoundSAP(dblValue), aCol(15), , 8, False)
      DrawStringYBlue("(" & strSAPFieldNumber & ")", aCol(16))
    Else
      DrawStringY(RoundSAP(dblValue), aCol(15))
    End If
  End Sub

  ''' <summary>
  ''' The intX parameter shadows the class field intX, so the text goes at the passed column while
  ''' PageHandler still resets the field to the left margin. The Y variants end a row: they draw,
  ''' step down 10 points and let PageHandler break the page.
  ''' </summary>
  Private Sub DrawStringY(strText As String, intX As Integer, Optional intFontStyle As XFontStyle = -1, Optional dblFontSize As Double = 8, Optional fTopCenter As Boolean = False)
    ' Draws the string at intX and then jumps to the next line and adjusts margin
    DrawString(strText, intX, intFontStyle, dblFontSize, fTopCenter)
    intY += 10
    PageHandler()
  End Sub

  Private Sub DrawStringYNavy(strText As String, intX As Integer, Optional intFontStyle As XFontStyle = -1, Optional dblFontSize As Double = 8, Optional fTopCenter As Boolean = False)
    ' Draws the string at intX and then jumps to the next line and adjusts margin
    DrawStringNavy(strText, intX, intFontStyle, dblFontSize, fTopCenter)
    intY += 10
    PageHandler()
  End Sub

  Private Sub DrawStringYGreen(strText As String, intX As Integer, Optional intFontStyle As XFontStyle = -1, Optional dblFontSize As Double = 8, Optional fTopCenter As Boolean = False)
    ' Draws the string at intX and then jumps to the next line and adjusts margin
    DrawStringGreen(strText, intX, intFontStyle, dblFontSize, fTopCenter)
    intY += 10
    PageHandler()
  End Sub

  ''' <summary>
  ''' The field-number branches of the row helpers end their rows through this blue variant.
  ''' </summary>
  Private Sub DrawStringYBlue(strText As String, intX As Integer, Optional intFontStyle As XFontStyle = -1, Optional dblFontSize As Double = 8, Optional fTopCenter As Boolean = False)
    ' Draws the string at intX and then jumps to the next line and adjusts margin
    DrawStringBlue(strText, intX, intFontStyle, dblFontSize, fTopCenter)
    intY += 10
    PageHandler()
  End Sub

  Private Sub DrawStringYRed(strText As String, intX As Integer, Optional intFontStyle As XFontStyle = -1, Optional dblFontSize As Double = 8, Optional fTopCenter As Boolean = False)
    ' Draws the string at intX and then jumps to the next line and adjusts margin
    DrawStringRed(strText, intX, intFontStyle, dblFontSize, fTopCenter)
    intY += 10
    PageHandler()
  End Sub

  ''' <summary>
  ''' Steps a third of a 10-point row, so three calls equal one row. Each call may start a new page.
  ''' </summary>
  Private Sub NewLine()
    ' Forces a new line in the document replicating a carriage return
    intY += 10 / 3
    PageHandler()
  End Sub

  Private Sub NewPage()
    ' Forces a new page in the document
    If fNewPage = False Then
      intY = intBottom
      PageHandler()
    End If
  End Sub

  ''' <summary>
  ''' Rounds to 4 decimals, sending halfway values away from zero instead of using .NET's default
  ''' banker's rounding. For example, 1.23456 becomes 1.2346 and -1.23456 becomes -1.2346. Every
  ''' Double cell drawn by the helpers above passes through this.
  ''' </summary>
  Private Function RoundSAP(dblValue As Double) As Double
    Return Math.Round(dblValue, 4, MidpointRounding.AwayFromZero)
  End Function

End Class
