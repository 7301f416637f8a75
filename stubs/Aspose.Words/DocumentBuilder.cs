// Stand-in for Aspose.Words' DocumentBuilder and Shape (paid, not served): moves to a bookmark and
// inserts a picture or an HTML fragment there, in a real .docx through DocumentFormat.OpenXml.
using System;
using System.IO;
using System.Linq;
using System.Text;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Wordprocessing;
using Aspose.Words.Drawing;
using A = DocumentFormat.OpenXml.Drawing;
using DW = DocumentFormat.OpenXml.Drawing.Wordprocessing;
using PIC = DocumentFormat.OpenXml.Drawing.Pictures;

namespace Aspose.Words.Drawing
{
    /// <summary>An inline picture; Width and Height are in points.</summary>
    public class Shape : Node
    {
        const double EmuPerPoint = 12700;
        readonly DW.Inline inline;
        internal Shape(DW.Inline inline) { this.inline = inline; }

        public double Width
        {
            get { return inline.Extent.Cx / EmuPerPoint; }
            set { long cx = (long)(value * EmuPerPoint); inline.Extent.Cx = cx; inline.Descendants<A.Extents>().First().Cx = cx; }
        }

        public double Height
        {
            get { return inline.Extent.Cy / EmuPerPoint; }
            set { long cy = (long)(value * EmuPerPoint); inline.Extent.Cy = cy; inline.Descendants<A.Extents>().First().Cy = cy; }
        }
    }
}

namespace Aspose.Words
{
    /// <summary>Inserts at a cursor that starts at the beginning of the document.</summary>
    public class DocumentBuilder
    {
        readonly Document doc;
        OpenXmlElement after;       // insert after this element...
        Paragraph paragraph;        // ...inside this paragraph

        public DocumentBuilder(Document doc)
        {
            this.doc = doc;
            paragraph = doc.Body.Descendants<Paragraph>().FirstOrDefault() ?? doc.Body.PrependChild(new Paragraph());
            after = paragraph.ParagraphProperties;
        }

        /// <summary>Puts the cursor just after the bookmark's start; false (cursor unmoved) when there is no such bookmark.</summary>
        public bool MoveToBookmark(string bookmarkName)
        {
            var b = doc.Main.Document.Descendants<BookmarkStart>().FirstOrDefault(x => x.Name == bookmarkName);
            if (b == null) return false;
            if (b.Parent is Paragraph) { paragraph = (Paragraph)b.Parent; after = b; }
            else
            {
                paragraph = b.ElementsAfter().OfType<Paragraph>().FirstOrDefault() ?? b.InsertAfterSelf(new Paragraph());
                after = paragraph.ParagraphProperties;
            }
            return true;
        }

        void Insert(OpenXmlElement e)
        {
            if (after == null) paragraph.PrependChild(e); else after.InsertAfterSelf(e);
            after = e;
        }

        /// <summary>Inserts the picture at its natural size (pixels at the image's resolution).</summary>
        public Shape InsertImage(string fileName)
        {
            DW.Inline inline;
            Insert(ImageRun(doc, File.ReadAllBytes(fileName), out inline));
            return new Shape(inline);
        }

        /// <summary>Inserts the HTML after the cursor's paragraph as an HTML part (w:altChunk) that
        /// Word converts when it opens the file.</summary>
        public void InsertHtml(string html)
        {
            // Aspose.Words converts the HTML into nodes at the cursor and moves the cursor past
            // them. Here the cursor stays where it was, and the HTML stays unconverted in the
            // saved package.
            var part = doc.Main.AddAlternativeFormatImportPart(AlternativeFormatImportPartType.Html);
            using (var s = new MemoryStream(Encoding.UTF8.GetBytes("<html><head><meta charset=\"utf-8\"></head><body>" + html + "</body></html>")))
                part.FeedData(s);
            paragraph.InsertAfterSelf(new AltChunk { Id = doc.Main.GetIdOfPart(part) });
        }

        internal static Run ImageRun(Document doc, byte[] bytes, out DW.Inline inline)
        {
            long cx, cy;
            ImagePartType type;
            using (var img = System.Drawing.Image.FromStream(new MemoryStream(bytes)))
            {
                cx = (long)(img.Width * 914400L / (img.HorizontalResolution > 0 ? img.HorizontalResolution : 96));
                cy = (long)(img.Height * 914400L / (img.VerticalResolution > 0 ? img.VerticalResolution : 96));
                var f = img.RawFormat;
                // Formats other than PNG, GIF and BMP are stored as a JPEG part whatever their
                // real encoding, while Aspose.Words keeps the image's own format.
                type = f.Equals(System.Drawing.Imaging.ImageFormat.Png) ? ImagePartType.Png : f.Equals(System.Drawing.Imaging.ImageFormat.Gif) ? ImagePartType.Gif
                     : f.Equals(System.Drawing.Imaging.ImageFormat.Bmp) ? ImagePartType.Bmp : ImagePartType.Jpeg;
            }
            var part = doc.Main.AddImagePart(type);
            using (var s = new MemoryStream(bytes)) part.FeedData(s);
            string id = doc.Main.GetIdOfPart(part);
            inline = new DW.Inline(
                new DW.Extent { Cx = cx, Cy = cy },
                new DW.EffectExtent { LeftEdge = 0L, TopEdge = 0L, RightEdge = 0L, BottomEdge = 0L },
                new DW.DocProperties { Id = 1U, Name = "Picture " + id },
                new DW.NonVisualGraphicFrameDrawingProperties(new A.GraphicFrameLocks { NoChangeAspect = true }),
                new A.Graphic(new A.GraphicData(
                    new PIC.Picture(
                        new PIC.NonVisualPictureProperties(new PIC.NonVisualDrawingProperties { Id = 0U, Name = id }, new PIC.NonVisualPictureDrawingProperties()),
                        new PIC.BlipFill(new A.Blip { Embed = id }, new A.Stretch(new A.FillRectangle())),
                        new PIC.ShapeProperties(new A.Transform2D(new A.Offset { X = 0L, Y = 0L }, new A.Extents { Cx = cx, Cy = cy }), new A.PresetGeometry(new A.AdjustValueList()) { Preset = A.ShapeTypeValues.Rectangle })))
                    { Uri = "http://schemas.openxmlformats.org/drawingml/2006/picture" }))
            { DistanceFromTop = 0U, DistanceFromBottom = 0U, DistanceFromLeft = 0U, DistanceFromRight = 0U };
            return new Run(new DocumentFormat.OpenXml.Wordprocessing.Drawing(inline));
        }
    }
}
