' Stand-in for Aspose.Pdf.Kit (paid, not served): the members RdSAP2009EPCHelper.WaterMarkPDF calls
' (License.SetLicense, Stamp, FormattedText, PdfFileStamp, EncodingType). Stamping is done through
' PdfSharpCore. Licensing stays as the caller has it: SetLicense needs the licence file to exist.
Option Strict Off
Option Explicit On

Namespace Global.Aspose.Pdf.Kit

    Public Enum EncodingType
        Winansi = 0
        Identity_h = 1
    End Enum

    Public Class License
        Public Sub SetLicense(ByVal strFileName As String)
            If Not System.IO.File.Exists(strFileName) Then
                Throw New System.IO.FileNotFoundException("Licence file not found", strFileName)
            End If
        End Sub
    End Class

    Public Class FormattedText
        Friend Text As String
        Friend Colour As System.Drawing.Color
        Friend FontName As String
        Friend FontSize As Double
        Public Sub New(ByVal strText As String, ByVal objColour As System.Drawing.Color, ByVal strFontName As String, ByVal intEncoding As EncodingType, ByVal fEmbedded As Boolean, ByVal dblFontSize As Double)
            Text = strText
            Colour = objColour
            FontName = strFontName
            FontSize = dblFontSize
        End Sub
    End Class

    Public Class Stamp
        Public Rotation As Double
        Friend OriginX As Double
        Friend OriginY As Double
        Friend Logo As FormattedText
        Public Sub SetOrigin(ByVal x As Double, ByVal y As Double)
            OriginX = x
            OriginY = y
        End Sub
        Public Sub BindLogo(ByVal objText As FormattedText)
            Logo = objText
        End Sub
    End Class

    ''' <summary>Reads a PDF from one stream, stamps every page and writes it to the other on Close.</summary>
    Public Class PdfFileStamp
        Private ReadOnly objInput As System.IO.Stream
        Private ReadOnly objOutput As System.IO.Stream
        Private ReadOnly objStamps As New System.Collections.Generic.List(Of Stamp)

        Public Sub New(ByVal objInputStream As System.IO.Stream, ByVal objOutputStream As System.IO.Stream)
            objInput = objInputStream
            objOutput = objOutputStream
        End Sub

        Public Sub AddStamp(ByVal objStamp As Stamp)
            objStamps.Add(objStamp)
        End Sub

        Public Sub Close()
            Dim objDoc As PdfSharpCore.Pdf.PdfDocument = PdfSharpCore.Pdf.IO.PdfReader.Open(objInput, PdfSharpCore.Pdf.IO.PdfDocumentOpenMode.Modify)
            For Each objPage As PdfSharpCore.Pdf.PdfPage In objDoc.Pages
                Using gfx As PdfSharpCore.Drawing.XGraphics = PdfSharpCore.Drawing.XGraphics.FromPdfPage(objPage, PdfSharpCore.Drawing.XGraphicsPdfPageOptions.Append)
                    For Each objStamp As Stamp In objStamps
                        If objStamp.Logo Is Nothing Then Continue For
                        Dim c As System.Drawing.Color = objStamp.Logo.Colour
                        Dim objBrush As New PdfSharpCore.Drawing.XSolidBrush(PdfSharpCore.Drawing.XColor.FromArgb(c.A, c.R, c.G, c.B))
                        Dim objFont As New PdfSharpCore.Drawing.XFont(objStamp.Logo.FontName, objStamp.Logo.FontSize)
                        ' PDF origin is bottom-left; the graphics origin is top-left.
                        Dim y As Double = objPage.Height.Point - objStamp.OriginY
                        Dim state = gfx.Save()
                        gfx.RotateAtTransform(-objStamp.Rotation, New PdfSharpCore.Drawing.XPoint(objStamp.OriginX, y))
                        gfx.DrawString(objStamp.Logo.Text, objFont, objBrush, objStamp.OriginX, y)
                        gfx.Restore(state)
                    Next
                End Using
            Next
            objDoc.Save(objOutput, False)
        End Sub
    End Class

End Namespace
