// Stand-in for Microsoft SQL Server: the TDS 7.4 wire protocol (PRELOGIN, LOGIN7, SQL batch, RPC,
// transaction manager requests, attention) as Mono's System.Data.SqlClient speaks it, with the data kept in SQLite.
using System.Globalization;
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn;

/// <summary>Builds the token stream of one response.</summary>
class TdsWriter
{
    public readonly MemoryStream Ms = new MemoryStream();
    public void B(byte b) => Ms.WriteByte(b);
    public void U16(int v) { B((byte)v); B((byte)(v >> 8)); }
    public void I32(int v) => Ms.Write(BitConverter.GetBytes(v));
    public void I64(long v) => Ms.Write(BitConverter.GetBytes(v));
    public void Bytes(byte[] b) => Ms.Write(b);
    public void BVarchar(string s) { B((byte)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    public void UsVarchar(string s) { U16(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };

    public void Message(bool error, int number, byte cls, string msg, string proc = "", int line = 1)
    {
        var t = new TdsWriter();
        // The server-name field of each INFO and ERROR token is one fixed string in this stub,
        // whereas SQL Server sends the name of its own instance.
        t.I32(number); t.B(1); t.B(cls); t.UsVarchar(msg); t.BVarchar("CYRANIA"); t.BVarchar(proc); t.I32(line);
        B(error ? (byte)0xAA : (byte)0xAB); U16((int)t.Ms.Length); Bytes(t.Ms.ToArray());
    }
    public void Done(byte token, int status, int curCmd, long count) { B(token); U16(status); U16(curCmd); I64(count); }
    public void EnvChange(byte type, string newV, string oldV)
    {
        var t = new TdsWriter(); t.B(type); t.BVarchar(newV); t.BVarchar(oldV);
        B(0xE3); U16((int)t.Ms.Length); Bytes(t.Ms.ToArray());
    }
    public void EnvChangeBin(byte type, byte[] newV, byte[] oldV)
    {
        B(0xE3); U16(1 + 1 + newV.Length + 1 + oldV.Length); B(type);
        B((byte)newV.Length); Bytes(newV); B((byte)oldV.Length); Bytes(oldV);
    }

    // ---- result sets ----
    public enum K { Int, Bit, Float, Money, Decimal, DateTime, Guid, Text, Binary }
    public class Col { public string Name; public K Kind; public int Size = 4; public byte Prec = 18, Scale; public bool Max; }

    public void Result(List<Col> cols, List<object[]> rows)
    {
        B(0x81); U16(cols.Count);
        foreach (var c in cols)
        {
            // Every column is flagged nullable in this stub, whatever its definition, while SQL
            // Server reports each column's real nullability.
            I32(0); U16(0x0001 | 0x0008);
            switch (c.Kind)
            {
                case K.Int: B(0x26); B((byte)c.Size); break;
                case K.Bit: B(0x68); B(1); break;
                case K.Float: B(0x6D); B(8); break;
                case K.Money: B(0x6E); B(8); break;
                case K.Decimal: B(0x6A); B(17); B(c.Prec); B(c.Scale); break;
                case K.DateTime: B(0x6F); B(8); break;
                case K.Guid: B(0x24); B(16); break;
                // Every text column goes out as nvarchar with the one fixed collation, and every
                // binary column as varbinary, whatever its declared type or length; SQL Server
                // sends each column's own type, length and collation.
                case K.Text: B(0xE7); U16(c.Max ? 0xFFFF : 8000); Bytes(Collation); break;
                case K.Binary: B(0xA5); U16(c.Max ? 0xFFFF : 8000); break;
            }
            BVarchar(c.Name ?? "");
        }
        foreach (var r in rows)
        {
            B(0xD1);
            for (int i = 0; i < cols.Count; i++) Value(cols[i], r[i]);
        }
    }

    void Value(Col c, object v)
    {
        if (v == null)
        {
            if (c.Kind == K.Text || c.Kind == K.Binary) { if (c.Max) I64(-1); else U16(0xFFFF); }
            else B(0);
            return;
        }
        switch (c.Kind)
        {
            case K.Int:
                long l = Convert.ToInt64(v); B((byte)c.Size);
                if (c.Size == 1) B((byte)l); else if (c.Size == 2) U16((int)l); else if (c.Size == 4) I32((int)l); else I64(l);
                break;
            case K.Bit: B(1); B(Convert.ToInt64(v) != 0 ? (byte)1 : (byte)0); break;
            case K.Float: B(8); Bytes(BitConverter.GetBytes(Convert.ToDouble(v))); break;
            case K.Money:
                long m = (long)Math.Round(Convert.ToDecimal(v) * 10000m); B(8); I32((int)(m >> 32)); I32((int)m); break;
            case K.Decimal:
                {
                    decimal d = Math.Round(Convert.ToDecimal(v), c.Scale);
                    var mag = System.Numerics.BigInteger.Abs(new System.Numerics.BigInteger(d * Pow10(c.Scale)));
                    var bytes = mag.ToByteArray(); var buf = new byte[16]; Array.Copy(bytes, buf, Math.Min(16, bytes.Length));
                    B(17); B(d < 0 ? (byte)0 : (byte)1); Bytes(buf); break;
                }
            case K.DateTime:
                {
                    var dt = (DateTime)v; var days = (dt.Date - new DateTime(1900, 1, 1)).Days;
                    long ticks = (long)Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3);
                    if (ticks >= 25920000) { days++; ticks = 0; }
                    B(8); I32(days); I32((int)ticks); break;
                }
            case K.Guid: B(16); Bytes(((Guid)v).ToByteArray()); break;
            case K.Text:
                {
                    var b = Encoding.Unicode.GetBytes((string)v);
                    if (c.Max) Plp(b); else { U16(b.Length); Bytes(b); }
                    break;
                }
            case K.Binary:
                { var b = (byte[])v; if (c.Max) Plp(b); else { U16(b.Length); Bytes(b); } break; }
        }
    }
    static decimal Pow10(int n) { decimal r = 1; for (int i = 0; i < n; i++) r *= 10; return r; }
    void Plp(byte[] b) { I64(b.Length); if (b.Length > 0) { I32(b.Length); Bytes(b); } I32(0); }
}

/// <summary>One client connection: reads requests, hands them to the session, sends the responses.</summary>
class TdsConnection
{
    readonly TcpClient client; readonly NetworkStream ns; readonly Server server;
    Session session; int packetSize = 4096; bool loggedIn;

    public TdsConnection(TcpClient c, Server s) { client = c; ns = c.GetStream(); server = s; }

    bool ReadFull(byte[] buf, int n)
    {
        int off = 0;
        while (off < n) { int r = ns.Read(buf, off, n - off); if (r <= 0) return false; off += r; }
        return true;
    }

    (byte type, byte status, byte[] data)? ReadMessage()
    {
        var ms = new MemoryStream(); byte type = 0, status0 = 0; bool first = true;
        var h = new byte[8];
        while (true)
        {
            if (!ReadFull(h, 8)) return null;
            int len = (h[2] << 8) | h[3];
            var body = new byte[len - 8];
            if (!ReadFull(body, body.Length)) return null;
            if (first) { type = h[0]; status0 = h[1]; first = false; }
            ms.Write(body);
            if ((h[1] & 1) != 0) break;
        }
        return (type, status0, ms.ToArray());
    }

    void Send(byte[] payload, byte type = 4)
    {
        int max = packetSize - 8, off = 0; byte id = 1;
        do
        {
            int n = Math.Min(max, payload.Length - off);
            var p = new byte[n + 8];
            p[0] = type; p[1] = (byte)(off + n >= payload.Length ? 1 : 0);
            p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8); p[6] = id++;
            Array.Copy(payload, off, p, 8, n);
            ns.Write(p, 0, p.Length);
            off += n;
        } while (off < payload.Length);
    }

    public void Run()
    {
        try
        {
            while (true)
            {
                var m = ReadMessage();
                if (m == null) break;
                var (type, status, data) = m.Value;
                var w = new TdsWriter();
                if (type == 0x12) { Send(PreloginResponse()); continue; }
                if (type == 0x10) { if (!Login(data, w)) { Send(w.Ms.ToArray()); break; } Send(w.Ms.ToArray()); continue; }
                if (!loggedIn) break;
                // An attention is answered at once with a DONE carrying the attention flag, and no
                // running work is cancelled, because requests here run one at a time before the
                // next message is read; SQL Server stops the batch in progress.
                if (type == 0x06) { w.Done(0xFD, 0x20, 0, 0); Send(w.Ms.ToArray()); continue; }
                if ((status & 0x08) != 0 || (status & 0x10) != 0) session.Reset();
                session.W = w;
                int off = data.Length >= 4 ? BitConverter.ToInt32(data, 0) : 0;
                if (type == 0x01) session.RunBatch(Encoding.Unicode.GetString(data, off, data.Length - off), false);
                else if (type == 0x03)
                {
                    try { Rpc(data, off); }
                    catch (SqlError e) { w.Message(true, e.Number, e.Class, e.Message); w.Done(0xFE, 2, 0, 0); }
                }
                else if (type == 0x0E) session.TransactionRequest(BitConverter.ToUInt16(data, off), w);
                else w.Done(0xFD, 0, 0, 0);
                Send(w.Ms.ToArray());
            }
        }
        catch (IOException) { }
        catch (Exception e) { Console.Error.WriteLine("connection error: " + e); }
        finally { session?.Close(); client.Close(); }
    }

    static byte[] PreloginResponse()
    {
        // VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS, terminator
        var opts = new (byte tok, byte[] val)[] {
            (0, new byte[] { 11, 0, 0x08, 0x34, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }),
            (3, new byte[] { 0, 0, 0, 0 }), (4, new byte[] { 0 }) };
        var ms = new MemoryStream(); int off = opts.Length * 5 + 1; var vals = new MemoryStream();
        foreach (var (tok, val) in opts)
        {
            ms.WriteByte(tok); ms.WriteByte((byte)(off >> 8)); ms.WriteByte((byte)off);
            ms.WriteByte(0); ms.WriteByte((byte)val.Length); vals.Write(val); off += val.Length;
        }
        ms.WriteByte(0xFF); ms.Write(vals.ToArray());
        return ms.ToArray();
    }

    bool Login(byte[] d, TdsWriter w)
    {
        int reqSize = BitConverter.ToInt32(d, 8);
        string Str(int at, bool pw = false)
        {
            int o = BitConverter.ToUInt16(d, at), n = BitConverter.ToUInt16(d, at + 2) * 2;
            var b = new byte[n]; Array.Copy(d, o, b, 0, n);
            if (pw) for (int i = 0; i < n; i++) { int x = b[i] ^ 0xA5; b[i] = (byte)(((x & 0x0F) << 4) | (x >> 4)); }
            return Encoding.Unicode.GetString(b);
        }
        string user = Str(40), pass = Str(44, true), db = Str(68);
        // Only the one configured user and password are accepted, with the user name compared
        // case-insensitively, instead of SQL Server's own logins.
        if (!string.Equals(user, server.User, StringComparison.OrdinalIgnoreCase) || pass != server.Password)
        {
            w.Message(true, 18456, 14, $"Login failed for user '{user}'.");
            w.Done(0xFD, 2, 0, 0); return false;
        }
        if (string.IsNullOrEmpty(db)) db = "master";
        if (!server.Exists(db))
        {
            w.Message(true, 4060, 11, $"Cannot open database \"{db}\" requested by the login. The login failed.");
            w.Message(true, 18456, 14, $"Login failed for user '{user}'.");
            w.Done(0xFD, 2, 0, 0); return false;
        }
        session = new Session(server, server.Canonical(db));
        packetSize = reqSize >= 512 && reqSize <= 32767 ? reqSize : 4096;
        w.EnvChange(1, session.Db, "master");
        w.Message(false, 5701, 0, $"Changed database context to '{session.Db}'.");
        w.EnvChangeBin(7, TdsWriter.Collation, Array.Empty<byte>());
        w.EnvChange(2, "us_english", "");
        w.Message(false, 5703, 0, "Changed language setting to us_english.");
        var t = new TdsWriter();
        t.B(1); t.B(0x74); t.B(0); t.B(0); t.B(4); t.BVarchar("Microsoft SQL Server"); t.B(11); t.B(0); t.B(0x08); t.B(0x34);
        w.B(0xAD); w.U16((int)t.Ms.Length); w.Bytes(t.Ms.ToArray());
        w.EnvChange(4, packetSize.ToString(CultureInfo.InvariantCulture), packetSize.ToString(CultureInfo.InvariantCulture));
        w.Done(0xFD, 0, 0, 0);
        loggedIn = true;
        return true;
    }

    void Rpc(byte[] d, int off)
    {
        var r = new BinaryReader(new MemoryStream(d, off, d.Length - off), Encoding.Unicode);
        string name; int nl = r.ReadUInt16();
        // Only procedure ID 10 (sp_executesql) is given a name; other well-known IDs such as
        // sp_prepare or sp_execute become '#' plus the number, while SQL Server runs them as those
        // procedures.
        if (nl == 0xFFFF) { int id = r.ReadUInt16(); name = id == 10 ? "sp_executesql" : "#" + id; }
        else name = new string(r.ReadChars(nl));
        r.ReadUInt16();
        var ps = new List<(string name, object value, string type)>();
        while (r.BaseStream.Position < r.BaseStream.Length)
        {
            byte b = r.ReadByte();
            if (b == 0x80 || b == 0xFF) break; // a further RPC in the same request: SqlClient does not send these
            string pn = new string(r.ReadChars(b));
            r.ReadByte();
            var (val, type) = ReadTypedValue(r);
            ps.Add((pn, val, type));
        }
        session.RunRpc(name, ps);
    }

    static (object, string) ReadTypedValue(BinaryReader r)
    {
        byte t = r.ReadByte();
        switch (t)
        {
            case 0x30: return (r.ReadByte(), "tinyint");
            case 0x32: return (r.ReadByte() != 0, "bit");
            case 0x34: return (r.ReadInt16(), "smallint");
            case 0x38: return (r.ReadInt32(), "int");
            case 0x7F: return (r.ReadInt64(), "bigint");
            case 0x3E: return (r.ReadDouble(), "float");
            case 0x3B: return (r.ReadSingle(), "real");
            case 0x3D: return (ReadDateTime(r, 8), "datetime");
            case 0x3A: return (ReadDateTime(r, 4), "smalldatetime");
            case 0x3C: return (ReadMoney(r, 8), "money");
            case 0x7A: return (ReadMoney(r, 4), "smallmoney");
            case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24:
                {
                    int max = r.ReadByte(); int len = r.ReadByte();
                    if (len == 0) return (null, t == 0x26 ? "int" : t == 0x68 ? "bit" : t == 0x6D ? "float" : t == 0x6E ? "money" : t == 0x6F ? "datetime" : "uniqueidentifier");
                    switch (t)
                    {
                        case 0x26: return len == 1 ? (r.ReadByte(), "tinyint") : len == 2 ? (r.ReadInt16(), "smallint") : len == 4 ? (r.ReadInt32(), "int") : (r.ReadInt64(), "bigint");
                        case 0x68: return (r.ReadByte() != 0, "bit");
                        case 0x6D: return len == 4 ? (r.ReadSingle(), "real") : (r.ReadDouble(), "float");
                        case 0x6E: return (ReadMoney(r, len), "money");
                        case 0x6F: return (ReadDateTime(r, len), "datetime");
                        default: return (new Guid(r.ReadBytes(16)), "uniqueidentifier");
                    }
                }
            case 0x6A: case 0x6C:
                {
                    r.ReadByte(); r.ReadByte(); int scale = r.ReadByte(); int len = r.ReadByte();
                    if (len == 0) return (null, "decimal");
                    bool pos = r.ReadByte() == 1; var mag = r.ReadBytes(len - 1);
                    var bi = new System.Numerics.BigInteger(mag.Concat(new byte[] { 0 }).ToArray());
                    decimal v = (decimal)bi; for (int i = 0; i < scale; i++) v /= 10;
                    return (pos ? v : -v, "decimal");
                }
            case 0x28: { r.ReadByte(); int len = r.ReadByte(); if (len == 0) return (null, "date"); return (ReadDate3(r), "date"); }
            case 0x2A:
                {
                    int scale = r.ReadByte(); int len = r.ReadByte(); if (len == 0) return (null, "datetime2");
                    var tb = r.ReadBytes(len - 3); long tt = 0; for (int i = tb.Length - 1; i >= 0; i--) tt = (tt << 8) | tb[i];
                    for (int i = scale; i < 7; i++) tt *= 10;
                    return (ReadDate3(r).AddTicks(tt), "datetime2");
                }
            case 0xE7: case 0xEF: case 0xA7: case 0xAF: case 0xA5: case 0xAD:
                {
                    int max = r.ReadUInt16(); bool text = t != 0xA5 && t != 0xAD;
                    if (text) r.ReadBytes(5);
                    byte[] b;
                    if (max == 0xFFFF)
                    {
                        ulong total = r.ReadUInt64();
                        if (total == ulong.MaxValue) b = null;
                        else { var ms = new MemoryStream(); int n; while ((n = r.ReadInt32()) != 0) ms.Write(r.ReadBytes(n)); b = ms.ToArray(); }
                    }
                    else { int n = r.ReadUInt16(); b = n == 0xFFFF ? null : r.ReadBytes(n); }
                    if (!text) return (b, "varbinary");
                    if (b == null) return (null, "nvarchar");
                    return (t == 0xE7 || t == 0xEF ? Encoding.Unicode.GetString(b) : Encoding.Latin1.GetString(b), "nvarchar");
                }
            case 0x63: case 0x23: case 0x22:
                {
                    r.ReadInt32(); if (t != 0x22) r.ReadBytes(5);
                    int n = r.ReadInt32(); if (n == -1) return (null, t == 0x22 ? "image" : "ntext");
                    var b = r.ReadBytes(n);
                    if (t == 0x22) return (b, "image");
                    return (t == 0x63 ? Encoding.Unicode.GetString(b) : Encoding.Latin1.GetString(b), "ntext");
                }
            // Parameter types such as time, datetimeoffset, xml or table-valued parameters end
            // here with error 8009, though SQL Server accepts them.
            default: throw new SqlError(8009, $"The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Type 0x{t:X2} is not supported.");
        }
    }
    static DateTime ReadDateTime(BinaryReader r, int len)
    {
        if (len == 4) { int d = r.ReadUInt16(), mi = r.ReadUInt16(); return new DateTime(1900, 1, 1).AddDays(d).AddMinutes(mi); }
        int days = r.ReadInt32(); uint ticks = r.ReadUInt32();
        return new DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks / 0.3));
    }
    static DateTime ReadDate3(BinaryReader r) { var b = r.ReadBytes(3); return new DateTime(1, 1, 1).AddDays(b[0] | (b[1] << 8) | (b[2] << 16)); }
    static decimal ReadMoney(BinaryReader r, int len)
    {
        if (len == 4) return r.ReadInt32() / 10000m;
        long hi = r.ReadInt32(); long lo = r.ReadUInt32(); return ((hi << 32) | lo) / 10000m;
    }
}
