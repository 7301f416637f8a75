Option Compare Text
Option Explicit On

Imports System.Runtime.CompilerServices

Partial Public Class SAP2009Outputs
    Inherits SAP2009Calculations

    ''' <summary>
    ''' Draws text with its top-left corner at (intX, intY) without moving down a line. A font style
    ''' of -1 keeps the style of the current font. With fTopCenter the text is centred across the page.
    ''' </summary>
    Private Sub DrawString(ByVal strText As String, ByVal intX As Integer, Optional ByVal intFontStyle As XFontStyle = -1, Optional ByVal dblFontSize As Double = 8, Optional ByVal fTopCenter As Boolean = False)
        DrawStringColour(strText, intX, intFontStyle, dblFontSize, fTopCenter, XColors.Black)
    End Sub

    Private Sub DrawStringRed(ByVal strText As String, ByVal intX As Integer, Optional ByVal intFontStyle As XFontStyle = -1, Optional ByVal dblFontSize As Double = 8, Optional ByVal fTopCenter As Boolean = False)
        DrawStringColour(strText, intX, intFontStyle, dblFontSize, fTopCenter, XColors.Red)
    End Sub

    Private Sub DrawStringBlue(ByVal strText As String, ByVal intX As Integer, Optional ByVal intFontStyle As XFontStyle = -1, Optional ByVal dblFontSize As Double = 8, Optional ByVal fTopCenter As Boolean = False)
        DrawStringColour(strText, intX, intFontStyle, dblFontSize, fTopCenter, XColors.Blue)
    End Sub

    Private Sub DrawStringNavy(ByVal strText As String, ByVal intX As Integer, Optional ByVal intFontStyle As XFontStyle = -1, Optional ByVal dblFontSize As Double = 8, Optional ByVal fTopCenter As Boolean = False)
        DrawStringColour(strText, intX, intFontStyle, dblFontSize, fTopCenter, XColors.Navy)
    End Sub

    Private Sub DrawStringGreen(ByVal strText As String, ByVal intX As Integer, Optional ByVal intFontStyle As XFontStyle = -1, Optional ByVal dblFontSize As Double = 8, Optional ByVal fTopCenter As Boolean = False)
        DrawStringColour(strText, intX, intFontStyle, dblFontSize, fTopCenter, XColors.Green)
    End Sub

    Private Sub DrawStringPurple(ByVal strText As String, ByVal intX As Integer, Optional ByVal intFontStyle As XFontStyle = -1, Optional ByVal dblFontSize As Double = 8, Optional ByVal fTopCenter As Boolean = False)
        DrawStringColour(strText, intX, intFontStyle, dblFontSize, fTopCenter, XColors.Purple)
    End Sub

    Private Sub DrawStringColour(ByVal strText As String, ByVal intX As Integer, ByVal intFontStyle As XFontStyle, ByVal dblFontSize As Double, ByVal fTopCenter As Boolean, ByVal objColour As XColor)
        If objGFX Is Nothing Then Exit Sub
        Dim intStyle As XFontStyle = intFontStyle
        If CInt(intFontStyle) = -1 Then intStyle = If(objFont Is Nothing, XFontStyle.Regular, objFont.Style)
        Dim objTextFont As New XFont(strFontName, dblFontSize, intStyle)
        Dim objBrush As New XSolidBrush(objColour)
        If fTopCenter Then
            objGFX.DrawString(strText & "", objTextFont, objBrush, New XRect(0, intY, objPage.Width.Point, dblFontSize), XStringFormats.TopCenter)
        Else
            objGFX.DrawString(strText & "", objTextFont, objBrush, intX, intY, XStringFormats.TopLeft)
        End If
    End Sub

    ''' <summary>A bold navy heading on its own line, with space above it.</summary>
    Private Sub DrawSectionHeading(ByVal strHeading As String)
        intY += 5
        PageHandler()
        DrawStringYNavy(strHeading, aCol(1), XFontStyle.Bold, dblSubHeaderFontSize, False)
    End Sub

    ''' <summary>The first heading of a report: larger, and followed on the same line by column titles.</summary>
    Private Sub DrawBigHeading(ByVal strHeading As String)
        DrawStringNavy(strHeading, aCol(1), XFontStyle.Bold, dblHeaderFontSize, False)
    End Sub

    ''' <summary>Blue underlined text that opens the address when clicked in the PDF, then the next line.</summary>
    Private Sub DrawWebLink(ByVal strURL As String, ByVal intX As Integer, Optional ByVal dblFontSize As Double = 8)
        If strURL = vbNullString Then
            intY += 10
            PageHandler()
            Exit Sub
        End If
        Dim objLinkFont As New XFont(strFontName, dblFontSize, XFontStyle.Underline)
        Dim objSize As XSize = objGFX.MeasureString(strURL, objLinkFont)
        objGFX.DrawString(strURL, objLinkFont, XBrushes.Blue, intX, intY, XStringFormats.TopLeft)
        Dim strLink As String = If(strURL.Contains("://"), strURL, "http://" & strURL)
        Dim objRect As XRect = objGFX.Transformer.WorldToDefaultPage(New XRect(intX, intY, objSize.Width, objSize.Height))
        objPage.AddWebLink(New PdfRectangle(objRect), strLink)
        intY += 10
        PageHandler()
    End Sub

End Class

''' <summary>The line-drawing call of the GDI build of PDFsharp, taking System.Drawing points.</summary>
Public Module XGraphicsPointExtensions
    <Extension()>
    Public Sub DrawLine(ByVal gfx As XGraphics, ByVal pen As XPen, ByVal pt1 As System.Drawing.Point, ByVal pt2 As System.Drawing.Point)
        gfx.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
    End Sub
End Module

Partial Public Class SAP2009Outputs

    ''' <summary>
    ''' Carbon tracker page of a Carbon in Homes assessment: the assessment and the measures chosen
    ''' for it, in the order A to V, each with its letter and whether it was selected.
    ''' </summary>
    Private Sub SaveALTAZO_AnalysisCO2(ByVal objDef As sCarbonInHomes_Def)
        DrawString("Assessment", aCol(1), XFontStyle.Bold, 8, False)
        DrawStringY(objDef.AssessmentName, aCol(3), CType(-1, XFontStyle), 8, False)
        DrawString("Assessment Type", aCol(1), XFontStyle.Bold, 8, False)
        DrawStringY(objDef.AssessmentType, aCol(3), CType(-1, XFontStyle), 8, False)
        If objDef.SubsetType <> vbNullString Then
            DrawString("Subset", aCol(1), XFontStyle.Bold, 8, False)
            DrawStringY(objDef.SubsetType & ": " & objDef.SubsetName, aCol(3), CType(-1, XFontStyle), 8, False)
        End If
        NewLine()
        DrawString("Letter", aCol(1), XFontStyle.Bold, 8, False)
        DrawString("Improvement Measure", aCol(2), XFontStyle.Bold, 8, False)
        DrawStringY("Selected", aCol(7), XFontStyle.Bold, 8, False)
        Dim objType As Type = objDef.GetType()
        For Each strLetter As String In "ABCDEFGHIJKLMNOPQRSTUV".ToCharArray().Select(Function(c) CStr(c))
            Dim strMeasure As String = objType.GetField(strLetter & "_Measure").GetValue(objDef)
            If strMeasure = vbNullString Then Continue For
            Dim strShown As String = objType.GetField(strLetter & "_Letter").GetValue(objDef)
            DrawString(If(strShown = vbNullString, strLetter, strShown), aCol(1), XFontStyle.Regular, 8, False)
            DrawString(strMeasure, aCol(2), XFontStyle.Regular, 8, False)
            DrawStringY(BooleanToYesNo(objType.GetField(strLetter & "_Selected").GetValue(objDef)), aCol(7), XFontStyle.Regular, 8, False)
        Next
    End Sub

End Class
