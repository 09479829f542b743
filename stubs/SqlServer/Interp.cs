// Stand-in for Microsoft SQL Server: runs T-SQL batches and stored procedures statement by statement over SQLite.
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

public sealed class Var { public SqlType Type; public object Value; }

/// <summary>Variables and state of one batch or procedure call.</summary>
public sealed class Frame
{
    public readonly Dictionary<string, Var> Vars = new(StringComparer.OrdinalIgnoreCase);
    public string ProcName; public object ScopeIdentity; public TsqlError CatchError; public int ReturnValue; public int Depth, TryDepth;
    public Var TryGet(string name) => Vars.TryGetValue(name, out var v) ? v : null;
    public Var Get(string name, TSqlFragment at = null) => TryGet(name) ?? throw new TsqlError(137, $"Must declare the scalar variable \"{name}\".", 15);
}

/// <summary>An argument of a procedure call (EXEC or RPC).</summary>
public sealed class Arg
{
    public string Name; public object Value; public SqlType Type; public bool Output, IsDefault; public object OutValue; public SqlType OutType; public string TargetVar;
}

sealed class AbortBatch : Exception { }

public sealed class Interp
{
    public readonly Session S;
    enum Flow { Next, Return, Break, Continue }
    static readonly Dictionary<string, ProcedureStatementBodyBase> procCache = new();

    public Interp(Session s) { S = s; }

    // ---------------- parsing ----------------

    static readonly Regex goRx = new(@"^[ \t]*GO[ \t]*(\d*)[ \t]*;?[ \t]*\r?$", RegexOptions.Multiline | RegexOptions.IgnoreCase);

    /// <summary>
    /// SQL Server itself does not accept GO. Client tools such as sqlcmd split scripts on GO lines
    /// and repeat a batch for GO n. This stub does that splitting here, server-side, before
    /// parsing.
    /// </summary>
    public static List<string> SplitGo(string text)
    {
        var r = new List<string>(); int last = 0;
        foreach (Match m in goRx.Matches(text))
        {
            var part = text.Substring(last, m.Index - last);
            int times = m.Groups[1].Value.Length > 0 ? int.Parse(m.Groups[1].Value) : 1;
            for (int i = 0; i < times; i++) r.Add(part);
            last = m.Index + m.Length;
        }
        r.Add(text.Substring(last));
        return r.Where(x => x.Trim().Length > 0).ToList();
    }

    public static TSqlScript Parse(string text, out IList<ParseError> errors)
    {
        var p = new TSql160Parser(true);
        return (TSqlScript)p.Parse(new StringReader(text), out errors);
    }

    static string Text(TSqlFragment f) =>
        string.Concat(f.ScriptTokenStream.Skip(f.FirstTokenIndex).Take(f.LastTokenIndex - f.FirstTokenIndex + 1).Select(t => t.Text));

    /// <summary>Runs SQL text (GO lines split it into batches) in a frame.</summary>
    public void RunText(string text, Frame f)
    {
        foreach (var batch in SplitGo(text))
        {
            var script = Parse(batch, out var errors);
            if (errors.Count > 0)
            {
                // Only the first parse error of a batch is reported, and every parse error gets
                // number 102. SQL Server uses other numbers for some cases, such as 156 for a
                // syntax error near a keyword.
                foreach (var e in errors.Take(1))
                    S.SendError(new TsqlError(102, Regex.Replace(e.Message, @"^Incorrect syntax near (.*)\.$", "Incorrect syntax near '$1'.").Replace("''", "'"), 15), f.ProcName, e.Line);
                continue;
            }
            try
            {
                foreach (var b in script.Batches) ExecList(b.Statements, f);
            }
            catch (AbortBatch) { }
        }
    }

    // ---------------- statements ----------------

    Flow ExecList(IList<TSqlStatement> list, Frame f)
    {
        foreach (var st in list)
        {
            try
            {
                S.CheckCancel();
                var fl = Exec(st, f);
                S.LastError = 0;
                if (fl != Flow.Next) return fl;
            }
            catch (Exception ex) when (ex is not AbortBatch)
            {
                var e = Map(ex);
                S.LastError = e.Number;
                if (f.TryDepth > 0) throw e;
                S.SendError(e, f.ProcName, st.StartLine);
                if (S.XactAbort) { S.RollbackAll(); throw new AbortBatch(); }
            }
        }
        return Flow.Next;
    }

    public TsqlError Map(Exception ex)
    {
        if (ex is TsqlError te) return te;
        if (ex is SqliteException se)
        {
            var msg = se.Message;
            var m = Regex.Match(msg, @"^SQLite Error \d+: '(.*)'\.?$", RegexOptions.Singleline);
            if (m.Success) msg = m.Groups[1].Value;
            if ((m = Regex.Match(msg, @"TSQLERR(\d+)\|(.*)", RegexOptions.Singleline)).Success) return new TsqlError(int.Parse(m.Groups[1].Value), m.Groups[2].Value);
            if ((m = Regex.Match(msg, @"^no such table: (?:\w+\.)?(.*)$")).Success) return new TsqlError(208, $"Invalid object name '{m.Groups[1].Value}'.");
            if ((m = Regex.Match(msg, @"^no such column: (.*)$")).Success) return new TsqlError(207, $"Invalid column name '{m.Groups[1].Value.Split('.').Last()}'.");
            // Every SQLite UNIQUE failure is reported as error 2627 on a constraint named PK_ plus
            // the table name. SQL Server names the real constraint and reports unique-index
            // violations as 2601.
            if ((m = Regex.Match(msg, @"^UNIQUE constraint failed: (\w+)\.")).Success)
                return new TsqlError(2627, $"Violation of PRIMARY KEY constraint 'PK_{m.Groups[1].Value}'. Cannot insert duplicate key in object 'dbo.{m.Groups[1].Value}'.", 14);
            if ((m = Regex.Match(msg, @"^NOT NULL constraint failed: (\S+)\.(\S+)$")).Success)
                return new TsqlError(515, $"Cannot insert the value NULL into column '{m.Groups[2].Value}', table '{S.DbName}.dbo.{m.Groups[1].Value}'; column does not allow nulls. INSERT fails.");
            if ((m = Regex.Match(msg, @"^(?:table|view|index) (\S+) already exists")).Success) return new TsqlError(2714, $"There is already an object named '{m.Groups[1].Value.Trim('"')}' in the database.");
            if ((m = Regex.Match(msg, @"^duplicate column name: (.*)$")).Success) return new TsqlError(2705, $"Column names in each table must be unique. Column name '{m.Groups[1].Value}' is specified more than once.");
            if (se.SqliteErrorCode is 5 or 6) return new TsqlError(1222, "Lock request time out period exceeded.");
            if (msg.Contains("interrupted")) return new TsqlError(3621, "The statement has been terminated.");
            return new TsqlError(50000, msg);
        }
        return new TsqlError(50000, ex.Message);
    }

    Flow Exec(TSqlStatement st, Frame f)
    {
        if (S.FmtOnly && st is InsertStatement or UpdateStatement or DeleteStatement or ExecuteStatement) return Flow.Next;
        switch (st)
        {
            case SelectStatement ss: ExecSelect(ss, f); return Flow.Next;
            case InsertStatement ins: ExecInsert(ins.InsertSpecification, f); return Flow.Next;
            case UpdateStatement up:
                {
                    var g = new Gen(this, f);
                    var sql = g.Update(up.UpdateSpecification, out _);
                    DataChange(sql, g, Tds.CMD_UPDATE);
                    return Flow.Next;
                }
            case DeleteStatement del:
                {
                    var g = new Gen(this, f);
                    var sql = g.Delete(del.DeleteSpecification, out _);
                    DataChange(sql, g, Tds.CMD_DELETE);
                    return Flow.Next;
                }
            case DeclareVariableStatement dv:
                foreach (var d in dv.Declarations)
                {
                    var t = SqlType.FromRef(d.DataType);
                    f.Vars[d.VariableName.Value] = new Var { Type = t, Value = d.Value == null ? null : Conv.ToStore(Eval(d.Value, f), t) };
                }
                return Flow.Next;
            case SetVariableStatement sv:
                {
                    // A cursor variable assignment always fails with error 40000 here. SQL Server
                    // supports cursors.
                    if (sv.CursorDefinition != null || sv.Expression == null) throw new TsqlError(40000, "The SQL Server stand-in does not support cursors.");
                    var v = f.Get(sv.Variable.Name);
                    AssignVar(v, sv.AssignmentKind, Eval(sv.Expression, f));
                    return Flow.Next;
                }
            case IfStatement ifs:
                if (EvalBool(ifs.Predicate, f)) return Exec1(ifs.ThenStatement, f);
                return ifs.ElseStatement != null ? Exec1(ifs.ElseStatement, f) : Flow.Next;
            case WhileStatement ws:
                {
                    int guard = 0;
                    while (EvalBool(ws.Predicate, f))
                    {
                        // A WHILE loop stops with an error after ten million passes. SQL Server
                        // sets no such limit.
                        if (++guard > 10_000_000) throw new TsqlError(50000, "WHILE loop ran too long.");
                        var fl = Exec1(ws.Statement, f);
                        if (fl == Flow.Break) break;
                        if (fl == Flow.Return) return fl;
                    }
                    return Flow.Next;
                }
            case BeginEndBlockStatement be: return ExecList(be.StatementList.Statements, f);
            case BreakStatement: return Flow.Break;
            case ContinueStatement: return Flow.Continue;
            case ReturnStatement rs:
                if (rs.Expression != null) f.ReturnValue = (int)(long)Conv.ToStore(Eval(rs.Expression, f), SqlType.Int);
                return Flow.Return;
            case TryCatchStatement tc:
                {
                    TsqlError caught = null; Flow fl;
                    f.TryDepth++;
                    try { fl = ExecList(tc.TryStatements.Statements, f); }
                    catch (TsqlError e) { caught = e; fl = Flow.Next; }
                    finally { f.TryDepth--; }
                    if (caught == null) return fl;
                    var prev = f.CatchError; f.CatchError = caught;
                    try { return ExecList(tc.CatchStatements.Statements, f); } finally { f.CatchError = prev; }
                }
            case ExecuteStatement es: ExecExecute(es, f); return Flow.Next;
            case PrintStatement ps: S.SendInfo(0, Conv.Text(Eval(ps.Expression, f)) ?? "", f.ProcName); return Flow.Next;
            case RaiseErrorStatement re:
                {
                    string msg = RaiseMessage(re, f);
                    int sev = (int)(long)Conv.ToStore(Eval(re.SecondParameter, f), SqlType.Int), state = (int)(long)Conv.ToStore(Eval(re.ThirdParameter, f), SqlType.Int);
                    // For a numeric message id, the text becomes "Error" plus the number. SQL
                    // Server looks the id up in sys.messages instead.
                    int num = re.FirstParameter is IntegerLiteral il ? int.Parse(il.Value) : 50000;
                    if (sev <= 10) { S.SendInfo(num, msg, f.ProcName); return Flow.Next; }
                    throw new TsqlError(num, msg, (byte)Math.Min(sev, 25), (byte)state);
                }
            case ThrowStatement th:
                if (th.ErrorNumber == null) throw f.CatchError ?? new TsqlError(10704, "To rethrow an error, a THROW statement must be used inside a CATCH block.");
                throw new TsqlError((int)(long)Conv.ToStore(Eval(th.ErrorNumber, f), SqlType.Int), Conv.Text(Eval(th.Message, f)), 16, (byte)(long)Conv.ToStore(Eval(th.State, f), SqlType.Int));
            case BeginTransactionStatement: S.Begin(); return Flow.Next;
            case CommitTransactionStatement: S.Commit(); return Flow.Next;
            case RollbackTransactionStatement rb: S.Rollback(rb.Name?.Value ?? rb.Name?.Identifier?.Value); return Flow.Next;
            case SaveTransactionStatement sv2: S.Save(sv2.Name?.Value ?? sv2.Name?.Identifier?.Value); return Flow.Next;
            case PredicateSetStatement pss: SetOption(pss); return Flow.Next;
            case SetIdentityInsertStatement sii:
                {
                    var ti = Table(sii.Table) ?? throw new TsqlError(208, $"Invalid object name '{sii.Table.BaseIdentifier.Value}'.");
                    if (ti.IdentityCol == null) throw new TsqlError(8106, $"Table '{ti.Name}' does not have the identity property. Cannot perform SET operation.");
                    // Turning IDENTITY_INSERT on for a second table silently replaces the first,
                    // and OFF clears it whatever table is named. SQL Server raises error 8107 when
                    // another table already has it on.
                    S.IdentityInsert = sii.IsOn ? ti.Name : null;
                    return Flow.Next;
                }
            case SetRowCountStatement src: S.RowCountLimit = (int)(long)Conv.ToStore(Eval(src.NumberRows, f), SqlType.Int); return Flow.Next;
            // These SET statements are accepted and ignored, so isolation level, text size and the
            // like have no effect. SQL Server applies them.
            case SetCommandStatement: case SetTransactionIsolationLevelStatement: case SetOnOffStatement: case SetTextSizeStatement: return Flow.Next;
            case UseStatement us: S.Use(us.DatabaseName.Value); return Flow.Next;
            case DbccStatement db: Dbcc(db, f); return Flow.Next;
            // ALTER LOGIN, CREATE LOGIN and CHECKPOINT succeed without doing anything.
            case AlterLoginStatement: case CreateLoginStatement: case CheckpointStatement: return Flow.Next;
            case LabelStatement: return Flow.Next;
        }
        Ddl.Exec(this, st, f);
        return Flow.Next;
    }

    Flow Exec1(TSqlStatement st, Frame f) => ExecList(new[] { st }, f);

    string RaiseMessage(RaiseErrorStatement re, Frame f)
    {
        var fmt = Conv.Text(Eval(re.FirstParameter, f)) ?? "";
        if (re.FirstParameter is IntegerLiteral) fmt = "Error " + fmt;
        var args = re.OptionalParameters.Select(p => Eval(p, f)).ToList(); int i = 0;
        // Each placeholder is replaced by the argument's plain text, and width, precision, flags
        // and type letter are ignored. SQL Server's RAISERROR applies them.
        return Regex.Replace(fmt, @"%[-+ 0#]*\d*(?:\.\d+)?[diouxXsS]", m => i < args.Count ? Conv.Text(args[i++]) ?? "(null)" : m.Value);
    }

    void SetOption(PredicateSetStatement p)
    {
        // Only these four options are kept. Any other SET option in the same statement, such as
        // ANSI_NULLS, is accepted and has no effect.
        if (p.Options.HasFlag(SetOptions.NoCount)) S.NoCount = p.IsOn;
        if (p.Options.HasFlag(SetOptions.FmtOnly)) S.FmtOnly = p.IsOn;
        if (p.Options.HasFlag(SetOptions.NoBrowsetable)) S.BrowseMode = p.IsOn;
        if (p.Options.HasFlag(SetOptions.XactAbort)) S.XactAbort = p.IsOn;
    }

    void AssignVar(Var v, AssignmentKind k, object val)
    {
        if (k != AssignmentKind.Equals)
        {
            var cur = v.Value;
            // Compound operators other than these four fall to the default arm and act as plain
            // assignment, so %= or &= simply store the right-hand value. SQL Server computes them.
            val = k switch
            {
                AssignmentKind.AddEquals => Conv.Functions["add"](new[] { cur ?? DBNull.Value, val ?? DBNull.Value }),
                AssignmentKind.SubtractEquals => Conv.Functions["sub"](new[] { cur ?? DBNull.Value, val ?? DBNull.Value }),
                AssignmentKind.MultiplyEquals => cur == null || val == null ? null : Conv.ToStore(cur, SqlType.Float) is double a && Conv.ToStore(val, SqlType.Float) is double b ? a * b : null,
                AssignmentKind.DivideEquals => cur == null || val == null ? null : Conv.ToStore(cur, SqlType.Float) is double c && Conv.ToStore(val, SqlType.Float) is double d ? c / d : null,
                _ => val
            };
        }
        v.Value = Conv.ToStore(val, v.Type);
    }

    // ---------------- expressions ----------------

    public object Eval(ScalarExpression e, Frame f)
    {
        switch (e)
        {
            case null: return null;
            case NullLiteral: return null;
            case IntegerLiteral il when long.TryParse(il.Value, out var l): return l;
            case StringLiteral sl: return sl.Value;
            case IdentifierLiteral idl: return idl.Value;
            case VariableReference vr: return f.Get(vr.Name).Value;
            case ParenthesisExpression pe: return Eval(pe.Expression, f);
        }
        var g = new Gen(this, f);
        var sql = "SELECT " + g.Expr(e);
        return Scalar(sql, g);
    }

    public bool EvalBool(BooleanExpression b, Frame f)
    {
        var g = new Gen(this, f);
        var sql = "SELECT CASE WHEN " + g.Bool(b) + " THEN 1 ELSE 0 END";
        return Scalar(sql, g) is long l && l == 1;
    }

    object Scalar(string sql, Gen g)
    {
        if (g.DbList) S.Srv.FillDatabaseList(S.Conn);
        using var cmd = Cmd(sql, g.P);
        var v = cmd.ExecuteScalar();
        return v is DBNull ? null : v;
    }

    public SqliteCommand Cmd(string sql, Dictionary<string, object> ps)
    {
        var cmd = S.Conn.CreateCommand();
        cmd.CommandText = sql;
        cmd.CommandTimeout = 30;
        if (ps != null) foreach (var kv in ps) cmd.Parameters.AddWithValue(kv.Key, kv.Value ?? DBNull.Value);
        S.Running = cmd;
        return cmd;
    }

    public int NonQuery(string sql, Dictionary<string, object> ps = null)
    {
        using var cmd = Cmd(sql, ps);
        return cmd.ExecuteNonQuery();
    }

    public object Global(string name, Frame f) => name.ToUpperInvariant() switch
    {
        "@@ROWCOUNT" => (long)S.RowCount,
        "@@IDENTITY" => S.Identity,
        "@@ERROR" => (long)S.LastError,
        "@@TRANCOUNT" => (long)S.TranCount,
        "@@FETCH_STATUS" => -1L,
        "@@VERSION" => "Microsoft SQL Server 2012 - 11.0.2100.60 (X64) (SQL Server stand-in on SQLite " + SqliteVersion() + ")",
        "@@SERVERNAME" => S.Srv.ServerName + (S.Srv.Instances.Count > 0 ? "\\" + S.Srv.Instances[0] : ""),
        "@@SERVICENAME" => S.Srv.Instances.Count > 0 ? S.Srv.Instances[0] : "MSSQLSERVER",
        "@@SPID" => (long)S.Spid,
        "@@LANGUAGE" => "us_english",
        "@@DATEFIRST" => 7L,
        "@@NESTLEVEL" => (long)f.Depth,
        "@@MAX_PRECISION" => 38L,
        "@@TEXTSIZE" => 2147483647L,
        "@@LOCK_TIMEOUT" => -1L,
        "@@OPTIONS" => 5496L,
        "@@PROCID" => 0L,
        _ => throw new TsqlError(137, $"Must declare the scalar variable \"{name}\".", 15)
    };

    string SqliteVersion() { using var c = Cmd("SELECT sqlite_version()", null); return (string)c.ExecuteScalar(); }

    /// <summary>SERVERPROPERTY and friends, called from SQL through tsql_x.</summary>
    public object Extra(string fn, object[] a)
    {
        string A(int i) => i < a.Length ? Conv.Text(a[i] is DBNull ? null : a[i]) : null;
        switch (fn)
        {
            case "SERVERPROPERTY":
                // Properties return fixed values rather than the running server's values. An
                // unknown property gives null, as in SQL Server.
                return (A(0) ?? "").ToLowerInvariant() switch
                {
                    "productversion" => "11.0.2100.60", "productlevel" => "RTM", "edition" => "Express Edition (64-bit)", "engineedition" => 4L,
                    "machinename" => S.Srv.ServerName, "servername" => Global("@@SERVERNAME", new Frame()), "instancename" => S.Srv.Instances.FirstOrDefault(),
                    "collation" => "SQL_Latin1_General_CP1_CI_AS", "isintegratedsecurityonly" => 0L, "isclustered" => 0L, "processid" => (long)Environment.ProcessId,
                    _ => null
                };
            case "DATABASEPROPERTYEX":
                {
                    var d = S.Srv.Find(A(0));
                    if (d == null) return null;
                    // Any database that exists reports fixed values such as ONLINE and FULL,
                    // whatever its real state.
                    return (A(1) ?? "").ToLowerInvariant() switch { "status" => "ONLINE", "collation" => "SQL_Latin1_General_CP1_CI_AS", "recovery" => "FULL", "useraccess" => "MULTI_USER", "updateability" => "READ_WRITE", _ => null };
                }
            // This returns 1 whenever the database exists. SQL Server also checks whether the
            // current user may access it.
            case "HAS_DBACCESS": return S.Srv.Find(A(0)) != null ? 1L : 0L;
        }
        // Any other function name gives null.
        return null;
    }

    // ---------------- tables ----------------

    public TableInfo Table(SchemaObjectName o)
    {
        string b = o.BaseIdentifier.Value;
        if (b.StartsWith("#")) return TableInfo("temp", b);
        string db = o.DatabaseIdentifier?.Value;
        if (db != null && !db.Equals(S.DbName, StringComparison.OrdinalIgnoreCase)) return TableInfo(S.AttachDb(db), b);
        return TableInfo("main", b);
    }

    public TableInfo TableInfo(string schema, string name)
    {
        var ti = new TableInfo { Name = name, Schema = schema };
        using (var cmd = Cmd($"SELECT name, type, \"notnull\", dflt_value, pk FROM pragma_table_info($t, $s)", new() { ["$t"] = name, ["$s"] = schema }))
        using (var r = cmd.ExecuteReader())
            while (r.Read())
                ti.Cols.Add(new ColumnInfo { Name = r.GetString(0), Decl = r.IsDBNull(1) ? "" : r.GetString(1), NotNull = r.GetInt64(2) != 0, Default = r.IsDBNull(3) ? null : r.GetString(3), Pk = (int)r.GetInt64(4) });
        if (ti.Cols.Count == 0) return null;
        using (var cmd = Cmd($"SELECT name FROM \"{schema}\".sqlite_master WHERE type IN ('table', 'view') AND name = $t COLLATE NOCASE", new() { ["$t"] = name }))
            ti.Name = cmd.ExecuteScalar() as string ?? name;
        if (schema == "temp") { if (S.TempIdentity.TryGetValue(ti.Name, out var tid)) { ti.IdentityCol = tid.Item1; ti.IdentityType = tid.Item2; } }
        else
        {
            using var cmd = Cmd($"SELECT identity_col, identity_type FROM \"{schema}\".__tsql_objects WHERE name = $t", new() { ["$t"] = name });
            using var r = cmd.ExecuteReader();
            if (r.Read() && !r.IsDBNull(0)) { ti.IdentityCol = r.GetString(0); ti.IdentityType = SqlType.Parse(r.GetString(1)); }
        }
        foreach (var c in ti.Cols)
        {
            c.Identity = ti.IdentityCol != null && c.Name.Equals(ti.IdentityCol, StringComparison.OrdinalIgnoreCase);
            c.Type = c.Identity ? ti.IdentityType : SqlType.Parse(c.Decl);
        }
        return ti;
    }

    // ---------------- SELECT ----------------

    public sealed class Rows { public List<Col> Cols = new(); public List<object[]> Data = new(); }

    /// <summary>Runs a query; columns get T-SQL types from the static hint, the base column's declared type, or the values.</summary>
    public Rows Query(string sql, Gen g)
    {
        if (g.DbList) S.Srv.FillDatabaseList(S.Conn);
        var res = new Rows();
        using var cmd = Cmd(sql, g.P);
        using var r = cmd.ExecuteReader();
        int n = r.FieldCount;
        var schema = r.GetSchemaTable();
        var tables = new Dictionary<string, TableInfo>(StringComparer.OrdinalIgnoreCase);
        var types = new SqlType[n];
        for (int i = 0; i < n; i++)
        {
            var row = schema.Rows[i];
            var c = new Col { Name = r.GetName(i) };
            if (c.Name.StartsWith("__noname")) c.Name = "";
            string bt = row["BaseTableName"] as string, bc = row["BaseColumnName"] as string, bs = row["BaseSchemaName"] as string ?? "main";
            if (!string.IsNullOrEmpty(bt) && !string.IsNullOrEmpty(bc) && !bt.StartsWith("__"))
            {
                var key = bs + "." + bt;
                if (!tables.TryGetValue(key, out var ti)) tables[key] = ti = TableInfo(bs, bt) ?? TableInfo(bs == "temp" ? "main" : "temp", bt);
                var ci = ti?.Col(bc);
                if (ci != null)
                {
                    c.BaseTable = ti.Name; c.BaseColumn = ci.Name; c.Identity = ci.Identity; c.Key = ci.Pk > 0 || ci.Identity; c.Nullable = !ci.NotNull && !ci.Identity && ci.Pk == 0;
                    types[i] = ci.Type;
                }
            }
            else if (!string.IsNullOrEmpty(bt) && !string.IsNullOrEmpty(bc))
            {
                var ti = TableInfo(bs == "temp" ? "temp" : "main", bt);
                types[i] = ti?.Col(bc)?.Type;
                if (types[i]?.Kind == TK.Text) types[i] = SqlType.SysName;
            }
            if (g.Hints != null && g.Hints.Count == n && g.Hints[i] != null) types[i] = g.Hints[i];
            res.Cols.Add(c);
        }
        int limit = S.RowCountLimit > 0 ? S.RowCountLimit : int.MaxValue;
        while (res.Data.Count < limit && r.Read())
        {
            var vals = new object[n];
            for (int i = 0; i < n; i++) { var v = r.GetValue(i); vals[i] = v is DBNull ? null : v; }
            res.Data.Add(vals);
            if ((res.Data.Count & 1023) == 0) S.CheckCancel();
        }
        for (int i = 0; i < n; i++) res.Cols[i].Type = types[i] ?? Conv.Infer(res.Data.Select(x => x[i]));
        return res;
    }

    void ExecSelect(SelectStatement ss, Frame f)
    {
        var g = new Gen(this, f);
        if (ss.Into != null)
        {
            var sqlq = g.Query(ss.QueryExpression);
            bool temp = ss.Into.BaseIdentifier.Value.StartsWith("#");
            if (!temp && Table(ss.Into) != null) throw new TsqlError(2714, $"There is already an object named '{ss.Into.BaseIdentifier.Value}' in the database.");
            NonQuery("CREATE TABLE " + g.Obj(ss.Into) + " AS " + sqlq, g.P);
            if (!temp) Ddl.Register(this, ss.Into.BaseIdentifier.Value, "U", null);
            using var c = Cmd("SELECT count(*) FROM " + g.Obj(ss.Into), null);
            S.RowCount = (int)(long)c.ExecuteScalar();
            S.Done(Tds.CMD_SELECT, S.RowCount, true);
            return;
        }
        var sql = g.Query(ss.QueryExpression);
        var rows = Query(sql, g);
        if (g.Assign.Count > 0)
        {
            if (rows.Data.Count > 0)
            {
                var last = rows.Data[^1];
                for (int i = 0; i < g.Assign.Count; i++) AssignVar(f.Get(g.Assign[i].Var), g.Assign[i].Kind, last[i]);
            }
            S.RowCount = rows.Data.Count;
            S.Done(Tds.CMD_SELECT, rows.Data.Count, true);
            return;
        }
        S.RowCount = rows.Data.Count;
        S.SendRows(rows);
        S.Done(Tds.CMD_SELECT, rows.Data.Count, true);
    }

    // ---------------- INSERT / UPDATE / DELETE ----------------

    void DataChange(string sql, Gen g, ushort cmdType, TableInfo insertInto = null, Frame f = null)
    {
        if (g.DbList) S.Srv.FillDatabaseList(S.Conn);
        int n = NonQuery(sql, g.P);
        S.RowCount = n;
        if (insertInto != null)
        {
            if (insertInto.IdentityCol != null && n > 0)
            {
                using var c = Cmd("SELECT last_insert_rowid()", null);
                S.Identity = (long)c.ExecuteScalar();
                if (f != null) f.ScopeIdentity = S.Identity;
            }
            else if (n > 0) S.Identity = null;
        }
        S.Done(cmdType, n, true);
    }

    void ExecInsert(InsertSpecification s, Frame f)
    {
        var g = new Gen(this, f);
        if (s.InsertSource is ExecuteInsertSource eis)
        {
            var (ti, name) = g.Target(s.Target);
            var cols = g.InsertColumns(s, ti);
            var rows = new List<object[]>();
            S.Capture.Push(rows);
            try { ExecExecute(new ExecuteStatement { ExecuteSpecification = eis.Execute }, f); }
            finally { S.Capture.Pop(); }
            int total = 0;
            foreach (var row in rows)
            {
                if (row.Length != cols.Count) throw new TsqlError(213, "Column name or number of supplied values does not match table definition.");
                var ps = new Dictionary<string, object>();
                var sql = "INSERT INTO " + name + " (" + string.Join(", ", cols.Select(c => Gen.Q(c.Name))) + ") VALUES (" + string.Join(", ", cols.Select((c, i) => { ps["$v" + i] = row[i]; return Gen.Wrap(c, "$v" + i); })) + ")";
                total += NonQuery(sql, ps);
            }
            S.RowCount = total;
            if (ti.IdentityCol != null && total > 0) { using var c = Cmd("SELECT last_insert_rowid()", null); S.Identity = (long)c.ExecuteScalar(); f.ScopeIdentity = S.Identity; }
            S.Done(Tds.CMD_INSERT, total, true);
            return;
        }
        var sqlText = g.Insert(s, out var info);
        DataChange(sqlText, g, Tds.CMD_INSERT, info, f);
    }

    // ---------------- EXEC ----------------

    void ExecExecute(ExecuteStatement es, Frame f)
    {
        var spec = es.ExecuteSpecification;
        if (spec.ExecutableEntity is ExecutableStringList sl)
        {
            var text = string.Concat(sl.Strings.Select(x => Conv.Text(Eval(x, f))));
            RunText(text, new Frame { Depth = f.Depth + 1, ProcName = f.ProcName });
            return;
        }
        if (spec.ExecutableEntity is not ExecutableProcedureReference pr) throw new TsqlError(40000, "The SQL Server stand-in does not support this EXEC form.");
        // Only the last part of the procedure name is used, and the definition is always looked up
        // in main. Schema and database qualifiers are ignored, unlike SQL Server, which resolves
        // them.
        string name = pr.ProcedureReference.ProcedureReference != null ? pr.ProcedureReference.ProcedureReference.Name.BaseIdentifier.Value
            : Conv.Text(f.Get(pr.ProcedureReference.ProcedureVariable.Name).Value);
        var args = new List<Arg>();
        foreach (var p in pr.Parameters)
        {
            var a = new Arg { Name = p.Variable?.Name, Output = p.IsOutput };
            if (p.ParameterValue is DefaultLiteral) a.IsDefault = true;
            else
            {
                a.Value = Eval(p.ParameterValue, f);
                if (p.ParameterValue is VariableReference vr) { a.Type = f.Get(vr.Name).Type; if (p.IsOutput) a.TargetVar = vr.Name; }
            }
            args.Add(a);
        }
        int rv = CallProc(name, args, f, false);
        foreach (var a in args.Where(a => a.TargetVar != null && a.OutType != null)) f.Get(a.TargetVar).Value = Conv.ToStore(a.OutValue, f.Get(a.TargetVar).Type);
        if (spec.Variable != null) f.Get(spec.Variable.Name).Value = Conv.ToStore((long)rv, f.Get(spec.Variable.Name).Type);
        if (f.Depth == 0 && S.Capture.Count == 0) { S.ReturnStatus(rv); S.DoneProc(); }
    }

    /// <summary>Calls a system or stored procedure; output values are left in the args.</summary>
    public int CallProc(string name, List<Arg> args, Frame caller, bool rpc)
    {
        var sys = SysProcs.Call(this, name, args, caller);
        if (sys != null) return sys.Value;
        string def;
        using (var cmd = Cmd("SELECT definition FROM main.__tsql_objects WHERE name = $n AND type = 'P'", new() { ["$n"] = name }))
            def = cmd.ExecuteScalar() as string;
        if (def == null) throw new TsqlError(2812, $"Could not find stored procedure '{name}'.");
        ProcedureStatementBodyBase body;
        lock (procCache)
            if (!procCache.TryGetValue(def, out body))
            {
                var script = Parse(def, out var errors);
                if (errors.Count > 0) throw new TsqlError(102, errors[0].Message);
                body = script.Batches[0].Statements.OfType<ProcedureStatementBodyBase>().First();
                procCache[def] = body;
            }
        return RunBody(name, body.Parameters, body.StatementList?.Statements ?? new List<TSqlStatement>(), args, caller, true);
    }

    /// <summary>Binds args to declared parameters, runs the statements, copies OUTPUT values back.</summary>
    public int RunBody(string name, IList<ProcedureParameter> decl, IList<TSqlStatement> stmts, List<Arg> args, Frame caller, bool isProc)
    {
        var f = new Frame { Depth = caller.Depth + 1, ProcName = isProc ? name : caller.ProcName };
        if (f.Depth > 32) throw new TsqlError(217, "Maximum stored procedure, function, trigger, or view nesting level exceeded (limit 32).");
        var bound = new Dictionary<string, Arg>(StringComparer.OrdinalIgnoreCase);
        int pos = 0;
        foreach (var a in args)
        {
            if (a.Name == null)
            {
                if (pos >= decl.Count) throw new TsqlError(8144, $"Procedure or function {name} has too many arguments specified.");
                bound[decl[pos++].VariableName.Value] = a;
            }
            else
            {
                var n = a.Name.StartsWith("@") ? a.Name : "@" + a.Name;
                if (!decl.Any(d => d.VariableName.Value.Equals(n, StringComparison.OrdinalIgnoreCase)))
                    throw new TsqlError(8145, $"{n} is not a parameter for procedure {name}.");
                bound[n] = a;
            }
        }
        foreach (var d in decl)
        {
            var t = SqlType.FromRef(d.DataType);
            var v = new Var { Type = t };
            if (bound.TryGetValue(d.VariableName.Value, out var a) && !a.IsDefault) v.Value = Conv.ToStore(a.Value, t);
            else if (d.Value != null) v.Value = Conv.ToStore(Eval(d.Value, f), t);
            else if (!(a != null && a.Output && d.Modifier == ParameterModifier.Output))
                throw new TsqlError(201, $"Procedure or function '{name}' expects parameter '{d.VariableName.Value}', which was not supplied.", 16, 4);
            f.Vars[d.VariableName.Value] = v;
        }
        bool noCount = S.NoCount;
        S.ProcDepth++;
        try { ExecList(stmts, f); }
        finally { S.ProcDepth--; if (isProc) S.NoCount = noCount; }
        foreach (var d in decl.Where(d => d.Modifier == ParameterModifier.Output))
            if (bound.TryGetValue(d.VariableName.Value, out var a) && a.Output) { a.OutValue = f.Vars[d.VariableName.Value].Value; a.OutType = f.Vars[d.VariableName.Value].Type; }
        return f.ReturnValue;
    }

    void Dbcc(DbccStatement db, Frame f)
    {
        // Every DBCC command other than CHECKIDENT does nothing and sends no messages.
        if (db.Command != DbccCommand.CheckIdent) return;
        var tname = Conv.BaseName(Conv.Text(Eval(db.Literals[0].Value, f)));
        var ti = TableInfo("main", tname) ?? throw new TsqlError(2501, $"Cannot find a table or object with the name \"{tname}\". Check the system catalog.");
        if (ti.IdentityCol == null) throw new TsqlError(7997, $"'{ti.Name}' does not contain an identity column.");
        bool reseed = db.Literals.Count > 1 && Conv.Text(Eval(db.Literals[1].Value, f))?.Equals("RESEED", StringComparison.OrdinalIgnoreCase) == true
            || db.Literals.Count > 1 && db.Literals[1].Value is ColumnReferenceExpression cr && cr.MultiPartIdentifier.Identifiers[0].Value.Equals("RESEED", StringComparison.OrdinalIgnoreCase);
        using var c = Cmd("SELECT seq FROM sqlite_sequence WHERE name = $t", new() { ["$t"] = ti.Name });
        var cur = c.ExecuteScalar() as long?;
        // Without RESEED and a value, the message reports the stored sequence value as both the
        // current identity value and the current column value. SQL Server reports the column's
        // actual maximum as the second value.
        if (reseed && db.Literals.Count > 2)
        {
            long n = (long)Conv.ToStore(Eval(db.Literals[2].Value, f), SqlType.BigInt);
            NonQuery("DELETE FROM sqlite_sequence WHERE name = $t; INSERT INTO sqlite_sequence(name, seq) VALUES ($t, $n)", new() { ["$t"] = ti.Name, ["$n"] = n });
            S.SendInfo(2559, $"Checking identity information: current identity value '{cur?.ToString() ?? "NULL"}'.", f.ProcName);
        }
        else S.SendInfo(7998, $"Checking identity information: current identity value '{cur?.ToString() ?? "NULL"}', current column value '{cur?.ToString() ?? "NULL"}'.", f.ProcName);
        S.SendInfo(2528, "DBCC execution completed. If DBCC printed error messages, contact your system administrator.", f.ProcName);
    }
}
