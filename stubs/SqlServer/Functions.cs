// Stands in for SQL Server's built-in scalar functions (CONVERT/CAST styles, GETDATE, DATEADD, DATEDIFF, DATEPART,
// LEN, CHARINDEX, LEFT, RIGHT, NEWID ...) as SQLite functions; dates are kept as ISO text 'yyyy-MM-dd HH:mm:ss.fff'.
using System;
using System.Globalization;
using System.Linq;
using System.Text;

namespace SqlServerStandIn
{
    public static class TsqlFunctions
    {
        public const string Iso = "yyyy-MM-dd HH:mm:ss.fff";
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        [ThreadStatic] public static string DateFormat; // "mdy" (default) or "dmy"

        public static void Register(SqliteDb db)
        {
            db.Function("getdate", 0, a => DateTime.Now.ToString(Iso, Inv));
            db.Function("getutcdate", 0, a => DateTime.UtcNow.ToString(Iso, Inv));
            db.Function("convert", 2, a => Convert((string)a[0], a[1], null));
            db.Function("convert", 3, a => Convert((string)a[0], a[1], a[2] == null ? (long?)null : System.Convert.ToInt64(a[2])));
            db.Function("tsql_store", 2, a => Store((string)a[0], a[1]));
            db.Function("dateadd", 3, a => a[1] == null || a[2] == null ? null : Add((string)a[0], System.Convert.ToDouble(a[1]), ToDate(a[2])).ToString(Iso, Inv));
            db.Function("datediff", 3, a => a[1] == null || a[2] == null ? null : (object)Diff((string)a[0], ToDate(a[1]), ToDate(a[2])));
            db.Function("datepart", 2, a => a[1] == null ? null : (object)Part((string)a[0], ToDate(a[1])));
            db.Function("datename", 2, a => { if (a[1] == null) return null; var d = ToDate(a[1]); var p = PartName((string)a[0]); return p == "month" ? d.ToString("MMMM", Inv) : p == "weekday" ? d.DayOfWeek.ToString() : Part((string)a[0], d).ToString(Inv); });
            // A negative count gives an empty string here, and a NULL count counts as zero because
            // Convert.ToInt64(null) is 0; SQL Server's REPLICATE returns NULL in both cases.
            db.Function("replicate", 2, a => a[0] == null ? null : string.Concat(Enumerable.Repeat(Str(a[0]), Math.Max(0, (int)System.Convert.ToInt64(a[1])))));
            db.Function("year", 1, a => a[0] == null ? null : (object)(long)ToDate(a[0]).Year);
            db.Function("month", 1, a => a[0] == null ? null : (object)(long)ToDate(a[0]).Month);
            db.Function("day", 1, a => a[0] == null ? null : (object)(long)ToDate(a[0]).Day);
            db.Function("len", 1, a => a[0] == null ? null : (object)(long)Str(a[0]).TrimEnd(' ').Length);
            // Every non-binary value counts two bytes per character of its text. A varchar
            // therefore gives twice SQL Server's figure, and the int 12345 gives 10 where SQL
            // Server's DATALENGTH gives 4.
            db.Function("datalength", 1, a => a[0] == null ? null : (object)(long)(a[0] is byte[] b ? b.Length : Str(a[0]).Length * 2));
            // The search always ignores case and compares ordinally, where SQL Server's CHARINDEX
            // follows the collation of its arguments.
            db.Function("charindex", 2, a => a[0] == null || a[1] == null ? null : (object)(long)(Str(a[1]).IndexOf(Str(a[0]), StringComparison.OrdinalIgnoreCase) + 1));
            db.Function("charindex", 3, a => a[0] == null || a[1] == null ? null : (object)(long)(Str(a[1]).IndexOf(Str(a[0]), Math.Max(0, (int)System.Convert.ToInt64(a[2]) - 1), StringComparison.OrdinalIgnoreCase) + 1));
            db.Function("tsql_left", 2, a => a[0] == null ? null : Left(Str(a[0]), (int)System.Convert.ToInt64(a[1])));
            db.Function("tsql_right", 2, a => { if (a[0] == null) return null; var s = Str(a[0]); int n = Math.Min(s.Length, (int)System.Convert.ToInt64(a[1])); return s.Substring(s.Length - n); });
            // A negative count throws from the string constructor, and NULL gives an empty string
            // because Convert.ToInt64(null) is 0; SQL Server's SPACE returns NULL for both.
            db.Function("space", 1, a => new string(' ', (int)System.Convert.ToInt64(a[0])));
            db.Function("newid", 0, a => Guid.NewGuid().ToString().ToUpperInvariant());
            db.Function("isdate", 1, a => TryDate(a[0], out _) ? 1L : 0L);
            // Only text that double.TryParse reads with NumberStyles.Float counts, so '$' or
            // '1,000' give 0 here, although SQL Server's ISNUMERIC returns 1 for them.
            db.Function("isnumeric", 1, a => a[0] is long || a[0] is double || double.TryParse(Str(a[0] ?? ""), NumberStyles.Float, Inv, out _) ? 1L : 0L);
            db.Function("tsql_objname", 1, a => Str(a[0]).Replace("[", "").Replace("]", "").Replace("dbo.", ""));
        }

        /// <summary>
        /// A negative count yields an empty string here, where SQL Server's LEFT raises an invalid
        /// length error.
        /// </summary>
        static string Left(string s, int n) => s.Substring(0, Math.Min(s.Length, Math.Max(0, n)));
        public static string Str(object o) => o is double d ? d.ToString("R", Inv) : o is byte[] b ? Encoding.Unicode.GetString(b) : System.Convert.ToString(o, Inv);

        static readonly string[] IsoFormats = { "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyyMMdd", "yyyyMMdd HH:mm:ss" };
        static readonly string[] DmyFormats = { "d/M/yyyy H:mm:ss.FFF", "d/M/yyyy H:mm:ss", "d/M/yyyy H:mm", "d/M/yyyy", "d/M/yyyy h:mm:ss tt", "d/M/yyyy h:mm tt", "d-M-yyyy", "d.M.yyyy", "d.M.yyyy H:mm:ss", "d MMM yyyy", "d MMM yyyy H:mm:ss", "d/M/yy" };
        static readonly string[] MdyFormats = { "M/d/yyyy H:mm:ss.FFF", "M/d/yyyy H:mm:ss", "M/d/yyyy H:mm", "M/d/yyyy", "M/d/yyyy h:mm:ss tt", "M/d/yyyy h:mm tt", "M-d-yyyy", "MMM d yyyy", "MMM d yyyy h:mmtt", "MMM d yyyy h:mm:ss tt", "M/d/yy" };

        public static bool TryDate(object v, out DateTime d, long? style = null)
        {
            d = default(DateTime);
            if (v == null) return false;
            if (v is long || v is double) { d = new DateTime(1900, 1, 1).AddDays(System.Convert.ToDouble(v)); return true; }
            string s = Str(v).Trim();
            while (s.Contains("  ")) s = s.Replace("  ", " ");
            bool dmy = style == 103 || style == 104 || style == 105 || style == 106 || style == 3 || (style == null && DateFormat == "dmy");
            if (DateTime.TryParseExact(s, IsoFormats, Inv, DateTimeStyles.None, out d)) return true;
            if (DateTime.TryParseExact(s, dmy ? DmyFormats : MdyFormats, Inv, DateTimeStyles.None, out d)) return true;
            if (style == null && DateTime.TryParseExact(s, dmy ? MdyFormats : DmyFormats, Inv, DateTimeStyles.None, out d)) return true;
            return DateTime.TryParse(s, Inv, DateTimeStyles.None, out d);
        }

        public static DateTime ToDate(object v, long? style = null)
        {
            if (TryDate(v, out var d, style)) return d;
            throw new FormatException("Conversion failed when converting date and/or time from character string.");
        }

        /// <summary>CONVERT(type, value [, style]) and CAST(value AS type).</summary>
        public static object Convert(string type, object v, long? style)
        {
            if (v == null) return null;
            var t = SqlType.Parse(type) ?? new SqlType("nvarchar", 30);
            if (t.IsText)
            {
                string s;
                if (style != null && !(v is long || v is double) && TryDate(v, out var d)) s = FormatDate(d, style.Value);
                else s = v is double dd ? dd.ToString(Math.Abs(dd) >= 1e6 || (dd != 0 && Math.Abs(dd) < 1e-4) ? "0.#####e+0" : "0.#####", Inv) : Str(v);
                int max = t.Len > 0 ? t.Len : (t.Name.EndsWith("char") && !type.Contains("(")) ? 30 : int.MaxValue;
                return s.Length > max ? s.Substring(0, max) : s;
            }
            return Store(type, v, style, true);
        }

        /// <summary>Coerces a value to what a column of the given type holds (SQL Server's implicit conversion on assignment).</summary>
        public static object Store(string type, object v, long? style = null, bool strict = false)
        {
            if (v == null) return null;
            var t = SqlType.Parse(type);
            if (t == null) return v;
            switch (t.Name)
            {
                case "datetime": case "smalldatetime":
                    {
                        if (v is string s0 && s0.Trim().Length == 0) return new DateTime(1900, 1, 1).ToString(Iso, Inv);
                        var d = ToDate(v, style);
                        if (t.Name == "smalldatetime") d = new DateTime(d.Year, d.Month, d.Day, d.Hour, d.Minute, 0).AddMinutes(d.Second >= 30 ? 1 : 0);
                        if (type.Trim().ToLowerInvariant() == "date") d = d.Date;
                        return d.ToString(Iso, Inv);
                    }
                case "bit":
                    {
                        if (v is long l) return l != 0 ? 1L : 0L;
                        if (v is double db) return db != 0 ? 1L : 0L;
                        string s = Str(v).Trim();
                        if (s.Equals("true", StringComparison.OrdinalIgnoreCase)) return 1L;
                        if (s.Equals("false", StringComparison.OrdinalIgnoreCase)) return 0L;
                        if (long.TryParse(s, out var n)) return n != 0 ? 1L : 0L;
                        throw new FormatException("Conversion failed when converting the varchar value '" + s + "' to data type bit.");
                    }
                case "int": case "bigint": case "smallint": case "tinyint":
                    {
                        // Integers are not checked against the type's range, so 300 stored as
                        // tinyint stays 300 where SQL Server raises an arithmetic overflow error.
                        if (v is long) return v;
                        if (v is double dv) return (long)Math.Truncate(dv);
                        string s = Str(v).Trim();
                        if (s.Length == 0) return 0L;
                        if (long.TryParse(s, NumberStyles.Integer, Inv, out var n)) return n;
                        // When not strict, text such as '1.5' comes back unchanged as text, where
                        // SQL Server's implicit conversion of that string to an integer type
                        // fails.
                        if (!strict && double.TryParse(s, NumberStyles.Float, Inv, out var f)) return v;
                        if (!strict) return v;
                        throw new FormatException("Conversion failed when converting the varchar value '" + s + "' to data type " + t.Name + ".");
                    }
                case "float": case "real": case "decimal": case "numeric": case "money": case "smallmoney":
                    {
                        double f;
                        // Blank text becomes 0 for every type in this case. SQL Server does the
                        // same for float and real but raises a conversion error for decimal and
                        // numeric.
                        if (v is long lv) f = lv; else if (v is double dv) f = dv; else if (Str(v).Trim().Length == 0) f = 0;
                        else if (!double.TryParse(Str(v).Trim(), NumberStyles.Float, Inv, out f))
                        {
                            if (!strict) return v;
                            throw new FormatException("Error converting data type varchar to " + t.Name + ".");
                        }
                        if (t.Name == "decimal" || t.Name == "numeric") f = Math.Round(f, t.Scale, MidpointRounding.AwayFromZero);
                        if (t.Name.EndsWith("money")) f = Math.Round(f, 4, MidpointRounding.AwayFromZero);
                        return f;
                    }
                default: return v;
            }
        }

        public static string FormatDate(DateTime d, long style)
        {
            switch (style)
            {
                case 101: return d.ToString("MM/dd/yyyy", Inv);
                case 103: return d.ToString("dd/MM/yyyy", Inv);
                case 104: return d.ToString("dd.MM.yyyy", Inv);
                case 105: return d.ToString("dd-MM-yyyy", Inv);
                case 106: return d.ToString("dd MMM yyyy", Inv);
                case 108: return d.ToString("HH:mm:ss", Inv);
                case 112: return d.ToString("yyyyMMdd", Inv);
                case 23: return d.ToString("yyyy-MM-dd", Inv);
                case 120: case 20: return d.ToString("yyyy-MM-dd HH:mm:ss", Inv);
                case 121: case 21: return d.ToString(Iso, Inv);
                case 126: return d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv);
                // Any style not listed, including ones SQL Server supports such as 102 or 110,
                // gets the style 0 layout, where SQL Server gives them their own layouts and
                // rejects unknown styles. Single-digit hours are not space-padded as in SQL
                // Server's default, so 1 PM shows as "1:05PM" rather than " 1:05PM".
                default: return d.ToString("MMM d yyyy h:mmtt", Inv).Replace(" " + d.Day + " ", (d.Day < 10 ? "  " : " ") + d.Day + " ");
            }
        }

        static string PartName(string p)
        {
            switch (p.ToLowerInvariant())
            {
                case "year": case "yy": case "yyyy": return "year";
                case "quarter": case "qq": case "q": return "quarter";
                case "month": case "mm": case "m": return "month";
                case "dayofyear": case "dy": case "y": return "dayofyear";
                case "day": case "dd": case "d": return "day";
                case "week": case "wk": case "ww": return "week";
                case "weekday": case "dw": case "w": return "weekday";
                case "hour": case "hh": return "hour";
                case "minute": case "mi": case "n": return "minute";
                case "second": case "ss": case "s": return "second";
                case "millisecond": case "ms": return "millisecond";
                default: throw new ArgumentException("'" + p + "' is not a recognized datepart option.");
            }
        }

        static DateTime Add(string p, double n, DateTime d)
        {
            int k = (int)n;
            switch (PartName(p))
            {
                case "year": return d.AddYears(k);
                case "quarter": return d.AddMonths(3 * k);
                case "month": return d.AddMonths(k);
                case "week": return d.AddDays(7 * k);
                case "hour": return d.AddHours(k);
                case "minute": return d.AddMinutes(k);
                case "second": return d.AddSeconds(k);
                case "millisecond": return d.AddMilliseconds(k);
                default: return d.AddDays(k);
            }
        }

        static long Diff(string p, DateTime a, DateTime b)
        {
            switch (PartName(p))
            {
                case "year": return b.Year - a.Year;
                case "quarter": return (b.Year - a.Year) * 4 + (b.Month - 1) / 3 - (a.Month - 1) / 3;
                case "month": return (b.Year - a.Year) * 12 + b.Month - a.Month;
                case "week": return (long)Math.Floor((b.Date.AddDays(-(int)b.DayOfWeek) - a.Date.AddDays(-(int)a.DayOfWeek)).TotalDays / 7);
                case "hour": return (long)(new DateTime(b.Year, b.Month, b.Day, b.Hour, 0, 0) - new DateTime(a.Year, a.Month, a.Day, a.Hour, 0, 0)).TotalHours;
                case "minute": return (long)(b.AddSeconds(-b.Second).AddMilliseconds(-b.Millisecond) - a.AddSeconds(-a.Second).AddMilliseconds(-a.Millisecond)).TotalMinutes;
                case "second": return (long)(b.AddMilliseconds(-b.Millisecond) - a.AddMilliseconds(-a.Millisecond)).TotalSeconds;
                case "millisecond": return (long)(b - a).TotalMilliseconds;
                default: return (long)(b.Date - a.Date).TotalDays;
            }
        }

        static long Part(string p, DateTime d)
        {
            switch (PartName(p))
            {
                case "year": return d.Year;
                case "quarter": return (d.Month - 1) / 3 + 1;
                case "month": return d.Month;
                case "dayofyear": return d.DayOfYear;
                // Week and weekday numbering are fixed to Sunday as the first day, matching SQL
                // Server only under its default DATEFIRST 7; SQL Server shifts both with SET
                // DATEFIRST, which this code does not consult.
                case "week": return CultureInfo.InvariantCulture.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday);
                case "weekday": return (int)d.DayOfWeek + 1;
                case "hour": return d.Hour;
                case "minute": return d.Minute;
                case "second": return d.Second;
                case "millisecond": return d.Millisecond;
                default: return d.Day;
            }
        }
    }
}
