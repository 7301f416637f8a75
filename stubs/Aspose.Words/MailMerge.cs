// Stand-in for Aspose.Words mail merge (paid, not served): fills the MERGEFIELDs of a .docx from a
// DataRow, repeats TableStart:/TableEnd: regions once per DataTable row, and lets the caller's
// IFieldMergingCallback change the text, through DocumentFormat.OpenXml.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Wordprocessing;
using Aspose.Words.Reporting;

namespace Aspose.Words.Reporting
{
    /// <summary>
    /// In Aspose.Words the image callback can supply the picture through ImageFieldMergingArgs
    /// members such as ImageFileName or ImageStream; these args carry no such members, so a
    /// callback here can only read the field name and value and never changes what is inserted.
    /// </summary>
    public interface IFieldMergingCallback
    {
        void FieldMerging(FieldMergingArgs args);
        void ImageFieldMerging(ImageFieldMergingArgs args);
    }

    public class FieldMergingArgs
    {
        public string FieldName { get; internal set; }
        public object FieldValue { get; internal set; }
        /// <summary>Set to replace the text the field would otherwise get.</summary>
        public string Text { get; set; }
    }

    public class ImageFieldMergingArgs
    {
        public string FieldName { get; internal set; }
        public object FieldValue { get; internal set; }
    }
}

namespace Aspose.Words
{
    public class MailMerge
    {
        readonly Document doc;
        internal MailMerge(Document doc) { this.doc = doc; }

        public IFieldMergingCallback FieldMergingCallback { get; set; }

        static readonly Regex FieldName = new Regex(@"^\s*MERGEFIELD\s+(?:""([^""]*)""|(\S+))", RegexOptions.IgnoreCase);

        /// <summary>Fills every field whose name is a column of the row; other fields stay as they are.</summary>
        public void Execute(DataRow row)
        {
            foreach (var root in Roots()) Merge(root, row);
        }

        /// <summary>Repeats each region named after the table once per row, merged with that row; no rows remove it.</summary>
        public void ExecuteWithRegions(DataTable table)
        {
            foreach (var root in Roots())
                while (true)
                {
                    var fields = Fields(root).ToList();
                    var start = fields.FirstOrDefault(f => Name(f) == "TableStart:" + table.TableName);
                    if (start == null) break;
                    var end = fields.SkipWhile(f => f != start).FirstOrDefault(f => Name(f) == "TableEnd:" + table.TableName);
                    if (end == null) break;
                    var region = Region(start, end);
                    foreach (DataRow row in table.Rows)
                        foreach (var e in region)
                        {
                            var copy = e.CloneNode(true);
                            foreach (var f in Fields(copy).Where(f => Name(f) == "TableStart:" + table.TableName || Name(f) == "TableEnd:" + table.TableName).ToList()) f.Remove();
                            Merge(copy, row);
                            region[0].InsertBeforeSelf(copy);
                        }
                    var parent = region[0].Parent;
                    foreach (var e in region) e.Remove();
                    if (parent is TableCell && !parent.Elements<Paragraph>().Any()) parent.AppendChild(new Paragraph());
                }
        }

        IEnumerable<OpenXmlElement> Roots()
        {
            var main = doc.Main;
            yield return main.Document.Body;
            foreach (var h in main.HeaderParts) yield return h.Header;
            foreach (var f in main.FooterParts) yield return f.Footer;
        }

        /// <summary>The body elements repeated for a region: the table row holding both ends, the
        /// paragraph holding both, or the run of siblings from the start's block to the end's.</summary>
        static List<OpenXmlElement> Region(OpenXmlElement start, OpenXmlElement end)
        {
            var startRow = start.Ancestors<TableRow>().FirstOrDefault();
            if (startRow != null && startRow == end.Ancestors<TableRow>().FirstOrDefault()) return new List<OpenXmlElement> { startRow };
            var startPara = start.Ancestors<Paragraph>().First();
            if (startPara == end.Ancestors<Paragraph>().First()) return new List<OpenXmlElement> { startPara };
            var common = start.Ancestors().First(a => end.Ancestors().Contains(a));
            var a1 = start.Ancestors().Concat(new[] { start }).First(x => x.Parent == common);
            var a2 = end.Ancestors().Concat(new[] { end }).First(x => x.Parent == common);
            var list = new List<OpenXmlElement>();
            for (var x = a1; x != null; x = x.NextSibling()) { list.Add(x); if (x == a2) break; }
            return list;
        }

        internal static string Name(SimpleField f)
        {
            var m = FieldName.Match(f.Instruction?.Value ?? "");
            return !m.Success ? null : m.Groups[1].Success ? m.Groups[1].Value : m.Groups[2].Value;
        }

        /// <summary>The merge fields under root, each as a w:fldSimple (complex fields are turned into simple ones first).</summary>
        internal static IEnumerable<SimpleField> Fields(OpenXmlElement root)
        {
            foreach (var begin in root.Descendants<FieldChar>().Where(c => c.FieldCharType?.Value == FieldCharValues.Begin).ToList())
                Simplify(begin.Parent as Run);
            return root.Descendants<SimpleField>().Where(f => Name(f) != null).ToList();
        }

        /// <summary>Replaces begin/instr/separate/result/end runs of one paragraph with a w:fldSimple holding the result runs.</summary>
        static void Simplify(Run begin)
        {
            if (begin == null || begin.Parent == null) return;
            var parts = new List<OpenXmlElement>();
            var result = new List<Run>();
            string instr = "";
            int stage = 0;
            for (var x = begin.NextSibling(); x != null; x = x.NextSibling())
            {
                parts.Add(x);
                var fc = x.GetFirstChild<FieldChar>();
                if (fc != null && fc.FieldCharType?.Value == FieldCharValues.Begin) return;
                if (fc != null && fc.FieldCharType?.Value == FieldCharValues.Separate) { stage = 1; continue; }
                if (fc != null && fc.FieldCharType?.Value == FieldCharValues.End) { stage = 2; break; }
                if (stage == 0) instr += string.Concat(x.Descendants<FieldCode>().Select(c => c.Text));
                else if (x is Run) result.Add((Run)x);
            }
            if (stage != 2 || !FieldName.IsMatch(instr)) return;
            var field = new SimpleField { Instruction = instr };
            foreach (var r in result) field.AppendChild(r.CloneNode(true));
            if (result.Count == 0) field.AppendChild((begin.RunProperties == null ? new Run() : new Run(begin.RunProperties.CloneNode(true))));
            begin.InsertBeforeSelf(field);
            foreach (var x in parts.Where(p => p is Run || p is ProofError)) x.Remove();
            begin.Remove();
        }

        void Merge(OpenXmlElement root, DataRow row)
        {
            foreach (var f in Fields(root))
            {
                string name = Name(f);
                if (name.StartsWith("TableStart:") || name.StartsWith("TableEnd:")) continue;
                bool image = name.StartsWith("Image:");
                string column = image ? name.Substring(6) : name;
                if (!row.Table.Columns.Contains(column)) continue;
                object value = row[column];
                if (image) { MergeImage(f, column, value); continue; }
                var args = new FieldMergingArgs { FieldName = column, FieldValue = value };
                if (FieldMergingCallback != null) FieldMergingCallback.FieldMerging(args);
                // Aspose.Words applies the field's own switches, such as a \@ date format, a \#
                // number format or \b and \f text, to the value; this stub ignores every switch in
                // the instruction and formats the value with the current culture only.
                string text = args.Text ?? Convert.ToString(value, CultureInfo.CurrentCulture);
                f.InsertBeforeSelf(TextRun(f.Descendants<RunProperties>().FirstOrDefault(), text));
                f.Remove();
            }
        }

        void MergeImage(SimpleField f, string column, object value)
        {
            if (FieldMergingCallback != null) FieldMergingCallback.ImageFieldMerging(new ImageFieldMergingArgs { FieldName = column, FieldValue = value });
            byte[] bytes = value as byte[];
            if (bytes == null && value is string && File.Exists((string)value)) bytes = File.ReadAllBytes((string)value);
            if (bytes != null) f.InsertBeforeSelf(DocumentBuilder.ImageRun(doc, bytes, out _));
            f.Remove();
        }

        internal static Run TextRun(RunProperties props, string text)
        {
            var run = new Run();
            if (props != null) run.AppendChild(props.CloneNode(true));
            var lines = (text ?? "").Replace("\r\n", "\n").Split('\n');
            for (int i = 0; i < lines.Length; i++)
            {
                if (i > 0) run.AppendChild(new Break());
                run.AppendChild(new Text(lines[i]) { Space = SpaceProcessingModeValues.Preserve });
            }
            return run;
        }
    }
}
