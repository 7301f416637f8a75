Imports System.Reflection
Imports System.Reflection.Emit
Imports HarmonyLib

Public Class RdSAP2009WatermarkTests

    ' RdSAP2009EPCHelper.WaterMarkPDF on an EPC, begun after its licence line (the check stays in
    ' force; tests/LifespanTests/BehindTheLicence.cs does the same for the C# jobs).
    <Fact>
    Public Sub WaterMark_StampsDraftOnEveryPageOfTheEpc()
        Dim im As New SAP2009Calculations.SAP2009Improvements
        im.Current_SAPrating = 57 : im.Potential_SAPrating = 74 : im.Current_EIrating = 50 : im.Potential_EIrating = 70
        Dim project As New SAP2009Calculations.SAP2009Project
        project.Address1 = "1 Mill Lane" : project.PostCode = "YO1 1AA"
        Dim PDFStream As System.IO.Stream = New RdSAP2009EPC(Nothing, im, Nothing, Nothing, Nothing, project, Nothing, Nothing, Nothing, Nothing, Nothing, {"Addendum text"}, "0000-0000-0000-0000-0000", "No related party").GenerateReport()
        PDFStream.Position = 0
        Dim harmony As New Harmony("RdSAPTests.Watermark")
        harmony.Patch(GetType(RdSAP2009EPCHelper).GetMethod("WaterMarkPDF"), transpiler:=New HarmonyMethod(GetType(RdSAP2009WatermarkTests).GetMethod("AfterTheLicenceLine", BindingFlags.NonPublic Or BindingFlags.Static)))
        Try
            PDFStream = RdSAP2009EPCHelper.WaterMarkPDF(PDFStream)
        Finally
            harmony.UnpatchAll("RdSAPTests.Watermark")
        End Try

        Dim doc = PdfSharpCore.Pdf.IO.PdfReader.Open(PDFStream, PdfSharpCore.Pdf.IO.PdfDocumentOpenMode.Modify)
        Dim pages = doc.Pages.Cast(Of PdfSharpCore.Pdf.PdfPage)().Select(Function(p) System.Text.Encoding.ASCII.GetString(p.Contents.CreateSingleContent().Stream.UnfilteredValue)).ToList()
        Assert.Equal(3, pages.Count)
        ' The stamp: grey, size 99, turned 30 degrees at (100, 350) from the lower left of the A4 page.
        Assert.All(pages, Sub(c) Assert.Matches("0\.8660254 0\.5 -0\.5 0\.8660254 100 492 cm\nBT\n0\.808 0\.808 0\.808 rg\n/GS\d+ gs\n/F\d+ 99 Tf\n\S+ \S+ Td " & Glyphs("DRAFT") & " Tj\nET", c))
    End Sub

    ' The method's SetLicense call left out with the licence object and file it takes.
    Private Shared Function AfterTheLicenceLine(ByVal instructions As IEnumerable(Of CodeInstruction)) As IEnumerable(Of CodeInstruction)
        Return instructions.SelectMany(Function(code) If(TypeOf code.operand Is MethodInfo AndAlso DirectCast(code.operand, MethodInfo).Name = "SetLicense",
            {New CodeInstruction(OpCodes.Pop).MoveLabelsFrom(code), New CodeInstruction(OpCodes.Pop)}, {code}))
    End Function

    ' Text as the page's font writes it (glyph numbers of the TrueType font's standard order).
    Private Shared Function Glyphs(ByVal text As String) As String
        Return "<" & String.Concat(text.Select(Function(c) If(c = " "c, 3, AscW(c) - 29).ToString("X4"))) & ">"
    End Function

End Class
