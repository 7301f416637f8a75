// Stand-in for Aspose.Pdf.Kit (paid, not served): only the members RdSAP2009 calls (a text stamp
// drawn on every page of a PDF), doing the real work through PdfSharpCore.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using PdfSharpCore.Drawing;
using PdfSharpCore.Pdf.IO;

namespace Aspose.Pdf.Kit
{
    public enum EncodingType { Winansi, Unicode }

    /// <summary>No licence file ships with the program and none can be verified here, so every call fails.</summary>
    public class License
    {
        public void SetLicense(string licenseFile)
        {
            if (!File.Exists(licenseFile)) throw new FileNotFoundException("Licence file not found.", licenseFile);
            using (var s = File.OpenRead(licenseFile)) SetLicense(s);
        }

        public void SetLicense(Stream stream)
        {
            if (stream == null) throw new ArgumentNullException("stream");
            throw new InvalidOperationException("The licence could not be verified.");
        }
    }

    public class FormattedText
    {
        public FormattedText(string text, Color color, string fontName, EncodingType encoding, bool isFontEmbedded, float fontSize)
        {
            Text = text; Color = color; FontName = fontName; FontSize = fontSize;
        }
        internal string Text, FontName;
        internal Color Color;
        internal float FontSize;
    }

    /// <summary>Text drawn from an origin (points from the page's lower-left corner), turned
    /// anticlockwise by Rotation degrees.</summary>
    public class Stamp
    {
        public float Rotation { get; set; }
        internal float X, Y;
        internal FormattedText Logo;
        public void SetOrigin(float originX, float originY) { X = originX; Y = originY; }
        public void BindLogo(FormattedText text) { Logo = text; }
    }

    public class PdfFileStamp
    {
        readonly Stream input, output;
        readonly List<Stamp> stamps = new List<Stamp>();

        public PdfFileStamp(Stream inputStream, Stream outputStream) { input = inputStream; output = outputStream; }
        public void AddStamp(Stamp stamp) { stamps.Add(stamp); }

        /// <summary>Draws the stamps on every page and writes the result to the output stream.</summary>
        public void Close()
        {
            var doc = PdfReader.Open(input, PdfDocumentOpenMode.Modify);
            foreach (PdfSharpCore.Pdf.PdfPage page in doc.Pages)
                using (var g = XGraphics.FromPdfPage(page, XGraphicsPdfPageOptions.Append))
                    foreach (var s in stamps)
                    {
                        if (s.Logo == null) continue;
                        var state = g.Save();
                        g.TranslateTransform(s.X, page.Height.Point - s.Y);
                        g.RotateTransform(-s.Rotation);
                        var font = new XFont(s.Logo.FontName, s.Logo.FontSize);
                        g.DrawString(s.Logo.Text, font, new XSolidBrush(XColor.FromArgb(s.Logo.Color.ToArgb())), 0, 0, XStringFormats.BottomLeft);
                        g.Restore(state);
                    }
            doc.Save(output, false);
        }
    }
}
