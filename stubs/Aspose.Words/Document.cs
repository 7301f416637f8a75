// Stand-in for Aspose.Words (paid, not served): only the members Lifespan calls. A Document is a
// real .docx package held in memory and edited through DocumentFormat.OpenXml, known by its content
// whatever the file is named (the Home Finder template is named .doc); it saves as .docx
// (also for SaveFormat.Doc), plain text, HTML, RTF, or a text-only PDF through PdfSharpCore.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using DocumentFormat.OpenXml.Wordprocessing;
using Aspose.Words.Reporting;

namespace Aspose.Words
{
    public enum SaveFormat { Doc, Docx, Rtf, Html, Text, Pdf }

    /// <summary>No licence file ships with the program and none can be verified here, so every call fails.</summary>
    public class License
    {
        public void SetLicense(Stream stream)
        {
            if (stream == null) throw new ArgumentNullException("stream");
            throw new InvalidOperationException("The licence could not be verified.");
        }

        public void SetLicense(string licenseName)
        {
            if (!File.Exists(licenseName)) throw new FileNotFoundException("Licence file not found.", licenseName);
            using (var s = File.OpenRead(licenseName)) SetLicense(s);
        }
    }

    public abstract class Node { }

    /// <summary>A detached copy of one section: its body elements and its section properties.</summary>
    public class Section : Node
    {
        internal Document Owner;
        internal List<OpenXmlElement> Content = new List<OpenXmlElement>();
        internal SectionProperties Properties;
    }

    public class SectionCollection
    {
        readonly Document doc;
        internal SectionCollection(Document doc) { this.doc = doc; }

        List<Section> Read()
        {
            var result = new List<Section>();
            var current = new Section { Owner = doc };
            foreach (var e in doc.Body.ChildElements)
            {
                if (e is SectionProperties) { current.Properties = (SectionProperties)e; continue; }
                current.Content.Add(e);
                var sp = (e as Paragraph)?.ParagraphProperties?.GetFirstChild<SectionProperties>();
                if (sp != null) { current.Properties = sp; result.Add(current); current = new Section { Owner = doc }; }
            }
            if (current.Content.Count > 0 || current.Properties != null) result.Add(current);
            return result;
        }

        public int Count { get { return Read().Count; } }
        /// <summary>
        /// Each call re-reads the body and returns a fresh detached Section, so changing it does
        /// not change the document, unlike Aspose.Words, whose sections are live nodes.
        /// </summary>
        public Section this[int index] { get { return Read()[index]; } }

        public void Clear() { doc.Body.RemoveAllChildren(); }

        /// <summary>Appends a section imported into this document; the section before it keeps its own properties.</summary>
        public void Add(Section section)
        {
            var body = doc.Body;
            var last = body.Elements<SectionProperties>().LastOrDefault();
            if (last != null)
            {
                last.Remove();
                var p = body.LastChild as Paragraph;
                if (p == null || p.ParagraphProperties?.GetFirstChild<SectionProperties>() != null) p = body.AppendChild(new Paragraph());
                (p.ParagraphProperties ?? p.PrependChild(new ParagraphProperties())).AppendChild(last);
            }
            foreach (var e in section.Content) body.AppendChild(e);
            if (section.Properties != null) body.AppendChild(section.Properties);
        }
    }

    public class Document
    {
        readonly MemoryStream buffer;
        internal readonly WordprocessingDocument Package;

        public Document(string fileName) : this(File.ReadAllBytes(fileName)) { }

        public Document(Stream stream) : this(ReadAll(stream)) { }

        /// <summary>
        /// Only an Open XML (.docx) package opens here, whatever the source. A binary .doc, RTF or
        /// HTML file is not read, whereas Aspose.Words loads those formats.
        /// </summary>
        Document(byte[] bytes)
        {
            buffer = new MemoryStream();
            buffer.Write(bytes, 0, bytes.Length);
            Package = WordprocessingDocument.Open(buffer, true);
            MailMerge = new MailMerge(this);
            Sections = new SectionCollection(this);
        }

        static byte[] ReadAll(Stream s)
        {
            if (s == null) throw new ArgumentNullException("stream");
            var ms = new MemoryStream();
            s.CopyTo(ms);
            return ms.ToArray();
        }

        internal MainDocumentPart Main { get { return Package.MainDocumentPart; } }
        internal Body Body { get { return Main.Document.Body; } }
        public MailMerge MailMerge { get; }
        public SectionCollection Sections { get; }

        byte[] Bytes()
        {
            Package.Save();
            return buffer.ToArray();
        }

        public Document Clone() { return new Document(Bytes()); }

        /// <summary>Copies a section of another document (or this one) so it can be added here; the
        /// images and other parts it refers to are copied with it.</summary>
        public Node ImportNode(Node srcNode, bool isImportChildren)
        {
            var src = (Section)srcNode;
            var copy = new Section { Owner = this };
            copy.Content = src.Content.Select(e => e.CloneNode(isImportChildren)).ToList();
            var sp = copy.Content.OfType<Paragraph>().Select(p => p.ParagraphProperties?.GetFirstChild<SectionProperties>()).LastOrDefault(x => x != null);
            if (sp != null) sp.Remove();
            copy.Properties = (SectionProperties)(src.Properties?.CloneNode(true));
            if (src.Owner != this)
            {
                var ids = new Dictionary<string, string>();
                var all = copy.Content.Concat(copy.Properties == null ? new OpenXmlElement[0] : new OpenXmlElement[] { copy.Properties });
                foreach (var e in all.SelectMany(x => new[] { x }.Concat(x.Descendants())).ToList())
                    foreach (var a in e.GetAttributes().Where(a => a.NamespaceUri == RelNs).ToList())
                    {
                        string id;
                        if (!ids.TryGetValue(a.Value, out id)) ids[a.Value] = id = CopyRelationship(src.Owner.Main, a.Value);
                        if (id != null) e.SetAttribute(new OpenXmlAttribute(a.Prefix, a.LocalName, a.NamespaceUri, id));
                    }
            }
            return copy;
        }

        internal const string RelNs = "http://schemas.openxmlformats.org/officeDocument/2006/relationships";

        string CopyRelationship(MainDocumentPart from, string id)
        {
            var link = from.HyperlinkRelationships.FirstOrDefault(h => h.Id == id);
            if (link != null) return Main.AddHyperlinkRelationship(link.Uri, link.IsExternal).Id;
            var pair = from.Parts.FirstOrDefault(p => p.RelationshipId == id);
            if (pair.OpenXmlPart == null) return null;
            return Main.GetIdOfPart(Main.AddPart(pair.OpenXmlPart));
        }

        public void Save(string fileName, SaveFormat format)
        {
            int n = 1;
            foreach (var dp in Main.Document.Descendants<DocumentFormat.OpenXml.Drawing.Wordprocessing.DocProperties>()) dp.Id = (uint)n++;
            // Appended copies repeat the template's bookmark ids: number them again, each end taking its start's new id.
            var open = new Dictionary<string, Queue<string>>();
            n = 0;
            foreach (var e in Main.Document.Descendants().Where(x => x is BookmarkStart || x is BookmarkEnd).ToList())
            {
                var start = e as BookmarkStart;
                var end = e as BookmarkEnd;
                string old = start != null ? start.Id?.Value : end.Id?.Value;
                if (old == null) continue;
                Queue<string> q;
                if (!open.TryGetValue(old, out q)) open[old] = q = new Queue<string>();
                if (start != null) { start.Id = (n++).ToString(); q.Enqueue(start.Id); }
                else if (q.Count > 0) end.Id = q.Dequeue();
            }
            switch (format)
            {
                case SaveFormat.Text: File.WriteAllText(fileName, Export.ToText(this)); break;
                case SaveFormat.Html: File.WriteAllText(fileName, Export.ToHtml(this)); break;
                case SaveFormat.Rtf: File.WriteAllText(fileName, Export.ToRtf(this)); break;
                case SaveFormat.Pdf: Export.ToPdf(this, fileName); break;
                default: File.WriteAllBytes(fileName, Bytes()); break;
            }
        }
    }
}
