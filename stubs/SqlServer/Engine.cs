// Stands in for SQL Server's query processor: runs T-SQL batches (control flow, variables, table variables,
// DDL, procedures, transactions) against one SQLite file per catalog and returns SQL Server-typed results.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace SqlServerStandIn
{
    public class SqlError : Exception
    {
        public int Number;
        public SqlError(int number, string msg) : base(msg) { Number = number; }
    }

    class ReturnSignal : Exception { }

    public class Var { public SqlType T; public object V; }

    public class Session : IContext, IDisposable
    {
        readonly Server srv;
        SqliteDb db;
        string catalog, loginCatalog;
        readonly HashSet<string> attached = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        readonly Stack<Dictionary<string, Var>> scopes = new Stack<Dictionary<string, Var>>();
        readonly HashSet<string> tableVars = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        readonly HashSet<string> savepoints = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
        Dictionary<string, Func> funcs = new Dictionary<string, Func>(StringComparer.OrdinalIgnoreCase);
        Dictionary<string, string[]> procs = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<string, List<KeyValuePair<string, SqlType>>> colCache = new Dictionary<string, List<KeyValuePair<string, SqlType>>>(StringComparer.OrdinalIgnoreCase);
        HashSet<string> tables;
        int trancount; long lastIdentity, rowcount, tranId;
        bool nocount, fmtonly, rpc; string dateformat = "mdy";
        TdsWriter w;

        public Session(Server s) { srv = s; }

        // ---- catalogs ----

        public void Use(string name, TdsWriter writer, string old)
        {
            srv.EnsureCatalog(name);
            Open(srv.PathOf(name), name);
            if (loginCatalog == null) loginCatalog = name;
            writer.EnvString(1, name, old);
        }

        public void Open(string path, string name)
        {
            db?.Dispose();
            db = new SqliteDb(path);
            catalog = name; attached.Clear(); trancount = 0;
            TsqlFunctions.Register(db);
            db.Exec("PRAGMA foreign_keys = ON");
            if (!"wal".Equals(db.Run("PRAGMA journal_mode", n => null).Rows[0][0] as string, StringComparison.OrdinalIgnoreCase)) db.Run("PRAGMA journal_mode = WAL", n => null);
            db.Exec("CREATE TABLE IF NOT EXISTS __tsql_modules (name TEXT PRIMARY KEY COLLATE NOCASE, kind TEXT, params TEXT, returns TEXT, body TEXT)");
            foreach (var v in Views.Replace("<catalog>", name.Replace("'", "''")).Split(new[] { ";\n" }, StringSplitOptions.RemoveEmptyEntries)) db.Exec(v);
            LoadModules();
            // other catalogs are attached up front as far as they exist, since SQLite cannot attach inside a transaction
            if (srv.DataDir != null && Path.GetDirectoryName(path) == srv.DataDir)
                foreach (var f in Directory.GetFiles(srv.DataDir, "*.db").Where(f => f != path).Take(8))
                {
                    string other = srv.CatalogName(f);
                    if (other != null) try { Catalog(other); } catch (SqliteError) { }
                }
        }

        const string Views = @"CREATE TEMP VIEW [sysobjects] AS SELECT (name || '') COLLATE NOCASE AS name, rootpage AS id, CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS xtype, CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS type, 1 AS uid, 0 AS parent_obj FROM main.sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' AND substr(name,1,2) <> '__' UNION ALL SELECT name, -rowid, kind, kind, 1, 0 FROM main.__tsql_modules;
CREATE TEMP VIEW [syscolumns] AS SELECT m.rootpage AS id, (p.name || '') COLLATE NOCASE AS name, p.cid + 1 AS colid, p.type AS typename FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type IN ('table','view') AND m.name NOT LIKE 'sqlite%' AND substr(m.name,1,2) <> '__';
CREATE TEMP VIEW [sys.objects] AS SELECT name, id AS object_id, xtype AS type, 1 AS schema_id FROM [sysobjects];
CREATE TEMP VIEW [sys.tables] AS SELECT name, id AS object_id, 1 AS schema_id FROM [sysobjects] WHERE xtype = 'U';
CREATE TEMP VIEW [sys.columns] AS SELECT id AS object_id, name, colid AS column_id FROM [syscolumns];
CREATE TEMP VIEW [sys.indexes] AS SELECT substr(i.name, length(i.tbl_name) + 2) COLLATE NOCASE AS name, m.rootpage AS object_id FROM main.sqlite_master i JOIN main.sqlite_master m ON m.name = i.tbl_name AND m.type = 'table' WHERE i.type = 'index' AND i.name NOT LIKE 'sqlite%';
CREATE TEMP VIEW [sys.foreign_keys] AS SELECT NULL AS name, NULL AS object_id WHERE 0;
CREATE TEMP VIEW [INFORMATION_SCHEMA.TABLES] AS SELECT '<catalog>' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, CASE xtype WHEN 'V' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM [sysobjects] WHERE xtype IN ('U','V');
CREATE TEMP VIEW [INFORMATION_SCHEMA.COLUMNS] AS SELECT '<catalog>' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, (m.name || '') COLLATE NOCASE AS TABLE_NAME, (p.name || '') COLLATE NOCASE AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, p.dflt_value AS COLUMN_DEFAULT, CASE WHEN p.""notnull"" THEN 'NO' ELSE 'YES' END AS IS_NULLABLE, lower(CASE WHEN instr(p.type,'(') > 0 THEN substr(p.type, 1, instr(p.type,'(') - 1) WHEN upper(p.type) = 'INTEGER' THEN 'int' ELSE p.type END) AS DATA_TYPE, CASE WHEN instr(p.type,'(') > 0 AND lower(p.type) LIKE '%char%' THEN CAST(substr(p.type, instr(p.type,'(') + 1) AS INTEGER) END AS CHARACTER_MAXIMUM_LENGTH FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type IN ('table','view') AND m.name NOT LIKE 'sqlite%' AND substr(m.name,1,2) <> '__'";

        void LoadModules()
        {
            funcs = new Dictionary<string, Func>(StringComparer.OrdinalIgnoreCase);
            procs = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase);
            foreach (var r in db.Run("SELECT name, kind, params, returns, body FROM main.__tsql_modules", n => null).Rows)
            {
                if ((string)r[1] == "FN")
                    funcs[(string)r[0]] = new Func { Name = (string)r[0], Params = ((string)r[2]).Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries).ToList(), Returns = (string)r[3], Body = Lex.Tokenize((string)r[4]) };
                else procs[(string)r[0]] = new[] { (string)r[2], (string)r[4] };
            }
            tables = null; colCache.Clear();
        }

        public string Catalog(string name)
        {
            if (string.Equals(name, catalog, StringComparison.OrdinalIgnoreCase)) return "main";
            if (!attached.Contains(name))
            {
                srv.EnsureCatalog(name);
                db.Exec("ATTACH DATABASE '" + srv.PathOf(name).Replace("'", "''") + "' AS [" + name + "]");
                attached.Add(name);
            }
            return name;
        }

        // ---- IContext ----

        public bool IsTableVar(string name) => tableVars.Contains(name);
        public Func Function(string name) => funcs.TryGetValue(name, out var f) ? f : null;

        HashSet<string> Tables()
        {
            if (tables == null)
            {
                tables = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
                foreach (var r in db.Run("SELECT name FROM sqlite_master WHERE type IN ('table','view') UNION SELECT name FROM sqlite_temp_master WHERE type = 'table'", n => null).Rows) tables.Add((string)r[0]);
            }
            return tables;
        }

        List<KeyValuePair<string, SqlType>> Columns(string table)
        {
            if (!colCache.TryGetValue(table, out var l))
            {
                l = new List<KeyValuePair<string, SqlType>>();
                foreach (var r in db.Run("SELECT name, type, pk FROM pragma_table_info(@t)", n => table).Rows)
                {
                    var t = SqlType.Parse((string)r[1]);
                    if (t != null && (string)r[1] == "INTEGER" && (long)r[2] == 1) t = new SqlType("int") { Prec = 255 }; // identity
                    l.Add(new KeyValuePair<string, SqlType>((string)r[0], t));
                }
                colCache[table] = l;
            }
            return l;
        }

        static bool IsIdentity(SqlType t) => t != null && t.Prec == 255;

        public SqlType ColumnType(List<Tok> stmt, Tok qual, string column)
        {
            var all = Tables();
            IEnumerable<string> cands = qual != null && all.Contains(qual.S) ? new[] { qual.S } : stmt.Where(k => k.IsName && all.Contains(k.S)).Select(k => k.S).Distinct();
            foreach (var t in cands)
                foreach (var c in Columns(t)) if (string.Equals(c.Key, column, StringComparison.OrdinalIgnoreCase)) return c.Value;
            return null;
        }

        void SchemaChanged() { tables = null; colCache.Clear(); }

        // ---- batches ----

        public void Reset()
        {
            if (trancount > 0) { try { db.Exec("ROLLBACK"); } catch { } trancount = 0; }
            nocount = fmtonly = false; dateformat = "mdy";
        }

        public void Batch(string sql, Dictionary<string, object> ps, TdsWriter writer, bool isRpc)
        {
            w = writer; rpc = isRpc;
            TsqlFunctions.DateFormat = dateformat;
            var scope = new Dictionary<string, Var>(StringComparer.OrdinalIgnoreCase);
            if (ps != null) foreach (var p in ps) scope["@" + p.Key] = new Var { V = Sqlite(p.Value) };
            scopes.Clear(); scopes.Push(scope); tableVars.Clear();
            bool failed = false;
            try
            {
                var st = Lex.Split(Lex.Tokenize(sql));
                int i = 0; while (i < st.Count) Unit(st, ref i);
            }
            catch (ReturnSignal) { }
            catch (Exception e) { failed = true; Error(e); }
            finally
            {
                foreach (var t in tableVars) try { db.Exec("DROP TABLE IF EXISTS temp.[" + t + "]"); } catch { }
                if (tableVars.Count > 0) SchemaChanged();
            }
            if (rpc) { w.ReturnStatus(0); w.Done(failed ? (ushort)2 : (ushort)0, 0, 0, 0xFE); }
            else w.Done(failed ? (ushort)2 : (ushort)0, 0, 0);
        }

        void Error(Exception e)
        {
            var (num, msg) = Map(e);
            if (srv.Verbose) Console.Error.WriteLine("error " + num + ": " + msg + (num == 50000 ? "\n" + e : ""));
            w.Message(true, num, msg, 16, srv.Name);
        }

        static (int, string) Map(Exception e)
        {
            if (e is SqlError se) return (se.Number, se.Message);
            string m = e.Message; Match x;
            if ((x = Regex.Match(m, "no such table: (?:\\w+\\.)?(.*)")).Success) return (208, "Invalid object name '" + x.Groups[1].Value + "'.");
            if ((x = Regex.Match(m, "no such column: (.*)")).Success) return (207, "Invalid column name '" + x.Groups[1].Value + "'.");
            if ((x = Regex.Match(m, "near \"(.*)\": syntax error")).Success) return (102, "Incorrect syntax near '" + x.Groups[1].Value + "'.");
            if (m.Contains("UNIQUE constraint failed")) return (2627, "Violation of PRIMARY KEY or UNIQUE KEY constraint. Cannot insert duplicate key (" + m + ").");
            if ((x = Regex.Match(m, "NOT NULL constraint failed: (.*)\\.(.*)")).Success) return (515, "Cannot insert the value NULL into column '" + x.Groups[2].Value + "', table '" + x.Groups[1].Value + "'; column does not allow nulls.");
            if (m.Contains("FOREIGN KEY constraint failed")) return (547, "The statement conflicted with a FOREIGN KEY constraint.");
            if (m.Contains("duplicate column name")) return (2705, "Column names in each table must be unique. " + m);
            if ((x = Regex.Match(m, "(?:table|index|view) (.*) already exists")).Success) return (2714, "There is already an object named '" + x.Groups[1].Value.Trim('"', '[', ']') + "' in the database.");
            if (e is FormatException || m.StartsWith("Conversion failed") || m.StartsWith("Error converting")) return (m.Contains("date") ? 241 : 245, m);
            return (50000, m);
        }

        static object Sqlite(object v)
        {
            switch (v)
            {
                case null: case DBNull _: return null;
                case DateTime d: return d.ToString(TsqlFunctions.Iso, CultureInfo.InvariantCulture);
                case bool b: return b ? 1L : 0L;
                case decimal m: return (double)m;
                case float f: return (double)f;
                case Guid g: return g.ToString().ToUpperInvariant();
                case int _: case short _: case byte _: case long _: return Convert.ToInt64(v);
                default: return v;
            }
        }

        void Unit(List<Stmt> s, ref int i)
        {
            var st = s[i];
            if (st.Lead == "begin" && st.T.Count == 1)
            {
                i++;
                while (i < s.Count && !(s[i].Lead == "end" && s[i].T.Count == 1)) Unit(s, ref i);
                i++; return;
            }
            if (st.Lead == "if")
            {
                bool c = Cond(st.T.GetRange(1, st.T.Count - 1)); i++;
                if (c) Unit(s, ref i); else Skip(s, ref i);
                if (i < s.Count && s[i].Lead == "else" && s[i].T.Count == 1) { i++; if (!c) Unit(s, ref i); else Skip(s, ref i); }
                return;
            }
            if (st.Lead == "while")
            {
                var cond = st.T.GetRange(1, st.T.Count - 1); int body = i + 1, guard = 0;
                while (Cond(cond) && guard++ < 1000000) { int j = body; Unit(s, ref j); }
                i = body; Skip(s, ref i); return;
            }
            i++;
            Exec(st);
        }

        void Skip(List<Stmt> s, ref int i)
        {
            var st = s[i];
            if (st.Lead == "begin" && st.T.Count == 1)
            {
                i++;
                while (i < s.Count && !(s[i].Lead == "end" && s[i].T.Count == 1)) Skip(s, ref i);
                i++; return;
            }
            if (st.Lead == "if" || st.Lead == "while")
            {
                i++; Skip(s, ref i);
                if (st.Lead == "if" && i < s.Count && s[i].Lead == "else" && s[i].T.Count == 1) { i++; Skip(s, ref i); }
                return;
            }
            i++;
        }

        bool Cond(List<Tok> c)
        {
            var t = new List<Tok>(Lex.Tokenize("SELECT CASE WHEN")); t.AddRange(Translator.Expr(c, this)); t.AddRange(Lex.Tokenize("THEN 1 ELSE 0 END"));
            return Convert.ToInt64(Run(t).Rows[0][0]) == 1;
        }

        object Eval(List<Tok> e)
        {
            var t = new List<Tok> { new Tok(TK.Word, "SELECT") }; t.AddRange(Translator.Expr(e, this));
            return Run(t).Rows[0][0];
        }

        RawResult Run(List<Tok> t)
        {
            string sql = Lex.Emit(t);
            if (srv.Verbose) Console.Error.WriteLine("sqlite: " + sql);
            return db.Run(sql, Bind);
        }

        object Bind(string name)
        {
            switch (name.ToLowerInvariant())
            {
                case "@__identity": return lastIdentity == 0 ? null : (object)lastIdentity;
                case "@__rowcount": return rowcount;
                case "@__trancount": return (long)trancount;
            }
            foreach (var sc in scopes) { if (sc.TryGetValue(name, out var v)) return v.V; break; }
            throw new SqlError(137, "Must declare the scalar variable \"" + name + "\".");
        }

        void Done(long count, bool counted, ushort cmd = 0xC1)
        {
            rowcount = count;
            ushort st = (ushort)(1 | (counted && !nocount ? 0x10 : 0));
            w.Done(st, cmd, counted ? count : 0, rpc ? (byte)0xFF : (byte)0xFD);
        }

        void Exec(Stmt st)
        {
            var t = st.T;
            if (fmtonly && st.Lead != "select" && st.Lead != "set" && st.Lead != "declare" && st.Lead != "use") { Done(0, false); return; }
            switch (st.Lead)
            {
                case "select":
                    if (t.Count > 2 && t[1].K == TK.Var && t[2].K == TK.Op && t[2].S == "=") { AssignSelect(t); Done(1, false); }
                    else Query(t);
                    return;
                case "with": Query(t); return;
                case "insert": Insert(t); return;
                case "update": Update(t); return;
                case "delete": Delete(t); return;
                case "truncate":
                    {
                        var name = Translator.Expr(t.GetRange(2, t.Count - 2), this);
                        Run(Cat(Lex.Tokenize("DELETE FROM"), name)); SchemaChanged();
                        try { Run(Cat(Lex.Tokenize("DELETE FROM sqlite_sequence WHERE name ="), new List<Tok> { new Tok(TK.Str, name.Last().S) })); } catch (SqliteError) { }
                        Done(0, false); return;
                    }
                case "create": Create(t); Done(0, false); return;
                case "alter":
                    if (t[1].IsW("table")) AlterTable(t); else Module(t);
                    Done(0, false); return;
                case "drop": Drop(t); Done(0, false); return;
                case "declare": Declare(t); return;
                case "set": Set(t); return;
                case "exec": case "execute": ExecProc(t); return;
                case "use":
                    {
                        string old = catalog; Use(t[1].S, w, old); Done(0, false); return;
                    }
                case "begin": BeginTran(w); Done(0, false); return;
                case "commit": CommitTran(w); Done(0, false); return;
                case "rollback":
                    if (t.Count > 2 && (t[1].IsW("tran") || t[1].IsW("transaction")) && savepoints.Contains(t[2].S)) Run(Lex.Tokenize("ROLLBACK TO [" + t[2].S + "]"));
                    else RollbackTran(w);
                    Done(0, false); return;
                case "save":
                    savepoints.Add(t[2].S); Run(Lex.Tokenize("SAVEPOINT [" + t[2].S + "]")); Done(0, false); return;
                case "print": case "go": case "else": case "end": return;
                case "dbcc": Done(0, false); return; // CHECKIDENT: SQLite numbers on from the highest key by itself
                case "return": throw new ReturnSignal();
                case "raiserror": case "throw":
                    {
                        var msg = t.FirstOrDefault(x => x.K == TK.Str);
                        throw new SqlError(50000, msg != null ? msg.S : "An error was raised.");
                    }
                default: Run(Translator.Expr(t, this)); Done(0, false); return;
            }
        }

        static List<Tok> Cat(params IEnumerable<Tok>[] parts) { var l = new List<Tok>(); foreach (var p in parts) l.AddRange(p); return l; }

        // ---- queries ----

        void Query(List<Tok> t)
        {
            var hints = new Dictionary<string, SqlType>();
            var raw = Run(Translator.Expr(t, this, hints));
            if (raw.Names == null) { Done(raw.Changes, true); return; }
            var rs = Shape(raw, hints);
            if (fmtonly) rs.Rows.Clear();
            w.Rows(rs);
            Done(rs.Rows.Count, true);
        }

        ResultSet Shape(RawResult raw, Dictionary<string, SqlType> hints)
        {
            var rs = new ResultSet();
            for (int i = 0; i < raw.Names.Length; i++)
            {
                string name = raw.Names[i];
                var type = SqlType.Parse(raw.DeclTypes[i]);
                if (type == null) hints.TryGetValue(name.ToLowerInvariant(), out type);
                if (type == null) type = Infer(raw.Rows, i);
                if (Regex.IsMatch(name, "^__c\\d+$")) name = "";
                var vals = new object[raw.Rows.Count];
                try { for (int r = 0; r < vals.Length; r++) vals[r] = Clr(type, raw.Rows[r][i]); }
                catch (Exception)
                {
                    type = new SqlType("nvarchar", -1);
                    for (int r = 0; r < vals.Length; r++) vals[r] = Clr(type, raw.Rows[r][i]);
                }
                for (int r = 0; r < vals.Length; r++) raw.Rows[r][i] = vals[r];
                rs.Cols.Add(new Column { Name = name, Type = type });
            }
            rs.Rows = raw.Rows;
            return rs;
        }

        static SqlType Infer(List<object[]> rows, int i)
        {
            bool any = false, ints = true, nums = true, bin = false; int len = 1;
            foreach (var r in rows)
            {
                var v = r[i]; if (v == null) continue; any = true;
                if (!(v is long)) ints = false;
                if (!(v is long || v is double)) nums = false;
                if (v is byte[]) bin = true;
                if (v is string s) len = Math.Max(len, s.Length);
            }
            if (!any || ints) return new SqlType(!any || rows.All(r => r[i] == null || ((long)r[i] >= int.MinValue && (long)r[i] <= int.MaxValue)) ? "int" : "bigint");
            if (nums) return new SqlType("float");
            if (bin) return new SqlType("varbinary", -1);
            return new SqlType("nvarchar", len <= 4000 ? 4000 : -1);
        }

        static object Clr(SqlType t, object v)
        {
            if (v == null) return null;
            var inv = CultureInfo.InvariantCulture;
            switch (t.Name)
            {
                case "int": case "bigint": case "smallint": case "tinyint":
                    {
                        long l = v is long x ? x : v is double d ? (long)d : long.Parse(TsqlFunctions.Str(v).Trim(), inv);
                        if (t.Name == "int" && (l > int.MaxValue || l < int.MinValue) || t.Name == "smallint" && (l > short.MaxValue || l < short.MinValue) || t.Name == "tinyint" && (l > 255 || l < 0)) throw new OverflowException();
                        return l;
                    }
                case "bit": return (long)TsqlFunctions.Store("bit", v) != 0;
                case "float": case "real": return v is long l2 ? l2 : v is double ? v : double.Parse(TsqlFunctions.Str(v), inv);
                case "decimal": case "numeric": case "money": case "smallmoney": return v is long l3 ? (decimal)l3 : v is double d3 ? (decimal)d3 : decimal.Parse(TsqlFunctions.Str(v), NumberStyles.Float, inv);
                case "datetime": case "smalldatetime": return TsqlFunctions.ToDate(v);
                case "uniqueidentifier": return v is byte[] g ? new Guid(g) : Guid.Parse(TsqlFunctions.Str(v));
                case "varbinary": case "binary": case "image": return v is byte[] ? v : Encoding.UTF8.GetBytes(TsqlFunctions.Str(v));
                default: return v is byte[] b ? Encoding.UTF8.GetString(b) : TsqlFunctions.Str(v);
            }
        }

        void AssignSelect(List<Tok> t)
        {
            int end = Lex.IndexOfWord(t, "from"); if (end < 0) end = t.Count;
            var items = Lex.Commas(t.GetRange(1, end - 1));
            var sel = new List<Tok> { new Tok(TK.Word, "SELECT") }; var names = new List<string>();
            foreach (var it in items)
            {
                if (sel.Count > 1) sel.Add(new Tok(TK.Comma, ","));
                names.Add(it[0].S); sel.AddRange(it.GetRange(2, it.Count - 2));
            }
            sel.AddRange(t.GetRange(end, t.Count - end));
            var raw = Run(Translator.Expr(sel, this));
            if (raw.Rows.Count > 0) { var last = raw.Rows[raw.Rows.Count - 1]; for (int i = 0; i < names.Count; i++) SetVar(names[i], last[i]); }
        }

        void SetVar(string name, object v)
        {
            foreach (var sc in scopes)
            {
                if (!sc.TryGetValue(name, out var var)) break;
                var.V = var.T == null ? v : var.T.IsText ? TsqlFunctions.Convert(var.T.ToString(), v, null) : TsqlFunctions.Store(var.T.ToString(), v, null, true);
                return;
            }
            throw new SqlError(137, "Must declare the scalar variable \"" + name + "\".");
        }

        // ---- DML ----

        static int NameEnd(List<Tok> t, int i)
        {
            while (i + 2 < t.Count && t[i + 1].K == TK.Dot && t[i + 2].IsName) i += 2;
            return i + 1;
        }

        List<Tok> Store(SqlType type, List<Tok> e)
        {
            if (type == null || type.IsText || type.Name.Contains("binary") || type.Name == "image" || type.Name == "uniqueidentifier") return e;
            var r = new List<Tok> { new Tok(TK.Word, "tsql_store"), new Tok(TK.LP, "("), new Tok(TK.Str, type.ToString()), new Tok(TK.Comma, ",") };
            r.AddRange(e); r.Add(new Tok(TK.RP, ")"));
            return r;
        }

        void Insert(List<Tok> src)
        {
            var t = Translator.Expr(src, this);
            int i = 1;
            if (!t[i].IsW("into")) t.Insert(i, new Tok(TK.Word, "INTO"));
            i = 2; int ne = NameEnd(t, i); string table = t[ne - 1].S;
            var cols = Columns(table);
            List<string> names = null;
            if (ne < t.Count && t[ne].K == TK.LP && !(ne + 1 < t.Count && t[ne + 1].IsW("select")))
            {
                int close = Lex.Match(t, ne);
                names = Lex.Commas(t.GetRange(ne + 1, close - ne - 1)).Select(c => c.Last().S).ToList();
                ne = close + 1;
            }
            else if (cols.Count > 0 && !(ne < t.Count && t[ne].IsW("default")))
            {
                names = cols.Where(c => !IsIdentity(c.Value)).Select(c => c.Key).ToList();
                var list = new List<Tok> { new Tok(TK.LP, "(") };
                foreach (var n in names) { if (list.Count > 1) list.Add(new Tok(TK.Comma, ",")); list.Add(new Tok(TK.Id, n)); }
                list.Add(new Tok(TK.RP, ")"));
                t.InsertRange(ne, list); ne += list.Count;
            }
            if (ne < t.Count && t[ne].IsW("values") && names != null)
            {
                var o = t.GetRange(0, ne + 1); int j = ne + 1;
                while (j < t.Count && t[j].K == TK.LP)
                {
                    int close = Lex.Match(t, j);
                    var vals = Lex.Commas(t.GetRange(j + 1, close - j - 1));
                    o.Add(new Tok(TK.LP, "("));
                    for (int k = 0; k < vals.Count; k++)
                    {
                        if (k > 0) o.Add(new Tok(TK.Comma, ","));
                        var ct = k < names.Count ? cols.FirstOrDefault(c => string.Equals(c.Key, names[k], StringComparison.OrdinalIgnoreCase)).Value : null;
                        o.AddRange(Store(ct, vals[k]));
                    }
                    o.Add(new Tok(TK.RP, ")"));
                    j = close + 1;
                    if (j < t.Count && t[j].K == TK.Comma) { o.Add(t[j]); j++; }
                }
                o.AddRange(t.GetRange(j, t.Count - j));
                t = o;
            }
            var raw = Run(t);
            if (raw.Changes > 0 && cols.Any(c => IsIdentity(c.Value))) lastIdentity = db.LastRowId;
            Done(raw.Changes, true, 0xC3);
        }

        static readonly HashSet<string> JoinWords = new HashSet<string>(StringComparer.OrdinalIgnoreCase) { "join", "inner", "left", "right", "full", "cross", "outer", "where", "on" };

        void Update(List<Tok> src)
        {
            var t = Translator.Expr(src, this);
            int set = Lex.IndexOfWord(t, "set"), from = Lex.IndexOfWord(t, "from", set), where = Lex.IndexOfWord(t, "where", set);
            int aEnd = from >= 0 ? from : where >= 0 ? where : t.Count;
            var target = t.GetRange(1, set - 1);
            var tableToks = target; Tok alias = null; var fromRest = new List<Tok>(); var extra = new List<Tok>();
            if (from >= 0)
            {
                var f = t.GetRange(from + 1, (where >= 0 ? where : t.Count) - from - 1);
                int ne = NameEnd(f, 0); var tname = f.GetRange(0, ne); int k = ne; Tok al = null;
                if (k < f.Count && f[k].IsW("as")) k++;
                if (k < f.Count && f[k].IsName && !JoinWords.Contains(f[k].S)) { al = f[k]; k++; }
                string tg = target.Last().S;
                if (string.Equals(tg, tname.Last().S, StringComparison.OrdinalIgnoreCase) || (al != null && string.Equals(tg, al.S, StringComparison.OrdinalIgnoreCase)))
                {
                    tableToks = tname; alias = al;
                    var rest = f.GetRange(k, f.Count - k);
                    if (rest.Count > 0 && rest[0].K == TK.Comma) fromRest = rest.GetRange(1, rest.Count - 1);
                    else if (rest.Count > 0)
                    {
                        int j = 0; while (j < rest.Count && JoinWords.Contains(rest[j].S) && rest[j].K == TK.Word) j++;
                        int on = Lex.IndexOfWord(rest, "on", j);
                        int nextJoin = -1, d = 0;
                        for (int x = on + 1; x < rest.Count && on >= 0; x++)
                        {
                            if (rest[x].K == TK.LP) d++; else if (rest[x].K == TK.RP) d--;
                            else if (d == 0 && rest[x].K == TK.Word && (rest[x].IsW("join") || rest[x].IsW("inner") || rest[x].IsW("left") || rest[x].IsW("cross"))) { nextJoin = x; break; }
                        }
                        fromRest = rest.GetRange(j, (on >= 0 ? on : rest.Count) - j);
                        if (on >= 0) { int ce = nextJoin >= 0 ? nextJoin : rest.Count; extra = rest.GetRange(on + 1, ce - on - 1); if (nextJoin >= 0) fromRest.AddRange(rest.GetRange(nextJoin, rest.Count - nextJoin)); }
                    }
                }
                else fromRest = f;
            }
            string table = tableToks.Last().S;
            var cols = Columns(table);
            var o = new List<Tok> { new Tok(TK.Word, "UPDATE") }; o.AddRange(tableToks);
            if (alias != null) { o.Add(new Tok(TK.Word, "AS")); o.Add(alias); }
            o.Add(new Tok(TK.Word, "SET"));
            bool first = true;
            foreach (var a in Lex.Commas(t.GetRange(set + 1, aEnd - set - 1)))
            {
                if (!first) o.Add(new Tok(TK.Comma, ",")); first = false;
                int eq = a.FindIndex(x => x.K == TK.Op && x.S == "=");
                var col = a[eq - 1];
                var ct = cols.FirstOrDefault(c => string.Equals(c.Key, col.S, StringComparison.OrdinalIgnoreCase)).Value;
                o.Add(col); o.Add(a[eq]); o.AddRange(Store(ct, a.GetRange(eq + 1, a.Count - eq - 1)));
            }
            if (fromRest.Count > 0) { o.Add(new Tok(TK.Word, "FROM")); o.AddRange(fromRest); }
            var cond = new List<Tok>();
            if (extra.Count > 0) { cond.Add(new Tok(TK.LP, "(")); cond.AddRange(extra); cond.Add(new Tok(TK.RP, ")")); }
            if (where >= 0)
            {
                if (cond.Count > 0) cond.Add(new Tok(TK.Word, "AND"));
                cond.Add(new Tok(TK.LP, "(")); cond.AddRange(t.GetRange(where + 1, t.Count - where - 1)); cond.Add(new Tok(TK.RP, ")"));
            }
            if (cond.Count > 0) { o.Add(new Tok(TK.Word, "WHERE")); o.AddRange(cond); }
            var raw = Run(o);
            Done(raw.Changes, true, 0xC5);
        }

        void Delete(List<Tok> src)
        {
            var t = Translator.Expr(src, this);
            int i = t[1].IsW("from") ? 2 : 1;
            int ne = NameEnd(t, i);
            var target = t.GetRange(i, ne - i);
            List<Tok> o;
            if (ne < t.Count && t[ne].IsW("from"))
            {
                // DELETE alias FROM [t] AS alias JOIN ... WHERE ...
                var f = t.GetRange(ne + 1, t.Count - ne - 1);
                int fe = NameEnd(f, 0);
                o = Cat(Lex.Tokenize("DELETE FROM"), f.GetRange(0, fe), Lex.Tokenize("WHERE rowid IN (SELECT"), target, Lex.Tokenize(".rowid FROM"), f, Lex.Tokenize(")"));
            }
            else o = Cat(Lex.Tokenize("DELETE FROM"), t.GetRange(i, t.Count - i));
            var raw = Run(o);
            Done(raw.Changes, true, 0xC4);
        }

        // ---- DDL ----

        void Create(List<Tok> t)
        {
            int k = 1;
            bool unique = false;
            while (k < t.Count && (t[k].IsW("unique") || t[k].IsW("clustered") || t[k].IsW("nonclustered"))) { unique |= t[k].IsW("unique"); k++; }
            string what = t[k].S.ToLowerInvariant();
            if (what == "table") CreateTable(t, k + 1);
            else if (what == "index")
            {
                string name = t[k + 1].S; int on = Lex.IndexOfWord(t, "on", k); int ne = NameEnd(t, on + 1);
                var tn = Translator.Expr(t.GetRange(on + 1, ne - on - 1), this);
                int close = Lex.Match(t, ne);
                var cols = Lex.Commas(t.GetRange(ne + 1, close - ne - 1)).Select(c => c[0]).ToList();
                var o = Cat(Lex.Tokenize(unique ? "CREATE UNIQUE INDEX IF NOT EXISTS" : "CREATE INDEX IF NOT EXISTS"), new[] { new Tok(TK.Id, tn.Last().S + "_" + name), new Tok(TK.Word, "ON") }, tn, new[] { new Tok(TK.LP, "(") });
                for (int i = 0; i < cols.Count; i++) { if (i > 0) o.Add(new Tok(TK.Comma, ",")); o.Add(cols[i]); }
                o.Add(new Tok(TK.RP, ")"));
                Run(o);
            }
            else if (what == "view")
            {
                int ne = NameEnd(t, k + 1); int a = Lex.IndexOfWord(t, "as", ne);
                var name = Translator.Expr(t.GetRange(k + 1, ne - k - 1), this);
                Run(Cat(Lex.Tokenize("CREATE VIEW"), name, Lex.Tokenize("AS"), Translator.Expr(t.GetRange(a + 1, t.Count - a - 1), this)));
            }
            else if (what == "function" || what == "procedure" || what == "proc") Module(t);
            else throw new SqlError(343, "Unknown object type '" + t[k].S + "' used in a CREATE, DROP, or ALTER statement.");
            SchemaChanged();
        }

        void CreateTable(List<Tok> t, int k)
        {
            int ne = NameEnd(t, k);
            var nameToks = Translator.Expr(t.GetRange(k, ne - k), this);
            string name = nameToks.Last().S;
            int close = Lex.Match(t, ne);
            var defs = Lex.Commas(t.GetRange(ne + 1, close - ne - 1));
            var o = Cat(Lex.Tokenize(name.StartsWith("#") ? "CREATE TEMP TABLE" : "CREATE TABLE"), nameToks, new[] { new Tok(TK.LP, "(") });
            o.AddRange(Defs(defs, false));
            o.Add(new Tok(TK.RP, ")"));
            Run(o);
        }

        /// <summary>Column and constraint definitions of CREATE TABLE / ALTER TABLE ADD / DECLARE @t TABLE.</summary>
        List<Tok> Defs(List<List<Tok>> defs, bool add)
        {
            string identity = null;
            foreach (var d in defs) if (d.Count > 0 && d.Any(x => x.IsW("identity")) && !IsConstraint(d)) identity = d[0].S;
            var o = new List<Tok>();
            foreach (var d0 in defs)
            {
                var d = d0;
                if (d.Count == 0) continue;
                var part = new List<Tok>();
                if (IsConstraint(d))
                {
                    if (add) continue;
                    int i = 0;
                    if (d[0].IsW("constraint")) i = 2;
                    if (d[i].IsW("primary") || d[i].IsW("unique"))
                    {
                        int lp = d.FindIndex(i, x => x.K == TK.LP); int rp = Lex.Match(d, lp);
                        var cols = Lex.Commas(d.GetRange(lp + 1, rp - lp - 1)).Select(c => c[0]).ToList();
                        if (identity != null && cols.Count == 1 && string.Equals(cols[0].S, identity, StringComparison.OrdinalIgnoreCase)) continue;
                        part.Add(new Tok(TK.Word, d[i].IsW("primary") && identity == null ? "PRIMARY KEY" : "UNIQUE")); part.Add(new Tok(TK.LP, "("));
                        for (int c = 0; c < cols.Count; c++) { if (c > 0) part.Add(new Tok(TK.Comma, ",")); part.Add(cols[c]); }
                        part.Add(new Tok(TK.RP, ")"));
                    }
                    else if (d[i].IsW("foreign"))
                    {
                        var fk = Translator.Expr(d.GetRange(i, d.Count - i), this);
                        int nfr = fk.FindIndex(x => x.IsW("not")); if (nfr >= 0 && nfr + 2 < fk.Count && fk[nfr + 1].IsW("for")) fk.RemoveRange(nfr, 3);
                        part.AddRange(fk);
                    }
                    else continue;
                }
                else
                {
                    part.Add(new Tok(TK.Id, d[0].S));
                    int j = 1; var type = new StringBuilder();
                    if (j < d.Count && d[j].IsName) { type.Append(d[j].S); j++; }
                    if (j < d.Count && d[j].K == TK.LP) { int rp = Lex.Match(d, j); type.Append("(").Append(Lex.Emit(d.GetRange(j + 1, rp - j - 1)).Replace(" ", "").Replace("max", "-1").Replace("MAX", "-1")).Append(")"); j = rp + 1; }
                    var st = SqlType.Parse(type.ToString());
                    bool notNull = false, pk = false, uniq = false, ident = false; List<Tok> def = null;
                    while (j < d.Count)
                    {
                        var x = d[j];
                        if (x.IsW("identity")) { ident = true; j++; if (j < d.Count && d[j].K == TK.LP) j = Lex.Match(d, j) + 1; }
                        else if (x.IsW("not") && j + 1 < d.Count && d[j + 1].IsW("null")) { notNull = true; j += 2; }
                        else if (x.IsW("not") && j + 2 < d.Count && d[j + 1].IsW("for")) j += 3;
                        else if (x.IsW("primary")) { pk = true; j += 2; }
                        else if (x.IsW("unique")) { uniq = true; j++; }
                        else if (x.IsW("constraint") || x.IsW("collate")) j += 2;
                        else if (x.IsW("default"))
                        {
                            j++; int s = j;
                            if (j < d.Count && d[j].K == TK.LP) j = Lex.Match(d, j) + 1;
                            else { if (d[j].K == TK.Op) j++; j++; if (j < d.Count && d[j].K == TK.LP) j = Lex.Match(d, j) + 1; }
                            def = d.GetRange(s, j - s);
                        }
                        else if (x.IsW("check") || x.IsW("references"))
                        {
                            j++; while (j < d.Count && !d[j].IsW("not") && !d[j].IsW("default") && !d[j].IsW("constraint")) { if (d[j].K == TK.LP) j = Lex.Match(d, j); j++; }
                        }
                        else j++;
                    }
                    if (ident && !add) { part.AddRange(Lex.Tokenize("INTEGER PRIMARY KEY AUTOINCREMENT")); o.AddRange(Sep(o, part)); continue; }
                    if (type.Length > 0) part.Add(new Tok(TK.Word, type.ToString()));
                    if (def != null)
                    {
                        while (def.Count > 2 && def[0].K == TK.LP && Lex.Match(def, 0) == def.Count - 1) def = def.GetRange(1, def.Count - 2);
                        bool lit = def.All(x => x.K == TK.Num || x.K == TK.Str || x.IsW("null") || (x.K == TK.Op && x.S == "-"));
                        if (lit && st != null && (st.IsDate || st.Name == "bit") && def.Count == 1 && def[0].K == TK.Str) def = new List<Tok> { new Tok(TK.Str, TsqlFunctions.Str(TsqlFunctions.Store(st.ToString(), def[0].S))) };
                        if (lit) { part.Add(new Tok(TK.Word, "DEFAULT")); part.AddRange(def); }
                        else if (!add) { part.Add(new Tok(TK.Word, "DEFAULT")); part.Add(new Tok(TK.LP, "(")); part.AddRange(Translator.Expr(def, this)); part.Add(new Tok(TK.RP, ")")); }
                        else def = null;
                    }
                    if (notNull && !(add && def == null)) part.AddRange(Lex.Tokenize("NOT NULL"));
                    if (st != null && st.IsText) part.AddRange(Lex.Tokenize("COLLATE NOCASE"));
                    if (pk && !add) part.AddRange(Lex.Tokenize(identity == null ? "PRIMARY KEY" : "UNIQUE"));
                    else if (uniq && !add) part.AddRange(Lex.Tokenize("UNIQUE"));
                }
                o.AddRange(Sep(o, part));
            }
            return o;
        }

        static IEnumerable<Tok> Sep(List<Tok> o, List<Tok> part) => o.Count > 0 ? new[] { new Tok(TK.Comma, ",") }.Concat(part) : part;

        static bool IsConstraint(List<Tok> d) => d[0].K == TK.Word && (d[0].IsW("constraint") || d[0].IsW("primary") || d[0].IsW("unique") || d[0].IsW("foreign") || d[0].IsW("check") || d[0].IsW("index"));

        void AlterTable(List<Tok> t)
        {
            int ne = NameEnd(t, 2);
            var name = Translator.Expr(t.GetRange(2, ne - 2), this);
            int k = ne;
            if (k < t.Count && (t[k].IsW("with"))) k += 2;
            if (k >= t.Count) return;
            if (t[k].IsW("add"))
            {
                var defs = Lex.Commas(t.GetRange(k + 1, t.Count - k - 1));
                foreach (var d in defs)
                {
                    if (d.Count == 0 || IsConstraint(d) || d[0].IsW("default")) continue;
                    var dd = d[0].IsW("column") ? d.GetRange(1, d.Count - 1) : d;
                    Run(Cat(Lex.Tokenize("ALTER TABLE"), name, Lex.Tokenize("ADD COLUMN"), Defs(new List<List<Tok>> { dd }, true)));
                }
            }
            else if (t[k].IsW("drop") && k + 1 < t.Count && t[k + 1].IsW("column"))
            {
                foreach (var c in Lex.Commas(t.GetRange(k + 2, t.Count - k - 2)))
                    Run(Cat(Lex.Tokenize("ALTER TABLE"), name, Lex.Tokenize("DROP COLUMN"), c));
            }
            // ALTER COLUMN, DROP CONSTRAINT, CHECK/NOCHECK CONSTRAINT: SQLite columns take any type; constraints added later are not kept
            SchemaChanged();
        }

        void Drop(List<Tok> t)
        {
            string what = t[1].S.ToLowerInvariant();
            int k = 2; bool ifExists = false;
            if (k + 1 < t.Count && t[k].IsW("if") && t[k + 1].IsW("exists")) { ifExists = true; k += 2; }
            int ne = NameEnd(t, k);
            var name = Translator.Expr(t.GetRange(k, ne - k), this);
            if (what == "function" || what == "procedure" || what == "proc")
            {
                int n = db.Run("DELETE FROM main.__tsql_modules WHERE name = @n", x => name.Last().S).Changes;
                if (n == 0 && !ifExists) throw new SqlError(3701, "Cannot drop the " + what + " '" + name.Last().S + "', because it does not exist or you do not have permission.");
                LoadModules();
            }
            else if (what == "index")
            {
                var tn = name.Last().S; if (ne + 1 < t.Count && t[ne].IsW("on")) tn = t[NameEnd(t, ne + 1) - 1].S + "_" + tn;
                Run(Lex.Tokenize("DROP INDEX " + (ifExists ? "IF EXISTS " : "") + "[" + tn.Replace("]", "") + "]"));
            }
            else
            {
                var o = Cat(Lex.Tokenize("DROP " + what + (ifExists ? " IF EXISTS" : "")), name);
                if (name.Last().S.StartsWith("#")) o.Insert(2, new Tok(TK.Word, "temp."));
                Run(o);
            }
            SchemaChanged();
        }

        /// <summary>CREATE/ALTER FUNCTION (scalar, single RETURN expression, expanded inline) and PROCEDURE (run statement by statement).</summary>
        void Module(List<Tok> t)
        {
            bool fn = t[1].IsW("function");
            int ne = NameEnd(t, 2);
            string name = t[ne - 1].S;
            string ps, returns = null, body;
            if (fn)
            {
                int close = Lex.Match(t, ne);
                ps = string.Join(",", Lex.Commas(t.GetRange(ne + 1, close - ne - 1)).Where(p => p.Count > 0).Select(p => p[0].S));
                int r = Lex.IndexOfWord(t, "returns", close + 1);
                int a = Lex.IndexOfWord(t, "as", r);
                returns = Lex.Emit(t.GetRange(r + 1, (a > 0 ? a : r + 2) - r - 1)).Replace(" ", "");
                int ret = Lex.IndexOfWord(t, "return", r + 1);
                if (ret < 0) { int d = 0; for (int i = r + 1; i < t.Count; i++) { if (t[i].K == TK.LP) d++; else if (t[i].K == TK.RP) d--; else if (t[i].IsW("return")) { ret = i; break; } } }
                if (ret < 0) throw new SqlError(50000, "Only scalar functions that RETURN a single expression are supported.");
                int end = t.Count;
                while (end > ret && (t[end - 1].K == TK.Semi || t[end - 1].IsW("end"))) end--;
                body = Lex.Emit(t.GetRange(ret + 1, end - ret - 1));
            }
            else
            {
                int a = Lex.IndexOfWord(t, "as", ne);
                var pt = t.GetRange(ne, a - ne);
                if (pt.Count > 0 && pt[0].K == TK.LP && Lex.Match(pt, 0) == pt.Count - 1) pt = pt.GetRange(1, pt.Count - 2);
                ps = string.Join("\u0001", Lex.Commas(pt).Where(p => p.Count > 0).Select(p => Lex.Emit(p)));
                body = Lex.Emit(t.GetRange(a + 1, t.Count - a - 1));
            }
            db.Run("INSERT OR REPLACE INTO main.__tsql_modules (name, kind, params, returns, body) VALUES (@n, @k, @p, @r, @b)",
                x => x == "@n" ? name : x == "@k" ? (fn ? "FN" : "P") : x == "@p" ? ps : x == "@r" ? returns : (object)body);
            LoadModules();
        }

        void Declare(List<Tok> t)
        {
            foreach (var d in Lex.Commas(t.GetRange(1, t.Count - 1)))
            {
                string name = d[0].S;
                if (d.Count > 1 && d[1].IsW("table"))
                {
                    int lp = 2; if (d[lp].K != TK.LP) lp = d.FindIndex(x => x.K == TK.LP);
                    int close = Lex.Match(d, lp);
                    db.Exec("DROP TABLE IF EXISTS temp.[" + name + "]");
                    Run(Cat(Lex.Tokenize("CREATE TEMP TABLE"), new[] { new Tok(TK.Id, name), new Tok(TK.LP, "(") }, Defs(Lex.Commas(d.GetRange(lp + 1, close - lp - 1)), false), new[] { new Tok(TK.RP, ")") }));
                    tableVars.Add(name); SchemaChanged();
                    continue;
                }
                int eq = d.FindIndex(x => x.K == TK.Op && x.S == "=");
                int te = eq < 0 ? d.Count : eq; int ts = d.Count > 1 && d[1].IsW("as") ? 2 : 1;
                var type = SqlType.Parse(Lex.Emit(d.GetRange(ts, te - ts)).Replace(" ", ""));
                scopes.Peek()[name] = new Var { T = type };
                if (eq >= 0) SetVar(name, Eval(d.GetRange(eq + 1, d.Count - eq - 1)));
            }
        }

        void Set(List<Tok> t)
        {
            if (t.Count > 2 && t[1].K == TK.Var)
            {
                int eq = 2;
                var e = t.GetRange(eq + 1, t.Count - eq - 1);
                if (t[eq].S != "=") { e.Insert(0, new Tok(TK.Op, t[eq].S)); e.Insert(0, t[1]); }
                SetVar(t[1].S, Eval(e)); Done(0, false); return;
            }
            string opt = t.Count > 1 ? t[1].S.ToLowerInvariant() : "";
            string val = t.Count > 2 ? t[t.Count - 1].S.ToLowerInvariant() : "";
            if (opt == "nocount") nocount = val == "on";
            else if (opt == "fmtonly") fmtonly = val == "on";
            else if (opt == "dateformat") dateformat = val.StartsWith("d") ? "dmy" : "mdy";
            else if (opt == "language") dateformat = val.Contains("british") || t.Any(x => x.S.ToLowerInvariant().Contains("british")) ? "dmy" : "mdy";
            TsqlFunctions.DateFormat = dateformat;
        }

        public void Exec(string proc, List<KeyValuePair<string, object>> ps, TdsWriter writer)
        {
            w = writer; rpc = true;
            bool failed = false;
            try { RunProc(proc, ps.Select(p => new KeyValuePair<string, object>(p.Key, Sqlite(p.Value))).ToList()); }
            catch (ReturnSignal) { }
            catch (Exception e) { failed = true; Error(e); }
            w.ReturnStatus(0); w.Done(failed ? (ushort)2 : (ushort)0, 0, 0, 0xFE);
        }

        void ExecProc(List<Tok> t)
        {
            int k = 1;
            if (t.Count > k + 1 && t[k].K == TK.Var && t[k + 1].S == "=") k += 2;
            int ne = NameEnd(t, k);
            string name = t[ne - 1].S;
            var args = new List<KeyValuePair<string, object>>();
            if (ne < t.Count)
                foreach (var a0 in Lex.Commas(t.GetRange(ne, t.Count - ne)))
                {
                    var a = a0.Where(x => !x.IsW("output") && !x.IsW("out")).ToList();
                    if (a.Count == 3 && a[0].K == TK.Var && a[1].S == "=" && a[2].K == TK.Word && !a[2].IsW("null") && !a[2].IsW("default")) args.Add(new KeyValuePair<string, object>(a[0].S, a[2].S));
                    else if (a.Count > 2 && a[0].K == TK.Var && a[1].S == "=") args.Add(new KeyValuePair<string, object>(a[0].S, Eval(a.GetRange(2, a.Count - 2))));
                    else args.Add(new KeyValuePair<string, object>(null, Eval(a)));
                }
            RunProc(name, args);
            Done(0, false);
        }

        void RunProc(string name, List<KeyValuePair<string, object>> args)
        {
            if (!procs.TryGetValue(name, out var p)) throw new SqlError(2812, "Could not find stored procedure '" + name + "'.");
            var scope = new Dictionary<string, Var>(StringComparer.OrdinalIgnoreCase);
            var defs = p[0].Split(new[] { '\u0001' }, StringSplitOptions.RemoveEmptyEntries).Select(Lex.Tokenize).ToList();
            for (int i = 0; i < defs.Count; i++)
            {
                var d = defs[i]; string pn = d[0].S;
                int eq = d.FindIndex(x => x.K == TK.Op && x.S == "=");
                int te = eq < 0 ? d.Count : eq; while (te > 1 && (d[te - 1].IsW("output") || d[te - 1].IsW("out") || d[te - 1].IsW("readonly"))) te--;
                int ts = d.Count > 1 && d[1].IsW("as") ? 2 : 1;
                var type = SqlType.Parse(Lex.Emit(d.GetRange(ts, te - ts)).Replace(" ", ""));
                object v = null; bool given = false;
                foreach (var a in args) if (a.Key != null && string.Equals(a.Key, pn, StringComparison.OrdinalIgnoreCase)) { v = a.Value; given = true; }
                if (!given && i < args.Count && args[i].Key == null) { v = args[i].Value; given = true; }
                if (!given && eq >= 0) v = Eval(d.GetRange(eq + 1, d.Count - eq - 1).Where(x => !x.IsW("output") && !x.IsW("out")).ToList());
                else if (!given) throw new SqlError(201, "Procedure or function '" + name + "' expects parameter '" + pn + "', which was not supplied.");
                scope[pn] = new Var { T = type, V = v == null || type == null ? v : type.IsText ? TsqlFunctions.Convert(type.ToString(), v, null) : TsqlFunctions.Store(type.ToString(), v, null, true) };
            }
            scopes.Push(scope);
            try
            {
                var st = Lex.Split(Lex.Tokenize(p[1]));
                int i = 0; while (i < st.Count) Unit(st, ref i);
            }
            catch (ReturnSignal) { }
            finally { scopes.Pop(); }
        }

        // ---- transactions ----

        public void BeginTran(TdsWriter writer)
        {
            if (trancount++ == 0)
            {
                db.Exec("BEGIN IMMEDIATE");
                tranId++;
                writer.EnvBytes(8, BitConverter.GetBytes(tranId), new byte[0]);
            }
        }

        public void CommitTran(TdsWriter writer)
        {
            if (trancount == 0) throw new SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
            if (--trancount == 0)
            {
                db.Exec("COMMIT"); savepoints.Clear();
                writer.EnvBytes(9, new byte[0], BitConverter.GetBytes(tranId));
            }
        }

        public void RollbackTran(TdsWriter writer)
        {
            if (trancount == 0) throw new SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
            trancount = 0; savepoints.Clear();
            if (db.InTransaction) db.Exec("ROLLBACK");
            SchemaChanged();
            writer.EnvBytes(10, new byte[0], BitConverter.GetBytes(tranId));
        }

        public void Dispose()
        {
            if (trancount > 0) try { db.Exec("ROLLBACK"); } catch { }
            db?.Dispose(); db = null;
        }

        // ---- schema scripts ----

        /// <summary>Runs a schema script: batches split by GO lines; lines under "-- CATALOG: glob" apply only to matching catalogs.</summary>
        public void RunScript(string text, string cat)
        {
            var keep = new StringBuilder(); bool on = true;
            foreach (var line in text.Replace("\r", "").Split('\n'))
            {
                var m = Regex.Match(line, @"^\s*--\s*CATALOG:\s*(\S+)\s*$", RegexOptions.IgnoreCase);
                if (m.Success) { on = Server.Glob(m.Groups[1].Value, cat); continue; }
                if (on) keep.Append(line).Append('\n');
            }
            var batches = Regex.Split(keep.ToString(), @"^\s*GO\s*;?\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase);
            db.Exec("BEGIN");
            foreach (var b in batches)
            {
                if (b.Trim().Length == 0) continue;
                var tw = new TdsWriter();
                w = tw;
                Batch(b, null, tw, false);
                if (tw.LastError != null) Console.Error.WriteLine("schema script (" + cat + "): " + tw.LastError + "\n  in: " + b.Trim().Split('\n')[0]);
            }
            db.Exec("COMMIT");
        }
    }
}
