// Stand-in for Microsoft SQL Server: one client connection speaking TDS 7.x (PRELOGIN without
// encryption, LOGIN7, SQL batches, RPC sp_executesql, attention) and the tokens SqlClient reads back.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn
{
    class Server
    {
        public readonly string DataDir, User, Password;
        public Server(string dataDir, string user, string password)
        {
            DataDir = dataDir; User = user; Password = password;
            Directory.CreateDirectory(dataDir);
            Engine.EnsureDatabase(this, "master");
        }
    }

    class SqlError : Exception
    {
        public readonly int Number; public readonly byte Class;
        public SqlError(int number, string message, byte cls = 16) : base(message) { Number = number; Class = cls; }
    }

    class TdsSession
    {
        readonly Server server;
        readonly TcpClient client;
        readonly Stream stream;
        int packetSize = 4096;
        uint tdsVersion = 0x74000004;
        public string Database = "master", LoginDatabase = "master", Login = "";
        public bool FmtOnly;
        public List<string> BulkColumns; public string BulkTable; public bool BulkKeepIdentity;
        byte lastStatus;

        public TdsSession(Server server, TcpClient client) { this.server = server; this.client = client; stream = client.GetStream(); }
        public Server Server { get { return server; } }

        public void Run()
        {
            try
            {
                while (true)
                {
                    byte type;
                    byte[] msg = ReadMessage(out type);
                    if (msg == null) break;
                    switch (type)
                    {
                        case 0x12: PreLogin(); break;
                        case 0x10: if (!Login7(msg)) return; break;
                        case 0x01: Batch(msg); break;
                        case 0x03: Rpc(msg); break;
                        case 0x07: BulkLoad(msg); break;
                        case 0x06: { var w = new TdsWriter(); w.Done(0xFD, 0x20, 0, 0); Send(w); break; }
                        case 0x0E: { var w = new TdsWriter(); w.Error(40000, "Transactions are not supported by this server.", 16, server); w.Done(0xFD, 0x02, 0, 0); Send(w); break; }
                        default: return;
                    }
                }
            }
            catch (IOException) { }
            catch (SocketException) { }
            catch (Exception ex) { Console.Error.WriteLine(ex); }
            finally { client.Close(); }
        }

        byte[] ReadMessage(out byte type)
        {
            var ms = new MemoryStream();
            type = 0;
            byte[] head = new byte[8];
            bool first = true;
            while (true)
            {
                if (!ReadExact(head, 8)) return null;
                type = head[0];
                if (first) { lastStatus = head[1]; first = false; }
                int len = (head[2] << 8) | head[3];
                byte[] body = new byte[len - 8];
                if (!ReadExact(body, body.Length)) return null;
                ms.Write(body, 0, body.Length);
                if ((head[1] & 0x01) != 0) break;
            }
            // RESETCONNECTION / RESETCONNECTIONSKIPTRAN: a pooled connection starts over in its login database.
            if ((lastStatus & 0x18) != 0) { Database = LoginDatabase; FmtOnly = false; }
            return ms.ToArray();
        }

        bool ReadExact(byte[] buf, int n)
        {
            int off = 0;
            while (off < n)
            {
                int r = stream.Read(buf, off, n - off);
                if (r <= 0) return false;
                off += r;
            }
            return true;
        }

        void Send(TdsWriter w) { SendRaw(0x04, w.ToArray()); }

        void SendRaw(byte type, byte[] data)
        {
            int max = packetSize - 8, off = 0;
            byte id = 1;
            do
            {
                int n = Math.Min(max, data.Length - off);
                byte[] p = new byte[n + 8];
                p[0] = type;
                p[1] = (byte)(off + n >= data.Length ? 0x01 : 0x00);
                p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8);
                p[6] = id++;
                Buffer.BlockCopy(data, off, p, 8, n);
                stream.Write(p, 0, p.Length);
                off += n;
            } while (off < data.Length);
            stream.Flush();
        }

        void PreLogin()
        {
            // VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS, terminator, then the data.
            var d = new MemoryStream();
            byte[][] values = { new byte[] { 10, 50, 0x06, 0x40, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[] { 0, 0, 0, 0 }, new byte[] { 0 } };
            int offset = values.Length * 5 + 1;
            for (int i = 0; i < values.Length; i++)
            {
                d.WriteByte((byte)i);
                d.WriteByte((byte)(offset >> 8)); d.WriteByte((byte)offset);
                d.WriteByte(0); d.WriteByte((byte)values[i].Length);
                offset += values[i].Length;
            }
            d.WriteByte(0xFF);
            foreach (var v in values) d.Write(v, 0, v.Length);
            SendRaw(0x04, d.ToArray());
        }

        static string LoginString(byte[] m, int at, bool password = false)
        {
            int off = BitConverter.ToUInt16(m, at), len = BitConverter.ToUInt16(m, at + 2) * 2;
            if (len == 0 || off + len > m.Length) return "";
            byte[] b = new byte[len];
            Buffer.BlockCopy(m, off, b, 0, len);
            if (password)
                for (int i = 0; i < b.Length; i++) { int x = b[i] ^ 0xA5; b[i] = (byte)(((x & 0x0F) << 4) | (x >> 4)); }
            return Encoding.Unicode.GetString(b);
        }

        bool Login7(byte[] m)
        {
            tdsVersion = BitConverter.ToUInt32(m, 4);
            int requested = (int)BitConverter.ToUInt32(m, 8);
            Login = LoginString(m, 40);
            string pwd = LoginString(m, 44, true);
            string db = LoginString(m, 68);
            var w = new TdsWriter();
            if (Login != server.User || Array.IndexOf(server.Password.Split('\n'), pwd) < 0)
            {
                w.Error(18456, "Login failed for user '" + Login + "'.", 14, server);
                w.Done(0xFD, 0x02, 0, 0);
                Send(w);
                return false;
            }
            if (db == "") db = "master";
            string found = Engine.FindDatabase(server, db);
            if (found == null)
            {
                w.Error(4060, "Cannot open database \"" + db + "\" requested by the login. The login failed.", 11, server);
                w.Done(0xFD, 0x02, 0, 0);
                Send(w);
                return false;
            }
            Database = LoginDatabase = found;
            w.EnvChange(1, found, "master");
            w.EnvChangeBytes(7, new byte[] { 0x09, 0x04, 0xD0, 0x00, 0x34 });
            w.EnvChange(2, "us_english", "");
            int newSize = requested >= 512 && requested <= 32767 ? requested : 4096;
            w.EnvChange(4, newSize.ToString(), packetSize.ToString());
            // LOGINACK: interface, TDS version (high byte first), program name, server version.
            var ack = new TdsWriter();
            ack.Byte(1);
            ack.Byte((byte)(tdsVersion >> 24)); ack.Byte((byte)(tdsVersion >> 16)); ack.Byte((byte)(tdsVersion >> 8)); ack.Byte((byte)tdsVersion);
            ack.BVarChar("Microsoft SQL Server");
            ack.Byte(10); ack.Byte(50); ack.Byte(0x06); ack.Byte(0x40);
            byte[] a = ack.ToArray();
            w.Byte(0xAD); w.UShort((ushort)a.Length); w.Bytes(a);
            w.Done(0xFD, 0, 0, 0);
            Send(w);
            packetSize = newSize;
            return true;
        }

        int SkipHeaders(byte[] m)
        {
            if (tdsVersion < 0x72000000 || m.Length < 4) return 0;
            int total = (int)BitConverter.ToUInt32(m, 0);
            return total >= 4 && total <= m.Length ? total : 0;
        }

        void Batch(byte[] m)
        {
            int start = SkipHeaders(m);
            string sql = Encoding.Unicode.GetString(m, start, m.Length - start);
            Execute(sql, new List<KeyValuePair<string, object>>(), false);
        }

        void Rpc(byte[] m)
        {
            var r = new TdsReader(m, SkipHeaders(m));
            int nameLen = r.UShort();
            string proc;
            if (nameLen == 0xFFFF) { int id = r.UShort(); proc = id == 10 ? "sp_executesql" : "#" + id; }
            else proc = r.Chars(nameLen);
            r.UShort(); // option flags
            var ps = new List<KeyValuePair<string, object>>();
            while (r.Pos < m.Length)
            {
                string name = r.Chars(r.Byte());
                r.Byte(); // status flags
                object v = r.TypedValue();
                ps.Add(new KeyValuePair<string, object>(name, v));
            }
            if (!proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) || ps.Count == 0)
            {
                var w = new TdsWriter();
                w.Error(2812, "Could not find stored procedure '" + proc + "'.", 16, server);
                w.Done(0xFE, 0x02, 0, 0);
                Send(w);
                return;
            }
            string sql = Convert.ToString(ps[0].Value);
            ps.RemoveRange(0, Math.Min(2, ps.Count));
            Execute(sql, ps, true);
        }

        // BULK LOAD after "insert bulk": COLMETADATA, ROW tokens, DONE.
        void BulkLoad(byte[] m)
        {
            var w = new TdsWriter();
            try
            {
                var r = new TdsReader(m, 0);
                if (r.Byte() != 0x81 || BulkTable == null) throw new SqlError(4819, "Cannot bulk load: no insert bulk statement came first.");
                int n = r.UShort();
                var types = new List<TdsReader.TypeInfo>();
                for (int i = 0; i < n; i++) { r.Int(); r.UShort(); types.Add(r.Type(true)); r.Chars(r.Byte()); }
                var rows = new List<object[]>();
                while (r.Pos < m.Length)
                {
                    byte tok = r.Byte();
                    if (tok != 0xD1) break;
                    var row = new object[n];
                    for (int i = 0; i < n; i++) row[i] = r.Value(types[i], true);
                    rows.Add(row);
                }
                long count = Engine.BulkInsert(this, BulkTable, BulkColumns, BulkKeepIdentity, rows);
                w.Done(0xFD, 0x10, 0xF0, count);
            }
            catch (SqlError e) { w.Error(e.Number, e.Message, e.Class, server); w.Done(0xFD, 0x02, 0, 0); }
            BulkTable = null;
            Send(w);
        }

        void Execute(string sql, List<KeyValuePair<string, object>> ps, bool rpc)
        {
            var w = new TdsWriter();
            byte doneToken = rpc ? (byte)0xFF : (byte)0xFD;
            bool failed = false;
            try
            {
                foreach (var res in Engine.Run(this, sql, ps))
                {
                    if (res.NewDatabase != null) { w.EnvChange(1, res.NewDatabase, res.OldDatabase); continue; }
                    if (res.Columns != null) w.ResultSet(res.Columns, res.Rows);
                    ushort status = 0x01;
                    if (res.Count >= 0) status |= 0x10;
                    w.Done(doneToken, status, res.CurCmd, res.Count < 0 ? 0 : res.Count);
                }
            }
            catch (SqlError e)
            {
                w.Error(e.Number, e.Message, e.Class, server);
                failed = true;
            }
            if (rpc)
            {
                w.Byte(0x79); w.Int(failed ? -6 : 0);
                w.Done(0xFE, (ushort)(failed ? 0x02 : 0), 0, 0);
            }
            else w.Done(0xFD, (ushort)(failed ? 0x02 : 0), 0, 0);
            Send(w);
        }
    }

    enum ColType { Int1, Int2, Int4, Int8, Bit, Float4, Float8, DateTime, NVarChar, VarBinary }

    class Column
    {
        public string Name; public ColType Type; public bool Long;
        public Column(string name, ColType type) { Name = name; Type = type; }
    }

    class TdsWriter
    {
        readonly MemoryStream ms = new MemoryStream();
        public byte[] ToArray() { return ms.ToArray(); }
        public void Byte(byte b) { ms.WriteByte(b); }
        public void Bytes(byte[] b) { ms.Write(b, 0, b.Length); }
        public void UShort(ushort v) { Bytes(BitConverter.GetBytes(v)); }
        public void Int(int v) { Bytes(BitConverter.GetBytes(v)); }
        public void UInt(uint v) { Bytes(BitConverter.GetBytes(v)); }
        public void Long(long v) { Bytes(BitConverter.GetBytes(v)); }
        public void BVarChar(string s) { s = s ?? ""; if (s.Length > 255) s = s.Substring(0, 255); Byte((byte)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
        public void UsVarChar(string s) { s = s ?? ""; if (s.Length > 65535) s = s.Substring(0, 65535); UShort((ushort)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }

        public void Done(byte token, ushort status, ushort curCmd, long count)
        {
            Byte(token); UShort(status); UShort(curCmd); Long(count);
        }

        public void EnvChange(byte type, string newValue, string oldValue)
        {
            var t = new TdsWriter();
            t.Byte(type); t.BVarChar(newValue); t.BVarChar(oldValue);
            byte[] b = t.ToArray();
            Byte(0xE3); UShort((ushort)b.Length); Bytes(b);
        }

        public void EnvChangeBytes(byte type, byte[] value)
        {
            Byte(0xE3); UShort((ushort)(value.Length + 3)); Byte(type); Byte((byte)value.Length); Bytes(value); Byte(0);
        }

        public void Error(int number, string message, byte cls, Server server)
        {
            var t = new TdsWriter();
            t.Int(number); t.Byte(1); t.Byte(cls); t.UsVarChar(message); t.BVarChar("DRALALIO"); t.BVarChar(""); t.Int(1);
            byte[] b = t.ToArray();
            Byte(0xAA); UShort((ushort)b.Length); Bytes(b);
        }

        static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };

        public void ResultSet(List<Column> cols, List<object[]> rows)
        {
            foreach (var c in cols)
                if (c.Type == ColType.NVarChar || c.Type == ColType.VarBinary)
                    foreach (var r in rows)
                    {
                        object v = r[cols.IndexOf(c)];
                        if ((v is string s && s.Length > 4000) || (v is byte[] b && b.Length > 8000)) { c.Long = true; break; }
                    }
            Byte(0x81); UShort((ushort)cols.Count);
            foreach (var c in cols)
            {
                UInt(0); UShort(0x0001 | 0x0008); // nullable, updatable unknown
                switch (c.Type)
                {
                    case ColType.Int1: Byte(0x26); Byte(1); break;
                    case ColType.Int2: Byte(0x26); Byte(2); break;
                    case ColType.Int4: Byte(0x26); Byte(4); break;
                    case ColType.Int8: Byte(0x26); Byte(8); break;
                    case ColType.Bit: Byte(0x68); Byte(1); break;
                    case ColType.Float4: Byte(0x6D); Byte(4); break;
                    case ColType.Float8: Byte(0x6D); Byte(8); break;
                    case ColType.DateTime: Byte(0x6F); Byte(8); break;
                    case ColType.NVarChar: Byte(0xE7); UShort(c.Long ? (ushort)0xFFFF : (ushort)8000); Bytes(Collation); break;
                    case ColType.VarBinary: Byte(0xA5); UShort(c.Long ? (ushort)0xFFFF : (ushort)8000); break;
                }
                BVarChar(c.Name);
            }
            foreach (var r in rows)
            {
                Byte(0xD1);
                for (int i = 0; i < cols.Count; i++) Value(cols[i], r[i]);
            }
        }

        void Value(Column c, object v)
        {
            if (v == null || v is DBNull)
            {
                switch (c.Type)
                {
                    case ColType.NVarChar: case ColType.VarBinary:
                        if (c.Long) Long(-1); else UShort(0xFFFF);
                        break;
                    default: Byte(0); break;
                }
                return;
            }
            switch (c.Type)
            {
                case ColType.Int1: Byte(1); Byte((byte)Convert.ToInt64(v)); break;
                case ColType.Int2: Byte(2); Bytes(BitConverter.GetBytes((short)Convert.ToInt64(v))); break;
                case ColType.Int4: Byte(4); Int((int)Convert.ToInt64(v)); break;
                case ColType.Int8: Byte(8); Long(Convert.ToInt64(v)); break;
                case ColType.Bit: Byte(1); Byte(Convert.ToInt64(v) != 0 ? (byte)1 : (byte)0); break;
                case ColType.Float4: Byte(4); Bytes(BitConverter.GetBytes(Convert.ToSingle(v))); break;
                case ColType.Float8: Byte(8); Bytes(BitConverter.GetBytes(Convert.ToDouble(v))); break;
                case ColType.DateTime:
                    {
                        DateTime d = (DateTime)v;
                        DateTime basis = new DateTime(1900, 1, 1);
                        int days = (int)Math.Floor((d.Date - basis).TotalDays);
                        long ticks = (long)Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3);
                        if (ticks >= 25920000) { days++; ticks -= 25920000; }
                        Byte(8); Int(days); UInt((uint)ticks);
                        break;
                    }
                case ColType.NVarChar: Blob(c, Encoding.Unicode.GetBytes(Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture))); break;
                case ColType.VarBinary: Blob(c, (byte[])v); break;
            }
        }

        void Blob(Column c, byte[] b)
        {
            if (!c.Long) { UShort((ushort)b.Length); Bytes(b); return; }
            Long(b.Length);
            if (b.Length > 0) { Int(b.Length); Bytes(b); }
            Int(0);
        }
    }

    // Reads the typed parameter values of an RPC request (TYPE_INFO followed by the value).
    class TdsReader
    {
        readonly byte[] m; public int Pos;
        public TdsReader(byte[] m, int pos) { this.m = m; Pos = pos; }
        public byte Byte() { return m[Pos++]; }
        public int UShort() { int v = BitConverter.ToUInt16(m, Pos); Pos += 2; return v; }
        public int Int() { int v = BitConverter.ToInt32(m, Pos); Pos += 4; return v; }
        public byte[] Take(int n) { byte[] b = new byte[n]; Buffer.BlockCopy(m, Pos, b, 0, n); Pos += n; return b; }
        public string Chars(int n) { string s = Encoding.Unicode.GetString(m, Pos, n * 2); Pos += n * 2; return s; }

        static bool IsText(byte t) { return t == 0xE7 || t == 0xEF || t == 0xA7 || t == 0xAF || t == 0x63 || t == 0x23; }
        static bool IsUnicode(byte t) { return t == 0xE7 || t == 0xEF || t == 0x63; }

        public class TypeInfo { public byte T; public int Max, Scale; }

        // TYPE_INFO as it stands in an RPC parameter or in the COLMETADATA of a bulk load.
        public TypeInfo Type(bool inMetadata)
        {
            var ti = new TypeInfo { T = Byte() };
            switch (ti.T)
            {
                case 0x26: case 0x68: case 0x6D: case 0x6F: case 0x6E: case 0x24: ti.Max = Byte(); break;
                case 0x6A: case 0x6C: ti.Max = Byte(); Byte(); ti.Scale = Byte(); break;
                case 0x29: case 0x2A: case 0x2B: ti.Scale = Byte(); break;
                case 0xA5: case 0xAD: case 0xE7: case 0xEF: case 0xA7: case 0xAF: ti.Max = UShort(); if (IsText(ti.T)) Take(5); break;
                case 0x63: case 0x23: case 0x22:
                    ti.Max = Int();
                    if (ti.T != 0x22) Take(5);
                    if (inMetadata) { int parts = Byte(); for (int i = 0; i < parts; i++) Chars(UShort()); }
                    break;
            }
            return ti;
        }

        public object TypedValue() { return Value(Type(false), false); }

        public object Value(TypeInfo ti, bool inRow)
        {
            byte t = ti.T;
            switch (t)
            {
                case 0x1F: return DBNull.Value;
                case 0x30: return (long)Byte();
                case 0x32: return (long)Byte();
                case 0x34: return (long)BitConverter.ToInt16(Take(2), 0);
                case 0x38: return (long)Int();
                case 0x7F: return BitConverter.ToInt64(Take(8), 0);
                case 0x3B: return (double)BitConverter.ToSingle(Take(4), 0);
                case 0x3E: return BitConverter.ToDouble(Take(8), 0);
                case 0x3D: return DateTimeValue(8);
                case 0x3A: return DateTimeValue(4);
                case 0x3C: return Money(8);
                case 0x7A: return Money(4);
                case 0x26: case 0x68: case 0x6D: case 0x6F: case 0x6E: case 0x24:
                    {
                        int len = Byte();
                        if (len == 0) return DBNull.Value;
                        if (t == 0x26) return len == 1 ? Byte() : len == 2 ? BitConverter.ToInt16(Take(2), 0) : len == 4 ? (long)Int() : BitConverter.ToInt64(Take(8), 0);
                        if (t == 0x68) return (long)Byte();
                        if (t == 0x6D) return len == 4 ? (double)BitConverter.ToSingle(Take(4), 0) : BitConverter.ToDouble(Take(8), 0);
                        if (t == 0x6F) return DateTimeValue(len);
                        if (t == 0x6E) return Money(len);
                        return new Guid(Take(16)).ToString();
                    }
                case 0x6A: case 0x6C:
                    {
                        int len = Byte();
                        if (len == 0) return DBNull.Value;
                        int sign = Byte();
                        byte[] mag = Take(len - 1);
                        var big = new System.Numerics.BigInteger(mag, true, false);
                        double d = (double)big / Math.Pow(10, ti.Scale);
                        return sign == 1 ? d : -d;
                    }
                case 0x28: { int len = Byte(); if (len == 0) return DBNull.Value; return DateParts(0, false); }
                case 0x29: case 0x2A: case 0x2B:
                    {
                        int scale = ti.Scale;
                        int len = Byte();
                        if (len == 0) return DBNull.Value;
                        int tl = scale <= 2 ? 3 : scale <= 4 ? 4 : 5;
                        byte[] tb = Take(tl);
                        long ticks = 0;
                        for (int i = tl - 1; i >= 0; i--) ticks = (ticks << 8) | tb[i];
                        for (int i = scale; i < 7; i++) ticks *= 10;
                        if (t == 0x29) return new DateTime(1900, 1, 1).AddTicks(ticks).ToString("HH:mm:ss.fff");
                        var d = DateParts(ticks, true);
                        if (t == 0x2B) Take(2);
                        return d;
                    }
                case 0xA5: case 0xAD: case 0xE7: case 0xEF: case 0xA7: case 0xAF:
                    {
                        byte[] b;
                        if (ti.Max == 0xFFFF)
                        {
                            long total = BitConverter.ToInt64(Take(8), 0);
                            if (total == -1) return DBNull.Value;
                            var acc = new MemoryStream();
                            while (true) { int n = Int(); if (n == 0) break; acc.Write(Take(n), 0, n); }
                            b = acc.ToArray();
                        }
                        else
                        {
                            int len = UShort();
                            if (len == 0xFFFF) return DBNull.Value;
                            b = Take(len);
                        }
                        if (!IsText(t)) return b;
                        return IsUnicode(t) ? Encoding.Unicode.GetString(b) : Encoding.Latin1.GetString(b);
                    }
                case 0x63: case 0x23: case 0x22:
                    {
                        if (inRow) { int ptr = Byte(); if (ptr == 0) return DBNull.Value; Take(ptr); Take(8); }
                        int len = Int();
                        if (len == -1) return DBNull.Value;
                        byte[] b = Take(len);
                        if (t == 0x22) return b;
                        return t == 0x63 ? Encoding.Unicode.GetString(b) : Encoding.Latin1.GetString(b);
                    }
                default:
                    throw new SqlError(8016, "The incoming request has a value of type 0x" + t.ToString("X2") + " that this server does not support.");
            }
        }

        object DateTimeValue(int len)
        {
            if (len == 4) { int days = UShort(); int mins = UShort(); return Engine.FormatDate(new DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins)); }
            int d = Int(); uint ticks = (uint)Int();
            return Engine.FormatDate(new DateTime(1900, 1, 1).AddDays(d).AddMilliseconds(Math.Round(ticks / 0.3)));
        }

        object DateParts(long timeTicks, bool withTime)
        {
            byte[] b = Take(3);
            int days = b[0] | (b[1] << 8) | (b[2] << 16);
            DateTime d = new DateTime(1, 1, 1).AddDays(days).AddTicks(timeTicks);
            return withTime ? Engine.FormatDate(d) : d.ToString("yyyy-MM-dd");
        }

        object Money(int len)
        {
            long v;
            if (len == 4) v = Int();
            else { long hi = Int(); long lo = (uint)Int(); v = (hi << 32) | lo; }
            return v / 10000.0;
        }
    }
}
