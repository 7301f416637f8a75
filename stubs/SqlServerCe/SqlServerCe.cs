// Stands in for SQL Server Compact (System.Data.SqlServerCe): the connection, command, reader, adapter, command
// builder and parameter classes the program calls, each handing on to Mono.Data.Sqlite over an SQLite file kept at
// the .sdf path.
using System.Collections;
using System.Collections.Generic;
using System.Data.Common;
using System.Linq;
using Mono.Data.Sqlite;

namespace System.Data.SqlServerCe
{
    public sealed class SqlCeConnection : DbConnection
    {
        internal readonly SqliteConnection Inner = new SqliteConnection();
        string cs = "";
        public SqlCeConnection() { }
        public SqlCeConnection(string connectionString) { ConnectionString = connectionString; }

        public override string ConnectionString
        {
            get => cs;
            set { cs = value ?? ""; var b = new DbConnectionStringBuilder { ConnectionString = cs }; Inner.ConnectionString = "Data Source=" + (b.TryGetValue("Data Source", out var ds) ? ds : "") + ";Version=3"; }
        }
        public override string Database => "";
        public override string DataSource => Inner.DataSource;
        public override string ServerVersion => "4.0 (SQLite)";
        public override ConnectionState State => Inner.State;
        public override void ChangeDatabase(string databaseName) => throw new NotSupportedException();
        public override void Close() => Inner.Close();
        public override void Open() => Inner.Open();
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) => Inner.BeginTransaction();
        protected override DbCommand CreateDbCommand() => new SqlCeCommand { Connection = this };
        protected override void Dispose(bool disposing) { if (disposing) Inner.Dispose(); base.Dispose(disposing); }
    }

    public sealed class SqlCeCommand : DbCommand
    {
        readonly SqlCeParameterCollection parameters = new SqlCeParameterCollection();
        public SqlCeCommand() { }
        public SqlCeCommand(string commandText) { CommandText = commandText; }
        public SqlCeCommand(string commandText, SqlCeConnection connection) { CommandText = commandText; Connection = connection; }

        public override string CommandText { get; set; }
        public override int CommandTimeout { get; set; }
        public override CommandType CommandType { get; set; } = CommandType.Text;
        public override bool DesignTimeVisible { get; set; }
        public override UpdateRowSource UpdatedRowSource { get; set; }
        public new SqlCeConnection Connection { get; set; }
        protected override DbConnection DbConnection { get => Connection; set => Connection = (SqlCeConnection)value; }
        public new SqlCeParameterCollection Parameters => parameters;
        protected override DbParameterCollection DbParameterCollection => parameters;
        protected override DbTransaction DbTransaction { get; set; }
        public override void Cancel() { }
        public override void Prepare() { }
        protected override DbParameter CreateDbParameter() => new SqlCeParameter();

        SqliteCommand Build()
        {
            if (Connection == null) throw new InvalidOperationException("ExecuteReader: Connection property has not been initialized.");
            var c = Connection.Inner.CreateCommand();
            // SQL Server Compact names an index within its table, SQLite within the file: "PropertyCode" on two tables
            // becomes [table_PropertyCode].
            c.CommandText = System.Text.RegularExpressions.Regex.Replace(CommandText ?? "", @"^(\s*create\s+(?:unique\s+)?index\s+)\[?(\w+)\]?(\s+on\s+)\[?([^\]\s(]+)\]?",
                m => m.Groups[1].Value + "[" + m.Groups[4].Value + "_" + m.Groups[2].Value + "]" + m.Groups[3].Value + "[" + m.Groups[4].Value + "]", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
            foreach (SqlCeParameter p in parameters)
                c.Parameters.Add(new SqliteParameter(p.ParameterName.StartsWith("@") ? p.ParameterName : "@" + p.ParameterName, p.Value ?? DBNull.Value));
            return c;
        }

        public override int ExecuteNonQuery()
        {
            // SQL Server Compact adds several columns in one ALTER TABLE ... ADD, all or none; SQLite takes one at a time.
            var m = System.Text.RegularExpressions.Regex.Match(CommandText ?? "", @"^\s*alter\s+table\s+(\[[^\]]+\]|\S+)\s+add\s+(?!constraint\b)(.*)$", System.Text.RegularExpressions.RegexOptions.IgnoreCase | System.Text.RegularExpressions.RegexOptions.Singleline);
            if (m.Success)
            {
                var cols = new List<string>(); int depth = 0, start = 0; string rest = m.Groups[2].Value;
                for (int i = 0; i < rest.Length; i++)
                {
                    if (rest[i] == '(') depth++; else if (rest[i] == ')') depth--;
                    else if (rest[i] == ',' && depth == 0) { cols.Add(rest.Substring(start, i - start)); start = i + 1; }
                }
                cols.Add(rest.Substring(start));
                if (cols.Count > 1)
                    using (var tx = Connection.Inner.BeginTransaction())
                    {
                        foreach (var col in cols)
                            using (var c = Connection.Inner.CreateCommand()) { c.Transaction = tx; c.CommandText = "alter table " + m.Groups[1].Value + " add " + col; c.ExecuteNonQuery(); }
                        tx.Commit();
                        return 0;
                    }
            }
            using (var c = Build()) return c.ExecuteNonQuery();
        }
        public override object ExecuteScalar() { using (var c = Build()) return c.ExecuteScalar(); }
        public new SqlCeDataReader ExecuteReader() => ExecuteReader(CommandBehavior.Default);
        public new SqlCeDataReader ExecuteReader(CommandBehavior behavior) => new SqlCeDataReader(Build().ExecuteReader(behavior));
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) => ExecuteReader(behavior);
    }

    public sealed class SqlCeDataReader : DbDataReader
    {
        readonly SqliteDataReader r;
        internal SqlCeDataReader(SqliteDataReader inner) { r = inner; }
        public override object this[int ordinal] => r[ordinal];
        public override object this[string name] => r[name];
        public override int Depth => r.Depth;
        public override int FieldCount => r.FieldCount;
        public override bool HasRows => r.HasRows;
        public override bool IsClosed => r.IsClosed;
        public override int RecordsAffected => r.RecordsAffected;
        public override bool GetBoolean(int i) => r.GetBoolean(i);
        public override byte GetByte(int i) => r.GetByte(i);
        public override long GetBytes(int i, long o, byte[] b, int bo, int n) => r.GetBytes(i, o, b, bo, n);
        public override char GetChar(int i) => r.GetChar(i);
        public override long GetChars(int i, long o, char[] b, int bo, int n) => r.GetChars(i, o, b, bo, n);
        public override string GetDataTypeName(int i) => r.GetDataTypeName(i);
        public override DateTime GetDateTime(int i) => r.GetDateTime(i);
        public override decimal GetDecimal(int i) => r.GetDecimal(i);
        public override double GetDouble(int i) => r.GetDouble(i);
        public override IEnumerator GetEnumerator() => r.GetEnumerator();
        public override Type GetFieldType(int i) => r.GetFieldType(i);
        public override float GetFloat(int i) => r.GetFloat(i);
        public override Guid GetGuid(int i) => r.GetGuid(i);
        public override short GetInt16(int i) => r.GetInt16(i);
        public override int GetInt32(int i) => r.GetInt32(i);
        public override long GetInt64(int i) => r.GetInt64(i);
        public override string GetName(int i) => r.GetName(i);
        public override int GetOrdinal(string name) => r.GetOrdinal(name);
        public override DataTable GetSchemaTable() => r.GetSchemaTable();
        public override string GetString(int i) => r.GetString(i);
        public override object GetValue(int i) => r.GetValue(i);
        public override int GetValues(object[] values) => r.GetValues(values);
        public override bool IsDBNull(int i) => r.IsDBNull(i);
        public override bool NextResult() => r.NextResult();
        public override bool Read() => r.Read();
        public override void Close() => r.Close();
    }

    public sealed class SqlCeParameter : DbParameter
    {
        public SqlCeParameter() { }
        public SqlCeParameter(string name, object value) { ParameterName = name; Value = value; }
        public override DbType DbType { get; set; } = DbType.Object;
        public override ParameterDirection Direction { get; set; } = ParameterDirection.Input;
        public override bool IsNullable { get; set; } = true;
        public override string ParameterName { get; set; } = "";
        public override int Size { get; set; }
        public override string SourceColumn { get; set; } = "";
        public override bool SourceColumnNullMapping { get; set; }
        public override object Value { get; set; }
        public override void ResetDbType() { DbType = DbType.Object; }
    }

    public sealed class SqlCeParameterCollection : DbParameterCollection
    {
        readonly List<SqlCeParameter> list = new List<SqlCeParameter>();
        public SqlCeParameter Add(string parameterName, object value) { var p = new SqlCeParameter(parameterName, value); list.Add(p); return p; }
        public override int Count => list.Count;
        public override object SyncRoot => list;
        public override int Add(object value) { list.Add((SqlCeParameter)value); return list.Count - 1; }
        public override void AddRange(Array values) { foreach (var v in values) Add(v); }
        public override void Clear() => list.Clear();
        public override bool Contains(object value) => list.Contains((SqlCeParameter)value);
        public override bool Contains(string value) => IndexOf(value) >= 0;
        public override void CopyTo(Array array, int index) => ((ICollection)list).CopyTo(array, index);
        public override IEnumerator GetEnumerator() => list.GetEnumerator();
        public override int IndexOf(object value) => list.IndexOf((SqlCeParameter)value);
        public override int IndexOf(string name) => list.FindIndex(p => string.Equals(p.ParameterName.TrimStart('@'), name.TrimStart('@'), StringComparison.OrdinalIgnoreCase));
        public override void Insert(int index, object value) => list.Insert(index, (SqlCeParameter)value);
        public override void Remove(object value) => list.Remove((SqlCeParameter)value);
        public override void RemoveAt(int index) => list.RemoveAt(index);
        public override void RemoveAt(string name) => list.RemoveAt(IndexOf(name));
        protected override DbParameter GetParameter(int index) => list[index];
        protected override DbParameter GetParameter(string name) => list[IndexOf(name)];
        protected override void SetParameter(int index, DbParameter value) => list[index] = (SqlCeParameter)value;
        protected override void SetParameter(string name, DbParameter value) => list[IndexOf(name)] = (SqlCeParameter)value;
    }

    public sealed class SqlCeDataAdapter : DbDataAdapter
    {
        public SqlCeDataAdapter() { }
        public SqlCeDataAdapter(SqlCeCommand selectCommand) { SelectCommand = selectCommand; }
        public SqlCeDataAdapter(string selectCommandText, SqlCeConnection connection) { SelectCommand = new SqlCeCommand(selectCommandText, connection); }
        public new SqlCeCommand SelectCommand { get => (SqlCeCommand)base.SelectCommand; set => base.SelectCommand = value; }
        public new SqlCeCommand InsertCommand { get => (SqlCeCommand)base.InsertCommand; set => base.InsertCommand = value; }
        internal event Action<RowUpdatingEventArgs> Updating;
        protected override void OnRowUpdating(RowUpdatingEventArgs value) { Updating?.Invoke(value); base.OnRowUpdating(value); }
    }

    public sealed class SqlCeCommandBuilder : DbCommandBuilder
    {
        public SqlCeCommandBuilder() { QuotePrefix = "["; QuoteSuffix = "]"; }
        public SqlCeCommandBuilder(SqlCeDataAdapter adapter) : this() { DataAdapter = adapter; }
        public new SqlCeCommand GetInsertCommand() => (SqlCeCommand)base.GetInsertCommand();
        protected override void ApplyParameterInfo(DbParameter parameter, DataRow row, StatementType statementType, bool whereClause) { }
        protected override string GetParameterName(int parameterOrdinal) => "@p" + parameterOrdinal;
        protected override string GetParameterName(string parameterName) => "@" + parameterName;
        protected override string GetParameterPlaceholder(int parameterOrdinal) => "@p" + parameterOrdinal;
        Action<RowUpdatingEventArgs> handler;
        protected override void SetRowUpdatingHandler(DbDataAdapter adapter)
        {
            var a = (SqlCeDataAdapter)adapter;
            if (handler == null) { handler = RowUpdatingHandler; a.Updating += handler; }
            else { a.Updating -= handler; handler = null; }
        }
    }
}
