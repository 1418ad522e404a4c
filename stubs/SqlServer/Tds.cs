// SQL Server stand-in: the TDS 7.4 protocol side (packets, pre-login, login7, batches, RPC, transaction requests, tokens).
using System.Net.Sockets;
using System.Text;

namespace SqlServerStub;

/// <summary>One client connection: reads TDS requests, hands them to its Session and writes the token stream back.</summary>
sealed class TdsConnection
{
    const byte PktBatch = 1, PktRpc = 3, PktReply = 4, PktAttention = 6, PktTransaction = 14, PktLogin7 = 16, PktPrelogin = 18;
    static int s_spid = 50;

    readonly NetworkStream _net;
    readonly Server _server;
    readonly int _spid = Interlocked.Increment(ref s_spid);
    int _packetSize = 4096;
    Session _session;
    bool _resetRequested;

    public TdsConnection(TcpClient client, Server server)
    {
        _net = client.GetStream();
        _server = server;
    }

    public void Run()
    {
        try
        {
            while (true)
            {
                var (type, data) = ReadMessage();
                if (type < 0) break;
                switch (type)
                {
                    case PktPrelogin: SendPrelogin(); break;
                    case PktLogin7: Login(data); break;
                    case PktBatch: Batch(data); break;
                    case PktRpc: Rpc(data); break;
                    case PktTransaction: TransactionRequest(data); break;
                    case PktAttention: { var w = new TokenWriter(); w.Done(TokenWriter.DoneAttn, 0, 0); Send(w); break; }
                    default: throw new InvalidDataException("TDS packet type " + type + " is not served");
                }
            }
        }
        catch (IOException) { }
        catch (Exception ex) { Console.Error.WriteLine("connection " + _spid + ": " + ex); }
        finally { _session?.Dispose(); _net.Dispose(); }
    }

    // ---- packets ----

    (int, byte[]) ReadMessage()
    {
        var ms = new MemoryStream();
        int type = -1;
        var header = new byte[8];
        while (true)
        {
            if (!ReadExact(header, 8)) return (-1, null);
            type = header[0];
            if ((header[1] & 0x08) != 0 || (header[1] & 0x10) != 0) _resetRequested = true;
            int len = (header[2] << 8) | header[3];
            var body = new byte[len - 8];
            if (!ReadExact(body, body.Length)) return (-1, null);
            ms.Write(body);
            if ((header[1] & 0x01) != 0) break;
        }
        return (type, ms.ToArray());
    }

    bool ReadExact(byte[] buf, int count)
    {
        int off = 0;
        while (off < count)
        {
            int n = _net.Read(buf, off, count - off);
            if (n <= 0) return false;
            off += n;
        }
        return true;
    }

    void Send(TokenWriter w) => SendRaw(PktReply, w.ToArray());

    void SendRaw(byte type, byte[] payload)
    {
        int max = _packetSize - 8, off = 0;
        byte id = 1;
        do
        {
            int n = Math.Min(max, payload.Length - off);
            var pkt = new byte[n + 8];
            pkt[0] = type;
            pkt[1] = (byte)(off + n >= payload.Length ? 1 : 0);
            pkt[2] = (byte)((n + 8) >> 8); pkt[3] = (byte)(n + 8);
            pkt[4] = (byte)(_spid >> 8); pkt[5] = (byte)_spid;
            pkt[6] = id++;
            Buffer.BlockCopy(payload, off, pkt, 8, n);
            _net.Write(pkt, 0, pkt.Length);
            off += n;
        } while (off < payload.Length);
        _net.Flush();
    }

    // ---- pre-login and login ----

    void SendPrelogin()
    {
        // VERSION, ENCRYPTION (2 = not supported: the client sends everything in clear), INSTOPT, THREADID, MARS.
        var opts = new (byte token, byte[] data)[]
        {
            (0, new byte[] { 11, 0, 0x1B, 0x59, 0, 0 }),
            (1, new byte[] { 2 }),
            (2, new byte[] { 0 }),
            (3, BitConverter.GetBytes(_spid)),
            (4, new byte[] { 0 }),
        };
        var ms = new MemoryStream();
        int offset = opts.Length * 5 + 1;
        foreach (var (token, data) in opts)
        {
            ms.WriteByte(token); ms.WriteByte((byte)(offset >> 8)); ms.WriteByte((byte)offset);
            ms.WriteByte((byte)(data.Length >> 8)); ms.WriteByte((byte)data.Length);
            offset += data.Length;
        }
        ms.WriteByte(0xFF);
        foreach (var (_, data) in opts) ms.Write(data);
        SendRaw(PktReply, ms.ToArray());
    }

    void Login(byte[] d)
    {
        int packetSize = BitConverter.ToInt32(d, 8);
        string Str(int at) => Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, at), BitConverter.ToUInt16(d, at + 2) * 2);
        // Only the user, database and language are read from LOGIN7. The password is never read,
        // so any password is accepted, whereas SQL Server rejects a login whose credentials do not
        // match.
        string user = Str(40), database = Str(68), language = Str(64);
        bool extension = (d[27] & 0x10) != 0;
        if (packetSize >= 512 && packetSize <= 32767) _packetSize = packetSize;
        if (string.IsNullOrEmpty(database)) database = _server.DefaultDatabase;
        var w = new TokenWriter();
        try
        {
            _session = new Session(_server, database, string.IsNullOrEmpty(user) ? "sa" : user, _spid);
            _session.Kill = () => _net.Dispose();
        }
        catch (SqlError e)
        {
            w.Error(e.Number, e.Message, e.Class, _server.Name);
            w.Done(TokenWriter.DoneError, 0, 0);
            Send(w);
            return;
        }
        w.EnvChange(1, _session.Database, "master");
        w.Info(5701, "Changed database context to '" + _session.Database + "'.", _server.Name);
        w.EnvChangeBytes(7, TokenWriter.Collation, Array.Empty<byte>());
        // The language asked for in LOGIN7 is ignored and the reply always names us_english,
        // whereas SQL Server switches to the requested language.
        w.EnvChange(2, "us_english", "");
        w.Info(5703, "Changed language setting to us_english.", _server.Name);
        w.LoginAck("Microsoft SQL Server");
        w.EnvChange(4, _packetSize.ToString(), _packetSize.ToString());
        if (extension) w.Byte(0xAE).Byte(0xFF); // FEATUREEXTACK: none of the asked features
        w.Done(0, 0, 0);
        Send(w);
    }

    // ---- requests ----

    static int SkipAllHeaders(byte[] d)
    {
        if (d.Length < 4) return 0;
        int total = BitConverter.ToInt32(d, 0);
        return total >= 4 && total <= d.Length && total < 1000 ? total : 0;
    }

    void BeginRequest(TokenWriter w)
    {
        if (!_resetRequested) return;
        _resetRequested = false;
        _session.Reset(w);
        w.EnvChangeBytes(18, Array.Empty<byte>(), Array.Empty<byte>());
    }

    void Batch(byte[] d)
    {
        int off = SkipAllHeaders(d);
        string sql = Encoding.Unicode.GetString(d, off, d.Length - off);
        var w = new TokenWriter();
        BeginRequest(w);
        _session.ExecuteBatch(sql, null, w, inProc: false);
        Send(w);
    }

    void TransactionRequest(byte[] d)
    {
        int off = SkipAllHeaders(d);
        int request = BitConverter.ToUInt16(d, off);
        var w = new TokenWriter();
        BeginRequest(w);
        try
        {
            switch (request)
            {
                case 5: _session.BeginTran(w); break;
                case 7: _session.CommitTran(w); break;
                case 8: _session.RollbackTran(w); break;
                case 9: break; // save point: kept as a no-op
                // Only begin, commit, rollback and the no-op save point are accepted here. Any
                // other request type ends in error 50000, including the distributed-transaction
                // requests that SQL Server serves.
                default: throw new SqlError(50000, "Transaction manager request " + request + " is not served.");
            }
            w.Done(0, 0, 0);
        }
        catch (SqlError e)
        {
            w.Error(e.Number, e.Message, e.Class, _server.Name);
            w.Done(TokenWriter.DoneError, 0, 0);
        }
        Send(w);
    }

    void Rpc(byte[] d)
    {
        var r = new RpcReader(d, SkipAllHeaders(d));
        var w = new TokenWriter();
        BeginRequest(w);
        while (!r.AtEnd)
        {
            string proc; int procId = 0;
            int nameLen = r.UShort();
            if (nameLen == 0xFFFF) { procId = r.UShort(); proc = null; }
            else proc = r.UnicodeString(nameLen);
            // The option flags, such as recompile or leave out metadata, are read past and have no
            // effect here, unlike on SQL Server.
            r.UShort(); // option flags
            var args = new List<RpcParam>();
            while (!r.AtEnd && r.Peek() != 0x80 && r.Peek() != 0xFF) args.Add(r.Param());
            _session.ExecuteRpc(procId, proc, args, w);
            if (!r.AtEnd) r.Byte(); // batch separator
        }
        Send(w);
    }
}

/// <summary>A parameter of an RPC request, with the SQL Server type it was sent as.</summary>
sealed class RpcParam
{
    public string Name;
    public bool Output;
    public SqlType Type;
    public object Value; // CLR value: long, double, decimal, string, byte[], DateTime, Guid, bool or null
}

/// <summary>Reads RPC parameter streams (TYPE_INFO and values) as SqlClient writes them.</summary>
sealed class RpcReader
{
    readonly byte[] _d;
    int _p;
    public RpcReader(byte[] d, int start) { _d = d; _p = start; }
    public bool AtEnd => _p >= _d.Length;
    public byte Peek() => _d[_p];
    public byte Byte() => _d[_p++];
    public int UShort() { int v = BitConverter.ToUInt16(_d, _p); _p += 2; return v; }
    public int Int() { int v = BitConverter.ToInt32(_d, _p); _p += 4; return v; }
    public byte[] Bytes(int n) { var b = new byte[n]; Buffer.BlockCopy(_d, _p, b, 0, n); _p += n; return b; }
    public string UnicodeString(int chars) { var s = Encoding.Unicode.GetString(_d, _p, chars * 2); _p += chars * 2; return s; }

    public RpcParam Param()
    {
        var p = new RpcParam { Name = UnicodeString(Byte()) };
        p.Output = (Byte() & 1) != 0;
        byte t = Byte();
        switch (t)
        {
            case 0x26: { int len = Byte(); p.Type = new SqlType(len == 8 ? SqlKind.BigInt : len == 2 ? SqlKind.SmallInt : len == 1 ? SqlKind.TinyInt : SqlKind.Int); int n = Byte(); if (n > 0) p.Value = n == 1 ? Byte() : n == 2 ? (long)BitConverter.ToInt16(Bytes(2)) : n == 4 ? (long)BitConverter.ToInt32(Bytes(4)) : BitConverter.ToInt64(Bytes(8)); break; }
            case 0x68: { Byte(); p.Type = new SqlType(SqlKind.Bit); int n = Byte(); if (n > 0) p.Value = Byte() != 0; break; }
            case 0x6D: { Byte(); p.Type = new SqlType(SqlKind.Float); int n = Byte(); if (n == 4) p.Value = (double)BitConverter.ToSingle(Bytes(4)); else if (n == 8) p.Value = BitConverter.ToDouble(Bytes(8)); break; }
            case 0x6E: { int len = Byte(); p.Type = new SqlType(SqlKind.Money); int n = Byte(); if (n == 4) p.Value = BitConverter.ToInt32(Bytes(4)) / 10000m; else if (n == 8) { long hi = (uint)BitConverter.ToInt32(Bytes(4)); long lo = (uint)BitConverter.ToInt32(Bytes(4)); p.Value = ((hi << 32) | lo) / 10000m; } break; }
            case 0x6F: { Byte(); p.Type = new SqlType(SqlKind.DateTime); int n = Byte(); if (n == 4) { int days = BitConverter.ToUInt16(Bytes(2)); int mins = BitConverter.ToUInt16(Bytes(2)); p.Value = new DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins); } else if (n == 8) { int days = BitConverter.ToInt32(Bytes(4)); uint ticks = (uint)BitConverter.ToInt32(Bytes(4)); p.Value = new DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks * 10.0 / 3.0)); } break; }
            case 0x6A: case 0x6C: { Byte(); int prec = Byte(), scale = Byte(); p.Type = new SqlType(SqlKind.Decimal, 0, prec, scale); int n = Byte(); if (n > 0) { bool pos = Byte() == 1; var mag = Bytes(n - 1); var big = new System.Numerics.BigInteger(mag, isUnsigned: true); decimal v = (decimal)big / (decimal)Math.Pow(10, scale); p.Value = pos ? v : -v; } break; }
            case 0x24: { Byte(); p.Type = new SqlType(SqlKind.Guid); int n = Byte(); if (n == 16) p.Value = new Guid(Bytes(16)); break; }
            case 0x28: { p.Type = new SqlType(SqlKind.DateTime); int n = Byte(); if (n == 3) p.Value = DateFromDays(Bytes(3)); break; }
            case 0x29: case 0x2A: case 0x2B:
                {
                    int scale = Byte(); p.Type = new SqlType(SqlKind.DateTime); int n = Byte();
                    if (n > 0)
                    {
                        int tl = t == 0x2B ? n - 5 : t == 0x2A ? n - 3 : n;
                        var tb = Bytes(tl); long tt = 0; for (int i = tl - 1; i >= 0; i--) tt = (tt << 8) | tb[i];
                        var time = TimeSpan.FromTicks(tt * (long)Math.Pow(10, 7 - scale));
                        if (t == 0x29) p.Value = new DateTime(1900, 1, 1) + time;
                        else
                        {
                            var date = DateFromDays(Bytes(3));
                            var v = date + time;
                            if (t == 0x2B) v = v.AddMinutes(BitConverter.ToInt16(Bytes(2)));
                            p.Value = v;
                        }
                    }
                    break;
                }
            case 0xA7: case 0xAF: case 0xE7: case 0xEF:
                {
                    int max = UShort(); Bytes(5);
                    bool uni = t == 0xE7 || t == 0xEF;
                    p.Type = new SqlType(uni ? SqlKind.NVarChar : SqlKind.VarChar, max == 0xFFFF ? -1 : uni ? max / 2 : max);
                    byte[] v = max == 0xFFFF ? Plp() : Short();
                    // The collation bytes skipped above are not used. Varchar text is always
                    // decoded with Values.Ansi, whereas SQL Server decodes it by the collation
                    // sent with the parameter.
                    if (v != null) p.Value = uni ? Encoding.Unicode.GetString(v) : Values.Ansi.GetString(v);
                    break;
                }
            case 0xA5: case 0xAD:
                {
                    int max = UShort(); p.Type = new SqlType(SqlKind.VarBinary, max == 0xFFFF ? -1 : max);
                    p.Value = max == 0xFFFF ? Plp() : Short();
                    break;
                }
            case 0x23: case 0x63: case 0x22:
                {
                    Int(); if (t != 0x22) Bytes(5);
                    p.Type = new SqlType(t == 0x23 ? SqlKind.Text : t == 0x63 ? SqlKind.NText : SqlKind.Image);
                    int n = Int();
                    if (n >= 0) { var v = Bytes(n); p.Value = t == 0x22 ? v : t == 0x63 ? Encoding.Unicode.GetString(v) : Values.Ansi.GetString(v); }
                    break;
                }
            // Types not listed above are refused here with error 8016, among them xml,
            // sql_variant, user-defined and table-valued parameters, which SQL Server reads.
            default: throw new SqlError(8016, "The incoming RPC parameter " + p.Name + " has a data type (0x" + t.ToString("X2") + ") that this server does not read.");
        }
        return p;
    }

    static DateTime DateFromDays(byte[] b) => new DateTime(1, 1, 1).AddDays(b[0] | (b[1] << 8) | (b[2] << 16));

    byte[] Short() { int n = UShort(); return n == 0xFFFF ? null : Bytes(n); }

    byte[] Plp()
    {
        ulong total = BitConverter.ToUInt64(_d, _p); _p += 8;
        if (total == ulong.MaxValue) return null;
        var ms = new MemoryStream();
        while (true) { int n = Int(); if (n == 0) break; ms.Write(Bytes(n)); }
        return ms.ToArray();
    }
}

/// <summary>Builds the token stream of one reply.</summary>
sealed class TokenWriter
{
    public const ushort DoneMore = 0x01, DoneError = 0x02, DoneCount = 0x10, DoneAttn = 0x20;
    public const ushort CmdSelect = 0xC1, CmdInsert = 0xC3, CmdDelete = 0xC4, CmdUpdate = 0xC5;
    // SQL_Latin1_General_CP1_CI_AS: LCID 0x409, case-insensitive flags, sort id 52 (code page 1252).
    public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };

    readonly MemoryStream _ms = new();
    public byte[] ToArray() => _ms.ToArray();
    public TokenWriter Byte(int b) { _ms.WriteByte((byte)b); return this; }
    public TokenWriter UShort(int v) { _ms.WriteByte((byte)v); _ms.WriteByte((byte)(v >> 8)); return this; }
    public TokenWriter Int(int v) { _ms.Write(BitConverter.GetBytes(v)); return this; }
    public TokenWriter Long(long v) { _ms.Write(BitConverter.GetBytes(v)); return this; }
    public TokenWriter Raw(byte[] b) { _ms.Write(b); return this; }
    public TokenWriter BVarChar(string s) { s ??= ""; Byte(s.Length); return Raw(Encoding.Unicode.GetBytes(s)); }
    public TokenWriter UsVarChar(string s) { s ??= ""; UShort(s.Length); return Raw(Encoding.Unicode.GetBytes(s)); }

    TokenWriter Token(byte token, Action<TokenWriter> body)
    {
        var inner = new TokenWriter();
        body(inner);
        var b = inner.ToArray();
        return Byte(token).UShort(b.Length).Raw(b);
    }

    public TokenWriter EnvChange(int type, string newValue, string oldValue) =>
        Token(0xE3, t => t.Byte(type).BVarChar(newValue).BVarChar(oldValue));

    public TokenWriter EnvChangeBytes(int type, byte[] newValue, byte[] oldValue) =>
        Token(0xE3, t => t.Byte(type).Byte(newValue.Length).Raw(newValue).Byte(oldValue.Length).Raw(oldValue));

    public TokenWriter LoginAck(string prog) =>
        Token(0xAD, t => t.Byte(1).Raw(new byte[] { 0x74, 0, 0, 4 }).BVarChar(prog).Raw(new byte[] { 11, 0, 0x1B, 0x59 }));

    TokenWriter Message(byte token, int number, string message, int cls, string server, int line) =>
        Token(token, t => t.Int(number).Byte(1).Byte(cls).UsVarChar(message).BVarChar(server).BVarChar("").Int(line));

    public TokenWriter Error(int number, string message, int cls, string server, int line = 1) => Message(0xAA, number, message, cls, server, line);
    public TokenWriter Info(int number, string message, string server) => Message(0xAB, number, message, 0, server, 1);

    public TokenWriter Done(ushort status, ushort cmd, long count, byte token = 0xFD) { Byte(token).UShort(status).UShort(cmd); return Long(count); }
    public TokenWriter ReturnStatus(int v) => Byte(0x79).Int(v);

    public void ReturnValue(int ordinal, RpcParam p)
    {
        Byte(0xAC).UShort(ordinal).BVarChar(p.Name).Byte(1).Int(0).UShort(0);
        Values.WriteTypeInfo(this, p.Type);
        Values.WriteValue(this, p.Type, p.Value);
    }

    /// <summary>COLMETADATA, then in browse mode TABNAME and COLINFO, then the rows.</summary>
    public void Result(ResultSet rs, bool browse)
    {
        Byte(0x81).UShort(rs.Columns.Count);
        foreach (var c in rs.Columns)
        {
            // Always nullable: SqlClient reads non-nullable int/bit/float/money/datetime columns as the fixed-length types,
            // and a column of a table may still be NULL through an outer join.
            int flags = 0x01 | (c.Identity ? 0x10 : 0) | (c.Updatable ? 0x08 : 0) | (c.Hidden ? 0x2000 : 0) | (c.Key ? 0x4000 : 0);
            Int(0).UShort(flags);
            Values.WriteTypeInfo(this, c.Type);
            if (Values.Wire(c.Type).IsLegacyLob) { if (c.BaseTable == null) Byte(0); else { Byte(1); UsVarChar(c.BaseTable); } }
            BVarChar(c.Name);
        }
        if (browse)
        {
            var tables = rs.Columns.Where(c => c.BaseTable != null).Select(c => c.BaseTable).Distinct(StringComparer.OrdinalIgnoreCase).ToList();
            Token(0xA4, t => { foreach (var tb in tables) { t.Byte(1); t.UsVarChar(tb); } });
            Token(0xA5, t =>
            {
                for (int i = 0; i < rs.Columns.Count; i++)
                {
                    var c = rs.Columns[i];
                    int tn = c.BaseTable == null ? 0 : tables.FindIndex(x => string.Equals(x, c.BaseTable, StringComparison.OrdinalIgnoreCase)) + 1;
                    bool diff = c.BaseColumn != null && c.BaseColumn != c.Name;
                    t.Byte(i + 1).Byte(tn).Byte((tn == 0 ? 0x04 : 0) | (c.Key ? 0x08 : 0) | (c.Hidden ? 0x10 : 0) | (diff ? 0x20 : 0));
                    if (diff) t.BVarChar(c.BaseColumn);
                }
            });
        }
        foreach (var row in rs.Rows)
        {
            Byte(0xD1);
            for (int i = 0; i < rs.Columns.Count; i++) Values.WriteValue(this, rs.Columns[i].Type, row[i]);
        }
    }
}
