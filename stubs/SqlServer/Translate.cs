// Stands in for SQL Server's T-SQL parser: tokenizes batches, splits statements, and rewrites T-SQL expressions
// into SQLite's dialect (TOP, CONVERT/CAST, ISNULL, date functions, @@IDENTITY, '+' on strings, dbo., three-part names,
// scalar user functions expanded inline, LIKE [..] escapes, COLLATE).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace SqlServerStandIn
{
    public enum TK { Word, Id, Str, Num, Var, Op, LP, RP, Comma, Semi, Dot }

    public class Tok
    {
        public TK K; public string S;
        public Tok(TK k, string s) { K = k; S = s; }
        public bool Is(string w) => (K == TK.Word || K == TK.Id) && string.Equals(S, w, StringComparison.OrdinalIgnoreCase);
        public bool IsW(string w) => K == TK.Word && string.Equals(S, w, StringComparison.OrdinalIgnoreCase);
        public bool IsName => K == TK.Word || K == TK.Id;
        public override string ToString() => Lex.Emit(new[] { this });
    }

    public class Stmt { public List<Tok> T; public Stmt(List<Tok> t) { T = t; } public string Lead => T.Count > 0 && T[0].K == TK.Word ? T[0].S.ToLowerInvariant() : ""; }

    public static class Lex
    {
        public static List<Tok> Tokenize(string s)
        {
            var r = new List<Tok>();
            int i = 0, n = s.Length;
            while (i < n)
            {
                char c = s[i];
                if (char.IsWhiteSpace(c)) { i++; continue; }
                if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
                if (c == '/' && i + 1 < n && s[i + 1] == '*') { int e = s.IndexOf("*/", i + 2); i = e < 0 ? n : e + 2; continue; }
                if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\''))
                {
                    // The N prefix is dropped, so literals with and without it both keep every
                    // character. SQL Server converts a literal without N to the database's code
                    // page.
                    if (c != '\'') i++;
                    var sb = new StringBuilder(); i++;
                    while (i < n) { if (s[i] == '\'') { if (i + 1 < n && s[i + 1] == '\'') { sb.Append('\''); i += 2; continue; } i++; break; } sb.Append(s[i++]); }
                    r.Add(new Tok(TK.Str, sb.ToString())); continue;
                }
                if (c == '[' || c == '"')
                {
                    // Double quotes always delimit an identifier here. SQL Server does so only
                    // with QUOTED_IDENTIFIER ON and treats them as string quotes with it off.
                    char close = c == '[' ? ']' : '"'; var sb = new StringBuilder(); i++;
                    while (i < n) { if (s[i] == close) { if (i + 1 < n && s[i + 1] == close) { sb.Append(close); i += 2; continue; } i++; break; } sb.Append(s[i++]); }
                    r.Add(new Tok(TK.Id, sb.ToString())); continue;
                }
                if (c == '0' && i + 1 < n && (s[i + 1] == 'x' || s[i + 1] == 'X'))
                {
                    int st = i + 2; i = st; while (i < n && Uri.IsHexDigit(s[i])) i++;
                    string hex = s.Substring(st, i - st); if (hex.Length % 2 == 1) hex = "0" + hex;
                    r.Add(new Tok(TK.Num, "X'" + hex + "'")); continue;
                }
                if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(s[i + 1]) && (r.Count == 0 || !(r[r.Count - 1].IsName || r[r.Count - 1].K == TK.RP))))
                {
                    int st = i; while (i < n && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                    if (i < n && (s[i] == 'e' || s[i] == 'E') && i + 1 < n && (char.IsDigit(s[i + 1]) || ((s[i + 1] == '-' || s[i + 1] == '+') && i + 2 < n && char.IsDigit(s[i + 2])))) { i += 2; while (i < n && char.IsDigit(s[i])) i++; }
                    r.Add(new Tok(TK.Num, s.Substring(st, i - st))); continue;
                }
                if (c == '@' || char.IsLetter(c) || c == '_' || c == '#')
                {
                    int st = i; i++;
                    while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '@' || s[i] == '#' || s[i] == '$')) i++;
                    string w = s.Substring(st, i - st);
                    r.Add(new Tok(c == '@' ? TK.Var : TK.Word, w)); continue;
                }
                switch (c)
                {
                    case '(': r.Add(new Tok(TK.LP, "(")); i++; continue;
                    case ')': r.Add(new Tok(TK.RP, ")")); i++; continue;
                    case ',': r.Add(new Tok(TK.Comma, ",")); i++; continue;
                    case ';': r.Add(new Tok(TK.Semi, ";")); i++; continue;
                    case '.': r.Add(new Tok(TK.Dot, ".")); i++; continue;
                }
                string two = i + 1 < n ? s.Substring(i, 2) : "";
                if (two == "<>" || two == "!=" || two == ">=" || two == "<=" || two == "!<" || two == "!>" || two == "||") { r.Add(new Tok(TK.Op, two)); i += 2; continue; }
                r.Add(new Tok(TK.Op, c.ToString())); i++;
            }
            return r;
        }

        public static string Emit(IEnumerable<Tok> toks)
        {
            var sb = new StringBuilder(); Tok prev = null;
            foreach (var t in toks)
            {
                if (prev != null && prev.K != TK.Dot && t.K != TK.Dot) sb.Append(' ');
                switch (t.K)
                {
                    case TK.Id: sb.Append(t.S.Contains("]") ? "\"" + t.S.Replace("\"", "\"\"") + "\"" : "[" + t.S + "]"); break;
                    case TK.Str: sb.Append(t.S.IndexOf('\0') < 0 ? "'" + t.S.Replace("'", "''") + "'" : NulText(t.S)); break;
                    default: sb.Append(t.S); break;
                }
                prev = t;
            }
            return sb.ToString();
        }

        /// <summary>SQL Server keeps NUL characters inside a string literal; SQLite's parser stops at one, so each run of them is built with replace(hex(zeroblob(n)), '00', char(0)).</summary>
        static string NulText(string s)
        {
            var parts = System.Text.RegularExpressions.Regex.Split(s, "(\0+)").Where(p => p.Length > 0)
                .Select(p => p[0] == '\0' ? "replace(hex(zeroblob(" + p.Length + ")), '00', char(0))" : "'" + p.Replace("'", "''") + "'");
            return "(" + string.Join(" || ", parts) + ")";
        }

        static readonly HashSet<string> Objects = new HashSet<string> { "table", "index", "view", "function", "procedure", "proc", "trigger", "unique", "clustered", "nonclustered", "database", "schema", "type" };

        /// <summary>Splits a batch into statements; IF (with its condition), ELSE, BEGIN and END come out as statements of their own.</summary>
        public static List<Stmt> Split(List<Tok> t)
        {
            var res = new List<Stmt>(); var cur = new List<Tok>();
            int depth = 0, caseDepth = 0; bool hasSet = false, hasSelect = false;
            void Flush() { if (cur.Count > 0) res.Add(new Stmt(cur)); cur = new List<Tok>(); hasSet = hasSelect = false; caseDepth = 0; }
            for (int i = 0; i < t.Count; i++)
            {
                var k = t[i]; Tok prev = i > 0 ? t[i - 1] : null, next = i + 1 < t.Count ? t[i + 1] : null;
                if (k.K == TK.LP) depth++;
                else if (k.K == TK.RP) depth--;
                bool inModule = cur.Count > 1 && (cur[0].IsW("create") || cur[0].IsW("alter")) && (cur[1].IsW("function") || cur[1].IsW("procedure") || cur[1].IsW("proc") || cur[1].IsW("trigger"));
                if (depth == 0 && k.K == TK.Semi && !inModule) { Flush(); continue; }
                if (depth == 0 && k.K == TK.Word)
                {
                    string w = k.S.ToLowerInvariant(); string lead = cur.Count > 0 && cur[0].K == TK.Word ? cur[0].S.ToLowerInvariant() : "";
                    bool start = false, alone = false;
                    switch (w)
                    {
                        case "case": caseDepth++; break;
                        case "end":
                            if (caseDepth > 0) caseDepth--;
                            else start = alone = true;
                            break;
                        case "select":
                            if (prev != null && (prev.IsW("union") || prev.IsW("all") || prev.IsW("except") || prev.IsW("intersect") || prev.IsW("as"))) break;
                            if (lead == "insert" && !hasSelect) { hasSelect = true; break; }
                            start = true; break;
                        case "values": hasSelect = true; break;
                        case "insert": case "truncate": case "declare": case "exec": case "execute": case "use": case "print":
                        case "return": case "commit": case "rollback": case "save": case "go": case "while": case "raiserror": case "throw":
                            start = true; break;
                        case "update": case "delete":
                            start = prev == null || !(prev.IsW("on") || prev.IsW("for") || prev.IsW("after") || prev.K == TK.Comma); break;
                        case "set":
                            if (lead == "update" && !hasSet) { hasSet = true; break; }
                            if (prev != null && (prev.IsW("delete") || prev.IsW("update"))) break;
                            start = true; break;
                        case "create": case "alter": case "drop":
                            start = next != null && Objects.Contains(next.S.ToLowerInvariant()); break;
                        case "if": start = true; break;
                        case "else": start = alone = caseDepth == 0; break;
                        case "begin":
                            start = true;
                            alone = !(next != null && (next.IsW("tran") || next.IsW("transaction") || next.IsW("distributed")));
                            break;
                    }
                    bool module = (lead == "create" || lead == "alter") && cur.Count > 1 && (cur[1].IsW("function") || cur[1].IsW("procedure") || cur[1].IsW("proc") || cur[1].IsW("view") || cur[1].IsW("trigger"));
                    if (start && !module)
                    {
                        Flush();
                        if (alone) { cur.Add(k); Flush(); continue; }
                    }
                }
                cur.Add(k);
            }
            Flush();
            return res;
        }

        public static int Match(List<Tok> t, int lp)
        {
            int d = 0;
            for (int i = lp; i < t.Count; i++) { if (t[i].K == TK.LP) d++; else if (t[i].K == TK.RP && --d == 0) return i; }
            throw new SqlError(102, "Incorrect syntax near '('.");
        }

        /// <summary>Splits at commas of depth 0 (relative to the list).</summary>
        public static List<List<Tok>> Commas(List<Tok> t)
        {
            var r = new List<List<Tok>>(); var cur = new List<Tok>(); int d = 0;
            foreach (var k in t)
            {
                if (k.K == TK.LP) d++; else if (k.K == TK.RP) d--;
                if (d == 0 && k.K == TK.Comma) { r.Add(cur); cur = new List<Tok>(); } else cur.Add(k);
            }
            if (cur.Count > 0 || r.Count > 0) r.Add(cur);
            return r;
        }

        public static int IndexOfWord(List<Tok> t, string w, int from = 0)
        {
            int d = 0; if (from < 0) from = 0;
            for (int i = from; i < t.Count; i++)
            {
                if (t[i].K == TK.LP) d++; else if (t[i].K == TK.RP) d--;
                else if (d == 0 && t[i].IsW(w)) return i;
            }
            return -1;
        }
    }

    public class Func { public string Name; public List<string> Params = new List<string>(); public string Returns; public List<Tok> Body; }

    /// <summary>What the translator needs to know about the session it works for.</summary>
    public interface IContext
    {
        bool IsTableVar(string name);
        Func Function(string name);
        string Catalog(string name);            // returns the SQLite schema name for another catalog ("main" for the current one)
        SqlType ColumnType(List<Tok> stmt, Tok qualifier, string column);
    }

    public static class Translator
    {
        static readonly HashSet<string> ExprEnd = new HashSet<string> { "as", "from", "where", "and", "or", "then", "else", "when", "end", "on", "order", "group", "having", "union", "not", "like", "in", "is", "between", "select", "into", "values", "set", "case", "desc", "asc", "by" };

        /// <summary>Rewrites one T-SQL statement (or expression) into SQLite's dialect.</summary>
        public static List<Tok> Expr(List<Tok> src, IContext cx, Dictionary<string, SqlType> hints = null)
        {
            var t = Names(src, cx);
            t = ExpandFunctions(t, cx, 0);
            t = Cast(t);
            var o = new List<Tok>();
            var limits = new Stack<KeyValuePair<int, List<Tok>>>();
            int depth = 0;
            for (int i = 0; i < t.Count; i++)
            {
                var k = t[i]; var next = i + 1 < t.Count ? t[i + 1] : null;
                if (k.K == TK.LP) depth++;
                if (k.K == TK.RP)
                {
                    if (limits.Count > 0 && limits.Peek().Key == depth) { o.Add(new Tok(TK.Word, "LIMIT")); o.AddRange(limits.Pop().Value); }
                    depth--;
                }
                if (k.K == TK.Word && next != null && next.K == TK.LP)
                {
                    string f = k.S.ToLowerInvariant();
                    switch (f)
                    {
                        // ifnull returns the replacement unchanged. SQL Server's ISNULL converts
                        // it to the first argument's type, so ISNULL(c, 'abcdef') with c
                        // varchar(3) gives 'abc' there and 'abcdef' here.
                        case "isnull": o.Add(new Tok(TK.Word, "ifnull")); continue;
                        case "left": case "right": o.Add(new Tok(TK.Word, "tsql_" + f)); continue;
                        case "convert":
                            {
                                int close = Lex.Match(t, i + 1), c = i + 2; int d = 0;
                                while (c < close && !(d == 0 && t[c].K == TK.Comma)) { if (t[c].K == TK.LP) d++; if (t[c].K == TK.RP) d--; c++; }
                                o.Add(new Tok(TK.Word, "convert")); o.Add(new Tok(TK.LP, "(")); o.Add(new Tok(TK.Str, Lex.Emit(t.GetRange(i + 2, c - i - 2)).Replace(" ", "")));
                                depth++; i = c - 1; continue;
                            }
                        case "dateadd": case "datediff": case "datepart": case "datename":
                            o.Add(new Tok(TK.Word, f)); o.Add(new Tok(TK.LP, "(")); o.Add(new Tok(TK.Str, t[i + 2].S)); depth++; i += 2; continue;
                        // SCOPE_IDENTITY and @@IDENTITY map to the same variable. In SQL Server,
                        // SCOPE_IDENTITY leaves out identities made by triggers, while @@IDENTITY
                        // includes them.
                        case "scope_identity": o.Add(new Tok(TK.Var, "@__identity")); i += 2; continue;
                        case "object_id":
                            {
                                int close = Lex.Match(t, i + 1);
                                var inner = Expr(t.GetRange(i + 2, close - i - 2), cx);
                                o.AddRange(Lex.Tokenize("(SELECT id FROM [sysobjects] WHERE name = tsql_objname("));
                                o.AddRange(inner); o.AddRange(Lex.Tokenize("))"));
                                i = close; continue;
                            }
                        case "columnproperty": // only 'IsIdentity' is asked: 1 for the table's identity (INTEGER PRIMARY KEY) column
                            {
                                int close = Lex.Match(t, i + 1);
                                // The third argument is never read, so asking for any other
                                // property still gives the identity answer; SQL Server returns the
                                // property named.
                                var args = Lex.Commas(t.GetRange(i + 2, close - i - 2));
                                o.AddRange(Lex.Tokenize("(SELECT CASE WHEN p.pk = 1 AND upper(p.type) = 'INTEGER' THEN 1 ELSE 0 END FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.rootpage = ("));
                                o.AddRange(Expr(args[0], cx)); o.AddRange(Lex.Tokenize(") AND p.name = (")); o.AddRange(Expr(args[1], cx)); o.AddRange(Lex.Tokenize(") COLLATE NOCASE)"));
                                i = close; continue;
                            }
                    }
                }
                if (k.K == TK.Word && k.S.StartsWith("#")) { o.Add(new Tok(TK.Id, k.S)); continue; }
                if (k.IsW("current_timestamp")) { o.AddRange(Lex.Tokenize("getdate()")); continue; }
                // Every collation name becomes NOCASE, so a case-sensitive collation compares
                // without case here, where SQL Server applies the collation named.
                if (k.IsW("collate") && next != null) { o.Add(k); o.Add(new Tok(TK.Word, "NOCASE")); i++; continue; }
                if (k.IsW("with") && next != null && next.K == TK.LP && i + 2 < t.Count && (t[i + 2].IsW("nolock") || t[i + 2].IsW("rowlock") || t[i + 2].IsW("updlock") || t[i + 2].IsW("holdlock") || t[i + 2].IsW("readuncommitted"))) { i = Lex.Match(t, i + 1); continue; }
                if (k.IsW("top") && o.Count > 0 && (o[o.Count - 1].IsW("select") || o[o.Count - 1].IsW("distinct")))
                {
                    List<Tok> n;
                    if (next.K == TK.LP) { int close = Lex.Match(t, i + 1); n = Expr(t.GetRange(i + 1, close - i), cx); i = close; }
                    else { n = new List<Tok> { next }; i++; }
                    // PERCENT is dropped, so TOP 10 PERCENT returns at most 10 rows rather than
                    // ten percent of the rows.
                    if (i + 1 < t.Count && t[i + 1].IsW("percent")) i++;
                    limits.Push(new KeyValuePair<int, List<Tok>>(depth, n));
                    continue;
                }
                if (k.IsW("like") && next != null && next.K == TK.Str && next.S.Contains("["))
                {
                    // Only [%], [_] and [[] are rewritten, and only in a literal that follows LIKE
                    // directly. A set such as [a-c] stays in the pattern, and SQLite's LIKE
                    // matches it as plain characters, where SQL Server matches one character of
                    // the set.
                    var p = next.S.Replace("\\", "\\\\").Replace("[%]", "\\%").Replace("[_]", "\\_").Replace("[[]", "[");
                    o.Add(k); o.Add(new Tok(TK.Str, p)); o.Add(new Tok(TK.Word, "ESCAPE")); o.Add(new Tok(TK.Str, "\\")); i++; continue;
                }
                if (k.K == TK.Var)
                {
                    string v = k.S.ToLowerInvariant();
                    if (v == "@@identity") { o.Add(new Tok(TK.Var, "@__identity")); continue; }
                    if (v == "@@rowcount") { o.Add(new Tok(TK.Var, "@__rowcount")); continue; }
                    if (v == "@@trancount") { o.Add(new Tok(TK.Var, "@__trancount")); continue; }
                    // @@ERROR is always 0 and @@SPID always 51, where SQL Server gives the last
                    // error's number and the session's id.
                    if (v == "@@error" || v == "@@spid") { o.Add(new Tok(TK.Num, v == "@@spid" ? "51" : "0")); continue; }
                    if (v == "@@version") { o.Add(new Tok(TK.Str, "Microsoft SQL Server stand-in (SQLite)")); continue; }
                    if (cx.IsTableVar(k.S)) { o.Add(new Tok(TK.Id, k.S)); continue; }
                }
                o.Add(k);
            }
            while (limits.Count > 0) { o.Add(new Tok(TK.Word, "LIMIT")); o.AddRange(limits.Pop().Value); }
            Concat(o, src, cx);
            Literals(o, src, cx);
            o = Joins(o);
            if (hints != null) Hints(o, src, cx, hints);
            return o;
        }

        /// <summary>A string compared with a bit or datetime column is converted as SQL Server would ('True', '14/12/2026 10:00').</summary>
        static void Literals(List<Tok> o, List<Tok> src, IContext cx)
        {
            for (int i = 2; i < o.Count; i++)
            {
                // A string is converted only when it follows a comparison operator that has a
                // column on its left. 'True' = flag, IN lists and BETWEEN keep the raw string,
                // while SQL Server converts the string in each of these.
                if (o[i].K != TK.Str || o[i - 1].K != TK.Op || !"= <> != < > <= >=".Split(' ').Contains(o[i - 1].S) || !o[i - 2].IsName) continue;
                var qual = i >= 4 && o[i - 3].K == TK.Dot ? o[i - 4] : null;
                var ty = cx.ColumnType(src, qual, o[i - 2].S);
                if (ty == null || !(ty.IsDate || ty.Name == "bit")) continue;
                // A string that fails to convert stays as raw text, where SQL Server raises a
                // conversion error.
                try { o[i] = new Tok(TK.Str, TsqlFunctions.Str(TsqlFunctions.Store(ty.ToString(), o[i].S))); } catch (FormatException) { }
            }
        }

        /// <summary>Nested join syntax "A JOIN B JOIN C ON c1 ON c2" becomes "A JOIN (B JOIN C ON c1) ON c2".</summary>
        static List<Tok> Joins(List<Tok> t)
        {
            var o = new List<Tok>(); var open = new Dictionary<int, Stack<int>>(); int depth = 0;
            foreach (var k in t)
            {
                if (k.K == TK.LP) depth++;
                else if (k.K == TK.RP) { open.Remove(depth); depth--; }
                if (!open.TryGetValue(depth, out var st)) open[depth] = st = new Stack<int>();
                if (k.IsW("on") && st.Count > 0)
                {
                    int start = st.Pop(), d = 0; bool nested = false;
                    for (int j = start; j < o.Count; j++) { if (o[j].K == TK.LP) d++; else if (o[j].K == TK.RP) d--; else if (d == 0 && o[j].IsW("join")) nested = true; }
                    if (nested) { o.Insert(start, new Tok(TK.LP, "(")); o.Add(new Tok(TK.RP, ")")); }
                }
                o.Add(k);
                if (k.IsW("join") && !(o.Count > 1 && o[o.Count - 2].IsW("cross"))) st.Push(o.Count);
                if (k.IsW("select") || k.IsW("where") || k.IsW("union")) st.Clear();
            }
            return o;
        }

        /// <summary>Drops dbo., resolves [catalog]..[t] and [catalog].[dbo].[t], INFORMATION_SCHEMA.X and sys.x names.</summary>
        static List<Tok> Names(List<Tok> t, IContext cx)
        {
            var o = new List<Tok>();
            for (int i = 0; i < t.Count; i++)
            {
                var k = t[i];
                if (k.IsName && i + 1 < t.Count && t[i + 1].K == TK.Dot && (i == 0 || t[i - 1].K != TK.Dot))
                {
                    if (k.Is("dbo") && i + 2 < t.Count && t[i + 2].IsName) { i++; continue; }
                    if ((k.Is("INFORMATION_SCHEMA") || k.Is("sys")) && i + 2 < t.Count && t[i + 2].IsName)
                    { o.Add(new Tok(TK.Id, k.S.ToLowerInvariant() == "sys" ? "sys." + t[i + 2].S.ToLowerInvariant() : "INFORMATION_SCHEMA." + t[i + 2].S.ToUpperInvariant())); i += 2; continue; }
                    bool two = i + 2 < t.Count && t[i + 2].K == TK.Dot && i + 3 < t.Count && t[i + 3].IsName;
                    bool viaDbo = i + 3 < t.Count && t[i + 2].Is("dbo") && t[i + 3].K == TK.Dot && i + 4 < t.Count && t[i + 4].IsName;
                    if (two || viaDbo)
                    {
                        string schema = cx.Catalog(k.S);
                        int skip = two ? 2 : 3;
                        if (schema != "main") { o.Add(new Tok(TK.Id, schema)); o.Add(new Tok(TK.Dot, ".")); }
                        i += skip; continue;
                    }
                }
                o.Add(k);
            }
            return o;
        }

        static List<Tok> ExpandFunctions(List<Tok> t, IContext cx, int level)
        {
            bool any = false; var o = new List<Tok>();
            for (int i = 0; i < t.Count; i++)
            {
                Func f;
                if (t[i].IsName && i + 1 < t.Count && t[i + 1].K == TK.LP && (i == 0 || t[i - 1].K != TK.Dot) && (f = cx.Function(t[i].S)) != null)
                {
                    int close = Lex.Match(t, i + 1);
                    var args = Lex.Commas(t.GetRange(i + 2, close - i - 2));
                    o.Add(new Tok(TK.LP, "("));
                    foreach (var b in f.Body)
                    {
                        int p = b.K == TK.Var ? f.Params.FindIndex(x => string.Equals(x, b.S, StringComparison.OrdinalIgnoreCase)) : -1;
                        // Each use of a parameter copies the argument's tokens. The argument is
                        // then evaluated once per use and never converted to the parameter's type,
                        // and the result is not converted to Returns. A missing argument becomes
                        // NULL, where SQL Server raises an error.
                        if (p >= 0 && p < args.Count) { o.Add(new Tok(TK.LP, "(")); o.AddRange(args[p]); o.Add(new Tok(TK.RP, ")")); }
                        else if (p >= 0) o.Add(new Tok(TK.Word, "NULL"));
                        else o.Add(b);
                    }
                    o.Add(new Tok(TK.RP, ")"));
                    i = close; any = true; continue;
                }
                o.Add(t[i]);
            }
            // Expansion stops after 16 rounds and leaves deeper calls as they are. SQL Server
            // allows 32 nesting levels and raises an error beyond them.
            if (any && level < 16) return ExpandFunctions(o, cx, level + 1);
            return o;
        }

        /// <summary>CAST(x AS type) becomes CONVERT(type, x).</summary>
        static List<Tok> Cast(List<Tok> t)
        {
            for (int i = t.Count - 2; i >= 0; i--)
            {
                if (!(t[i].IsW("cast") && t[i + 1].K == TK.LP)) continue;
                int close = Lex.Match(t, i + 1);
                var inner = t.GetRange(i + 2, close - i - 2);
                int a = Lex.IndexOfWord(inner, "as");
                if (a < 0) continue;
                var rep = new List<Tok> { new Tok(TK.Word, "convert"), new Tok(TK.LP, "(") };
                rep.AddRange(inner.GetRange(a + 1, inner.Count - a - 1)); rep.Add(new Tok(TK.Comma, ","));
                rep.AddRange(inner.GetRange(0, a)); rep.Add(new Tok(TK.RP, ")"));
                t.RemoveRange(i, close - i + 1); t.InsertRange(i, rep);
            }
            return t;
        }

        static bool IsTextConvert(List<Tok> o, int lp)
            => lp > 0 && o[lp - 1].IsW("convert") && lp + 1 < o.Count && o[lp + 1].K == TK.Str && (SqlType.Parse(o[lp + 1].S)?.IsText ?? false);

        static readonly HashSet<string> StringFuncs = new HashSet<string> { "ltrim", "rtrim", "trim", "upper", "lower", "substring", "substr", "replace", "tsql_left", "tsql_right", "space", "char", "nchar", "str", "newid" };

        /// <summary>Splits o[a..b) into atoms: single tokens, (groups), CASE..END blocks, function calls and dotted names.</summary>
        static List<int[]> Atoms(List<Tok> o, int a, int b)
        {
            var r = new List<int[]>();
            for (int i = a; i < b;)
            {
                int e = i + 1;
                if (o[i].K == TK.LP) e = Lex.Match(o, i) + 1;
                else if (o[i].IsW("case"))
                {
                    int d = 0, c = 0;
                    for (e = i; e < b; e++)
                    {
                        if (o[e].K == TK.LP) d++; else if (o[e].K == TK.RP) d--;
                        else if (d == 0 && o[e].IsW("case")) c++;
                        else if (d == 0 && o[e].IsW("end") && --c == 0) break;
                    }
                    e = Math.Min(e + 1, b);
                }
                else if (o[i].IsName && i + 1 < b && o[i + 1].K == TK.LP) e = Lex.Match(o, i + 1) + 1;
                else if (o[i].IsName) while (e + 1 < b && o[e].K == TK.Dot && o[e + 1].IsName) e += 2;
                r.Add(new[] { i, Math.Min(e, b) });
                i = Math.Min(e, b);
            }
            return r;
        }

        static bool IsOp(Tok t, params string[] ops) => t.K == TK.Op && ops.Contains(t.S);

        static bool StringExpr(List<Tok> o, int a, int b, List<Tok> src, IContext cx)
        {
            var at = Atoms(o, a, b);
            foreach (var x in at) if (x[1] - x[0] == 1 && IsOp(o[x[0]], "||")) return true;
            foreach (var x in at) if (StringAtom(o, x[0], x[1], src, cx)) return true;
            return false;
        }

        static bool StringAtom(List<Tok> o, int a, int b, List<Tok> src, IContext cx)
        {
            var k = o[a];
            if (k.K == TK.Str) return true;
            if (k.K == TK.LP)
            {
                if (a + 1 < b && o[a + 1].IsW("select")) { int f = a + 2, d = 0; for (; f < b - 1; f++) { if (o[f].K == TK.LP) d++; else if (o[f].K == TK.RP) d--; else if (d == 0 && (o[f].IsW("from") || o[f].IsW("as") || o[f].K == TK.Comma)) break; } return StringExpr(o, a + 2, f, src, cx); }
                return StringExpr(o, a + 1, b - 1, src, cx);
            }
            if (k.IsW("case"))
            {
                int d = 0;
                for (int i = a + 1; i < b - 1; i++)
                {
                    if (o[i].K == TK.LP) d++; else if (o[i].K == TK.RP) d--;
                    else if (d == 0 && (o[i].IsW("then") || o[i].IsW("else")))
                    {
                        int j = i + 1, dd = 0, c = 0;
                        for (; j < b - 1; j++) { if (o[j].K == TK.LP) dd++; else if (o[j].K == TK.RP) dd--; else if (dd == 0 && o[j].IsW("case")) c++; else if (dd == 0 && o[j].IsW("end") && c-- > 0) continue; else if (dd == 0 && c == 0 && (o[j].IsW("when") || o[j].IsW("else") || o[j].IsW("end"))) break; }
                        if (StringExpr(o, i + 1, j, src, cx)) return true;
                    }
                }
                return false;
            }
            if (k.IsName && a + 1 < b && o[a + 1].K == TK.LP)
            {
                string f = k.S.ToLowerInvariant();
                if (StringFuncs.Contains(f)) return true;
                if (f == "convert") return IsTextConvert(o, a + 1);
                if (f == "ifnull" || f == "coalesce" || f == "nullif" || f == "iif" || f == "min" || f == "max")
                    foreach (var arg in ArgRanges(o, a + 1)) if (StringExpr(o, arg[0], arg[1], src, cx)) return true;
                return false;
            }
            if (k.IsName && !ExprEnd.Contains(k.S.ToLowerInvariant()))
            {
                var ty = b - a >= 3 ? cx.ColumnType(src, o[b - 3], o[b - 1].S) : cx.ColumnType(src, null, k.S);
                return ty != null && ty.IsText;
            }
            return false;
        }

        static List<int[]> ArgRanges(List<Tok> o, int lp)
        {
            var r = new List<int[]>(); int close = Lex.Match(o, lp), s = lp + 1, d = 0;
            for (int i = lp + 1; i < close; i++)
            {
                if (o[i].K == TK.LP) d++; else if (o[i].K == TK.RP) d--;
                else if (d == 0 && o[i].K == TK.Comma) { r.Add(new[] { s, i }); s = i + 1; }
            }
            r.Add(new[] { s, close });
            return r;
        }

        /// <summary>'+' in a chain with a string operand becomes '||' (inner groups first).</summary>
        static void Concat(List<Tok> o, List<Tok> src, IContext cx) => Concat(o, 0, o.Count, src, cx);

        static void Concat(List<Tok> o, int a, int b, List<Tok> src, IContext cx)
        {
            var at = Atoms(o, a, b);
            foreach (var x in at)
            {
                if (o[x[0]].K == TK.LP) Concat(o, x[0] + 1, x[1] - 1, src, cx);
                else if (o[x[0]].IsW("case")) Concat(o, x[0] + 1, x[1] - 1, src, cx);
                else if (x[1] - x[0] > 2 && o[x[0] + 1].K == TK.LP) Concat(o, x[0] + 2, x[1] - 1, src, cx);
            }
            for (int i = 0; i < at.Count;)
            {
                int j = i; var operands = new List<int[]> { at[i] }; var plus = new List<int>();
                while (j + 2 < at.Count && at[j + 1][1] - at[j + 1][0] == 1 && IsOp(o[at[j + 1][0]], "+", "||", "-", "*", "/", "%"))
                {
                    if (IsOp(o[at[j + 1][0]], "+")) plus.Add(at[j + 1][0]);
                    operands.Add(at[j + 2]); j += 2;
                }
                // One string operand turns every '+' in the chain into '||', so '1' + 1 gives '11'
                // here, where SQL Server converts the string to int and gives 2. An operand whose
                // type is not found counts as not a string.
                if (plus.Count > 0 && operands.Any(x => StringAtom(o, x[0], x[1], src, cx)))
                    foreach (var p in plus) o[p] = new Tok(TK.Op, "||");
                i = j + 1;
            }
        }

        /// <summary>Names unnamed select-list expressions [__cN] and notes the SQL Server type of typed expressions.</summary>
        static void Hints(List<Tok> o, List<Tok> src, IContext cx, Dictionary<string, SqlType> hints)
        {
            int s = 0; while (s < o.Count && o[s].K == TK.LP) s++;
            if (s >= o.Count || !o[s].IsW("select")) return;
            int start = s + 1, end = o.Count, d = 0;
            if (start < o.Count && (o[start].IsW("distinct") || o[start].IsW("all"))) start++;
            for (int i = start; i < o.Count; i++)
            {
                if (o[i].K == TK.LP) d++; else if (o[i].K == TK.RP) { if (d == 0) { end = i; break; } d--; }
                else if (d == 0 && (o[i].IsW("from") || o[i].IsW("into") || o[i].IsW("where") || o[i].IsW("union") || o[i].IsW("order") || o[i].IsW("group") || o[i].IsW("limit"))) { end = i; break; }
            }
            var items = Lex.Commas(o.GetRange(start, end - start));
            var rebuilt = new List<Tok>(); int n = 0;
            foreach (var it in items)
            {
                if (rebuilt.Count > 0) rebuilt.Add(new Tok(TK.Comma, ","));
                n++;
                string alias = null; var expr = it;
                if (it.Count >= 2 && (it[it.Count - 1].IsName || it[it.Count - 1].K == TK.Str) && it[it.Count - 2].IsW("as")) { alias = it[it.Count - 1].S; expr = it.GetRange(0, it.Count - 2); }
                else if (it.Count >= 2 && (it[it.Count - 1].K == TK.Id || it[it.Count - 1].K == TK.Str || (it[it.Count - 1].K == TK.Word && !ExprEnd.Contains(it[it.Count - 1].S.ToLowerInvariant()))) && it[it.Count - 2].K != TK.Dot && it[it.Count - 2].K != TK.Op && !it[it.Count - 2].IsW("end")) { alias = it[it.Count - 1].S; expr = it.GetRange(0, it.Count - 1); }
                bool simple = expr.All(x => x.IsName || x.K == TK.Dot || (x.K == TK.Op && x.S == "*")) && !(expr.Count == 1 && expr[0].K == TK.Word && expr[0].S.StartsWith("@"));
                SqlType hint = Hint(expr, src, cx);
                // An unnamed computed column is named by its position, so in select a, b+1 the
                // second gets [__c2]; SQL Server returns such columns with an empty name.
                if (alias == null && !simple) { alias = "__c" + n; rebuilt.AddRange(expr); rebuilt.Add(new Tok(TK.Word, "AS")); rebuilt.Add(new Tok(TK.Id, alias)); }
                else rebuilt.AddRange(it);
                if (hint != null && alias != null) hints[alias.ToLowerInvariant()] = hint;
            }
            o.RemoveRange(start, end - start); o.InsertRange(start, rebuilt);
        }

        static SqlType Hint(List<Tok> e, List<Tok> src, IContext cx)
        {
            if (e.Count == 0) return null;
            if (e.Count >= 2 && e[0].K == TK.LP && Lex.Match(e, 0) == e.Count - 1) return Hint(e.GetRange(1, e.Count - 2), src, cx);
            var k = e[0]; string f = k.S.ToLowerInvariant();
            if (e.Count == 1 && k.IsName) return cx.ColumnType(src, null, k.S);
            if (e.Count == 3 && k.IsName && e[1].K == TK.Dot && e[2].IsName) return cx.ColumnType(src, k, e[2].S);
            if (k.IsW("select"))
            {
                int from = Lex.IndexOfWord(e, "from"); var item = e.GetRange(1, (from < 0 ? e.Count : from) - 1);
                if (item.Count > 2 && item[item.Count - 2].IsW("as")) item = item.GetRange(0, item.Count - 2);
                return Lex.Commas(item).Count == 1 ? Hint(item, src, cx) : null;
            }
            if (k.K == TK.Var) return f == "@__identity" ? new SqlType("numeric", 0, 38, 0) : (f == "@__rowcount" || f == "@__trancount") ? new SqlType("int") : null;
            if (e.Any(x => x.K == TK.Op && x.S == "||")) return new SqlType("nvarchar", 4000);
            if (k.K != TK.Word || e.Count < 3 || e[1].K != TK.LP || Lex.Match(e, 1) != e.Count - 1) return null;
            switch (f)
            {
                case "convert": return e[2].K == TK.Str ? SqlType.Parse(e[2].S) : null;
                case "getdate": case "dateadd": case "getutcdate": return new SqlType("datetime");
                case "count": case "datediff": case "datepart": case "len": case "charindex": case "year": case "month": case "day": return new SqlType("int");
                case "ifnull": case "min": case "max": case "coalesce": case "sum":
                    {
                        var args = Lex.Commas(e.GetRange(2, e.Count - 3));
                        var a = args[0];
                        if (a.Count == 1 && a[0].IsName) return Fix(cx.ColumnType(src, null, a[0].S), f);
                        if (a.Count == 3 && a[1].K == TK.Dot) return Fix(cx.ColumnType(src, a[0], a[2].S), f);
                        return Hint(a, src, cx);
                    }
            }
            return null;
        }

        /// <summary>
        /// SUM over bit gets no hint and is summed here, where SQL Server rejects SUM on bit with
        /// an error.
        /// </summary>
        static SqlType Fix(SqlType t, string f) => t == null ? null : f == "sum" && (t.Name == "tinyint" || t.Name == "smallint") ? new SqlType("int") : f == "sum" && t.Name == "bit" ? null : t;
    }
}
