// Stand-in for Microsoft SQL Server: one client connection (login, batches, RPC calls, transactions, attention).
using System.Collections.Concurrent;
using System.Text;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

/// <summary>
/// Serves one TDS connection: a reader thread queues incoming messages and, on attention or
/// disconnect, interrupts the running SQLite command, while Run answers prelogin, login, batch, RPC
/// and transaction-manager requests, buffering each reply's tokens and sending them after a final
/// DONE. Unlike SQL Server, batches run through Interp on a SQLite connection, with transactions
/// mapped to SQLite BEGIN, SAVEPOINT and ROLLBACK.
/// </summary>
public sealed class Session
{
    public readonly Server Srv;
    readonly Stream net;
    public SqliteConnection Conn; public DbEntry Db; int dbGen;
    public string DbName => Db?.Name;
    public string UserName = "sa", HostName = "", AppName = "", LoginDb = "master";
    public int Spid, PacketSize = 4096;
    public bool NoCount, FmtOnly, BrowseMode, XactAbort;
    public int RowCount, LastError, RowCountLimit, TranCount, ProcDepth;
    public object Identity; public string IdentityInsert;
    public readonly Dictionary<string, (string, SqlType)> TempIdentity = new(StringComparer.OrdinalIgnoreCase);
    public readonly Stack<List<object[]>> Capture = new();
    public SqliteCommand Running;
    public Action<string> Log; public bool ScriptMode;
    readonly Interp I;
    readonly Dictionary<int, (string decl, string stmt)> prepared = new();
    readonly HashSet<string> attached = new(StringComparer.OrdinalIgnoreCase);
    readonly List<string> savepoints = new();
    TokenWriter W = new();
    bool errorFlag, anyError; long lastDone = -1; long tranDesc, tranSeq;
    volatile int attention;

    public Session(Server srv, Stream stream)
    {
        Srv = srv; net = stream; Spid = srv.NextSpid(); I = new Interp(this);
    }

    // ---------------- main loop ----------------

    public void Run()
    {
        var queue = new BlockingCollection<(byte, byte, byte[])>();
        var reader = new Thread(() =>
        {
            try
            {
                while (true)
                {
                    var m = Tds.ReadMessage(net);
                    if (m == null) break;
                    if (m.Value.type == 6)
                    {
                        attention = 1;
                        try { if (Conn != null) SQLitePCL.raw.sqlite3_interrupt(Conn.Handle); } catch { }
                    }
                    queue.Add(m.Value);
                }
            }
            catch (IOException) { }
            catch (ObjectDisposedException) { }
            // the client is gone: stop whatever still runs for it
            attention = 1;
            try { if (Conn != null) SQLitePCL.raw.sqlite3_interrupt(Conn.Handle); } catch { }
            queue.CompleteAdding();
        }) { IsBackground = true };
        reader.Start();
        bool loggedIn = false;
        try
        {
            foreach (var (type, status, data) in queue.GetConsumingEnumerable())
            {
                W = new TokenWriter(); errorFlag = anyError = false; lastDone = -1;
                switch (type)
                {
                    case 0x12: Send(PreLoginResponse()); continue;
                    case 0x10:
                        loggedIn = Login(data);
                        Finish(); Send(W.ToArray());
                        if (!loggedIn) return;
                        continue;
                    case 0x06:
                        Log?.Invoke("attention");
                        attention = 0;
                        W.Done(0xFD, Tds.DONE_ATTN, 0, 0);
                        Send(W.ToArray());
                        continue;
                }
                if (!loggedIn) return;
                if ((status & 0x18) != 0) Reset();
                try
                {
                    CheckDb();
                    if (type == 0x01) Batch(data);
                    else if (type == 0x03) Rpc(data);
                    else if (type == 0x0E) TransMgr(data);
                    else SendError(new TsqlError(4002, "The incoming tabular data stream (TDS) protocol stream is incorrect."), null, 0);
                }
                catch (AbortBatch) { }
                catch (Exception e) when (e is not IOException) { SendError(I.Map(e), null, 0); }
                Running = null;
                if (attention == 1) continue;
                Finish();
                Send(W.ToArray());
            }
        }
        catch (IOException) { }
        finally
        {
            try { Conn?.Dispose(); } catch { }
        }
    }

    void Send(byte[] data)
    {
        if (Log != null && Environment.GetEnvironmentVariable("SQLSTANDIN_DUMP") == "1") Log("response " + Convert.ToHexString(data));
        Tds.WriteMessage(net, 0x04, data, PacketSize);
    }

    /// <summary>Makes the last DONE final, or adds a final DONE.</summary>
    void Finish()
    {
        var m = W.M;
        if (lastDone >= 0 && lastDone + 13 == m.Length)
        {
            var buf = m.GetBuffer();
            buf[lastDone + 1] &= unchecked((byte)~Tds.DONE_MORE);
            if (anyError) buf[lastDone + 1] |= (byte)Tds.DONE_ERROR;
        }
        else W.Done(0xFD, (ushort)((anyError ? Tds.DONE_ERROR : 0) | (TranCount > 0 ? Tds.DONE_INXACT : 0)), 0, 0);
    }

    public void CheckCancel()
    {
        if (attention == 1) throw new AbortBatch();
    }

    // ---------------- login ----------------

    static byte[] PreLoginResponse()
    {
        var opts = new (byte tok, byte[] data)[] {
            (0, new byte[] { 11, 0, 0x08, 0x34, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }), (3, new byte[4]), (4, new byte[] { 0 }) };
        var ms = new MemoryStream();
        int off = opts.Length * 5 + 1;
        foreach (var (t, d) in opts) { ms.WriteByte(t); ms.WriteByte((byte)(off >> 8)); ms.WriteByte((byte)off); ms.WriteByte((byte)(d.Length >> 8)); ms.WriteByte((byte)d.Length); off += d.Length; }
        ms.WriteByte(0xFF);
        foreach (var (_, d) in opts) ms.Write(d);
        return ms.ToArray();
    }

    bool Login(byte[] d)
    {
        var r = new PayloadReader(d);
        r.I32(); r.U32(); int packet = r.I32(); r.P += 12; r.B(); byte flags2 = r.B(); r.B(); r.B(); r.P += 8;
        string Str(int idx) { int o = BitConverter.ToUInt16(d, 36 + idx * 4), n = BitConverter.ToUInt16(d, 38 + idx * 4); return Encoding.Unicode.GetString(d, o, n * 2); }
        HostName = Str(0); UserName = Str(1);
        int po = BitConverter.ToUInt16(d, 44), pn = BitConverter.ToUInt16(d, 46);
        var pw = new byte[pn * 2];
        for (int i = 0; i < pw.Length; i++) { int b = d[po + i] ^ 0xA5; pw[i] = (byte)(((b & 0x0F) << 4) | (b >> 4)); }
        string password = Encoding.Unicode.GetString(pw);
        AppName = Str(3);
        string db = Str(8);
        int sspi = BitConverter.ToUInt16(d, 80);
        // Logins that set the integrated-security bit, and SSPI logins with no user name, are
        // always refused here, whereas SQL Server accepts Windows authentication when it is
        // configured for it.
        if ((flags2 & 0x80) != 0 || sspi > 0 && UserName.Length == 0)
        {
            SendError(new TsqlError(18452, "Login failed. The login is from an untrusted domain and cannot be used with Windows authentication.", 14), null, 1);
            return false;
        }
        // Only the sa password is checked, and only when --sa-password was given, so any other
        // user name logs in with any password; SQL Server checks the password of every SQL login.
        if (Srv.SaPassword != null && UserName.Equals("sa", StringComparison.OrdinalIgnoreCase) && password != Srv.SaPassword)
        {
            SendError(new TsqlError(18456, $"Login failed for user '{UserName}'.", 14), null, 1);
            return false;
        }
        if (packet >= 512 && packet <= 32767) PacketSize = packet;
        LoginDb = string.IsNullOrEmpty(db) ? "master" : db;
        var entry = Srv.Find(LoginDb);
        if (entry == null)
        {
            SendError(new TsqlError(4060, $"Cannot open database \"{LoginDb}\" requested by the login. The login failed.", 11), null, 1);
            SendError(new TsqlError(18456, $"Login failed for user '{UserName}'.", 14), null, 1);
            return false;
        }
        Open(entry);
        W.EnvChange(1, Db.Name, "master");
        W.Message(false, 5701, 2, 0, $"Changed database context to '{Db.Name}'.", Srv.ServerName, "", 1);
        W.EnvChange(2, "us_english", "");
        W.Message(false, 5703, 1, 0, "Changed language setting to us_english.", Srv.ServerName, "", 1);
        W.EnvChangeBin(7, Tds.CollationBytes, null);
        W.LoginAck("Microsoft SQL Server", 11, 0, 2100);
        W.EnvChange(4, PacketSize.ToString(), "4096");
        Log?.Invoke($"login {UserName} from {HostName} ({AppName}) to {Db.Name}");
        return true;
    }

    void Open(DbEntry e)
    {
        try { if (TranCount > 0) RollbackAll(); } catch { }
        Conn?.Dispose();
        attached.Clear(); TempIdentity.Clear();
        Db = e; dbGen = e.Generation;
        Conn = Srv.Open(e, I.Extra);
    }

    /// <summary>Reopens the connection when the database was dropped, renamed or restored meanwhile.</summary>
    void CheckDb()
    {
        if (Db == null) return;
        var cur = Srv.FindById(Db.Id);
        if (cur == Db && Db.Generation == dbGen) return;
        var old = Db.Name;
        Open(cur ?? Srv.Get("master"));
        if (!string.Equals(old, Db.Name, StringComparison.OrdinalIgnoreCase)) W.EnvChange(1, Db.Name, old);
    }

    public void Reopen(string name)
    {
        var e = Srv.Get(name);
        var old = Db.Name;
        Open(e);
        W.EnvChange(1, Db.Name, old);
    }

    void Reset()
    {
        RollbackAll(false);
        NoCount = FmtOnly = BrowseMode = XactAbort = false; RowCountLimit = 0; IdentityInsert = null; prepared.Clear(); savepoints.Clear();
        Open(Srv.Find(LoginDb) ?? Srv.Get("master"));
        W.EnvChangeBin(18, null, null);
    }

    public void Use(string name)
    {
        var e = Srv.Get(name);
        var old = Db.Name;
        Open(e);
        W.EnvChange(1, Db.Name, old);
        SendInfo(5701, $"Changed database context to '{Db.Name}'.", null);
    }

    public string AttachDb(string name)
    {
        var e = Srv.Get(name);
        var alias = "db_" + e.Name;
        if (attached.Add(alias))
        {
            using var c = Conn.CreateCommand();
            c.CommandText = $"ATTACH DATABASE $f AS {Gen.Q(alias)}";
            c.Parameters.AddWithValue("$f", Srv.Full(e.File));
            c.ExecuteNonQuery();
        }
        return alias;
    }

    // ---------------- output ----------------

    public void SendError(TsqlError e, string proc, int line)
    {
        W.Message(true, e.Number, e.State, e.Class, e.Message, Srv.ServerName, proc ?? "", line);
        errorFlag = anyError = true;
        Log?.Invoke($"Msg {e.Number}, Level {e.Class}: {e.Message}");
    }

    public void SendInfo(int number, string msg, string proc)
    {
        W.Message(false, number, 1, 0, msg, Srv.ServerName, proc ?? "", 1);
        Log?.Invoke(msg);
    }

    public void Done(ushort cmd, long count, bool withCount)
    {
        if (Capture.Count > 0) return;
        bool inProc = ProcDepth > 0;
        if (inProc && NoCount && cmd != Tds.CMD_SELECT && !errorFlag) return;
        ushort st = Tds.DONE_MORE;
        if (withCount && !NoCount) st |= Tds.DONE_COUNT;
        if (errorFlag) st |= Tds.DONE_ERROR;
        if (TranCount > 0) st |= Tds.DONE_INXACT;
        errorFlag = false;
        if (!inProc) lastDone = W.Length;
        W.Done(inProc ? (byte)0xFF : (byte)0xFD, st, cmd, count);
    }

    public void ReturnStatus(int v) => W.ReturnStatus(v);

    public void DoneProc()
    {
        ushort st = (ushort)(Tds.DONE_MORE | (errorFlag ? Tds.DONE_ERROR : 0) | (TranCount > 0 ? Tds.DONE_INXACT : 0));
        errorFlag = false;
        lastDone = W.Length;
        W.Done(0xFE, st, Tds.CMD_EXEC, 0);
    }

    public void SendRows(Interp.Rows r)
    {
        if (Capture.Count > 0) { Capture.Peek().AddRange(r.Data); return; }
        var net = new List<object[]>(r.Data.Count);
        if (!FmtOnly)
            foreach (var row in r.Data)
            {
                var v = new object[row.Length];
                for (int i = 0; i < row.Length; i++) { v[i] = Conv.ToNet(row[i], r.Cols[i].Type); if (v[i] == null) r.Cols[i].Nullable = true; }
                net.Add(v);
            }
        if (ScriptMode) { Log?.Invoke(string.Join("\t", r.Cols.Select(c => c.Name + ":" + c.Type))); foreach (var row in net) Log?.Invoke(string.Join("\t", row.Select(x => Conv.Text(Conv.Store(x)) ?? "NULL"))); }
        W.ColMetadata(r.Cols);
        if (BrowseMode) W.BrowseInfo(r.Cols);
        foreach (var v in net) W.Row(r.Cols, v);
    }

    // ---------------- requests ----------------

    void Batch(byte[] d)
    {
        var r = new PayloadReader(d);
        r.AllHeaders();
        var text = Encoding.Unicode.GetString(d, r.P, d.Length - r.P);
        Log?.Invoke("batch: " + (text.Length > 300 ? text.Substring(0, 300) + "..." : text));
        ProcDepth = 0;
        I.RunText(text, new Frame());
    }

    static readonly string[] procIds = { null, "sp_cursor", "sp_cursoropen", "sp_cursorprepare", "sp_cursorexecute", "sp_cursorprepexec", "sp_cursorunprepare",
        "sp_cursorfetch", "sp_cursoroption", "sp_cursorclose", "sp_executesql", "sp_prepare", "sp_execute", "sp_prepexec", "sp_prepexecrpc", "sp_unprepare" };

    void Rpc(byte[] d)
    {
        var r = new PayloadReader(d);
        r.AllHeaders();
        while (r.More)
        {
            string name;
            int nl = r.U16();
            if (nl == 0xFFFF) { int id = r.U16(); name = id < procIds.Length ? procIds[id] : "proc#" + id; }
            else name = Conv.BaseName(r.Uni(nl));
            r.U16();
            var ps = new List<RpcParam>();
            while (r.More && r.D[r.P] != 0xFF && r.D[r.P] != 0xFE)
            {
                var p = new RpcParam { Name = r.BVar() };
                byte st = r.B(); p.Output = (st & 1) != 0; p.DefaultValue = (st & 2) != 0;
                (p.Type, p.Value) = r.TypedValue();
                ps.Add(p);
            }
            bool more = r.More;
            if (more) r.B();
            Log?.Invoke($"rpc: {name}({string.Join(", ", ps.Select(p => p.Name + "=" + Conv.Text(Conv.Store(p.Value))))})");
            errorFlag = false;
            int rv = 0; List<Arg> args = null;
            ProcDepth = 1;
            try
            {
                (rv, args) = RunRpc(name, ps);
            }
            catch (AbortBatch) { }
            catch (Exception ex)
            {
                var e = I.Map(ex); LastError = e.Number;
                SendError(e, name, 1);
            }
            finally { ProcDepth = 0; }
            W.ReturnStatus(rv);
            if (args != null)
                for (int i = 0; i < ps.Count; i++)
                    if (ps[i].Output && i < args.Count)
                    {
                        var t = args[i].OutType ?? ps[i].Type;
                        W.ReturnValue(i, ps[i].Name, t, Conv.ToNet(args[i].OutType != null ? args[i].OutValue : Conv.ToStore(args[i].Value, t), t));
                    }
            ushort status = (ushort)((more ? Tds.DONE_MORE : 0) | (errorFlag ? Tds.DONE_ERROR : 0) | (TranCount > 0 ? Tds.DONE_INXACT : 0));
            errorFlag = false;
            lastDone = W.Length;
            W.Done(0xFE, status, 0, 0);
            if (attention == 1) break;
        }
    }

    (int, List<Arg>) RunRpc(string name, List<RpcParam> ps)
    {
        var args = ps.Select(p => new Arg { Name = string.IsNullOrEmpty(p.Name) ? null : p.Name, Value = Conv.Store(p.Value), Type = p.Type, Output = p.Output, IsDefault = p.DefaultValue }).ToList();
        var top = new Frame();
        string S(int i) => i < args.Count ? Conv.Text(args[i].Value) : null;
        switch (name)
        {
            case "sp_prepare":
            case "sp_prepexec":
                {
                    int h = prepared.Count == 0 ? 1 : prepared.Keys.Max() + 1;
                    prepared[h] = (S(1), S(2));
                    args[0].OutValue = (long)h; args[0].OutType = SqlType.Int;
                    if (name == "sp_prepare") return (0, args);
                    int rv = SysProcs.ExecuteSql(I, S(2), S(1), args.Skip(3).ToList(), top);
                    return (rv, args);
                }
            case "sp_execute":
                {
                    int h = (int)(long)Conv.ToStore(args[0].Value, SqlType.Int);
                    if (!prepared.TryGetValue(h, out var p)) throw new TsqlError(8179, $"Could not find prepared statement with handle {h}.");
                    var rest = args.Skip(1).ToList();
                    int rv = SysProcs.ExecuteSql(I, p.stmt, p.decl, rest, top);
                    var all = new List<Arg> { args[0] }; all.AddRange(rest);
                    return (rv, all);
                }
            case "sp_unprepare":
                prepared.Remove((int)(long)Conv.ToStore(args[0].Value, SqlType.Int));
                return (0, args);
        }
        // Server cursors fail here with error 40000, while SQL Server implements the sp_cursor
        // procedures.
        if (name.StartsWith("sp_cursor")) throw new TsqlError(40000, "The SQL Server stand-in does not support server cursors.");
        int r = I.CallProc(name, args, top, true);
        return (r, args);
    }

    void TransMgr(byte[] d)
    {
        var r = new PayloadReader(d);
        r.AllHeaders();
        int type = r.U16();
        switch (type)
        {
            case 5: Begin(); break;
            case 7: { r.BVar(); byte fl = r.More ? r.B() : (byte)0; Commit(true); if ((fl & 1) != 0) Begin(); break; }
            case 8: { var n = r.BVar(); byte fl = r.More ? r.B() : (byte)0; Rollback(string.IsNullOrEmpty(n) ? null : n); if ((fl & 1) != 0) Begin(); break; }
            case 9: Save(r.BVar()); break;
            // Request types other than begin, commit, rollback and save are the ones SQL Server
            // uses for distributed transactions; here they always fail with 8509.
            default: throw new TsqlError(8509, "Distributed transactions are not supported by the SQL Server stand-in.");
        }
        lastDone = W.Length;
        W.Done(0xFD, 0, 0, 0);
    }

    // ---------------- transactions ----------------

    static byte[] Desc(long v) => BitConverter.GetBytes(v);

    void Sql(string s) { using var c = Conn.CreateCommand(); c.CommandText = s; c.ExecuteNonQuery(); }

    public void Begin()
    {
        if (TranCount == 0)
        {
            Sql("BEGIN");
            tranDesc = ++tranSeq + ((long)Spid << 32);
            W.EnvChangeBin(8, Desc(tranDesc), null);
        }
        TranCount++;
    }

    public void Commit(bool all = false)
    {
        if (TranCount == 0) throw new TsqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        TranCount = all ? 0 : TranCount - 1;
        if (TranCount == 0)
        {
            Sql("COMMIT");
            savepoints.Clear();
            W.EnvChangeBin(9, null, Desc(tranDesc));
        }
    }

    public void Rollback(string name)
    {
        if (TranCount == 0) throw new TsqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        if (name != null && savepoints.Contains(name, StringComparer.OrdinalIgnoreCase))
        {
            Sql("ROLLBACK TO " + Gen.Q(name.ToLowerInvariant()));
            return;
        }
        RollbackAll();
    }

    public void RollbackAll(bool env = true)
    {
        if (TranCount == 0) return;
        TranCount = 0; savepoints.Clear();
        try { Sql("ROLLBACK"); } catch (SqliteException) { }
        if (env) W.EnvChangeBin(10, null, Desc(tranDesc));
    }

    public void Save(string name)
    {
        if (TranCount == 0) throw new TsqlError(628, "Cannot issue SAVE TRANSACTION when there is no active transaction.");
        Sql("SAVEPOINT " + Gen.Q(name.ToLowerInvariant()));
        savepoints.Add(name);
    }

    /// <summary>Runs a script without a client (the --script start form): errors and messages go to the console.</summary>
    public static int RunScript(Server srv, string db, string file, string text = null)
    {
        var s = new Session(srv, Stream.Null) { ScriptMode = true };
        int errors = 0;
        s.Log = m => { if (m.StartsWith("Msg ")) errors++; if (!m.StartsWith("batch:")) Console.Error.WriteLine(m); };
        s.Open(srv.Find(db) ?? srv.Create(db, db + "_data", db + "_log"));
        s.I.RunText(text ?? File.ReadAllText(file), new Frame());
        if (s.TranCount > 0) s.Commit(true);
        s.Conn.Dispose();
        return errors;
    }
}
