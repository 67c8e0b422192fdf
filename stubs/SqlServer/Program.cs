// Stand-in for Microsoft SQL Server. A TDS 7.4 listener on 127.0.0.1 that System.Data.SqlClient (Mono) and
// EF6 talk to: PRELOGIN without encryption, LOGIN7 (any login), SQL batches, RPC (sp_executesql, procedures),
// transaction requests and MARS (SMP) framing. Each database name is one SQLite file under --data; Sql.cs
// rewrites the T-SQL that this product sends and hands it to SQLite.
// Usage: SqlServer --port N --data DIR --scripts DIR [--scripts DIR ...] [--verbose]
using System.Net;
using System.Net.Sockets;
using System.Text;

/// <summary>
/// Listens for TDS on the loopback address only and gives each accepted socket its own background
/// thread running a TdsConnection. That connection reassembles packets, whether plain or inside SMP
/// frames, hands each full message to Engine, and sends back the token stream that TdsWriter
/// builds. Unlike SQL Server, it never encrypts, accepts any login, and reports a request that
/// throws as one generic error.
/// </summary>
static class Program
{
    public static string DataDir = "data";
    public static readonly List<string> ScriptDirs = new();
    public static bool Verbose;

    static void Main(string[] args)
    {
        int port = 1433;
        for (int i = 0; i < args.Length; i++)
            switch (args[i])
            {
                case "--port": port = int.Parse(args[++i]); break;
                case "--data": DataDir = args[++i]; break;
                case "--scripts": ScriptDirs.Add(args[++i]); break;
                case "--verbose": Verbose = true; break;
            }
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
        Directory.CreateDirectory(DataDir);
        var listener = new TcpListener(IPAddress.Loopback, port);
        listener.Start();
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}, data in {Path.GetFullPath(DataDir)}");
        while (true)
        {
            var client = listener.AcceptTcpClient();
            new Thread(() => new TdsConnection(client).Run()) { IsBackground = true }.Start();
        }
    }
}

/// <summary>One client connection: reads TDS messages (plain or inside SMP frames) and answers them.</summary>
class TdsConnection
{
    // Turkish_CI_AS: LCID 0x041F, ignore case/kana/width, sort id 0.
    public static readonly byte[] Collation = { 0x1F, 0x04, 0xD0, 0x00, 0x00 };
    readonly TcpClient client;
    readonly Stream stream;
    int packetSize = 4096;
    Engine engine;
    readonly object sendLock = new();
    class Session { public uint SendSeq, RecvSeq; public MemoryStream Msg = new(); public byte Type, Status; }
    readonly Dictionary<int, Session> sessions = new();   // -1 = plain TDS, otherwise the SMP session id

    public TdsConnection(TcpClient c) { client = c; stream = c.GetStream(); }

    public void Run()
    {
        try
        {
            while (true)
            {
                int first = stream.ReadByte();
                if (first < 0) break;
                if (first == 0x53) ReadSmp();
                else
                {
                    var head = new byte[8]; head[0] = (byte)first; ReadExact(head, 1, 7);
                    int len = (head[2] << 8) | head[3];
                    var body = new byte[len - 8]; ReadExact(body, 0, body.Length);
                    Collect(-1, head, body);
                }
            }
        }
        catch (IOException) { }
        catch (Exception e) { Console.Error.WriteLine("connection: " + e); }
        finally { engine?.Close(); client.Close(); }
    }

    void ReadSmp()
    {
        var h = new byte[16]; h[0] = 0x53; ReadExact(h, 1, 15);
        byte flags = h[1]; int sid = BitConverter.ToUInt16(h, 2);
        int len = BitConverter.ToInt32(h, 4); uint seq = BitConverter.ToUInt32(h, 8);
        if (!sessions.TryGetValue(sid, out var s)) sessions[sid] = s = new Session();
        if (flags == 0x04) { sessions.Remove(sid); return; }          // FIN
        if (flags != 0x08) return;                                   // SYN, ACK
        s.RecvSeq = seq;
        var head = new byte[8]; ReadExact(head, 0, 8);
        var body = new byte[len - 24]; ReadExact(body, 0, body.Length);
        if ((head[1] & 1) == 0) SendSmp(sid, 0x02, null);            // more to come: widen the window
        Collect(sid, head, body);
    }

    void ReadExact(byte[] b, int off, int n)
    {
        while (n > 0) { int r = stream.Read(b, off, n); if (r <= 0) throw new IOException("closed"); off += r; n -= r; }
    }

    void Collect(int sid, byte[] head, byte[] body)
    {
        if (!sessions.TryGetValue(sid, out var s)) sessions[sid] = s = new Session();
        if (s.Msg.Length == 0) { s.Type = head[0]; s.Status = head[1]; }
        s.Msg.Write(body);
        if ((head[1] & 1) == 0) return;
        var msg = s.Msg.ToArray(); s.Msg = new MemoryStream();
        var w = new TdsWriter();
        // An exception becomes error 50000, severity 16, state 1, carrying the exception's
        // message, followed by a DONE with the error bit. SQL Server would send its own error
        // number and severity instead.
        try { Handle(s.Type, s.Status, msg, w); }
        catch (Exception e) { Console.Error.WriteLine("request: " + e); w.Error(e.Message); w.Done(0xFD, 0x02, 0, 0); }
        Send(sid, w.ToArray());
    }

    void Send(int sid, byte[] data)
    {
        lock (sendLock)
        {
            int max = packetSize - 8, off = 0; byte id = 1;
            do
            {
                int n = Math.Min(max, data.Length - off);
                var p = new byte[n + 8];
                p[0] = 4; p[1] = (byte)(off + n >= data.Length ? 1 : 0);
                p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8); p[6] = id++;
                Array.Copy(data, off, p, 8, n);
                if (sid < 0) stream.Write(p); else SendSmp(sid, 0x08, p);
                off += n;
            } while (off < data.Length);
            stream.Flush();
        }
    }

    void SendSmp(int sid, byte flags, byte[] payload)
    {
        var s = sessions[sid];
        var h = new byte[16];
        h[0] = 0x53; h[1] = flags; BitConverter.GetBytes((ushort)sid).CopyTo(h, 2);
        BitConverter.GetBytes(16 + (payload?.Length ?? 0)).CopyTo(h, 4);
        BitConverter.GetBytes(flags == 0x08 ? ++s.SendSeq : s.SendSeq).CopyTo(h, 8);
        BitConverter.GetBytes(s.RecvSeq + 64).CopyTo(h, 12);
        lock (sendLock) { stream.Write(h); if (payload != null) stream.Write(payload); }
    }

    void Handle(byte type, byte status, byte[] msg, TdsWriter w)
    {
        if ((status & 0x18) != 0) engine?.Reset();                  // RESETCONNECTION(SKIPTRAN)
        switch (type)
        {
            case 18: PreLogin(msg, w); break;
            case 16: Login(msg, w); break;
            case 1:
                {
                    int skip = BitConverter.ToInt32(msg, 0);
                    engine.Batch(Encoding.Unicode.GetString(msg, skip, msg.Length - skip), null, w, false);
                    w.FinishBatch(false);
                    break;
                }
            case 3: Rpc(msg, w); break;
            case 14: Transaction(msg, w); break;
            // Attention gets a DONE with the attention flag and cancels nothing. Each request runs
            // to completion before the next message is read, so none can still be pending here.
            case 6: w.Done(0xFD, 0x20, 0, 0); break;                 // attention: nothing is running
            default: throw new NotSupportedException("TDS message type " + type);
        }
    }

    void PreLogin(byte[] msg, TdsWriter w)
    {
        byte mars = 0;
        for (int i = 0; msg[i] != 0xFF; i += 5)
            if (msg[i] == 4) mars = msg[(msg[i + 1] << 8) | msg[i + 2]];
        // Encryption is always answered 2 (not supported), so the session is never encrypted,
        // whereas SQL Server can negotiate TLS here. The MARS option echoes whatever the client
        // asked for.
        byte[][] opts = { new byte[] { 11, 0, 0x08, 0x34, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, new byte[0], new byte[] { mars } };
        int off = opts.Length * 5 + 1;
        for (int i = 0; i < opts.Length; i++)
        {
            w.Byte((byte)i); w.Byte((byte)(off >> 8)); w.Byte((byte)off);
            w.Byte((byte)(opts[i].Length >> 8)); w.Byte((byte)opts[i].Length); off += opts[i].Length;
        }
        w.Byte(0xFF);
        foreach (var o in opts) w.Bytes(o);
    }

    void Login(byte[] msg, TdsWriter w)
    {
        packetSize = Math.Clamp(BitConverter.ToInt32(msg, 8), 512, 32767);
        int ib = BitConverter.ToUInt16(msg, 68), cch = BitConverter.ToUInt16(msg, 70);
        // No user name or password is read or checked, unlike SQL Server. When the packet names no
        // database, master is used rather than the login's default database.
        string db = cch > 0 ? Encoding.Unicode.GetString(msg, ib, cch * 2) : "master";
        engine = new Engine(db);
        w.EnvChange(1, TdsWriter.BVarChar(db), TdsWriter.BVarChar("master"));
        w.EnvChange(7, TdsWriter.BVarByte(Collation), TdsWriter.BVarByte(new byte[0]));
        w.EnvChange(4, TdsWriter.BVarChar(packetSize.ToString()), TdsWriter.BVarChar("4096"));
        var ack = new TdsWriter();
        // The TDS version and server version are fixed, whatever version the client's LOGIN7 asked
        // for.
        ack.Byte(1); ack.Bytes(new byte[] { 0x74, 0, 0, 4 }); ack.Bytes(TdsWriter.BVarChar("Microsoft SQL Server"));
        ack.Bytes(new byte[] { 11, 0, 0x08, 0x34 });
        var a = ack.ToArray();
        w.Byte(0xAD); w.UShort((ushort)a.Length); w.Bytes(a);
        w.Done(0xFD, 0, 0, 0);
    }

    void Rpc(byte[] msg, TdsWriter w)
    {
        var r = new TdsReader(msg, BitConverter.ToInt32(msg, 0));
        while (r.Pos < msg.Length)
        {
            ushort nameLen = r.UShort();
            // Of the numbered system procedures only id 10 is recognised, as sp_executesql. Any
            // other id becomes "?" and goes to CallProcedure, where SQL Server would run
            // sp_prepare, sp_execute and the like.
            string proc = nameLen == 0xFFFF ? (r.UShort() == 10 ? "sp_executesql" : "?") : r.Unicode(nameLen);
            r.UShort();                                               // option flags
            var prms = new List<KeyValuePair<string, object>>();
            while (r.Pos < msg.Length && msg[r.Pos] != 0x80 && msg[r.Pos] != 0xFF)
            {
                string name = r.Unicode(r.Byte());
                r.Byte();                                             // status flags
                prms.Add(new(name, r.TypedValue()));
            }
            if (r.Pos < msg.Length) r.Byte();
            bool ok;
            if (proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
            {
                var named = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
                // The second argument, the parameter declaration list, is skipped. Values keep the
                // TDS types they were sent with, and no declaration is checked against them.
                foreach (var p in prms.Skip(2)) named[p.Key] = p.Value;
                ok = engine.Batch((string)prms[0].Value, named, w, true);
            }
            else if (proc.Equals("sp_reset_connection", StringComparison.OrdinalIgnoreCase)) { engine.Reset(); ok = true; }
            else ok = engine.CallProcedure(proc, prms, w);
            w.ReturnStatus(ok ? 0 : 1);
            w.Done(0xFE, ok ? (ushort)0 : (ushort)2, 0, 0);
        }
    }

    void Transaction(byte[] msg, TdsWriter w)
    {
        var r = new TdsReader(msg, BitConverter.ToInt32(msg, 0));
        ushort req = r.UShort();
        switch (req)
        {
            case 5:
                var id = engine.Begin();
                w.EnvChange(8, TdsWriter.BVarByte(id), TdsWriter.BVarByte(new byte[0]));
                break;
            case 7:
            case 8:
                var old = engine.End(req == 7);
                w.EnvChange((byte)(req == 7 ? 9 : 10), TdsWriter.BVarByte(new byte[0]), TdsWriter.BVarByte(old));
                break;
            // Only begin, commit and rollback are handled here. A save point or any other
            // transaction manager request throws, where SQL Server would carry it out.
            default: throw new NotSupportedException("transaction request " + req);
        }
        w.Done(0xFD, 0, 0, 0);
    }
}

/// <summary>Reads values of an RPC request.</summary>
class TdsReader
{
    readonly byte[] b; public int Pos;
    public TdsReader(byte[] buf, int pos) { b = buf; Pos = pos; }
    public byte Byte() => b[Pos++];
    public ushort UShort() { var v = BitConverter.ToUInt16(b, Pos); Pos += 2; return v; }
    public int Int() { var v = BitConverter.ToInt32(b, Pos); Pos += 4; return v; }
    public byte[] Take(int n) { var v = b[Pos..(Pos + n)]; Pos += n; return v; }
    public string Unicode(int chars) => Encoding.Unicode.GetString(Take(chars * 2));

    byte[] Plp()
    {
        ulong total = BitConverter.ToUInt64(b, Pos); Pos += 8;
        if (total == ulong.MaxValue) return null;
        var ms = new MemoryStream();
        for (int n = Int(); n > 0; n = Int()) ms.Write(Take(n));
        return ms.ToArray();
    }

    /// <summary>
    /// Non-Unicode text is decoded as code page 1254 for the Turkish LCID and as 1252 for every
    /// other collation. SQL Server would use the code page that belongs to the collation.
    /// </summary>
    static Encoding CodePage(byte[] coll) => Encoding.GetEncoding((BitConverter.ToInt32(coll, 0) & 0xFFFFF) == 0x041F ? 1254 : 1252);

    public object TypedValue()
    {
        byte t = Byte();
        switch (t)
        {
            case 0x30: return (long)Byte();
            case 0x34: return (long)BitConverter.ToInt16(Take(2));
            case 0x38: return (long)Int();
            case 0x7F: return BitConverter.ToInt64(Take(8));
            case 0x32: return Byte() != 0;
            case 0x3E: return BitConverter.ToDouble(Take(8));
            case 0x26: case 0x68: case 0x6D: case 0x6F:
                {
                    Byte(); int len = Byte();
                    if (len == 0) return DBNull.Value;
                    var v = Take(len);
                    switch (t)
                    {
                        case 0x26: return len == 1 ? v[0] : len == 2 ? BitConverter.ToInt16(v) : len == 4 ? BitConverter.ToInt32(v) : BitConverter.ToInt64(v);
                        case 0x68: return v[0] != 0;
                        case 0x6D: return len == 4 ? BitConverter.ToSingle(v) : BitConverter.ToDouble(v);
                        default:
                            return len == 4 ? new DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(v)).AddMinutes(BitConverter.ToUInt16(v, 2))
                                : new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(v)).AddMilliseconds(BitConverter.ToUInt32(v, 4) / 0.3);
                    }
                }
            case 0x6A: case 0x6C:
                {
                    Byte(); Byte(); byte scale = Byte(); int len = Byte();
                    if (len == 0) return DBNull.Value;
                    bool pos = Byte() == 1;
                    var mag = new System.Numerics.BigInteger(Take(len - 1), isUnsigned: true);
                    var d = (decimal)mag / (decimal)Math.Pow(10, scale);
                    return pos ? d : -d;
                }
            case 0x28: case 0x2A:
                {
                    byte scale = t == 0x28 ? (byte)0 : Byte(); int len = Byte();
                    if (len == 0) return DBNull.Value;
                    var v = Take(len);
                    long ticks = 0;
                    int tlen = t == 0x28 ? 0 : len - 3;
                    for (int i = tlen - 1; i >= 0; i--) ticks = ticks * 256 + v[i];
                    var time = TimeSpan.FromTicks(ticks * (long)Math.Pow(10, 7 - scale));
                    int days = v[tlen] | (v[tlen + 1] << 8) | (v[tlen + 2] << 16);
                    return new DateTime(1, 1, 1).AddDays(days).Add(time);
                }
            case 0xE7: case 0xEF: case 0xA7: case 0xAF: case 0xA5: case 0xAD:
                {
                    ushort max = UShort();
                    byte[] coll = t == 0xA5 || t == 0xAD ? null : Take(5);
                    byte[] v;
                    if (max == 0xFFFF) v = Plp();
                    else { ushort len = UShort(); v = len == 0xFFFF ? null : Take(len); }
                    if (v == null) return DBNull.Value;
                    return coll == null ? v : t == 0xE7 || t == 0xEF ? Encoding.Unicode.GetString(v) : CodePage(coll).GetString(v);
                }
            case 0x63: case 0x23: case 0x22:
                {
                    Int(); byte[] coll = t == 0x22 ? null : Take(5);
                    int len = Int();
                    if (len == -1) return DBNull.Value;
                    var v = Take(len);
                    return coll == null ? v : t == 0x63 ? Encoding.Unicode.GetString(v) : CodePage(coll).GetString(v);
                }
            default: throw new NotSupportedException($"parameter type 0x{t:X2}");
        }
    }
}

/// <summary>Builds the token stream of one response.</summary>
class TdsWriter
{
    readonly MemoryStream ms = new();
    int lastDone = -1;
    public byte[] ToArray() => ms.ToArray();
    public void Byte(byte v) => ms.WriteByte(v);
    public void Bytes(byte[] v) => ms.Write(v);
    public void UShort(ushort v) => ms.Write(BitConverter.GetBytes(v));
    public void Int(int v) => ms.Write(BitConverter.GetBytes(v));
    public static byte[] BVarChar(string s) => new[] { (byte)s.Length }.Concat(Encoding.Unicode.GetBytes(s)).ToArray();
    public static byte[] BVarByte(byte[] v) => new[] { (byte)v.Length }.Concat(v).ToArray();
    void UsVarChar(string s) { UShort((ushort)s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }

    public void EnvChange(byte type, byte[] nv, byte[] old)
    {
        Byte(0xE3); UShort((ushort)(1 + nv.Length + old.Length)); Byte(type); Bytes(nv); Bytes(old);
    }

    /// <summary>DONE (0xFD), DONEPROC (0xFE) or DONEINPROC (0xFF); the one before it gets DONE_MORE.</summary>
    public void Done(byte token, ushort status, ushort curCmd, long count)
    {
        var buf = ms.GetBuffer();
        if (lastDone >= 0) buf[lastDone + 1] |= 1;
        lastDone = (int)ms.Length;
        Byte(token); UShort(status); UShort(curCmd); ms.Write(BitConverter.GetBytes(count));
    }

    /// <summary>Ends a SQL batch: at least one DONE, the last one without DONE_MORE.</summary>
    public void FinishBatch(bool failed) { if (lastDone < 0) Done(0xFD, failed ? (ushort)2 : (ushort)0, 0, 0); }

    public void ReturnStatus(int v) { Byte(0x79); Int(v); }

    public void Error(string message, int number = 50000)
    {
        var t = new TdsWriter();
        t.Int(number); t.Byte(1); t.Byte(16); t.UsVarChar(message);
        t.Bytes(BVarChar("127.0.0.1")); t.Bytes(BVarChar("")); t.Int(1);
        var a = t.ToArray();
        Byte(0xAA); UShort((ushort)a.Length); Bytes(a);
    }

    public void ColMetadata(IList<Column> cols)
    {
        Byte(0x81); UShort((ushort)cols.Count);
        foreach (var c in cols)
        {
            // Every column goes out with user type 0 and the nullable flag set, whatever the
            // source column allows.
            Int(0); UShort(0x0009);
            switch (c.Kind)
            {
                case 'i': Byte(0x26); Byte((byte)c.Size); break;
                case 'b': Byte(0x68); Byte(1); break;
                case 'f': Byte(0x6D); Byte(8); break;
                case 'd': Byte(0x6A); Byte(17); Byte(c.Precision); Byte(c.Scale); break;
                case 't': Byte(0x6F); Byte(8); break;
                case 'x': Byte(0xA5); UShort(c.Long ? (ushort)0xFFFF : (ushort)8000); break;
                default: Byte(0xE7); UShort(c.Long ? (ushort)0xFFFF : (ushort)8000); Bytes(TdsConnection.Collation); break;
            }
            Bytes(BVarChar(c.Name));
        }
    }

    public void Row(IList<Column> cols, object[] values)
    {
        Byte(0xD1);
        for (int i = 0; i < cols.Count; i++)
        {
            var c = cols[i]; var v = values[i];
            if (v == null || v is DBNull)
            {
                if (c.Kind == 's' || c.Kind == 'x') { if (c.Long) ms.Write(BitConverter.GetBytes(ulong.MaxValue)); else UShort(0xFFFF); }
                else Byte(0);
                continue;
            }
            switch (c.Kind)
            {
                case 'i':
                    long l = (long)v; Byte((byte)c.Size);
                    ms.Write(BitConverter.GetBytes(l), 0, c.Size); break;
                case 'b': Byte(1); Byte((bool)v ? (byte)1 : (byte)0); break;
                case 'f': Byte(8); ms.Write(BitConverter.GetBytes((double)v)); break;
                case 'd':
                    {
                        var d = (decimal)v;
                        var mag = new System.Numerics.BigInteger(Math.Abs(d) * (decimal)Math.Pow(10, c.Scale));
                        var bytes = new byte[16]; mag.ToByteArray(isUnsigned: true).CopyTo(bytes, 0);
                        Byte(17); Byte(d < 0 ? (byte)0 : (byte)1); Bytes(bytes); break;
                    }
                case 't':
                    {
                        var dt = (DateTime)v;
                        int days = (int)(dt.Date - new DateTime(1900, 1, 1)).TotalDays;
                        uint ticks = (uint)Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3);
                        Byte(8); Int(days); ms.Write(BitConverter.GetBytes(ticks)); break;
                    }
                default:
                    {
                        var bytes = v as byte[] ?? Encoding.Unicode.GetBytes((string)v);
                        if (!c.Long) { UShort((ushort)bytes.Length); Bytes(bytes); break; }
                        ms.Write(BitConverter.GetBytes((ulong)bytes.Length));
                        if (bytes.Length > 0) { Int(bytes.Length); Bytes(bytes); }
                        Int(0); break;
                    }
            }
        }
    }
}

/// <summary>A result column: kind i(int) b(bit) f(float) d(decimal) t(datetime) s(nvarchar) x(varbinary).</summary>
class Column
{
    public string Name; public char Kind; public int Size = 4; public byte Precision = 18, Scale; public bool Long;
}
