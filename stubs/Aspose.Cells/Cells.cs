// Stand-in for Aspose.Cells (paid, not served): only the members Lifespan calls, writing real
// .xls/.xlsx files through NPOI, CSV/tab-delimited text itself, and a plain PDF grid through PdfSharpCore.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.XSSF.UserModel;
using PdfSharpCore.Drawing;

namespace Aspose.Cells
{
    public enum SaveFormat { CSV, Xlsx, Excel97To2003, Pdf, TabDelimited }
    public enum LoadFormat { CSV }
    public enum BorderType { TopBorder, BottomBorder, LeftBorder, RightBorder }
    public enum CellBorderType { None, Thin, Medium, Dashed, Thick }
    public enum TextAlignmentType { General, Top, Center, Bottom, Left, Right }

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

    public class LoadOptions
    {
        public LoadOptions(LoadFormat format) { LoadFormat = format; }
        public LoadFormat LoadFormat { get; }
    }

    public class Workbook
    {
        public WorksheetCollection Worksheets { get; } = new WorksheetCollection();

        public Workbook() { Worksheets.Add(); }

        /// <summary>Opens an .xls or .xlsx file (a .csv file as CSV).</summary>
        public Workbook(string file)
        {
            if (Path.GetExtension(file).Equals(".csv", StringComparison.OrdinalIgnoreCase)) { Worksheets.Add(); ReadCsv(file); return; }
            using (var fs = File.OpenRead(file))
            {
                var wb = WorkbookFactory.Create(fs);
                for (int i = 0; i < wb.NumberOfSheets; i++)
                {
                    var sheet = wb.GetSheetAt(i);
                    Worksheets.Add();
                    Worksheets[i].Name = sheet.SheetName;
                    foreach (IRow row in sheet)
                        foreach (var c in row.Cells)
                        {
                            // Formula cells keep only their cached result, and no styles,
                            // formulas, column widths or page setup are read. Aspose.Cells loads
                            // them along with the values.
                            var type = c.CellType == CellType.Formula ? c.CachedFormulaResultType : c.CellType;
                            object v = type == CellType.Numeric ? (DateUtil.IsCellDateFormatted(c) ? (object)c.DateCellValue : c.NumericCellValue)
                                     : type == CellType.Boolean ? (object)c.BooleanCellValue : type == CellType.String ? c.StringCellValue : null;
                            if (v != null) Worksheets[i].Cells[c.RowIndex, c.ColumnIndex].PutValue(v);
                        }
                }
            }
        }

        /// <summary>Opens a CSV file: each line a row, quoted fields allowed, numbers read as numbers.</summary>
        public Workbook(string file, LoadOptions options) : this() { ReadCsv(file); }

        void ReadCsv(string file)
        {
            var cells = Worksheets[0].Cells;
            int r = 0;
            foreach (var line in File.ReadAllLines(file))
            {
                int c = 0;
                foreach (var field in SplitCsv(line))
                {
                    double d;
                    if (field.Length > 0) cells[r, c].PutValue(double.TryParse(field, NumberStyles.Float, CultureInfo.InvariantCulture, out d) ? (object)d : field);
                    c++;
                }
                r++;
            }
        }

        static IEnumerable<string> SplitCsv(string line)
        {
            var sb = new StringBuilder();
            bool quoted = false;
            for (int i = 0; i < line.Length; i++)
            {
                char ch = line[i];
                if (quoted)
                {
                    if (ch == '"' && i + 1 < line.Length && line[i + 1] == '"') { sb.Append('"'); i++; }
                    else if (ch == '"') quoted = false;
                    else sb.Append(ch);
                }
                else if (ch == '"') quoted = true;
                else if (ch == ',') { yield return sb.ToString(); sb.Clear(); }
                else sb.Append(ch);
            }
            yield return sb.ToString();
        }

        /// <summary>Each sheet's cells as a text grid on A4 pages (landscape when wide); bold cells in bold.</summary>
        void SavePdf(string fileName)
        {
            var pdf = new PdfSharpCore.Pdf.PdfDocument();
            XFont plain = new XFont("Arial", 8), bold = new XFont("Arial", 8, XFontStyle.Bold);
            var measure = XGraphics.CreateMeasureContext(new XSize(2000, 2000), XGraphicsUnit.Point, XPageDirection.Downwards);
            foreach (var ws in Worksheets)
            {
                var widths = Enumerable.Range(0, ws.Cells.MaxColumn + 1).Select(c => Math.Min(200, ws.Cells.All.Where(x => x.Column == c).Select(x => measure.MeasureString(x.DisplayText, bold).Width).DefaultIfEmpty(20).Max()) + 6).ToArray();
                bool wide = widths.Sum() > 495;
                XGraphics g = null;
                PdfSharpCore.Pdf.PdfPage page = null;
                double y = 0, lineHeight = plain.GetHeight() * 1.3;
                for (int r = 0; r <= ws.Cells.MaxRow; r++)
                {
                    if (page == null || y > page.Height.Point - 50)
                    {
                        if (g != null) g.Dispose();
                        page = pdf.AddPage();
                        page.Size = PdfSharpCore.PageSize.A4;
                        if (wide) page.Orientation = PdfSharpCore.PageOrientation.Landscape;
                        g = XGraphics.FromPdfPage(page);
                        g.DrawString(ws.Name, bold, XBrushes.Black, 50, 30, XStringFormats.TopLeft);
                        y = 50;
                    }
                    double x = 50;
                    for (int c = 0; c < widths.Length; c++)
                    {
                        var cell = ws.Cells.Find(r, c);
                        // Columns past the right margin are dropped rather than carried onto
                        // further pages, and no borders, alignment, headers or footers are drawn.
                        // Aspose.Cells renders all of these.
                        if (cell != null && x < page.Width.Point - 50)
                            g.DrawString(cell.DisplayText, cell.Style != null && cell.Style.Font.IsBold ? bold : plain, XBrushes.Black, new XRect(x, y, widths[c] - 4, lineHeight), XStringFormats.TopLeft);
                        x += widths[c];
                    }
                    y += lineHeight;
                }
                if (g != null) g.Dispose();
            }
            if (pdf.PageCount == 0) pdf.AddPage();
            pdf.Save(fileName);
        }

        public void Save(string fileName, SaveFormat format)
        {
            switch (format)
            {
                case SaveFormat.CSV: File.WriteAllText(fileName, Worksheets[0].ToText(',')); return;
                case SaveFormat.TabDelimited: File.WriteAllText(fileName, Worksheets[0].ToText('\t')); return;
                case SaveFormat.Pdf: SavePdf(fileName); return;
            }
            IWorkbook wb = format == SaveFormat.Excel97To2003 ? (IWorkbook)new HSSFWorkbook() : new XSSFWorkbook();
            foreach (var ws in Worksheets) ws.WriteTo(wb);
            using (var fs = File.Create(fileName)) wb.Write(fs);
        }
    }

    public class WorksheetCollection : IEnumerable<Worksheet>
    {
        readonly List<Worksheet> sheets = new List<Worksheet>();
        public Worksheet this[int index] { get { return sheets[index]; } }
        public int Count { get { return sheets.Count; } }

        public int Add()
        {
            int n = sheets.Count + 1;
            while (sheets.Any(s => s.Name == "Sheet" + n)) n++;
            sheets.Add(new Worksheet("Sheet" + n));
            return sheets.Count - 1;
        }

        public void RemoveAt(int index) { sheets.RemoveAt(index); }
        public IEnumerator<Worksheet> GetEnumerator() { return sheets.GetEnumerator(); }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    public class Worksheet
    {
        internal Worksheet(string name) { Name = name; }
        public string Name { get; set; }
        public Cells Cells { get; } = new Cells();
        public PageSetup PageSetup { get; } = new PageSetup();
        bool autoFit;

        /// <summary>
        /// The fit is only recorded here. It is applied when an .xls or .xlsx file is written,
        /// using character counts, so cells filled after this call also count and PDF output
        /// ignores it. Aspose.Cells measures and sets the widths at once.
        /// </summary>
        public void AutoFitColumns() { autoFit = true; }

        internal string ToText(char sep)
        {
            var sb = new StringBuilder();
            for (int r = 0; r <= Cells.MaxRow; r++)
            {
                for (int c = 0; c <= Cells.MaxColumn; c++)
                {
                    if (c > 0) sb.Append(sep);
                    string s = Cells.Find(r, c)?.DisplayText ?? "";
                    if (s.IndexOfAny(new[] { sep, '"', '\r', '\n' }) >= 0) s = "\"" + s.Replace("\"", "\"\"") + "\"";
                    sb.Append(s);
                }
                sb.Append("\r\n");
            }
            return sb.ToString();
        }

        internal void WriteTo(IWorkbook wb)
        {
            var sheet = wb.CreateSheet(Name);
            var styles = new Dictionary<Style, ICellStyle>();
            foreach (var cell in Cells.All)
            {
                var row = sheet.GetRow(cell.Row) ?? sheet.CreateRow(cell.Row);
                var xc = row.CreateCell(cell.Column);
                object v = cell.Value;
                if (v is DateTime) xc.SetCellValue((DateTime)v);
                else if (v is bool) xc.SetCellValue((bool)v);
                else if (v is string) xc.SetCellValue((string)v);
                else if (v != null && IsNumber(v)) xc.SetCellValue(Convert.ToDouble(v, CultureInfo.InvariantCulture));
                else if (v != null) xc.SetCellValue(Convert.ToString(v));
                if (cell.Style != null)
                {
                    ICellStyle cs;
                    if (!styles.TryGetValue(cell.Style, out cs)) styles[cell.Style] = cs = cell.Style.Create(wb);
                    xc.CellStyle = cs;
                }
            }
            PageSetup.WriteTo(sheet);
            if (autoFit)
                for (int c = 0; c <= Cells.MaxColumn; c++)
                {
                    int chars = Cells.All.Where(x => x.Column == c).Select(x => x.DisplayText.Length).DefaultIfEmpty(0).Max();
                    sheet.SetColumnWidth(c, Math.Min(255, Math.Max(8, chars + 2)) * 256);
                }
        }

        internal static bool IsNumber(object v)
        {
            switch (Type.GetTypeCode(v.GetType()))
            {
                case TypeCode.Byte: case TypeCode.SByte: case TypeCode.Int16: case TypeCode.UInt16:
                case TypeCode.Int32: case TypeCode.UInt32: case TypeCode.Int64: case TypeCode.UInt64:
                case TypeCode.Single: case TypeCode.Double: case TypeCode.Decimal: return true;
                default: return false;
            }
        }
    }

    public class Cells
    {
        readonly Dictionary<long, Cell> cells = new Dictionary<long, Cell>();

        public Cell this[int row, int column]
        {
            get
            {
                if (row < 0 || column < 0) throw new ArgumentOutOfRangeException();
                Cell c;
                if (!cells.TryGetValue(Key(row, column), out c)) cells[Key(row, column)] = c = new Cell(row, column);
                return c;
            }
        }

        static long Key(int row, int column) { return ((long)row << 16) | (uint)column; }
        internal Cell Find(int row, int column) { Cell c; cells.TryGetValue(Key(row, column), out c); return c; }
        internal IEnumerable<Cell> All { get { return cells.Values.Where(c => c.Value != null || c.Style != null).OrderBy(c => c.Row).ThenBy(c => c.Column); } }
        internal int MaxRow { get { return All.Select(c => c.Row).DefaultIfEmpty(-1).Max(); } }
        internal int MaxColumn { get { return All.Select(c => c.Column).DefaultIfEmpty(-1).Max(); } }
    }

    public class Cell
    {
        internal Cell(int row, int column) { Row = row; Column = column; }
        public int Row { get; }
        public int Column { get; }
        public object Value { get; private set; }
        internal Style Style;

        /// <summary>DBNull and null clear the cell; other values are kept as given.</summary>
        public void PutValue(object value) { Value = value is DBNull ? null : value; }
        public void SetStyle(Style style) { Style = style; }

        internal string DisplayText
        {
            get
            {
                // Only format 15 on a date is honoured. Every other value and number format falls
                // back to Convert.ToString in the current culture, unlike Aspose.Cells, which
                // applies the cell's number format to the display text.
                if (Value is DateTime && Style != null && Style.Number == 15) return ((DateTime)Value).ToString("d-MMM-yy", CultureInfo.CurrentCulture);
                return Convert.ToString(Value, CultureInfo.CurrentCulture) ?? "";
            }
        }
    }

    public class Style
    {
        public Font Font { get; } = new Font();
        public TextAlignmentType VerticalAlignment { get; set; }
        public BorderCollection Borders { get; } = new BorderCollection();
        /// <summary>A built-in number format index (15 = d-mmm-yy).</summary>
        public int Number { get; set; }

        internal ICellStyle Create(IWorkbook wb)
        {
            var cs = wb.CreateCellStyle();
            if (Font.IsBold) { var f = wb.CreateFont(); f.IsBold = true; cs.SetFont(f); }
            if (Number != 0) cs.DataFormat = (short)Number;
            switch (VerticalAlignment)
            {
                case TextAlignmentType.Top: cs.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Top; break;
                case TextAlignmentType.Center: cs.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Center; break;
                case TextAlignmentType.Bottom: cs.VerticalAlignment = NPOI.SS.UserModel.VerticalAlignment.Bottom; break;
            }
            cs.BorderTop = Borders[BorderType.TopBorder].Npoi;
            cs.BorderBottom = Borders[BorderType.BottomBorder].Npoi;
            cs.BorderLeft = Borders[BorderType.LeftBorder].Npoi;
            cs.BorderRight = Borders[BorderType.RightBorder].Npoi;
            return cs;
        }
    }

    public class Font
    {
        public bool IsBold { get; set; }
    }

    public class BorderCollection
    {
        readonly Dictionary<BorderType, Border> borders = new Dictionary<BorderType, Border>();
        public Border this[BorderType type]
        {
            get { Border b; if (!borders.TryGetValue(type, out b)) borders[type] = b = new Border(); return b; }
        }
    }

    public class Border
    {
        public CellBorderType LineStyle { get; set; }
        internal NPOI.SS.UserModel.BorderStyle Npoi
        {
            get
            {
                switch (LineStyle)
                {
                    case CellBorderType.Thin: return NPOI.SS.UserModel.BorderStyle.Thin;
                    case CellBorderType.Medium: return NPOI.SS.UserModel.BorderStyle.Medium;
                    case CellBorderType.Dashed: return NPOI.SS.UserModel.BorderStyle.Dashed;
                    case CellBorderType.Thick: return NPOI.SS.UserModel.BorderStyle.Thick;
                    default: return NPOI.SS.UserModel.BorderStyle.None;
                }
            }
        }
    }

    /// <summary>Header and footer text in Excel's &amp; codes; section 0, 1, 2 = left, centre, right.</summary>
    public class PageSetup
    {
        readonly string[] header = new string[3], footer = new string[3];
        public void SetHeader(int section, string script) { header[section] = script; }
        public void SetFooter(int section, string script) { footer[section] = script; }

        internal void WriteTo(ISheet sheet)
        {
            if (header[0] != null) sheet.Header.Left = header[0];
            if (header[1] != null) sheet.Header.Center = header[1];
            if (header[2] != null) sheet.Header.Right = header[2];
            if (footer[0] != null) sheet.Footer.Left = footer[0];
            if (footer[1] != null) sheet.Footer.Center = footer[1];
            if (footer[2] != null) sheet.Footer.Right = footer[2];
        }
    }
}
