// Stands in for SQL Server's network side: the TDS 7.4 protocol as Mono's System.Data.SqlClient speaks it
// (PRELOGIN without encryption, LOGIN7, SQL batches, RPC sp_executesql, transaction manager requests, ATTENTION).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn
{
    /// <summary>A SQL Server column type: base name, length (chars or bytes, -1 for max), precision and scale.</summary>
    public class SqlType
    {
        public string Name; public int Len; public byte Prec, Scale;
        public SqlType(string name, int len = 0, byte prec = 0, byte scale = 0) { Name = name; Len = len; Prec = prec; Scale = scale; }

        public static SqlType Parse(string decl)
        {
            if (string.IsNullOrWhiteSpace(decl)) return null;
            string s = decl.Trim().ToLowerInvariant().Replace("[", "").Replace("]", "");
            int p = s.IndexOf('(');
            string name = (p < 0 ? s : s.Substring(0, p)).Trim();
            int a = 0, b = 0;
            if (p >= 0)
            {
                var parts = s.Substring(p + 1).TrimEnd(')', ' ').Split(',');
                a = parts[0].Trim() == "max" ? -1 : int.Parse(parts[0].Trim(), CultureInfo.InvariantCulture);
                if (parts.Length > 1) b = int.Parse(parts[1].Trim(), CultureInfo.InvariantCulture);
            }
            name = name.Split(' ')[0];
            switch (name)
            {
                case "integer": case "int": return new SqlType("int");
                case "bigint": case "smallint": case "tinyint": case "bit": case "real": case "money": case "smallmoney":
                case "datetime": case "smalldatetime": case "uniqueidentifier": case "ntext": case "text": case "image":
                    return new SqlType(name);
                // date and datetime2 both become datetime, so their values take datetime's range
                // and precision; SQL Server keeps them as types of their own, a date-only value
                // and a value precise to 100 ns.
                case "date": case "datetime2": return new SqlType("datetime");
                case "float": return new SqlType(p >= 0 && a > 0 && a <= 24 ? "real" : "float");
                case "double": return new SqlType("float");
                case "decimal": case "numeric": return new SqlType(name, 0, (byte)(p >= 0 ? a : 18), (byte)b);
                case "nvarchar": case "varchar": case "nchar": case "char": case "varbinary": case "binary":
                    // A char, varchar, nchar, nvarchar, binary or varbinary with no length gets
                    // 4000 for varchar, nvarchar and varbinary and 1 for the rest. SQL Server uses
                    // 1 for all of them in a declaration and 30 in CAST and CONVERT.
                    return new SqlType(name, p >= 0 ? a : (name.StartsWith("var") || name == "nvarchar" ? 4000 : 1));
                case "sysname": return new SqlType("nvarchar", 128);
                // An unknown type name gives null here, where SQL Server rejects the declaration
                // with an error.
                default: return null;
            }
        }

        public bool IsText => Name.EndsWith("char") || Name == "text" || Name == "ntext";
        public bool IsDate => Name.Contains("datetime");
        public override string ToString() => Name + (Len != 0 ? "(" + (Len < 0 ? "max" : Len.ToString()) + ")" : Prec != 0 ? "(" + Prec + "," + Scale + ")" : "");
    }

    public class Column { public string Name; public SqlType Type; }

    public class ResultSet { public List<Column> Cols = new List<Column>(); public List<object[]> Rows = new List<object[]>(); }

    /// <summary>Writes the token stream of one response; Flush sends it as packets of the negotiated size.</summary>
    public class TdsWriter
    {
        readonly MemoryStream ms = new MemoryStream();
        public readonly BinaryWriter W;
        /// <summary>
        /// Every string and text column, and the collation change sent at login, carry these same
        /// bytes. SQL Server sends the actual collation of each column and database.
        /// </summary>
        public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
        static readonly Encoding Ansi = Encoding.GetEncoding(1252);
        static readonly DateTime Base = new DateTime(1900, 1, 1);
        public TdsWriter() { W = new BinaryWriter(ms, Encoding.Unicode); }

        public void BVarchar(string s) { s = s ?? ""; W.Write((byte)s.Length); W.Write(Encoding.Unicode.GetBytes(s)); }
        public void UsVarchar(string s) { s = s ?? ""; W.Write((ushort)s.Length); W.Write(Encoding.Unicode.GetBytes(s)); }

        void Token(byte type, Action<TdsWriter> body)
        {
            var inner = new TdsWriter();
            body(inner);
            var bytes = inner.ms.ToArray();
            W.Write(type); W.Write((ushort)bytes.Length); W.Write(bytes);
        }

        public void EnvString(byte type, string nv, string ov) => Token(0xE3, t => { t.W.Write(type); t.BVarchar(nv); t.BVarchar(ov); });
        public void EnvBytes(byte type, byte[] nv, byte[] ov) => Token(0xE3, t =>
        {
            t.W.Write(type); t.W.Write((byte)nv.Length); t.W.Write(nv); t.W.Write((byte)ov.Length); t.W.Write(ov);
        });

        public void LoginAck() => Token(0xAD, t =>
        {
            // The TDS version, product name and product version in LOGINACK are fixed here; SQL
            // Server reports its own.
            t.W.Write((byte)1); t.W.Write(new byte[] { 0x74, 0x00, 0x00, 0x04 });
            t.BVarchar("Microsoft SQL Server"); t.W.Write(new byte[] { 11, 0, 0x0C, 0x38 });
        });

        public string LastError;
        public void Message(bool error, int number, string msg, byte cls, string server)
        {
            if (error) LastError = number + ": " + msg;
            MessageToken(error, number, msg, cls, server);
        }

        void MessageToken(bool error, int number, string msg, byte cls, string server) => Token(error ? (byte)0xAA : (byte)0xAB, t =>
        {
            t.W.Write(number); t.W.Write((byte)1); t.W.Write(cls); t.UsVarchar(msg); t.BVarchar(server); t.BVarchar(""); t.W.Write(1);
        });

        public void Done(ushort status, ushort cmd, long count, byte token = 0xFD)
        {
            W.Write(token); W.Write(status); W.Write(cmd); W.Write(count);
        }

        public void ReturnStatus(int v) { W.Write((byte)0x79); W.Write(v); }

        public void Rows(ResultSet rs)
        {
            W.Write((byte)0x81); W.Write((ushort)rs.Cols.Count);
            foreach (var c in rs.Cols)
            {
                // Every column gets user type 0 and the same flag word whatever its definition.
                // SQL Server sets the flags, such as nullability and identity, from the column
                // itself.
                W.Write(0u); W.Write((ushort)0x0009);
                TypeInfo(c.Type);
                // Text, ntext and image columns always name a one-part table "t", where SQL Server
                // sends the name of the real table.
                if (c.Type.Name == "text" || c.Type.Name == "ntext" || c.Type.Name == "image") { W.Write((byte)1); UsVarchar("t"); }
                BVarchar(c.Name);
            }
            foreach (var r in rs.Rows)
            {
                W.Write((byte)0xD1);
                for (int i = 0; i < r.Length; i++) Value(rs.Cols[i].Type, r[i]);
            }
        }

        void TypeInfo(SqlType t)
        {
            switch (t.Name)
            {
                case "int": W.Write((byte)0x26); W.Write((byte)4); break;
                case "bigint": W.Write((byte)0x26); W.Write((byte)8); break;
                case "smallint": W.Write((byte)0x26); W.Write((byte)2); break;
                case "tinyint": W.Write((byte)0x26); W.Write((byte)1); break;
                case "bit": W.Write((byte)0x68); W.Write((byte)1); break;
                case "float": W.Write((byte)0x6D); W.Write((byte)8); break;
                case "real": W.Write((byte)0x6D); W.Write((byte)4); break;
                case "money": W.Write((byte)0x6E); W.Write((byte)8); break;
                case "smallmoney": W.Write((byte)0x6E); W.Write((byte)4); break;
                case "datetime": W.Write((byte)0x6F); W.Write((byte)8); break;
                case "smalldatetime": W.Write((byte)0x6F); W.Write((byte)4); break;
                case "uniqueidentifier": W.Write((byte)0x24); W.Write((byte)16); break;
                case "decimal": case "numeric":
                    W.Write(t.Name == "decimal" ? (byte)0x6A : (byte)0x6C); W.Write((byte)17); W.Write(t.Prec == 0 ? (byte)18 : t.Prec); W.Write(t.Scale); break;
                case "nvarchar": case "nchar":
                    W.Write(t.Name == "nvarchar" ? (byte)0xE7 : (byte)0xEF); W.Write(t.Len < 0 || t.Len > 4000 ? (ushort)0xFFFF : (ushort)(t.Len * 2)); W.Write(Collation); break;
                case "varchar": case "char":
                    W.Write(t.Name == "varchar" ? (byte)0xA7 : (byte)0xAF); W.Write(t.Len < 0 || t.Len > 8000 ? (ushort)0xFFFF : (ushort)t.Len); W.Write(Collation); break;
                case "varbinary": case "binary":
                    W.Write(t.Name == "varbinary" ? (byte)0xA5 : (byte)0xAD); W.Write(t.Len < 0 || t.Len > 8000 ? (ushort)0xFFFF : (ushort)t.Len); break;
                case "ntext": W.Write((byte)0x63); W.Write(0x7FFFFFFF); W.Write(Collation); break;
                case "text": W.Write((byte)0x23); W.Write(0x7FFFFFFF); W.Write(Collation); break;
                case "image": W.Write((byte)0x22); W.Write(0x7FFFFFFF); break;
                default: throw new InvalidOperationException("type " + t.Name);
            }
        }

        void Value(SqlType t, object v)
        {
            bool nul = v == null;
            switch (t.Name)
            {
                case "int": case "bigint": case "smallint": case "tinyint":
                    {
                        int n = t.Name == "int" ? 4 : t.Name == "bigint" ? 8 : t.Name == "smallint" ? 2 : 1;
                        if (nul) { W.Write((byte)0); break; }
                        long l = Convert.ToInt64(v); W.Write((byte)n);
                        if (n == 8) W.Write(l); else if (n == 4) W.Write((int)l); else if (n == 2) W.Write((short)l); else W.Write((byte)l);
                        break;
                    }
                case "bit": if (nul) W.Write((byte)0); else { W.Write((byte)1); W.Write((bool)v ? (byte)1 : (byte)0); } break;
                case "float": if (nul) W.Write((byte)0); else { W.Write((byte)8); W.Write(Convert.ToDouble(v)); } break;
                case "real": if (nul) W.Write((byte)0); else { W.Write((byte)4); W.Write(Convert.ToSingle(v)); } break;
                case "money": case "smallmoney":
                    if (nul) { W.Write((byte)0); break; }
                    long m = (long)Math.Round(Convert.ToDecimal(v) * 10000m);
                    if (t.Name == "money") { W.Write((byte)8); W.Write((int)(m >> 32)); W.Write((uint)m); } else { W.Write((byte)4); W.Write((int)m); }
                    break;
                case "datetime": case "smalldatetime":
                    {
                        if (nul) { W.Write((byte)0); break; }
                        var d = (DateTime)v;
                        if (t.Name == "datetime")
                        {
                            int days = (int)(d.Date - Base).TotalDays; long ticks = (long)Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3);
                            if (ticks >= 25920000) { days++; ticks = 0; }
                            W.Write((byte)8); W.Write(days); W.Write((uint)ticks);
                        }
                        else { W.Write((byte)4); W.Write((ushort)(d.Date - Base).TotalDays); W.Write((ushort)Math.Round(d.TimeOfDay.TotalMinutes)); }
                        break;
                    }
                case "uniqueidentifier": if (nul) W.Write((byte)0); else { W.Write((byte)16); W.Write(((Guid)v).ToByteArray()); } break;
                case "decimal": case "numeric":
                    {
                        if (nul) { W.Write((byte)0); break; }
                        decimal d = Math.Round(Convert.ToDecimal(v), t.Scale, MidpointRounding.AwayFromZero);
                        for (int i = 0; i < t.Scale; i++) d *= 10;
                        int[] bits = decimal.GetBits(decimal.Truncate(d));
                        W.Write((byte)17); W.Write(d < 0 ? (byte)0 : (byte)1); W.Write(bits[0]); W.Write(bits[1]); W.Write(bits[2]); W.Write(0);
                        break;
                    }
                case "nvarchar": case "nchar": case "varchar": case "char": case "varbinary": case "binary":
                    {
                        byte[] b = nul ? null : v as byte[] ?? (t.Name.StartsWith("n") ? Encoding.Unicode : Ansi).GetBytes((string)v);
                        bool plp = t.Len < 0 || t.Len > (t.Name.StartsWith("n") ? 4000 : 8000);
                        if (plp)
                        {
                            if (nul) { W.Write(ulong.MaxValue); break; }
                            W.Write((ulong)b.Length); if (b.Length > 0) { W.Write(b.Length); W.Write(b); } W.Write(0);
                        }
                        else if (nul) W.Write((ushort)0xFFFF);
                        else { W.Write((ushort)b.Length); W.Write(b); }
                        break;
                    }
                case "ntext": case "text": case "image":
                    {
                        if (nul) { W.Write((byte)0); break; }
                        byte[] b = v as byte[] ?? (t.Name == "ntext" ? Encoding.Unicode : Ansi).GetBytes((string)v);
                        W.Write((byte)16); W.Write(new byte[16]); W.Write(new byte[8]); W.Write(b.Length); W.Write(b);
                        break;
                    }
            }
        }

        public void Send(NetworkStream s, int packetSize, byte type = 0x04)
        {
            var data = ms.ToArray();
            int max = packetSize - 8, off = 0; byte id = 1;
            do
            {
                int n = Math.Min(max, data.Length - off);
                var h = new byte[8];
                h[0] = type; h[1] = (byte)(off + n >= data.Length ? 1 : 0);
                h[2] = (byte)((n + 8) >> 8); h[3] = (byte)(n + 8); h[6] = id++;
                s.Write(h, 0, 8); s.Write(data, off, n);
                off += n;
            } while (off < data.Length);
            s.Flush();
        }
    }

    /// <summary>Reads TYPE_INFO and values of RPC parameters.</summary>
    public static class TdsRead
    {
        static readonly Encoding Ansi = Encoding.GetEncoding(1252);

        public static object Param(BinaryReader r, out SqlType type)
        {
            byte t = r.ReadByte();
            int len = 0; byte prec = 0, scale = 0;
            switch (t)
            {
                case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24: len = r.ReadByte(); break;
                case 0x6A: case 0x6C: len = r.ReadByte(); prec = r.ReadByte(); scale = r.ReadByte(); break;
                case 0xE7: case 0xEF: case 0xA7: case 0xAF: len = r.ReadUInt16(); r.ReadBytes(5); break;
                case 0xA5: case 0xAD: len = r.ReadUInt16(); break;
                case 0x63: case 0x23: len = r.ReadInt32(); r.ReadBytes(5); break;
                case 0x22: len = r.ReadInt32(); break;
                case 0x38: type = new SqlType("int"); return (long)r.ReadInt32();
                case 0x7F: type = new SqlType("bigint"); return r.ReadInt64();
                case 0x34: type = new SqlType("smallint"); return (long)r.ReadInt16();
                case 0x30: type = new SqlType("tinyint"); return (long)r.ReadByte();
                case 0x32: type = new SqlType("bit"); return r.ReadByte() != 0;
                case 0x3E: type = new SqlType("float"); return r.ReadDouble();
                case 0x28: len = 0; break; // date: value byte count follows
                // Any parameter type byte not listed here, such as datetime2, time or
                // datetimeoffset, throws. The exception ends the connection in Run, while SQL
                // Server accepts these types.
                default: throw new NotSupportedException("parameter type 0x" + t.ToString("X2"));
            }
            switch (t)
            {
                case 0x26:
                    {
                        int n = r.ReadByte(); type = new SqlType(len == 8 ? "bigint" : len == 2 ? "smallint" : len == 1 ? "tinyint" : "int");
                        if (n == 0) return null;
                        return n == 8 ? r.ReadInt64() : n == 4 ? r.ReadInt32() : n == 2 ? r.ReadInt16() : (long)r.ReadByte();
                    }
                case 0x68: { type = new SqlType("bit"); int n = r.ReadByte(); return n == 0 ? null : (object)(r.ReadByte() != 0); }
                case 0x6D: { type = new SqlType(len == 4 ? "real" : "float"); int n = r.ReadByte(); return n == 0 ? null : n == 4 ? r.ReadSingle() : (object)r.ReadDouble(); }
                case 0x6E:
                    {
                        type = new SqlType("money"); int n = r.ReadByte(); if (n == 0) return null;
                        long m = n == 4 ? r.ReadInt32() : ((long)r.ReadInt32() << 32) | r.ReadUInt32();
                        return m / 10000m;
                    }
                case 0x6F:
                    {
                        type = new SqlType("datetime"); int n = r.ReadByte(); if (n == 0) return null;
                        if (n == 4) return new DateTime(1900, 1, 1).AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16());
                        int days = r.ReadInt32(); uint ticks = r.ReadUInt32();
                        return new DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks / 0.3));
                    }
                case 0x28:
                    {
                        type = new SqlType("datetime"); int n = r.ReadByte(); if (n == 0) return null;
                        var b = r.ReadBytes(3); return new DateTime(1, 1, 1).AddDays(b[0] | b[1] << 8 | b[2] << 16);
                    }
                case 0x24: { type = new SqlType("uniqueidentifier"); int n = r.ReadByte(); return n == 0 ? null : (object)new Guid(r.ReadBytes(16)); }
                case 0x6A: case 0x6C:
                    {
                        type = new SqlType("decimal", 0, prec, scale); int n = r.ReadByte(); if (n == 0) return null;
                        bool pos = r.ReadByte() == 1; var b = r.ReadBytes(n - 1); var bb = new byte[16]; Array.Copy(b, bb, b.Length);
                        return new decimal(BitConverter.ToInt32(bb, 0), BitConverter.ToInt32(bb, 4), BitConverter.ToInt32(bb, 8), !pos, scale);
                    }
                case 0xE7: case 0xEF: case 0xA7: case 0xAF: case 0xA5: case 0xAD:
                    {
                        bool uni = t == 0xE7 || t == 0xEF, bin = t == 0xA5 || t == 0xAD;
                        type = new SqlType(uni ? "nvarchar" : bin ? "varbinary" : "varchar", len == 0xFFFF ? -1 : uni ? len / 2 : len);
                        byte[] data;
                        if (len == 0xFFFF)
                        {
                            ulong total = r.ReadUInt64(); if (total == ulong.MaxValue) return null;
                            var ms = new MemoryStream(); int chunk;
                            while ((chunk = r.ReadInt32()) != 0) ms.Write(r.ReadBytes(chunk), 0, chunk);
                            data = ms.ToArray();
                        }
                        else { int n = r.ReadUInt16(); if (n == 0xFFFF) return null; data = r.ReadBytes(n); }
                        return bin ? data : (object)(uni ? Encoding.Unicode : Ansi).GetString(data);
                    }
                default:
                    {
                        type = new SqlType(t == 0x63 ? "ntext" : t == 0x23 ? "text" : "image");
                        int n = r.ReadInt32(); if (n == -1) return null;
                        var data = r.ReadBytes(n);
                        return t == 0x22 ? data : (object)(t == 0x63 ? Encoding.Unicode : Ansi).GetString(data);
                    }
            }
        }
    }

    /// <summary>One client connection: reads messages, hands batches and RPCs to the engine, writes the replies.</summary>
    public class TdsConnection
    {
        readonly TcpClient client; readonly NetworkStream ns; readonly Server server;
        int packetSize = 4096;
        public TdsConnection(TcpClient c, Server s) { client = c; ns = c.GetStream(); server = s; }

        byte[] ReadMessage(out byte type, out byte status)
        {
            var ms = new MemoryStream(); type = 0; status = 0;
            var h = new byte[8];
            while (true)
            {
                if (!ReadFull(h, 8)) return null;
                type = h[0]; status |= h[1];
                int len = (h[2] << 8 | h[3]) - 8;
                var b = new byte[len];
                if (!ReadFull(b, len)) return null;
                ms.Write(b, 0, len);
                if ((h[1] & 1) != 0) return ms.ToArray();
            }
        }

        bool ReadFull(byte[] b, int n)
        {
            int off = 0;
            while (off < n) { int k = ns.Read(b, off, n - off); if (k <= 0) return false; off += k; }
            return true;
        }

        public void Run()
        {
            Session session = null;
            try
            {
                while (true)
                {
                    var msg = ReadMessage(out byte type, out byte status);
                    if (msg == null) break;
                    var w = new TdsWriter();
                    switch (type)
                    {
                        case 0x12: PreLogin(w); break;
                        case 0x10: session = Login(msg, w); break;
                        case 0x01:
                            {
                                var r = new BinaryReader(new MemoryStream(msg), Encoding.Unicode);
                                SkipHeaders(r);
                                string sql = Encoding.Unicode.GetString(msg, (int)r.BaseStream.Position, msg.Length - (int)r.BaseStream.Position);
                                if ((status & 0x08) != 0) session.Reset();
                                session.Batch(sql, null, w, false);
                                break;
                            }
                        case 0x03: if ((status & 0x08) != 0) session.Reset(); Rpc(msg, session, w); break;
                        case 0x0E: if ((status & 0x08) != 0) session.Reset(); Tm(msg, session, w); break;
                        // ATTENTION is answered at once with the attention DONE. Each message is
                        // fully answered before the next is read, so there is no running request
                        // to stop, while SQL Server cancels the request in progress.
                        case 0x06: w.Done(0x0020, 0, 0); break;
                        default: w.Message(true, 50000, "unsupported message type " + type, 16, server.Name); w.Done(2, 0, 0); break;
                    }
                    w.Send(ns, packetSize);
                }
            }
            catch (IOException) { }
            catch (Exception e) { Console.Error.WriteLine(e); }
            finally { session?.Dispose(); client.Close(); }
        }

        static void SkipHeaders(BinaryReader r)
        {
            int total = r.ReadInt32();
            r.BaseStream.Position = total;
        }

        void PreLogin(TdsWriter w)
        {
            // VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS
            byte[][] opts = { new byte[] { 11, 0, 0x0C, 0x38, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[4], new byte[] { 0 } };
            int off = opts.Length * 5 + 1;
            for (int i = 0; i < opts.Length; i++)
            {
                w.W.Write((byte)i); w.W.Write((byte)(off >> 8)); w.W.Write((byte)off); w.W.Write((byte)0); w.W.Write((byte)opts[i].Length);
                off += opts[i].Length;
            }
            w.W.Write((byte)0xFF);
            foreach (var o in opts) w.W.Write(o);
        }

        Session Login(byte[] m, TdsWriter w)
        {
            string Str(int at) { int o = BitConverter.ToUInt16(m, at), n = BitConverter.ToUInt16(m, at + 2); return Encoding.Unicode.GetString(m, o, n * 2); }
            int size = BitConverter.ToInt32(m, 8);
            // The user name is read but never checked, and the password is never read, so any
            // login succeeds once the database opens. SQL Server authenticates the login and
            // refuses a wrong one with error 18456.
            string user = Str(40), db = Str(68);
            bool ext = (m[27] & 0x10) != 0;
            if (size >= 512 && size <= 32767) packetSize = size;
            var s = new Session(server);
            try { s.Use(db.Length == 0 ? "master" : db, w, "master"); }
            catch (Exception e)
            {
                w.Message(true, 4060, "Cannot open database \"" + db + "\" requested by the login. " + e.Message, 11, server.Name);
                w.Done(2, 0, 0); return null;
            }
            w.EnvBytes(7, TdsWriter.Collation, new byte[0]);
            w.EnvString(4, packetSize.ToString(), "4096");
            w.LoginAck();
            if (ext) { w.W.Write((byte)0xAE); w.W.Write((byte)0xFF); }
            w.Done(0, 0, 0);
            return s;
        }

        void Rpc(byte[] m, Session s, TdsWriter w)
        {
            var r = new BinaryReader(new MemoryStream(m), Encoding.Unicode);
            SkipHeaders(r);
            int nl = r.ReadUInt16();
            // Only procedure id 10 is resolved, to sp_executesql; any other numbered procedure,
            // such as sp_prepare, becomes "?".
            string proc = nl == 0xFFFF ? (r.ReadUInt16() == 10 ? "sp_executesql" : "?") : new string(r.ReadChars(nl));
            r.ReadUInt16();
            var ps = new List<KeyValuePair<string, object>>();
            while (r.BaseStream.Position < m.Length)
            {
                string name = new string(r.ReadChars(r.ReadByte()));
                // Each parameter's status byte is skipped, so output parameters are never sent
                // back; SQL Server returns their values after the call.
                r.ReadByte();
                ps.Add(new KeyValuePair<string, object>(name, TdsRead.Param(r, out _)));
            }
            if (proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
            {
                var dict = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
                // The second parameter, which declares the parameter types, is skipped, so each
                // value keeps the type the client sent. SQL Server converts each value to its
                // declared type.
                for (int i = 2; i < ps.Count; i++) dict[ps[i].Key.TrimStart('@')] = ps[i].Value;
                s.Batch((string)ps[0].Value, dict, w, true);
            }
            else s.Exec(proc, ps, w);
        }

        void Tm(byte[] m, Session s, TdsWriter w)
        {
            var r = new BinaryReader(new MemoryStream(m), Encoding.Unicode);
            SkipHeaders(r);
            int req = r.ReadUInt16();
            try
            {
                if (req == 5) s.BeginTran(w);
                else if (req == 7) s.CommitTran(w);
                else if (req == 8) s.RollbackTran(w);
                w.Done(0, 0, 0);
            }
            catch (Exception e) { w.Message(true, 3902, e.Message, 16, server.Name); w.Done(2, 0, 0); }
        }
    }
}
