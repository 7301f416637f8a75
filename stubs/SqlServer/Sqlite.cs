// Stands in for SQL Server's storage engine: a thin P/Invoke binding to Debian's libsqlite3 (only the calls the
// stand-in uses), so values keep their raw SQLite storage class and declared column type.
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Text;

namespace SqlServerStandIn
{
    public class SqliteError : Exception { public SqliteError(string m) : base(m) { } }

    public delegate void SqlFunc(IntPtr ctx, int argc, IntPtr argv);

    public static class Native
    {
        const string L = "sqlite3";
        [DllImport(L)] public static extern int sqlite3_open_v2(byte[] file, out IntPtr db, int flags, IntPtr vfs);
        [DllImport(L)] public static extern int sqlite3_close_v2(IntPtr db);
        [DllImport(L)] public static extern int sqlite3_prepare16_v2(IntPtr db, IntPtr sql, int nBytes, out IntPtr stmt, out IntPtr tail);
        [DllImport(L)] public static extern int sqlite3_step(IntPtr stmt);
        [DllImport(L)] public static extern int sqlite3_finalize(IntPtr stmt);
        [DllImport(L)] public static extern int sqlite3_reset(IntPtr stmt);
        [DllImport(L)] public static extern int sqlite3_column_count(IntPtr stmt);
        [DllImport(L)] public static extern int sqlite3_column_type(IntPtr stmt, int i);
        [DllImport(L)] public static extern IntPtr sqlite3_column_name16(IntPtr stmt, int i);
        [DllImport(L)] public static extern IntPtr sqlite3_column_decltype16(IntPtr stmt, int i);
        [DllImport(L)] public static extern IntPtr sqlite3_column_table_name16(IntPtr stmt, int i);
        [DllImport(L)] public static extern long sqlite3_column_int64(IntPtr stmt, int i);
        [DllImport(L)] public static extern double sqlite3_column_double(IntPtr stmt, int i);
        [DllImport(L)] public static extern IntPtr sqlite3_column_text16(IntPtr stmt, int i);
        [DllImport(L)] public static extern IntPtr sqlite3_column_blob(IntPtr stmt, int i);
        [DllImport(L)] public static extern int sqlite3_column_bytes(IntPtr stmt, int i);
        [DllImport(L)] public static extern int sqlite3_column_bytes16(IntPtr stmt, int i);
        [DllImport(L)] public static extern int sqlite3_bind_parameter_count(IntPtr stmt);
        [DllImport(L)] public static extern IntPtr sqlite3_bind_parameter_name(IntPtr stmt, int i);
        [DllImport(L)] public static extern int sqlite3_bind_int64(IntPtr stmt, int i, long v);
        [DllImport(L)] public static extern int sqlite3_bind_double(IntPtr stmt, int i, double v);
        [DllImport(L)] public static extern int sqlite3_bind_text16(IntPtr stmt, int i, [MarshalAs(UnmanagedType.LPWStr)] string v, int n, IntPtr d);
        [DllImport(L)] public static extern int sqlite3_bind_blob(IntPtr stmt, int i, byte[] v, int n, IntPtr d);
        [DllImport(L)] public static extern int sqlite3_bind_null(IntPtr stmt, int i);
        [DllImport(L)] public static extern IntPtr sqlite3_errmsg16(IntPtr db);
        [DllImport(L)] public static extern int sqlite3_changes(IntPtr db);
        [DllImport(L)] public static extern long sqlite3_last_insert_rowid(IntPtr db);
        [DllImport(L)] public static extern int sqlite3_busy_timeout(IntPtr db, int ms);
        [DllImport(L)] public static extern int sqlite3_get_autocommit(IntPtr db);
        [DllImport(L)] public static extern int sqlite3_create_function_v2(IntPtr db, byte[] name, int nArg, int enc, IntPtr app, SqlFunc f, IntPtr step, IntPtr fin, IntPtr destroy);
        [DllImport(L)] public static extern int sqlite3_value_type(IntPtr v);
        [DllImport(L)] public static extern long sqlite3_value_int64(IntPtr v);
        [DllImport(L)] public static extern double sqlite3_value_double(IntPtr v);
        [DllImport(L)] public static extern IntPtr sqlite3_value_text16(IntPtr v);
        [DllImport(L)] public static extern IntPtr sqlite3_value_blob(IntPtr v);
        [DllImport(L)] public static extern int sqlite3_value_bytes(IntPtr v);
        [DllImport(L)] public static extern void sqlite3_result_int64(IntPtr ctx, long v);
        [DllImport(L)] public static extern void sqlite3_result_double(IntPtr ctx, double v);
        [DllImport(L)] public static extern void sqlite3_result_text16(IntPtr ctx, [MarshalAs(UnmanagedType.LPWStr)] string v, int n, IntPtr d);
        [DllImport(L)] public static extern void sqlite3_result_blob(IntPtr ctx, byte[] v, int n, IntPtr d);
        [DllImport(L)] public static extern void sqlite3_result_null(IntPtr ctx);
        [DllImport(L)] public static extern void sqlite3_result_error16(IntPtr ctx, [MarshalAs(UnmanagedType.LPWStr)] string v, int n);
        public static readonly IntPtr Transient = new IntPtr(-1);
    }

    /// <summary>One SQLite connection; statements are run one at a time and their rows read whole.</summary>
    public class SqliteDb : IDisposable
    {
        public IntPtr Handle;
        readonly List<SqlFunc> keep = new List<SqlFunc>(); // alive as long as the connection that calls them

        public readonly string Path;
        public SqliteDb(string path)
        {
            Path = path;
            if (Native.sqlite3_open_v2(Encoding.UTF8.GetBytes(path + "\0"), out Handle, 0x06 /*RW|CREATE*/, IntPtr.Zero) != 0)
                throw new SqliteError("cannot open " + path);
            Native.sqlite3_busy_timeout(Handle, 30000);
        }

        public string Error => Marshal.PtrToStringUni(Native.sqlite3_errmsg16(Handle));
        public int Changes => Native.sqlite3_changes(Handle);
        public long LastRowId => Native.sqlite3_last_insert_rowid(Handle);
        public bool InTransaction => Native.sqlite3_get_autocommit(Handle) == 0;

        public void Function(string name, int nArg, Func<object[], object> f)
        {
            SqlFunc d = (ctx, argc, argv) =>
            {
                var args = new object[argc];
                for (int i = 0; i < argc; i++) args[i] = ValueOf(Marshal.ReadIntPtr(argv, i * IntPtr.Size));
                try { Result(ctx, f(args)); }
                catch (Exception e) { Native.sqlite3_result_error16(ctx, e.Message, -1); }
            };
            keep.Add(d);
            Native.sqlite3_create_function_v2(Handle, Encoding.UTF8.GetBytes(name + "\0"), nArg, 4 /*UTF16*/, IntPtr.Zero, d, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero);
        }

        static object ValueOf(IntPtr v)
        {
            switch (Native.sqlite3_value_type(v))
            {
                case 1: return Native.sqlite3_value_int64(v);
                case 2: return Native.sqlite3_value_double(v);
                case 3: return Marshal.PtrToStringUni(Native.sqlite3_value_text16(v));
                case 4: var b = new byte[Native.sqlite3_value_bytes(v)]; if (b.Length > 0) Marshal.Copy(Native.sqlite3_value_blob(v), b, 0, b.Length); return b;
                default: return null;
            }
        }

        static void Result(IntPtr ctx, object o)
        {
            switch (o)
            {
                case null: Native.sqlite3_result_null(ctx); break;
                case long l: Native.sqlite3_result_int64(ctx, l); break;
                case int i: Native.sqlite3_result_int64(ctx, i); break;
                case bool b: Native.sqlite3_result_int64(ctx, b ? 1 : 0); break;
                case double d: Native.sqlite3_result_double(ctx, d); break;
                case byte[] a: Native.sqlite3_result_blob(ctx, a, a.Length, Native.Transient); break;
                default: Native.sqlite3_result_text16(ctx, o.ToString(), -1, Native.Transient); break;
            }
        }

        /// <summary>Runs one statement; returns its columns (name, declared type, table) and rows, or null columns when it returns none.</summary>
        public unsafe RawResult Run(string sql, Func<string, object> param)
        {
            var res = new RawResult();
            fixed (char* p = sql)
            {
                IntPtr tail;
                IntPtr st;
                if (Native.sqlite3_prepare16_v2(Handle, (IntPtr)p, sql.Length * 2, out st, out tail) != 0) throw new SqliteError(Error);
                if (st == IntPtr.Zero) return res;
                try
                {
                    int np = Native.sqlite3_bind_parameter_count(st);
                    for (int i = 1; i <= np; i++)
                    {
                        string name = Marshal.PtrToStringAnsi(Native.sqlite3_bind_parameter_name(st, i));
                        object v = param(name);
                        switch (v)
                        {
                            case null: case DBNull _: Native.sqlite3_bind_null(st, i); break;
                            case long l: Native.sqlite3_bind_int64(st, i, l); break;
                            case double d: Native.sqlite3_bind_double(st, i, d); break;
                            case byte[] b: Native.sqlite3_bind_blob(st, i, b, b.Length, Native.Transient); break;
                            default: Native.sqlite3_bind_text16(st, i, (string)v, -1, Native.Transient); break;
                        }
                    }
                    int nc = Native.sqlite3_column_count(st);
                    if (nc > 0)
                    {
                        res.Names = new string[nc]; res.DeclTypes = new string[nc]; res.Tables = new string[nc];
                        for (int i = 0; i < nc; i++)
                        {
                            res.Names[i] = Marshal.PtrToStringUni(Native.sqlite3_column_name16(st, i));
                            res.DeclTypes[i] = Marshal.PtrToStringUni(Native.sqlite3_column_decltype16(st, i));
                            // With a libsqlite3 built without column metadata the entry point is
                            // missing, and the table name stays null.
                            try { res.Tables[i] = Marshal.PtrToStringUni(Native.sqlite3_column_table_name16(st, i)); } catch (EntryPointNotFoundException) { }
                        }
                    }
                    int rc;
                    // The retry loop runs for at most 30 seconds and only before any row is read
                    // and outside a transaction. Inside a transaction, a busy result (5) that
                    // sqlite3_step returns once the busy timeout set in the constructor runs out
                    // is thrown as an error below. SQL Server would instead keep waiting on the
                    // lock, by default without limit.
                    var until = DateTime.UtcNow.AddSeconds(30);
                    while ((rc = Native.sqlite3_step(st)) == 5 && res.Rows.Count == 0 && !InTransaction && DateTime.UtcNow < until)
                    {
                        Native.sqlite3_reset(st); System.Threading.Thread.Sleep(20); // busy outside a transaction: wait as a lock would
                    }
                    if (rc == 100) do
                    {
                        var row = new object[nc];
                        for (int i = 0; i < nc; i++)
                        {
                            switch (Native.sqlite3_column_type(st, i))
                            {
                                case 1: row[i] = Native.sqlite3_column_int64(st, i); break;
                                case 2: row[i] = Native.sqlite3_column_double(st, i); break;
                                case 3: row[i] = Marshal.PtrToStringUni(Native.sqlite3_column_text16(st, i), Native.sqlite3_column_bytes16(st, i) / 2); break;
                                case 4: var b = new byte[Native.sqlite3_column_bytes(st, i)]; if (b.Length > 0) Marshal.Copy(Native.sqlite3_column_blob(st, i), b, 0, b.Length); row[i] = b; break;
                                default: row[i] = null; break;
                            }
                        }
                        res.Rows.Add(row);
                    } while ((rc = Native.sqlite3_step(st)) == 100);
                    if (rc != 101) throw new SqliteError(Error);
                    res.Changes = Changes;
                }
                finally { Native.sqlite3_finalize(st); }
            }
            return res;
        }

        public void Exec(string sql) => Run(sql, n => null);

        public void Dispose()
        {
            if (Handle != IntPtr.Zero) Native.sqlite3_close_v2(Handle);
            Handle = IntPtr.Zero;
        }
    }

    public class RawResult
    {
        public string[] Names, DeclTypes, Tables;
        public List<object[]> Rows = new List<object[]>();
        public int Changes;
    }
}
