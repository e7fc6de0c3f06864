// SQL Server stand-in: the TDS 7.x protocol as System.Data.SqlClient speaks it (PRELOGIN without
// encryption, LOGIN7, SQL batch, RPC, transaction manager, attention, bulk load); results go out
// as COLMETADATA/ROW/DONE with SQL Server types.
using System.Net;
using System.Net.Sockets;
using System.Numerics;
using System.Text;

namespace SqlStandIn;

public static class Tds
{
    public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 }; // SQL_Latin1_General_CP1_CI_AS
    public static Encoding Ansi;
    static Tds() { Encoding.RegisterProvider(CodePagesEncodingProvider.Instance); Ansi = Encoding.GetEncoding(1252); }

    public static void Serve(int port)
    {
        // Binds only the loopback address, so unlike a SQL Server instance this accepts no
        // connections from other hosts.
        var l = new TcpListener(IPAddress.Loopback, port);
        l.Start();
        Console.Error.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}");
        Program.Ready();
        while (true)
        {
            var c = l.AcceptTcpClient();
            c.NoDelay = true;
            new Thread(() => { try { new TdsConnection(c).Run(); } catch (Exception e) { if (Program.Verbose) Console.Error.WriteLine(e); } finally { c.Close(); } }) { IsBackground = true }.Start();
        }
    }
}

class TdsConnection : ISink
{
    readonly NetworkStream ns;
    int packetSize = 4096;
    byte packetId;
    Session session;
    MemoryStream outBuf = new();
    BinaryWriter w;
    uint tdsVersion = 0x74000004;
    long tranId;
    bool inProc;
    string loginDb;

    public TdsConnection(TcpClient c) { ns = c.GetStream(); w = new BinaryWriter(outBuf, Encoding.Unicode); }

    // ---------------------------------------------------------------- packets
    (byte type, byte[] data) ReadMessage()
    {
        var ms = new MemoryStream(); byte type = 0; bool first = true;
        var h = new byte[8];
        while (true)
        {
            if (!ReadFull(h, 8)) return (0, null);
            type = h[0];
            // RESETCONNECTION (0x08/0x10): a pooled connection handed to a new user
            if (first && (h[1] & 0x18) != 0) type |= 0x80;
            first = false;
            int len = (h[2] << 8) | h[3];
            var body = new byte[len - 8];
            if (!ReadFull(body, body.Length)) return (0, null);
            ms.Write(body);
            if ((h[1] & 0x01) != 0) break;
        }
        return (type, ms.ToArray());
    }

    bool ReadFull(byte[] b, int n)
    {
        int o = 0;
        while (o < n) { int r = ns.Read(b, o, n - o); if (r <= 0) return false; o += r; }
        return true;
    }

    void Send(byte type = 4)
    {
        w.Flush();
        var data = outBuf.ToArray();
        outBuf.SetLength(0);
        int max = packetSize - 8, o = 0;
        do
        {
            int n = Math.Min(max, data.Length - o);
            var h = new byte[8];
            h[0] = type; h[1] = (byte)(o + n >= data.Length ? 1 : 0);
            h[2] = (byte)((n + 8) >> 8); h[3] = (byte)(n + 8);
            h[6] = ++packetId;
            ns.Write(h); ns.Write(data, o, n);
            o += n;
        } while (o < data.Length);
        ns.Flush();
    }

    // ---------------------------------------------------------------- main loop
    readonly System.Collections.Concurrent.BlockingCollection<(byte, byte[])> inbox = new();

    public void Run()
    {
        // a reader thread, so that an attention can cancel the statement running
        new Thread(() =>
        {
            try
            {
                while (true)
                {
                    var m = ReadMessage();
                    if (m.data == null) break;
                    if (m.type == 6) session?.Cancel();
                    inbox.Add(m);
                }
            }
            catch (Exception) { }
            try { inbox.Add((0, null)); } catch (InvalidOperationException) { }
        }) { IsBackground = true }.Start();
        while (true)
        {
            var (type, data) = inbox.Take();
            if (data == null) break;
            try
            {
                if ((type & 0x80) != 0) { session?.Reset(); type &= 0x7F; }
                switch (type)
                {
                    case 18: PreLogin(); break;
                    case 16: if (!Login(data)) return; break;
                    case 1: Batch(data); break;
                    case 3: Rpc(data); break;
                    case 14: TranManager(data); break;
                    case 6: session?.Cancelled(false); DoneToken(0xFD, 0x0020, 0, 0); Send(); break;
                    case 7: Bulk(data); break;
                    default: Error(new TsqlException("Unsupported TDS message " + type)); DoneToken(0xFD, 0x0002, 0, 0); Send(); break;
                }
            }
            catch (IOException e) { if (Program.Verbose) Console.Error.WriteLine(e); break; }
            catch (Exception e) when (e is not OutOfMemoryException)
            {
                // a request the stand-in could not read: answer with an error, keep the connection
                Console.Error.WriteLine(e);
                try { Error(new TsqlException(e.Message)); DoneToken(0xFD, 0x0002, 0, 0); Send(); } catch (IOException) { break; }
            }
        }
        session?.Dispose();
    }

    void PreLogin()
    {
        // VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS
        var opts = new List<(byte tok, byte[] val)>
        {
            (0, new byte[] { 11, 0, 0x08, 0x34, 0, 0 }),
            (1, new byte[] { 2 }),
            (2, new byte[] { 0 }),
            (3, new byte[0]),
            (4, new byte[] { 0 }),
        };
        int off = opts.Count * 5 + 1;
        foreach (var (tok, val) in opts) { w.Write(tok); w.Write((byte)(off >> 8)); w.Write((byte)off); w.Write((byte)(val.Length >> 8)); w.Write((byte)val.Length); off += val.Length; }
        w.Write((byte)0xFF);
        foreach (var (_, val) in opts) w.Write(val);
        Send();
    }

    static string UStr(byte[] d, int off, int chars) => Encoding.Unicode.GetString(d, off, chars * 2);

    bool Login(byte[] d)
    {
        tdsVersion = BitConverter.ToUInt32(d, 4);
        int ps = BitConverter.ToInt32(d, 8);
        int dbOff = BitConverter.ToUInt16(d, 68), dbLen = BitConverter.ToUInt16(d, 70);
        string db = dbLen > 0 ? UStr(d, dbOff, dbLen) : "master";
        // The login's user name and password are never read: any credentials are accepted, and
        // only a database that cannot be opened fails the login, whereas SQL Server authenticates
        // the login first.
        try { session = new Session(db); loginDb = db; }
        catch (TsqlException)
        {
            Error(new TsqlException($"Cannot open database \"{db}\" requested by the login. The login failed.", 4060));
            DoneToken(0xFD, 0x0002, 0, 0); Send();
            return false;
        }
        EnvChange(1, db, "master");
        // collation
        w.Write((byte)0xE3); w.Write((ushort)(1 + 1 + 5 + 1)); w.Write((byte)7); w.Write((byte)5); w.Write(Tds.Collation); w.Write((byte)0);
        EnvChange(2, "us_english", "");
        // LOGINACK
        var prog = "Microsoft SQL Server";
        w.Write((byte)0xAD); w.Write((ushort)(1 + 4 + 1 + prog.Length * 2 + 4));
        w.Write((byte)1);
        // Echoes back whatever TDS version the client sent in LOGIN7, whereas SQL Server answers
        // with the version it will actually speak.
        w.Write((byte)(tdsVersion >> 24)); w.Write((byte)(tdsVersion >> 16)); w.Write((byte)(tdsVersion >> 8)); w.Write((byte)tdsVersion);
        BVarChar(prog);
        w.Write((byte)11); w.Write((byte)0); w.Write((byte)0x08); w.Write((byte)0x34);
        if (ps >= 512 && ps <= 32767) packetSize = ps;
        EnvChange(4, packetSize.ToString(), "4096");
        DoneToken(0xFD, 0, 0, 0);
        Send();
        return true;
    }

    void BVarChar(string s) { s ??= ""; w.Write((byte)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }
    void UsVarChar(string s) { s ??= ""; w.Write((ushort)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }

    void EnvChange(byte type, string nv, string ov)
    {
        w.Write((byte)0xE3); w.Write((ushort)(1 + 1 + nv.Length * 2 + 1 + ov.Length * 2));
        w.Write(type); BVarChar(nv); BVarChar(ov);
    }

    void DoneToken(byte token, ushort status, ushort cmd, long count)
    {
        w.Write(token); w.Write(status); w.Write(cmd); w.Write(count);
    }

    void Error(TsqlException e, byte cls = 16)
    {
        var msg = e.Message; var server = "localhost";
        w.Write((byte)0xAA);
        w.Write((ushort)(4 + 1 + 1 + 2 + msg.Length * 2 + 1 + server.Length * 2 + 1 + 4));
        w.Write(e.Number); w.Write((byte)1); w.Write(cls);
        UsVarChar(msg); BVarChar(server); BVarChar(""); w.Write(1);
    }

    static int SkipHeaders(byte[] d) => d.Length >= 4 ? BitConverter.ToInt32(d, 0) : 0;

    // ---------------------------------------------------------------- requests
    void Batch(byte[] d)
    {
        int off = SkipHeaders(d);
        string sql = Encoding.Unicode.GetString(d, off, d.Length - off);
        if (Program.Verbose) Console.Error.WriteLine("BATCH: " + sql);
        inProc = false;
        Execute(() => session.ExecuteBatch(sql, this));
    }

    void Execute(Action a, bool rpc = false)
    {
        bool error = false;
        try { a(); }
        catch (TsqlException e) { Error(e); error = true; }
        catch (Npgsql.NpgsqlException e) { Error(new TsqlException(e.Message)); error = true; }
        catch (BreakSignal) { }
        catch (Exception e) when (e is InvalidCastException || e is FormatException || e is ArgumentException || e is InvalidOperationException || e is KeyNotFoundException || e is IndexOutOfRangeException || e is ArgumentOutOfRangeException || e is OverflowException || e is NullReferenceException)
        {
            Console.Error.WriteLine(e);
            // Internal failures such as bad casts or missing keys are reported as error 102, the
            // number SQL Server uses for syntax errors, so a client may see a syntax error for a
            // statement SQL Server would accept.
            Error(new TsqlException("Incorrect syntax or unsupported statement: " + e.Message, 102)); error = true;
        }
        if (rpc) DoneToken(0xFE, (ushort)(error ? 0x0002 : 0), 0, 0);
        else DoneToken(0xFD, (ushort)(error ? 0x0002 : 0), 0, 0);
        Send();
    }

    // ISink
    public void Result(ResultSet rs) { ColMetadata(rs); foreach (var r in rs.Rows) Row(rs, r); }
    public void Done(long count, bool hasCount, byte curCmd)
    {
        DoneToken(inProc ? (byte)0xFF : (byte)0xFD, (ushort)(0x0001 | (hasCount ? 0x0010 : 0)), curCmd, count);
    }
    public void Message(string text)
    {
        var server = "localhost"; text ??= "";
        w.Write((byte)0xAB);
        w.Write((ushort)(4 + 1 + 1 + 2 + text.Length * 2 + 1 + server.Length * 2 + 1 + 4));
        w.Write(0); w.Write((byte)1); w.Write((byte)0);
        UsVarChar(text); BVarChar(server); BVarChar(""); w.Write(1);
    }
    public void Database(string oldDb, string newDb) => EnvChange(1, newDb, oldDb);
    public void Transaction(bool begin, bool commit)
    {
        if (begin)
        {
            tranId++;
            w.Write((byte)0xE3); w.Write((ushort)(1 + 1 + 8 + 1)); w.Write((byte)8); w.Write((byte)8); w.Write(tranId); w.Write((byte)0);
        }
        else
        {
            w.Write((byte)0xE3); w.Write((ushort)(1 + 1 + 1 + 8)); w.Write(commit ? (byte)9 : (byte)10); w.Write((byte)0); w.Write((byte)8); w.Write(tranId);
        }
    }

    void TranManager(byte[] d)
    {
        int off = SkipHeaders(d);
        ushort type = BitConverter.ToUInt16(d, off);
        Execute(() =>
        {
            switch (type)
            {
                case 5: session.BeginTran(); break;              // TM_BEGIN_XACT
                case 7: session.CommitTran(); break;             // TM_COMMIT_XACT
                case 8: session.RollbackTran(); break;           // TM_ROLLBACK_XACT
                // A save-transaction request is acknowledged but does nothing, where SQL Server
                // would set a savepoint that a later rollback could return to.
                case 9: break;                                   // TM_SAVE_XACT
                default: throw new TsqlException("Unsupported transaction request " + type);
            }
        });
    }

    // ---------------------------------------------------------------- RPC
    void Rpc(byte[] d)
    {
        var r = new TdsReader(d) { Pos = SkipHeaders(d) };
        while (r.Pos < d.Length)
        {
            ushort nl = r.U16();
            string proc;
            if (nl == 0xFFFF)
            {
                ushort id = r.U16();
                proc = id switch { 10 => "sp_executesql", 11 => "sp_prepare", 12 => "sp_execute", 13 => "sp_prepexec", 15 => "sp_unprepare", _ => "proc" + id };
            }
            else proc = r.UStr(nl);
            r.U16(); // option flags
            var args = new List<(string name, Var v)>();
            while (r.Pos < d.Length && d[r.Pos] != 0x80 && d[r.Pos] != 0xFF && d[r.Pos] != 0xFE)
            {
                string name = r.UStr(r.U8());
                r.U8(); // status
                var ti = r.TypeInfo();
                var val = r.Value(ti);
                args.Add((name.Length > 0 ? name : null, new Var(ti.SqlType, val)));
            }
            if (Program.Verbose) Console.Error.WriteLine("RPC: " + proc + " " + string.Join(", ", args.Select(a => a.name + "=" + a.v.Value)));
            inProc = true;
            bool last = r.Pos >= d.Length;
            int status = 0;
            bool error = false;
            try { status = session.ExecuteProc(proc, args, this); }
            catch (TsqlException e) { Error(e); error = true; }
            catch (Exception e) when (e is not IOException)
            {
                if (Program.Verbose) Console.Error.WriteLine(e);
                Error(new TsqlException(e.Message)); error = true;
            }
            w.Write((byte)0x79); w.Write(status);
            foreach (var (ordinal, name, value) in session.Output)
            {
                // RETURNVALUE: an int output parameter (the handle of sp_prepexec)
                w.Write((byte)0xAC); w.Write((ushort)ordinal); BVarChar(name); w.Write((byte)1);
                w.Write(0u); w.Write((ushort)0x0009); w.Write((byte)0x26); w.Write((byte)4);
                w.Write((byte)4); w.Write(value);
            }
            session.Output.Clear();
            DoneToken(0xFE, (ushort)((error ? 0x0002 : 0) | (last ? 0 : 0x0001)), 0, 0);
            if (!last) r.Pos++;
        }
        inProc = false;
        Send();
    }

    // ---------------------------------------------------------------- bulk load
    void Bulk(byte[] d)
    {
        var r = new TdsReader(d);
        var cols = new List<TypeInfo>(); var names = new List<string>();
        var rows = new List<object[]>();
        while (r.Pos < d.Length)
        {
            byte tok = r.U8();
            if (tok == 0x81)
            {
                int n = r.U16();
                for (int i = 0; i < n; i++)
                {
                    r.U32(); r.U16();
                    var ti = r.TypeInfo();
                    if (ti.Type is 0x22 or 0x23 or 0x63) { int parts = r.U8(); for (int k = 0; k < parts; k++) r.UStr(r.U16()); }
                    names.Add(r.UStr(r.U8()));
                    cols.Add(ti);
                }
            }
            else if (tok == 0xD1)
            {
                var row = new object[cols.Count];
                for (int i = 0; i < cols.Count; i++) row[i] = r.Value(cols[i], true);
                rows.Add(row);
            }
            else if (tok == 0xFD) break;
            else throw new IOException("bulk token " + tok);
        }
        bool error = false; long count = 0;
        try { count = session.BulkLoad(names, rows); }
        catch (TsqlException e) { Error(e); error = true; }
        DoneToken(0xFD, (ushort)(error ? 0x0002 : 0x0010), 0, count);
        Send();
    }

    // ---------------------------------------------------------------- results
    enum Kind { Bit, I2, I4, I8, Dec, F8, F4, Dt, Guid, Bin, Str }

    static Kind KindOf(Col c) => c.ClrType switch
    {
        var t when t == typeof(bool) => Kind.Bit,
        var t when t == typeof(short) || t == typeof(byte) => Kind.I2,
        var t when t == typeof(int) => Kind.I4,
        var t when t == typeof(long) => Kind.I8,
        var t when t == typeof(decimal) => Kind.Dec,
        var t when t == typeof(double) => Kind.F8,
        var t when t == typeof(float) => Kind.F4,
        var t when t == typeof(DateTime) => Kind.Dt,
        var t when t == typeof(Guid) => Kind.Guid,
        var t when t == typeof(byte[]) => Kind.Bin,
        _ => Kind.Str
    };

    List<(Kind k, bool plp, int prec, int scale)> meta;

    void ColMetadata(ResultSet rs)
    {
        meta = new();
        w.Write((byte)0x81); w.Write((ushort)rs.Cols.Count);
        for (int i = 0; i < rs.Cols.Count; i++)
        {
            var c = rs.Cols[i]; var k = KindOf(c);
            w.Write(0u); w.Write((ushort)0x0009); // nullable, updatable unknown
            bool plp = false; int prec = 0, scale = 0;
            switch (k)
            {
                case Kind.Bit: w.Write((byte)0x68); w.Write((byte)1); break;
                case Kind.I2: w.Write((byte)0x26); w.Write((byte)2); break;
                case Kind.I4: w.Write((byte)0x26); w.Write((byte)4); break;
                case Kind.I8: w.Write((byte)0x26); w.Write((byte)8); break;
                case Kind.F8: w.Write((byte)0x6D); w.Write((byte)8); break;
                case Kind.F4: w.Write((byte)0x6D); w.Write((byte)4); break;
                // Every DateTime column goes out as the old datetime type, rounded to 1/300 second
                // and clamped to 1753 or later, where SQL Server would send date or datetime2
                // columns with their own types.
                case Kind.Dt: w.Write((byte)0x6F); w.Write((byte)8); break;
                case Kind.Guid: w.Write((byte)0x24); w.Write((byte)16); break;
                case Kind.Dec:
                    scale = c.Scale;
                    prec = c.Precision;
                    if (scale < 0)
                    {
                        scale = 0;
                        foreach (var r in rs.Rows) if (r[i] is decimal dv) scale = Math.Max(scale, (decimal.GetBits(dv)[3] >> 16) & 0xFF);
                        prec = 38;
                    }
                    w.Write((byte)0x6A); w.Write((byte)DecLen(prec)); w.Write((byte)prec); w.Write((byte)scale);
                    break;
                case Kind.Bin:
                    plp = rs.Rows.Any(r => r[i] is byte[] b && b.Length > 8000);
                    w.Write((byte)0xA5); w.Write(plp ? (ushort)0xFFFF : (ushort)8000);
                    break;
                default:
                    // Every type not matched above, including varchar data, DateTimeOffset and
                    // TimeSpan, goes out as nvarchar text in the fixed collation, where SQL Server
                    // would keep each column's own type.
                    plp = rs.Rows.Any(r => r[i] != null && Str(r[i]).Length > 4000);
                    w.Write((byte)0xE7); w.Write(plp ? (ushort)0xFFFF : (ushort)8000); w.Write(Tds.Collation);
                    break;
            }
            BVarChar(c.Name);
            meta.Add((k, plp, prec, scale));
        }
    }

    static int DecLen(int prec) => 17; // SQL Server declares 17 for every precision; SqlBulkCopy writes 16 bytes after the sign

    static string Str(object v) => v switch
    {
        string s => s,
        IFormattable f => f.ToString(null, System.Globalization.CultureInfo.InvariantCulture),
        _ => v.ToString()
    };

    void Row(ResultSet rs, object[] row)
    {
        w.Write((byte)0xD1);
        for (int i = 0; i < row.Length; i++)
        {
            var (k, plp, prec, scale) = meta[i];
            var v = row[i];
            if (v == null)
            {
                if (k is Kind.Str or Kind.Bin) { if (plp) w.Write(ulong.MaxValue); else w.Write((ushort)0xFFFF); }
                else w.Write((byte)0);
                continue;
            }
            switch (k)
            {
                case Kind.Bit: w.Write((byte)1); w.Write(Convert.ToBoolean(v) ? (byte)1 : (byte)0); break;
                case Kind.I2: w.Write((byte)2); w.Write(Convert.ToInt16(v)); break;
                case Kind.I4: w.Write((byte)4); w.Write(Convert.ToInt32(v)); break;
                case Kind.I8: w.Write((byte)8); w.Write(Convert.ToInt64(v)); break;
                case Kind.F8: w.Write((byte)8); w.Write(Convert.ToDouble(v)); break;
                case Kind.F4: w.Write((byte)4); w.Write(Convert.ToSingle(v)); break;
                case Kind.Guid: w.Write((byte)16); w.Write(((Guid)v).ToByteArray()); break;
                case Kind.Dt:
                    {
                        var dt = (DateTime)v;
                        if (dt.Kind == DateTimeKind.Utc) dt = dt.ToLocalTime();
                        if (dt < new DateTime(1753, 1, 1)) dt = new DateTime(1753, 1, 1);
                        int days = (dt.Date - new DateTime(1900, 1, 1)).Days;
                        long ticks = (long)Math.Round(dt.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond);
                        if (ticks >= 300L * 86400) { days++; ticks = 0; }
                        w.Write((byte)8); w.Write(days); w.Write((uint)ticks);
                        break;
                    }
                case Kind.Dec:
                    {
                        decimal dv = Convert.ToDecimal(v);
                        int len = DecLen(prec);
                        w.Write((byte)len);
                        w.Write(dv >= 0 ? (byte)1 : (byte)0);
                        var bits = decimal.GetBits(dv);
                        var mant = new BigInteger((uint)bits[0]) | (new BigInteger((uint)bits[1]) << 32) | (new BigInteger((uint)bits[2]) << 64);
                        int sc = (bits[3] >> 16) & 0xFF;
                        if (sc < scale) mant *= BigInteger.Pow(10, scale - sc);
                        else if (sc > scale) { var div = BigInteger.Pow(10, sc - scale); mant = (mant + div / 2) / div; }
                        var bytes = mant.ToByteArray(isUnsigned: true, isBigEndian: false);
                        var outb = new byte[len - 1];
                        Array.Copy(bytes, outb, Math.Min(bytes.Length, outb.Length));
                        w.Write(outb);
                        break;
                    }
                case Kind.Bin:
                    {
                        var b = (byte[])v;
                        if (plp) { w.Write((ulong)b.Length); if (b.Length > 0) { w.Write(b.Length); w.Write(b); } w.Write(0); }
                        else { w.Write((ushort)b.Length); w.Write(b); }
                        break;
                    }
                default:
                    {
                        var b = Encoding.Unicode.GetBytes(Str(v));
                        if (plp) { w.Write((ulong)b.Length); if (b.Length > 0) { w.Write(b.Length); w.Write(b); } w.Write(0); }
                        else { w.Write((ushort)b.Length); w.Write(b); }
                        break;
                    }
            }
        }
    }
}

class TypeInfo { public byte Type; public int MaxLen; public byte Prec, Scale; public string SqlType; }

class TdsReader
{
    readonly byte[] d; public int Pos;
    public TdsReader(byte[] data) { d = data; }
    public byte U8() => d[Pos++];
    public ushort U16() { var v = BitConverter.ToUInt16(d, Pos); Pos += 2; return v; }
    public uint U32() { var v = BitConverter.ToUInt32(d, Pos); Pos += 4; return v; }
    public ulong U64() { var v = BitConverter.ToUInt64(d, Pos); Pos += 8; return v; }
    public string UStr(int chars) { var s = Encoding.Unicode.GetString(d, Pos, chars * 2); Pos += chars * 2; return s; }
    byte[] Bytes(int n) { var b = new byte[n]; Array.Copy(d, Pos, b, 0, n); Pos += n; return b; }

    public TypeInfo TypeInfo()
    {
        var t = new TypeInfo { Type = U8() };
        switch (t.Type)
        {
            case 0x26: t.MaxLen = U8(); t.SqlType = t.MaxLen switch { 1 => "tinyint", 2 => "smallint", 8 => "bigint", _ => "int" }; break;
            case 0x68: t.MaxLen = U8(); t.SqlType = "bit"; break;
            case 0x6D: t.MaxLen = U8(); t.SqlType = t.MaxLen == 4 ? "real" : "float"; break;
            case 0x6E: t.MaxLen = U8(); t.SqlType = "money"; break;
            case 0x6F: t.MaxLen = U8(); t.SqlType = "datetime"; break;
            case 0x24: t.MaxLen = U8(); t.SqlType = "uniqueidentifier"; break;
            case 0x6A: case 0x6C: t.MaxLen = U8(); t.Prec = U8(); t.Scale = U8(); t.SqlType = $"decimal({t.Prec},{t.Scale})"; break;
            case 0xE7: case 0xEF: t.MaxLen = U16(); Pos += 5; t.SqlType = t.Type == 0xEF ? "nchar" : "nvarchar"; break;
            case 0xA7: case 0xAF: t.MaxLen = U16(); Pos += 5; t.SqlType = t.Type == 0xAF ? "char" : "varchar"; break;
            case 0xA5: case 0xAD: t.MaxLen = U16(); t.SqlType = "varbinary"; break;
            case 0x28: t.SqlType = "date"; break;
            case 0x29: t.Scale = U8(); t.SqlType = "time"; break;
            case 0x2A: t.Scale = U8(); t.SqlType = "datetime2"; break;
            case 0x2B: t.Scale = U8(); t.SqlType = "datetimeoffset"; break;
            case 0x23: case 0x63: t.MaxLen = (int)U32(); Pos += 5; t.SqlType = t.Type == 0x63 ? "ntext" : "text"; break;
            case 0x22: t.MaxLen = (int)U32(); t.SqlType = "image"; break;
            case 0xF1: { byte schema = U8(); if (schema != 0) { UStr(U8()); UStr(U8()); UStr(U16()); } t.MaxLen = 0xFFFF; t.SqlType = "nvarchar"; break; }
            case 0x30: t.MaxLen = 1; t.SqlType = "tinyint"; break;
            case 0x32: t.MaxLen = 1; t.SqlType = "bit"; break;
            case 0x34: t.MaxLen = 2; t.SqlType = "smallint"; break;
            case 0x38: t.MaxLen = 4; t.SqlType = "int"; break;
            case 0x7F: t.MaxLen = 8; t.SqlType = "bigint"; break;
            case 0x3B: t.MaxLen = 4; t.SqlType = "real"; break;
            case 0x3E: t.MaxLen = 8; t.SqlType = "float"; break;
            case 0x3D: t.MaxLen = 8; t.SqlType = "datetime"; break;
            case 0x3A: t.MaxLen = 4; t.SqlType = "datetime"; break;
            case 0x3C: t.MaxLen = 8; t.SqlType = "money"; break;
            case 0x7A: t.MaxLen = 4; t.SqlType = "money"; break;
            case 0x1F: t.SqlType = "nvarchar"; break;
            default: throw new TsqlException("Unsupported parameter type 0x" + t.Type.ToString("X2"));
        }
        return t;
    }

    byte[] Plp()
    {
        ulong total = U64();
        if (total == ulong.MaxValue) return null;
        var ms = new MemoryStream();
        while (true) { uint n = U32(); if (n == 0) break; ms.Write(d, Pos, (int)n); Pos += (int)n; }
        return ms.ToArray();
    }

    static readonly DateTime Base1900 = new(1900, 1, 1);

    public object Value(TypeInfo t, bool bulkRow = false)
    {
        switch (t.Type)
        {
            case 0x1F: return null;
            case 0x30: return (short)U8();
            case 0x32: return U8() != 0;
            case 0x34: return (short)U16();
            case 0x38: return (int)U32();
            case 0x7F: return (long)U64();
            case 0x3B: { var v = BitConverter.ToSingle(d, Pos); Pos += 4; return v; }
            case 0x3E: { var v = BitConverter.ToDouble(d, Pos); Pos += 8; return v; }
            case 0x3D: return DateTime8();
            case 0x3A: { int days = U16(); int mins = U16(); return Base1900.AddDays(days).AddMinutes(mins); }
            case 0x3C: return Money8();
            case 0x7A: return (decimal)(int)U32() / 10000m;
            case 0xE7: case 0xEF: case 0xA7: case 0xAF: case 0xA5: case 0xAD:
                {
                    byte[] b;
                    if (t.MaxLen == 0xFFFF) b = Plp();
                    else { int n = U16(); b = n == 0xFFFF ? null : Bytes(n); }
                    if (b == null) return null;
                    if (t.Type is 0xA5 or 0xAD) return b;
                    return t.Type is 0xE7 or 0xEF ? Encoding.Unicode.GetString(b) : Tds.Ansi.GetString(b);
                }
            case 0xF1: { var b = Plp(); return b == null ? null : Encoding.Unicode.GetString(b); }
            case 0x23: case 0x63: case 0x22:
                {
                    if (bulkRow)
                    {
                        int tp = U8(); if (tp == 0) return null; Pos += tp + 8;
                    }
                    int n = (int)U32(); if (n == -1) return null;
                    var b = Bytes(n);
                    return t.Type == 0x22 ? b : t.Type == 0x63 ? Encoding.Unicode.GetString(b) : Tds.Ansi.GetString(b);
                }
        }
        int len = U8();
        if (len == 0 && t.Type != 0x28) return null;
        switch (t.Type)
        {
            case 0x26: return len switch { 1 => (short)U8(), 2 => (short)U16(), 4 => (int)U32(), _ => (long)U64() };
            case 0x68: return U8() != 0;
            case 0x6D: if (len == 4) { var v = BitConverter.ToSingle(d, Pos); Pos += 4; return (double)v; } else { var v = BitConverter.ToDouble(d, Pos); Pos += 8; return v; }
            case 0x6E: return len == 4 ? (decimal)(int)U32() / 10000m : Money8();
            case 0x6F: if (len == 4) { int days = U16(); int mins = U16(); return Base1900.AddDays(days).AddMinutes(mins); } return DateTime8();
            case 0x24: return new Guid(Bytes(16));
            case 0x6A: case 0x6C:
                {
                    bool pos = U8() == 1;
                    var mag = new BigInteger(Bytes(len - 1), isUnsigned: true, isBigEndian: false);
                    var v = (decimal)mag;
                    for (int i = 0; i < t.Scale; i++) v /= 10m;
                    return pos ? v : -v;
                }
            case 0x28: if (len == 0) return null; return Date3();
            case 0x29: return new DateTime(1900, 1, 1).Add(Time(len, t.Scale));
            case 0x2A: { var tm = Time(len - 3, t.Scale); return Date3().Add(tm); }
            case 0x2B: { var tm = Time(len - 5, t.Scale); var dt = Date3().Add(tm); short off = (short)U16(); return DateTime.SpecifyKind(dt.AddMinutes(off), DateTimeKind.Unspecified); }
        }
        Pos += len; return null;
    }

    DateTime DateTime8() { int days = (int)U32(); uint ticks = U32(); return Base1900.AddDays(days).AddTicks((long)Math.Round(ticks * (TimeSpan.TicksPerSecond / 300.0))); }
    decimal Money8() { int hi = (int)U32(); uint lo = U32(); return (decimal)(((long)hi << 32) | lo) / 10000m; }
    DateTime Date3() { int days = d[Pos] | (d[Pos + 1] << 8) | (d[Pos + 2] << 16); Pos += 3; return new DateTime(1, 1, 1).AddDays(days); }
    TimeSpan Time(int n, int scale)
    {
        long v = 0; for (int i = 0; i < n; i++) v |= (long)d[Pos + i] << (8 * i); Pos += n;
        for (int i = scale; i < 7; i++) v *= 10;
        return new TimeSpan(v);
    }
}
