// Stand-in for Aspose.Words' other save formats (paid, not served): writes the body of a .docx as
// plain text, simple HTML (pictures embedded), simple RTF, or a text-only PDF through PdfSharpCore.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Wordprocessing;
using PdfSharpCore.Drawing;

namespace Aspose.Words
{
    /// <summary>
    /// Aspose.Words carries a document's character formatting (bold, fonts, colours), headers,
    /// footers and page layout into its HTML, RTF and PDF output; every format here is rebuilt from
    /// the body alone, so all of that is lost, and RTF and PDF also drop pictures.
    /// </summary>
    static class Export
    {
        /// <summary>The blocks of the body in order: a paragraph's text, a table as rows of cell texts, or an HTML chunk.</summary>
        static IEnumerable<object> Blocks(Document doc, OpenXmlElement container)
        {
            foreach (var e in container.ChildElements)
            {
                if (e is Paragraph) yield return Text(e);
                else if (e is Table) yield return e.Elements<TableRow>().Select(r => r.Elements<TableCell>().Select(c => string.Join("\n", c.Elements<Paragraph>().Select(Text))).ToArray()).ToList();
                else if (e is AltChunk) yield return new Html { Source = Chunk(doc, (AltChunk)e) };
                else if (e is SdtBlock) foreach (var b in Blocks(doc, e.Descendants<SdtContentBlock>().First())) yield return b;
            }
        }

        class Html { public string Source; }

        static string Chunk(Document doc, AltChunk chunk)
        {
            var part = doc.Main.GetPartById(chunk.Id);
            using (var r = new StreamReader(part.GetStream())) return r.ReadToEnd();
        }

        static string Text(OpenXmlElement p)
        {
            var sb = new StringBuilder();
            foreach (var x in p.Descendants())
            {
                if (x is Text) sb.Append(((Text)x).Text);
                else if (x is TabChar) sb.Append('\t');
                else if (x is Break || x is CarriageReturn) sb.Append('\n');
            }
            return sb.ToString();
        }

        static string Plain(string html)
        {
            string body = Regex.Replace(html, @"<(head|style|script)[^>]*>.*?</\1>", "", RegexOptions.Singleline | RegexOptions.IgnoreCase);
            body = Regex.Replace(body, @"<(br|/p|/tr|/div|/h\d)[^>]*>", "\n", RegexOptions.IgnoreCase);
            body = Regex.Replace(body, @"</t[dh]>", "\t", RegexOptions.IgnoreCase);
            return WebUtility.HtmlDecode(Regex.Replace(body, "<[^>]*>", "")).Trim();
        }

        static IEnumerable<string> Lines(Document doc)
        {
            foreach (var b in Blocks(doc, doc.Body))
            {
                if (b is string) yield return (string)b;
                else if (b is Html) yield return Plain(((Html)b).Source);
                else foreach (var row in (List<string[]>)b) yield return string.Join("\t", row.Select(c => c.Replace("\n", " ")));
            }
        }

        public static string ToText(Document doc) { return string.Join("\r\n", Lines(doc)) + "\r\n"; }

        public static string ToHtml(Document doc)
        {
            var sb = new StringBuilder("<!DOCTYPE html>\n<html><head><meta charset=\"utf-8\"></head><body>\n");
            // Only direct children of the body are walked here, so content controls (SdtBlock),
            // which Blocks opens for the text, RTF and PDF output, are left out of the HTML,
            // whereas Aspose.Words exports their content.
            foreach (var e in doc.Body.ChildElements)
            {
                if (e is Paragraph) sb.Append("<p>").Append(HtmlRuns(doc, e)).Append("</p>\n");
                else if (e is Table)
                {
                    sb.Append("<table border=\"1\" cellspacing=\"0\">\n");
                    foreach (var r in e.Elements<TableRow>())
                        sb.Append("<tr>").Append(string.Concat(r.Elements<TableCell>().Select(c => "<td>" + string.Join("<br/>", c.Elements<Paragraph>().Select(p => HtmlRuns(doc, p))) + "</td>"))).Append("</tr>\n");
                    sb.Append("</table>\n");
                }
                else if (e is AltChunk) sb.Append(Regex.Replace(Chunk(doc, (AltChunk)e), @"^.*<body[^>]*>|</body>.*$", "", RegexOptions.Singleline | RegexOptions.IgnoreCase)).Append('\n');
            }
            return sb.Append("</body></html>\n").ToString();
        }

        static string HtmlRuns(Document doc, OpenXmlElement p)
        {
            var sb = new StringBuilder();
            foreach (var x in p.Descendants())
            {
                if (x is Text) sb.Append(WebUtility.HtmlEncode(((Text)x).Text));
                else if (x is Break) sb.Append("<br/>");
                else if (x is DocumentFormat.OpenXml.Drawing.Blip)
                {
                    var part = doc.Main.GetPartById(((DocumentFormat.OpenXml.Drawing.Blip)x).Embed) as ImagePart;
                    var ext = x.Ancestors<DocumentFormat.OpenXml.Drawing.Wordprocessing.Inline>().FirstOrDefault()?.Extent;
                    if (part == null) continue;
                    using (var s = part.GetStream()) using (var ms = new MemoryStream()) { s.CopyTo(ms); sb.AppendFormat("<img src=\"data:{0};base64,{1}\"{2}/>", part.ContentType, Convert.ToBase64String(ms.ToArray()), ext == null ? "" : string.Format(" width=\"{0}\" height=\"{1}\"", ext.Cx / 9525, ext.Cy / 9525)); }
                }
            }
            return sb.ToString();
        }

        public static string ToRtf(Document doc)
        {
            var sb = new StringBuilder(@"{\rtf1\ansi\deff0{\fonttbl{\f0 Arial;}}\fs20" + "\n");
            foreach (var line in Lines(doc))
            {
                foreach (char c in line)
                {
                    if (c == '\\' || c == '{' || c == '}') sb.Append('\\').Append(c);
                    else if (c == '\t') sb.Append(@"\tab ");
                    else if (c == '\n') sb.Append(@"\line ");
                    else if (c > 127) sb.Append(@"\u").Append((int)(short)c).Append('?');
                    else sb.Append(c);
                }
                sb.Append("\\par\n");
            }
            return sb.Append("}\n").ToString();
        }

        /// <summary>The text of the document flowed onto A4 pages (pictures and layout are not drawn).</summary>
        public static void ToPdf(Document doc, string fileName)
        {
            var pdf = new PdfSharpCore.Pdf.PdfDocument();
            var font = new XFont("Arial", 10);
            const double margin = 50;
            PdfSharpCore.Pdf.PdfPage page = null;
            XGraphics g = null;
            double y = 0;
            foreach (var line in Lines(doc).SelectMany(l => l.Split('\n')))
            {
                var words = line.Replace('\t', ' ').Split(' ');
                var current = "";
                var wrapped = new List<string>();
                foreach (var w in words)
                {
                    string next = current.Length == 0 ? w : current + " " + w;
                    if (current.Length > 0 && (g ?? XGraphics.CreateMeasureContext(new XSize(600, 800), XGraphicsUnit.Point, XPageDirection.Downwards)).MeasureString(next, font).Width > 595 - 2 * margin) { wrapped.Add(current); current = w; }
                    else current = next;
                }
                wrapped.Add(current);
                foreach (var text in wrapped)
                {
                    if (page == null || y > page.Height.Point - margin)
                    {
                        if (g != null) g.Dispose();
                        page = pdf.AddPage();
                        page.Size = PdfSharpCore.PageSize.A4;
                        g = XGraphics.FromPdfPage(page);
                        y = margin;
                    }
                    g.DrawString(text, font, XBrushes.Black, margin, y, XStringFormats.TopLeft);
                    y += font.GetHeight() * 1.2;
                }
            }
            if (page == null) pdf.AddPage();
            if (g != null) g.Dispose();
            pdf.Save(fileName);
        }
    }
}
