// Stand-in for Microsoft SQL Server: the system stored procedures the clients call (sp_executesql, sp_renamedb, sp_attach_db, ...).
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

public static class SysProcs
{
    static readonly Dictionary<string, IList<TSqlStatement>> textCache = new();
    static readonly Dictionary<string, IList<ProcedureParameter>> declCache = new();

    static object Named(List<Arg> args, int pos, string name)
    {
        var a = args.FirstOrDefault(x => x.Name != null && x.Name.TrimStart('@').Equals(name, StringComparison.OrdinalIgnoreCase));
        if (a == null && pos >= 0 && pos < args.Count && args[pos].Name == null) a = args[pos];
        return a?.Value;
    }

    static string Str(List<Arg> args, int pos, string name) => Conv.Text(Named(args, pos, name));

    public static IList<TSqlStatement> Statements(string text)
    {
        lock (textCache) if (textCache.TryGetValue(text, out var s)) return s;
        var script = Interp.Parse(text, out var errors);
        if (errors.Count > 0) throw new TsqlError(102, errors[0].Message, 15);
        var list = script.Batches.SelectMany(b => b.Statements).ToList();
        lock (textCache) { if (textCache.Count > 2000) textCache.Clear(); textCache[text] = list; }
        return list;
    }

    /// <summary>Parameter declarations such as "@a int, @b nvarchar(50) OUTPUT".</summary>
    public static IList<ProcedureParameter> Decl(string decl)
    {
        if (string.IsNullOrWhiteSpace(decl)) return new List<ProcedureParameter>();
        lock (declCache) if (declCache.TryGetValue(decl, out var d)) return d;
        var script = Interp.Parse("CREATE PROCEDURE __p " + decl + " AS RETURN", out var errors);
        if (errors.Count > 0) throw new TsqlError(102, errors[0].Message, 15);
        var ps = ((ProcedureStatementBody)script.Batches[0].Statements[0]).Parameters;
        lock (declCache) declCache[decl] = ps;
        return ps;
    }

    /// <summary>Runs a parameterized statement text (sp_executesql and the prepared forms).</summary>
    public static int ExecuteSql(Interp I, string stmt, string decl, List<Arg> rest, Frame caller) =>
        I.RunBody("sp_executesql", Decl(decl), Statements(stmt), rest, caller, false);

    public static int? Call(Interp I, string name, List<Arg> args, Frame caller)
    {
        var srv = I.S.Srv;
        switch (name.ToLowerInvariant())
        {
            case "sp_executesql":
                {
                    static bool Fixed(Arg a) => a.Name != null && a.Name.TrimStart('@').ToLowerInvariant() is "stmt" or "statement" or "params";
                    var stmt = Str(args, 0, "statement") ?? Str(args, 0, "stmt") ?? throw new TsqlError(214, "Procedure expects parameter '@statement' of type 'ntext/nchar/nvarchar'.");
                    var decl = args.FirstOrDefault(a => a.Name != null && a.Name.TrimStart('@').Equals("params", StringComparison.OrdinalIgnoreCase))?.Value
                        ?? (args.Count > 1 && args[1].Name == null ? args[1].Value : null);
                    var rest = args.Where((a, i) => !Fixed(a) && !(a.Name == null && i < 2)).ToList();
                    return ExecuteSql(I, stmt, Conv.Text(decl), rest, caller);
                }
            case "sp_renamedb":
                {
                    string o = Str(args, 0, "dbname"), n = Str(args, 1, "newname");
                    srv.Rename(o, n);
                    if (o.Equals(I.S.DbName, StringComparison.OrdinalIgnoreCase)) I.S.Reopen(n);
                    I.S.SendInfo(5021, $"The database name '{n}' has been set.", null);
                    return 0;
                }
            case "sp_rename":
                Ddl.Rename(I, Str(args, 0, "objname"), Str(args, 1, "newname"), Str(args, 2, "objtype"));
                I.S.SendInfo(15477, "Caution: Changing any part of an object name could break scripts and stored procedures.", null);
                return 0;
            case "sp_detach_db":
                {
                    var db = Str(args, 0, "dbname");
                    if (db.Equals(I.S.DbName, StringComparison.OrdinalIgnoreCase)) throw new TsqlError(3703, $"Cannot detach the database '{db}' because it is currently in use.");
                    srv.Drop(db, false);
                    return 0;
                }
            case "sp_attach_db":
                // Only @filename1 (or the second positional argument) is passed on, and any
                // further file arguments are dropped. SQL Server's sp_attach_db accepts up to 16
                // file names for the data and log files.
                srv.Attach(Str(args, 0, "dbname"), Str(args, 1, "filename1"));
                return 0;
            case "sp_helptext":
                {
                    var n = Conv.BaseName(Str(args, 0, "objname"));
                    using var c = I.Cmd("SELECT definition FROM main.__tsql_objects WHERE name = $n", new() { ["$n"] = n });
                    var def = c.ExecuteScalar() as string ?? throw new TsqlError(15009, $"The object '{n}' does not exist in database '{I.S.DbName}' or is invalid for this operation.");
                    var r = new Interp.Rows();
                    r.Cols.Add(new Col { Name = "Text", Type = new SqlType(TK.NVarChar, 255) });
                    // Each stored line becomes one row as it stands, however long it is. SQL
                    // Server's sp_helptext also breaks lines longer than 255 characters across
                    // several rows.
                    foreach (var line in def.Split('\n')) r.Data.Add(new object[] { line.TrimEnd('\r') + "\r\n" });
                    I.S.SendRows(r); I.S.Done(Tds.CMD_SELECT, r.Data.Count, true);
                    return 0;
                }
            case "sp_databases":
                {
                    var r = new Interp.Rows();
                    r.Cols.Add(new Col { Name = "DATABASE_NAME", Type = SqlType.SysName });
                    r.Cols.Add(new Col { Name = "DATABASE_SIZE", Type = SqlType.Int });
                    r.Cols.Add(new Col { Name = "REMARKS", Type = new SqlType(TK.VarChar, 254) });
                    foreach (var d in srv.All())
                    {
                        var fi = new FileInfo(srv.Full(d.File));
                        r.Data.Add(new object[] { d.Name, fi.Exists ? fi.Length / 1024 : 0L, null });
                    }
                    I.S.SendRows(r); I.S.Done(Tds.CMD_SELECT, r.Data.Count, true);
                    return 0;
                }
            case "sp_tables":
                {
                    var r = new Interp.Rows();
                    // Any arguments are ignored, so every user table and view comes back with
                    // owner dbo. SQL Server's sp_tables filters on @table_name, @table_owner,
                    // @table_qualifier and @table_type, and also lists system tables and views.
                    foreach (var c in new[] { "TABLE_QUALIFIER", "TABLE_OWNER", "TABLE_NAME", "TABLE_TYPE", "REMARKS" }) r.Cols.Add(new Col { Name = c, Type = SqlType.SysName });
                    using var cmd = I.Cmd("SELECT name, type FROM main.__tsql_objects WHERE type IN ('U', 'V') ORDER BY name", null);
                    using var rd = cmd.ExecuteReader();
                    while (rd.Read()) r.Data.Add(new object[] { I.S.DbName, "dbo", rd.GetString(0), rd.GetString(1) == "V" ? "VIEW" : "TABLE", null });
                    I.S.SendRows(r); I.S.Done(Tds.CMD_SELECT, r.Data.Count, true);
                    return 0;
                }
        }
        return null;
    }
}
