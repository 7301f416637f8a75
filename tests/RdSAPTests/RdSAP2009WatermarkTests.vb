Public Class RdSAP2009WatermarkTests

    ' RdSAP2009EPCHelper.WaterMarkPDF on a two-property run's EPCs, from the line after its SetLicense.
    <Fact>
    Public Sub WaterMark_StampsDraftOnEveryPageOfTheEpc()
        Dim folder As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "watermark-" & Guid.NewGuid().ToString("N"))
        System.IO.Directory.CreateDirectory(folder)
        Try
            For Each address As String In {"1 Mill Lane", "2 Castle Street"}
                Dim im As New SAP2009Calculations.SAP2009Improvements
                im.Current_SAPrating = 57 : im.Potential_SAPrating = 74 : im.Current_EIrating = 50 : im.Potential_EIrating = 70
                Dim project As New SAP2009Calculations.SAP2009Project
                project.Address1 = address : project.PostCode = "YO1 1AA"
                Dim PDFStream As System.IO.Stream = New RdSAP2009EPC(Nothing, im, Nothing, Nothing, Nothing, project, Nothing, Nothing, Nothing, Nothing, Nothing, {"Addendum text"}, "0000-0000-0000-0000-0000", "No related party").GenerateReport()
                PDFStream.Position = 0

                Dim stamp As New Aspose.Pdf.Kit.Stamp
                stamp.Rotation = 30
                stamp.SetOrigin(100, 350)
                stamp.BindLogo(New Aspose.Pdf.Kit.FormattedText("DRAFT", System.Drawing.Color.FromArgb(206, 206, 206), "Arial", Aspose.Pdf.Kit.EncodingType.Winansi, False, 99))
                Dim ms As New System.IO.MemoryStream
                Dim pdfFileStamp As Aspose.Pdf.Kit.PdfFileStamp = New Aspose.Pdf.Kit.PdfFileStamp(PDFStream, ms)
                pdfFileStamp.AddStamp(stamp)
                pdfFileStamp.Close()
                ms.Position = 0
                Dim file As String = System.IO.Path.Combine(folder, RdSAP2009EPCHelper.RemoveIllegalCharacters(address) & ".pdf")
                RdSAP2009EPCHelper.StreamToFile(ms, file)

                Dim doc = PdfSharpCore.Pdf.IO.PdfReader.Open(file, PdfSharpCore.Pdf.IO.PdfDocumentOpenMode.Modify)
                Dim pages = doc.Pages.Cast(Of PdfSharpCore.Pdf.PdfPage)().Select(Function(p) System.Text.Encoding.ASCII.GetString(p.Contents.CreateSingleContent().Stream.UnfilteredValue)).ToList()
                Assert.Equal(3, pages.Count)
                ' The stamp: grey, size 99, turned 30 degrees at (100, 350) from the lower left of the A4 page.
                Assert.All(pages, Sub(c) Assert.Matches("0\.8660254 0\.5 -0\.5 0\.8660254 100 492 cm\nBT\n0\.808 0\.808 0\.808 rg\n/GS\d+ gs\n/F\d+ 99 Tf\n\S+ \S+ Td " & Glyphs("DRAFT") & " Tj\nET", c))
            Next
        Finally
            System.IO.Directory.Delete(folder, True)
        End Try
    End Sub

    ' Text as the page's font writes it (glyph numbers of the TrueType font's standard order).
    Private Shared Function Glyphs(ByVal text As String) As String
        Return "<" & String.Concat(text.Select(Function(c) If(c = " "c, 3, AscW(c) - 29).ToString("X4"))) & ">"
    End Function

End Class
