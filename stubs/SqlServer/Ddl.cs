// Stand-in for Microsoft SQL Server: data definition (tables, procedures, views, indexes, databases, backup and restore).
using System.Text;
using Microsoft.SqlServer.TransactSql.ScriptDom;

namespace SqlServerStandIn;

public static class Ddl
{
    sealed class ColDef { public string Name, Decl, Default, Collate, Check; public bool NotNull, Identity; }
    sealed class Model { public string Name; public List<ColDef> Cols = new(); public List<string> Pk = new(); public List<List<string>> Uniques = new(); public List<string> Checks = new(); public SqlType IdentityType; public long Seed = 1, Incr = 1; }

    static string Q(string s) => Gen.Q(s);
    static string Now => Conv.DateText(DateTime.Now);

    public static void Exec(Interp I, TSqlStatement st, Frame f)
    {
        switch (st)
        {
            case CreateTableStatement ct: CreateTable(I, ct, f); break;
            case AlterTableAddTableElementStatement at: AddElements(I, at, f); break;
            case AlterTableAlterColumnStatement ac: AlterColumn(I, ac, f); break;
            case AlterTableDropTableElementStatement ad: DropElements(I, ad, f); break;
            // These ALTER TABLE forms are accepted and do nothing here. SQL Server would enable or
            // disable constraints and triggers, or apply table options.
            case AlterTableConstraintModificationStatement: case AlterTableSetStatement: case AlterTableTriggerModificationStatement: break;
            case DropTableStatement dt: DropObjects(I, dt, "U", f); break;
            case DropViewStatement dv: DropObjects(I, dv, "V", f); break;
            case DropProcedureStatement dp: DropObjects(I, dp, "P", f); break;
            case TruncateTableStatement tt:
                {
                    var ti = I.Table(tt.TableName) ?? throw new TsqlError(4701, $"Cannot find the object \"{tt.TableName.BaseIdentifier.Value}\" because it does not exist or you do not have permissions.");
                    var g = new Gen(I, f);
                    I.NonQuery("DELETE FROM " + g.Obj(tt.TableName));
                    if (ti.IdentityCol != null) I.NonQuery($"DELETE FROM \"{ti.Schema}\".sqlite_sequence WHERE name = $t", new() { ["$t"] = ti.Name });
                    break;
                }
            case ProcedureStatementBody pb: SaveProc(I, pb); break;
            case ViewStatementBody vb: SaveView(I, vb, f); break;
            case CreateIndexStatement ci:
                {
                    var ti = I.Table(ci.OnName) ?? throw new TsqlError(1088, $"Cannot find the object \"{ci.OnName.BaseIdentifier.Value}\" because it does not exist or you do not have permissions.");
                    var g = new Gen(I, f);
                    string on = g.Obj(ci.OnName), schema = on.StartsWith("temp.") ? "temp." : "";
                    I.NonQuery("CREATE " + (ci.Unique ? "UNIQUE " : "") + "INDEX " + schema + Q(ti.Name + "__" + ci.Name.Value) + " ON " + Q(ti.Name) + " ("
                        + string.Join(", ", ci.Columns.Select(c => Q(c.Column.MultiPartIdentifier.Identifiers[^1].Value) + (c.SortOrder == SortOrder.Descending ? " DESC" : ""))) + ")");
                    break;
                }
            case DropIndexStatement di:
                foreach (var c in di.DropIndexClauses)
                {
                    string tbl, idx;
                    if (c is DropIndexClause d) { tbl = d.Object.BaseIdentifier.Value; idx = d.Index.Value; }
                    else if (c is BackwardsCompatibleDropIndexClause b) { tbl = b.Index.BaseIdentifier.Value; idx = b.Index.ChildIdentifier.Value; }
                    else continue;
                    I.NonQuery("DROP INDEX " + (di.IsIfExists ? "IF EXISTS " : "") + Q(tbl + "__" + idx));
                }
                break;
            case CreateDatabaseStatement cd:
                {
                    string ld = null, ll = null;
                    var primary = cd.FileGroups.SelectMany(g => g.FileDeclarations).FirstOrDefault();
                    ld = primary?.Options.OfType<NameFileDeclarationOption>().FirstOrDefault()?.LogicalFileName?.Value;
                    ll = cd.LogOn?.FirstOrDefault()?.Options.OfType<NameFileDeclarationOption>().FirstOrDefault()?.LogicalFileName?.Value;
                    var name = cd.DatabaseName.Value;
                    // Only the logical names of the first data file and first log file are kept.
                    // Sizes, other files and filegroups are ignored, while SQL Server creates
                    // every declared file with its settings.
                    I.S.Srv.Create(name, ld ?? name, ll ?? name + "_log");
                    break;
                }
            case DropDatabaseStatement dd:
                foreach (var d in dd.Databases)
                {
                    if (I.S.Srv.Find(d.Value) == null)
                    {
                        if (dd.IsIfExists) continue;
                        throw new TsqlError(3701, $"Cannot drop the database '{d.Value}', because it does not exist or you do not have permission.");
                    }
                    if (d.Value.Equals(I.S.DbName, StringComparison.OrdinalIgnoreCase))
                        throw new TsqlError(3702, $"Cannot drop database \"{d.Value}\" because it is currently in use.");
                    I.S.Srv.Drop(d.Value);
                }
                break;
            case AlterDatabaseModifyNameStatement mn:
                {
                    string old = mn.UseCurrent ? I.S.DbName : mn.DatabaseName.Value, nw = mn.NewDatabaseName.Value;
                    I.S.Srv.Rename(old, nw);
                    SetDbInfo(I, nw, "name", nw);
                    if (old.Equals(I.S.DbName, StringComparison.OrdinalIgnoreCase)) I.S.Reopen(nw);
                    I.S.SendInfo(5021, $"The database name '{nw}' has been set.", null);
                    break;
                }
            case AlterDatabaseModifyFileStatement mf:
                {
                    var db = mf.UseCurrent ? I.S.DbName : mf.DatabaseName.Value;
                    var opts = mf.FileDeclaration.Options.OfType<NameFileDeclarationOption>().ToList();
                    var oldN = opts.FirstOrDefault(o => !o.IsNewName)?.LogicalFileName?.Value;
                    var newN = opts.FirstOrDefault(o => o.IsNewName)?.LogicalFileName?.Value;
                    if (oldN != null && newN != null)
                    {
                        var info = I.S.Srv.FileInfo(I.S.Srv.Full(I.S.Srv.Get(db).File));
                        string key = oldN.Equals(info.GetValueOrDefault("logical_log"), StringComparison.OrdinalIgnoreCase) ? "logical_log"
                            : oldN.Equals(info.GetValueOrDefault("logical_data"), StringComparison.OrdinalIgnoreCase) ? "logical_data"
                            : throw new TsqlError(5041, $"MODIFY FILE failed. File '{oldN}' does not exist.");
                        SetDbInfo(I, db, key, newN);
                        I.S.SendInfo(5021, $"The file name '{newN}' has been set.", null);
                    }
                    break;
                }
            // Any other ALTER DATABASE form, such as SET options, is accepted without effect here.
            // SQL Server applies the requested change.
            case AlterDatabaseStatement: break;
            case BackupDatabaseStatement bd:
                {
                    var db = Name(I, bd.DatabaseName, f);
                    // Only the first backup device is written. SQL Server stripes the backup
                    // across all listed devices.
                    var dev = bd.Devices.FirstOrDefault() ?? throw new TsqlError(3206, "No entry in sysdevices for backup device. Update sysdevices and rerun statement.");
                    var path = Conv.Text(I.Eval(dev.PhysicalDevice, f));
                    I.S.Srv.Backup(db, path);
                    I.S.SendInfo(3014, $"BACKUP DATABASE successfully processed for database '{db}'.", null);
                    break;
                }
            // BACKUP LOG is accepted and does nothing, sending no message. SQL Server writes a log
            // backup, or fails when the database has no log chain.
            case BackupTransactionLogStatement: break;
            case RestoreStatement rs: Restore(I, rs, f); break;
            default:
                throw new TsqlError(40000, $"The SQL Server stand-in does not support {st.GetType().Name.Replace("Statement", "")} (line {st.StartLine}).");
        }
        I.S.Done(0, 0, false);
    }

    static string Name(Interp I, IdentifierOrValueExpression n, Frame f) => n.Identifier?.Value ?? Conv.Text(I.Eval(n.ValueExpression, f));

    static void SetDbInfo(Interp I, string db, string key, string value)
    {
        using var c = new Microsoft.Data.Sqlite.SqliteConnection($"Data Source={I.S.Srv.Full(I.S.Srv.Get(db).File)};Pooling=False");
        c.Open();
        Server.EnsureCatalog(c);
        Server.Exec(c, "INSERT OR REPLACE INTO __tsql_dbinfo VALUES ($k, $v)", ("$k", key), ("$v", value));
    }

    // ---------------- backup / restore ----------------

    static void Restore(Interp I, RestoreStatement rs, Frame f)
    {
        var dev = rs.Devices.FirstOrDefault() ?? throw new TsqlError(3206, "No entry in sysdevices for backup device.");
        var shown = Conv.Text(I.Eval(dev.PhysicalDevice, f));
        var path = I.S.Srv.MapPath(shown);
        if (!File.Exists(path)) throw new TsqlError(3201, $"Cannot open backup device '{shown}'. Operating system error 2(The system cannot find the file specified.).");
        I.S.Srv.CheckBackup(path, shown);
        var info = I.S.Srv.FileInfo(path);
        string bname = info.GetValueOrDefault("name") ?? Path.GetFileNameWithoutExtension(path);
        switch (rs.Kind)
        {
            case RestoreStatementKind.FileListOnly:
                {
                    var r = new Interp.Rows();
                    foreach (var (n, t) in new[] { ("LogicalName", SqlType.SysName), ("PhysicalName", new SqlType(TK.NVarChar, 260)), ("Type", new SqlType(TK.Char, 1)), ("FileGroupName", SqlType.SysName), ("Size", new SqlType(TK.Decimal, 0, 20, 0)), ("MaxSize", new SqlType(TK.Decimal, 0, 20, 0)), ("FileId", SqlType.BigInt) })
                        r.Cols.Add(new Col { Name = n, Type = t });
                    long size = new FileInfo(path).Length;
                    // Only seven columns are returned, and the physical names are built from the
                    // backup name. The data size is the whole backup file's length, the log size
                    // is zero and MaxSize is fixed. SQL Server reports more columns and the file
                    // sizes stored in the backup.
                    r.Data.Add(new object[] { info.GetValueOrDefault("logical_data") ?? bname, bname + ".mdf", "D", "PRIMARY", (double)size, 35184372080640.0, 1L });
                    r.Data.Add(new object[] { info.GetValueOrDefault("logical_log") ?? bname + "_log", bname + ".ldf", "L", null, 0.0, 2199023255552.0, 2L });
                    I.S.SendRows(r);
                    return;
                }
            case RestoreStatementKind.HeaderOnly:
                {
                    var r = new Interp.Rows();
                    foreach (var (n, t) in new[] { ("BackupName", SqlType.SysName), ("BackupType", new SqlType(TK.SmallInt)), ("ServerName", SqlType.SysName), ("DatabaseName", SqlType.SysName), ("DatabaseVersion", SqlType.Int), ("BackupStartDate", SqlType.DateTime), ("BackupFinishDate", SqlType.DateTime), ("BackupSize", new SqlType(TK.Decimal, 0, 20, 0)) })
                        r.Cols.Add(new Col { Name = n, Type = t });
                    var t0 = File.GetLastWriteTime(path);
                    // BackupType and DatabaseVersion are fixed, BackupName is null, and both dates
                    // are the backup file's last write time. SQL Server reads these from the
                    // backup header and returns many more columns.
                    r.Data.Add(new object[] { null, 1L, I.S.Srv.ServerName, bname, 706L, Conv.DateText(t0), Conv.DateText(t0), (double)new FileInfo(path).Length });
                    I.S.SendRows(r);
                    return;
                }
            case RestoreStatementKind.VerifyOnly:
                I.S.SendInfo(3262, "The backup set on file 1 is valid.", null);
                return;
            case RestoreStatementKind.Database:
                {
                    var db = Name(I, rs.DatabaseName, f);
                    bool replace = rs.Options.Any(o => o.OptionKind == RestoreOptionKind.Replace);
                    var existing = I.S.Srv.Find(db);
                    if (existing != null && !replace && !db.Equals(bname, StringComparison.OrdinalIgnoreCase))
                        throw new TsqlError(3154, $"The backup set holds a backup of a database other than the existing '{db}' database.");
                    if (db.Equals(I.S.DbName, StringComparison.OrdinalIgnoreCase))
                        throw new TsqlError(3101, "Exclusive access could not be obtained because the database is in use.");
                    // MOVE names the backup's logical files (those RESTORE FILELISTONLY lists); the data file goes where its MOVE says
                    string ldata = info.GetValueOrDefault("logical_data") ?? bname, llog = info.GetValueOrDefault("logical_log") ?? bname + "_log", dataPath = null;
                    foreach (var mv in rs.Options.OfType<MoveRestoreOption>())
                    {
                        var ln = Conv.Text(I.Eval(mv.LogicalFileName, f));
                        // A MOVE for the log file is accepted but ignored, so only the data file
                        // is relocated. SQL Server moves each file named in MOVE.
                        if (ln.Equals(ldata, StringComparison.OrdinalIgnoreCase)) dataPath = Conv.Text(I.Eval(mv.OSFileName, f));
                        else if (!ln.Equals(llog, StringComparison.OrdinalIgnoreCase))
                            throw new TsqlError(3234, $"Logical file '{ln}' is not part of database '{db}'. Use RESTORE FILELISTONLY to list the logical file names.");
                    }
                    I.S.Srv.Restore(db, shown, replace, dataPath);
                    SetDbInfo(I, db, "name", db);
                    I.S.SendInfo(3014, $"RESTORE DATABASE successfully processed for database '{db}'.", null);
                    return;
                }
        }
        throw new TsqlError(40000, "The SQL Server stand-in does not support this RESTORE form.");
    }

    // ---------------- procedures and views ----------------

    public static void Register(Interp I, string name, string type, string definition, string idCol = null, SqlType idType = null, long seed = 1, long incr = 1)
    {
        I.NonQuery("INSERT INTO main.__tsql_objects(name, type, created, modified, definition, identity_col, identity_type, identity_seed, identity_incr) VALUES ($n, $t, $d, $d, $def, $ic, $it, $s, $i)",
            new() { ["$n"] = name, ["$t"] = type, ["$d"] = Now, ["$def"] = definition, ["$ic"] = idCol, ["$it"] = idType?.ToString(), ["$s"] = seed, ["$i"] = incr });
    }

    static string ObjType(Interp I, string name)
    {
        using var c = I.Cmd("SELECT type FROM main.__tsql_objects WHERE name = $n", new() { ["$n"] = name });
        return c.ExecuteScalar() as string;
    }

    static string Text(TSqlFragment f) =>
        string.Concat(f.ScriptTokenStream.Skip(f.FirstTokenIndex).Take(f.LastTokenIndex - f.FirstTokenIndex + 1).Select(t => t.Text));

    static void SaveProc(Interp I, ProcedureStatementBody pb)
    {
        var name = pb.ProcedureReference.Name.BaseIdentifier.Value;
        // Temporary procedures are rejected here, whereas SQL Server creates them in tempdb.
        if (name.StartsWith("#")) throw new TsqlError(40000, "The SQL Server stand-in does not support temporary procedures.");
        var type = ObjType(I, name);
        foreach (var p in pb.Parameters) SqlType.FromRef(p.DataType);
        if (pb is CreateProcedureStatement && type != null) throw new TsqlError(2714, $"There is already an object named '{name}' in the database.");
        if (pb is AlterProcedureStatement && type != "P") throw new TsqlError(208, $"Invalid object name '{name}'.");
        var text = Text(pb);
        if (type == null) Register(I, name, "P", text);
        else I.NonQuery("UPDATE main.__tsql_objects SET definition = $def, modified = $d WHERE name = $n", new() { ["$def"] = text, ["$d"] = Now, ["$n"] = name });
        I.NonQuery("DELETE FROM main.__tsql_params WHERE proc = $n", new() { ["$n"] = name });
        int i = 1;
        foreach (var p in pb.Parameters)
            I.NonQuery("INSERT INTO main.__tsql_params VALUES ($p, $o, $n, $t, $out, $def)", new()
            {
                ["$p"] = name, ["$o"] = i++, ["$n"] = p.VariableName.Value, ["$t"] = SqlType.FromRef(p.DataType).ToString(),
                ["$out"] = p.Modifier == ParameterModifier.Output ? 1 : 0, ["$def"] = p.Value != null ? 1 : 0
            });
    }

    static void SaveView(Interp I, ViewStatementBody vb, Frame f)
    {
        var name = vb.SchemaObjectName.BaseIdentifier.Value;
        var type = ObjType(I, name);
        if (vb is CreateViewStatement && type != null) throw new TsqlError(2714, $"There is already an object named '{name}' in the database.");
        if (vb is AlterViewStatement && type != "V") throw new TsqlError(208, $"Invalid object name '{name}'.");
        var g = new Gen(I, f);
        var q = g.Query(vb.SelectStatement.QueryExpression);
        if (g.P.Count > 0) throw new TsqlError(4508, "Views or functions are not allowed on temporary tables or variables.");
        var cols = vb.Columns.Count > 0 ? " (" + string.Join(", ", vb.Columns.Select(c => Q(c.Value))) + ")" : "";
        if (type != null) { I.NonQuery("DROP VIEW " + Q(name)); I.NonQuery("DELETE FROM main.__tsql_objects WHERE name = $n", new() { ["$n"] = name }); }
        I.NonQuery("CREATE VIEW " + Q(name) + cols + " AS " + q);
        Register(I, name, "V", Text(vb));
    }

    static void DropObjects(Interp I, DropObjectsStatement d, string type, Frame f)
    {
        foreach (var o in d.Objects)
        {
            var name = o.BaseIdentifier.Value;
            string what = type == "U" ? "table" : type == "V" ? "view" : "procedure";
            if (name.StartsWith("#"))
            {
                if (I.TableInfo("temp", name) == null) { if (d.IsIfExists) continue; throw new TsqlError(3701, $"Cannot drop the table '{name}', because it does not exist or you do not have permission."); }
                I.NonQuery("DROP TABLE temp." + Q(name));
                I.S.TempIdentity.Remove(name);
                continue;
            }
            var g = new Gen(I, f);
            var ot = ObjType(I, name);
            if (ot != type)
            {
                if (d.IsIfExists) continue;
                throw new TsqlError(3701, $"Cannot drop the {what} '{name}', because it does not exist or you do not have permission.", 11);
            }
            if (type == "U") I.NonQuery("DROP TABLE " + g.Obj(o));
            else if (type == "V") I.NonQuery("DROP VIEW " + g.Obj(o));
            else I.NonQuery("DELETE FROM main.__tsql_params WHERE proc = $n", new() { ["$n"] = name });
            I.NonQuery("DELETE FROM main.__tsql_objects WHERE name = $n", new() { ["$n"] = name });
        }
    }

    // ---------------- tables ----------------

    static string DefaultSql(Interp I, Frame f, ScalarExpression e, SqlType t)
    {
        while (e is ParenthesisExpression pe) e = pe.Expression;
        if (e is NullLiteral) return "NULL";
        if (e is Literal || e is UnaryExpression { Expression: Literal })
        {
            // a constant default is stored converted, as SQLite needs constants in ALTER TABLE ADD COLUMN
            var v = Conv.ToStore(I.Eval(e is UnaryExpression ? e : e, f), t);
            return v switch { null => "NULL", string s => Gen.Lit(s), byte[] b => "X'" + Convert.ToHexString(b) + "'", double d => d.ToString("R", Conv.Inv), _ => Conv.Text(v) };
        }
        var g = new Gen(I, f);
        var x = g.Expr(e);
        if (g.P.Count > 0) throw new TsqlError(128, "Variables are not allowed in this context. Only constants, constant expressions, or variables are allowed here.");
        return "(" + Gen.Wrap(new ColumnInfo { Type = t }, x) + ")";
    }

    static ColDef ColumnDef(Interp I, Frame f, ColumnDefinition cd, Model m)
    {
        var c = new ColDef { Name = cd.ColumnIdentifier.Value };
        SqlType t = null;
        // A computed column gets no type and is always VIRTUAL, so PERSISTED has no effect here.
        // SQL Server stores persisted computed columns.
        if (cd.ComputedColumnExpression != null) c.Decl = "";
        else { t = SqlType.FromRef(cd.DataType); c.Decl = t.Decl; }
        if (cd.IdentityOptions != null)
        {
            c.Identity = true; m.IdentityType = t;
            if (cd.IdentityOptions.IdentitySeed != null) m.Seed = (long)Conv.ToStore(I.Eval(cd.IdentityOptions.IdentitySeed, f), SqlType.BigInt);
            if (cd.IdentityOptions.IdentityIncrement != null) m.Incr = (long)Conv.ToStore(I.Eval(cd.IdentityOptions.IdentityIncrement, f), SqlType.BigInt);
        }
        foreach (var k in cd.Constraints)
            switch (k)
            {
                case NullableConstraintDefinition nc: c.NotNull = !nc.Nullable; break;
                case UniqueConstraintDefinition uc:
                    if (uc.IsPrimaryKey) { m.Pk = new List<string> { c.Name }; c.NotNull = true; }
                    else m.Uniques.Add(new List<string> { c.Name });
                    break;
                case DefaultConstraintDefinition dc: c.Default = DefaultSql(I, f, dc.Expression, t); break;
                case CheckConstraintDefinition ck: m.Checks.Add(new Gen(I, f).Bool(ck.CheckCondition)); break;
            }
        if (cd.DefaultConstraint != null) c.Default = DefaultSql(I, f, cd.DefaultConstraint.Expression, t);
        // Only "_CS" in the collation name chooses binary comparison, and other collation parts
        // such as accent sensitivity are ignored. SQL Server applies the full collation.
        if (t != null && t.IsString) c.Collate = cd.Collation != null && cd.Collation.Value.Contains("_CS", StringComparison.OrdinalIgnoreCase) ? "BINARY" : "NOCASE";
        if (cd.ComputedColumnExpression != null) c.Check = "GENERATED ALWAYS AS (" + new Gen(I, f).Expr(cd.ComputedColumnExpression) + ") VIRTUAL";
        return c;
    }

    static void TableConstraint(Interp I, Frame f, ConstraintDefinition k, Model m)
    {
        // Foreign key constraints fall through this switch and are dropped silently, and so are
        // column-level ones in ColumnDef. SQL Server enforces them.
        switch (k)
        {
            case UniqueConstraintDefinition uc:
                var cols = uc.Columns.Select(c => c.Column.MultiPartIdentifier.Identifiers[^1].Value).ToList();
                if (uc.IsPrimaryKey) { m.Pk = cols; foreach (var c in m.Cols.Where(c => cols.Contains(c.Name, StringComparer.OrdinalIgnoreCase))) c.NotNull = true; }
                else m.Uniques.Add(cols);
                break;
            case CheckConstraintDefinition ck: m.Checks.Add(new Gen(I, f).Bool(ck.CheckCondition)); break;
            case DefaultConstraintDefinition dc when dc.Column != null:
                var col = m.Cols.FirstOrDefault(c => c.Name.Equals(dc.Column.Value, StringComparison.OrdinalIgnoreCase)) ?? throw new TsqlError(1752, $"Column '{dc.Column.Value}' in table '{m.Name}' is invalid for creating a default constraint.");
                col.Default = DefaultSql(I, f, dc.Expression, SqlType.Parse(col.Decl));
                break;
        }
    }

    static string CreateSql(Model m, string target)
    {
        var parts = new List<string>();
        string idCol = m.Cols.FirstOrDefault(c => c.Identity)?.Name;
        foreach (var c in m.Cols)
        {
            var sb = new StringBuilder(Q(c.Name));
            // An identity column becomes the SQLite row key here. A primary key declared on other
            // columns is then kept only as a UNIQUE constraint (see below), while SQL Server keeps
            // identity and primary key independent.
            if (c.Identity) sb.Append(" INTEGER PRIMARY KEY AUTOINCREMENT");
            else
            {
                if (c.Decl.Length > 0) sb.Append(' ').Append(c.Decl);
                if (c.NotNull) sb.Append(" NOT NULL");
                if (c.Default != null) sb.Append(" DEFAULT ").Append(c.Default);
                if (c.Collate != null) sb.Append(" COLLATE ").Append(c.Collate);
                if (c.Check != null) sb.Append(' ').Append(c.Check);
            }
            parts.Add(sb.ToString());
        }
        if (m.Pk.Count > 0)
        {
            if (idCol != null) { if (!(m.Pk.Count == 1 && m.Pk[0].Equals(idCol, StringComparison.OrdinalIgnoreCase))) parts.Add("UNIQUE (" + string.Join(", ", m.Pk.Select(Q)) + ")"); }
            else parts.Add("PRIMARY KEY (" + string.Join(", ", m.Pk.Select(Q)) + ")");
        }
        foreach (var u in m.Uniques) parts.Add("UNIQUE (" + string.Join(", ", u.Select(Q)) + ")");
        foreach (var ck in m.Checks) parts.Add("CHECK " + ck);
        return "CREATE TABLE " + target + " (" + string.Join(", ", parts) + ")";
    }

    static void CreateTable(Interp I, CreateTableStatement ct, Frame f)
    {
        if (ct.SelectStatement != null || ct.Definition == null) throw new TsqlError(40000, "The SQL Server stand-in does not support CREATE TABLE AS SELECT.");
        var name = ct.SchemaObjectName.BaseIdentifier.Value;
        bool temp = name.StartsWith("#");
        if (I.Table(ct.SchemaObjectName) != null || (!temp && ObjType(I, name) != null))
            throw new TsqlError(2714, $"There is already an object named '{name}' in the database.");
        var m = new Model { Name = name };
        foreach (var cd in ct.Definition.ColumnDefinitions) m.Cols.Add(ColumnDef(I, f, cd, m));
        foreach (var k in ct.Definition.TableConstraints) TableConstraint(I, f, k, m);
        if (m.Cols.Count(c => c.Identity) > 1) throw new TsqlError(2744, $"Multiple identity columns specified for table '{name}'. Only one identity column per table is allowed.");
        var g = new Gen(I, f);
        I.NonQuery(CreateSql(m, g.Obj(ct.SchemaObjectName)));
        var idc = m.Cols.FirstOrDefault(c => c.Identity);
        if (idc != null) I.NonQuery($"INSERT INTO {(temp ? "temp" : "main")}.sqlite_sequence(name, seq) VALUES ($n, $s)", new() { ["$n"] = name, ["$s"] = m.Seed - 1 });
        if (temp) { if (idc != null) I.S.TempIdentity[name] = (idc.Name, m.IdentityType); }
        else Register(I, name, "U", null, idc?.Name, m.IdentityType, m.Seed, m.Incr);
    }

    /// <summary>The model of an existing table read back from SQLite and the catalog.</summary>
    static Model Read(Interp I, TableInfo ti)
    {
        var m = new Model { Name = ti.Name };
        foreach (var c in ti.Cols.OrderBy(c => ti.Cols.IndexOf(c)))
            m.Cols.Add(new ColDef { Name = c.Name, Decl = c.Identity ? ti.IdentityType?.Decl ?? "bigint" : c.Decl, NotNull = c.NotNull, Default = c.Default, Identity = c.Identity, Collate = SqlType.Parse(c.Decl)?.IsString == true ? "NOCASE" : null });
        m.IdentityType = ti.IdentityType;
        m.Pk = ti.Cols.Where(c => c.Pk > 0).OrderBy(c => c.Pk).Select(c => c.Name).ToList();
        using (var cmd = I.Cmd($"SELECT name FROM pragma_index_list($t, $s) WHERE origin IN ('u', 'pk')", new() { ["$t"] = ti.Name, ["$s"] = ti.Schema }))
        using (var r = cmd.ExecuteReader())
        {
            var idx = new List<string>(); while (r.Read()) idx.Add(r.GetString(0));
            r.Close();
            foreach (var ix in idx)
            {
                using var c2 = I.Cmd("SELECT name FROM pragma_index_info($i, $s) ORDER BY seqno", new() { ["$i"] = ix, ["$s"] = ti.Schema });
                using var r2 = c2.ExecuteReader();
                var cols = new List<string>(); while (r2.Read()) cols.Add(r2.GetString(0));
                if (!cols.SequenceEqual(m.Pk, StringComparer.OrdinalIgnoreCase)) m.Uniques.Add(cols);
            }
        }
        return m;
    }

    /// <summary>Recreates a table with a changed definition and copies its rows (SQLite cannot alter columns in place).</summary>
    static void Rebuild(Interp I, TableInfo ti, Model m, Func<ColDef, string> source)
    {
        string s = Q(ti.Schema) + ".", tmp = "__rebuild_" + ti.Name;
        var idx = new List<string>();
        using (var c = I.Cmd($"SELECT sql FROM {s}sqlite_master WHERE type = 'index' AND tbl_name = $t AND sql IS NOT NULL", new() { ["$t"] = ti.Name }))
        using (var r = c.ExecuteReader()) while (r.Read()) idx.Add(r.GetString(0));
        object seq;
        using (var c = I.Cmd($"SELECT seq FROM {s}sqlite_sequence WHERE name = $t", new() { ["$t"] = ti.Name })) seq = c.ExecuteScalar();
        bool own = I.S.TranCount == 0;
        I.NonQuery(own ? "BEGIN" : "SAVEPOINT __rebuild");
        try
        {
            I.NonQuery(CreateSql(m, s + Q(tmp)));
            var keep = m.Cols.Where(c => source(c) != null && !(c.Check ?? "").StartsWith("GENERATED")).ToList();
            I.NonQuery($"INSERT INTO {s}{Q(tmp)} ({string.Join(", ", keep.Select(c => Q(c.Name)))}) SELECT {string.Join(", ", keep.Select(source))} FROM {s}{Q(ti.Name)}");
            I.NonQuery($"DROP TABLE {s}{Q(ti.Name)}");
            I.NonQuery($"ALTER TABLE {s}{Q(tmp)} RENAME TO {Q(ti.Name)}");
            foreach (var x in idx) try { I.NonQuery(x); } catch (Microsoft.Data.Sqlite.SqliteException) { }
            if (seq is long sq) I.NonQuery($"DELETE FROM {s}sqlite_sequence WHERE name = $t; INSERT INTO {s}sqlite_sequence(name, seq) VALUES ($t, $q)", new() { ["$t"] = ti.Name, ["$q"] = sq });
            I.NonQuery(own ? "COMMIT" : "RELEASE __rebuild");
        }
        catch
        {
            I.NonQuery(own ? "ROLLBACK" : "ROLLBACK TO __rebuild");
            if (!own) I.NonQuery("RELEASE __rebuild");
            throw;
        }
    }

    static TableInfo MustTable(Interp I, AlterTableStatement at) =>
        I.Table(at.SchemaObjectName) ?? throw new TsqlError(4902, $"Cannot find the object \"{at.SchemaObjectName.BaseIdentifier.Value}\" because it does not exist or you do not have permissions.");

    static void AddElements(Interp I, AlterTableAddTableElementStatement at, Frame f)
    {
        var ti = MustTable(I, at);
        var target = new Gen(I, f).Obj(at.SchemaObjectName);
        foreach (var cd in at.Definition.ColumnDefinitions)
        {
            if (ti.Col(cd.ColumnIdentifier.Value) != null)
                throw new TsqlError(2705, $"Column names in each table must be unique. Column name '{cd.ColumnIdentifier.Value}' in table '{ti.Name}' is specified more than once.");
            var m = Read(I, ti);
            var c = ColumnDef(I, f, cd, m);
            bool empty; using (var cmd = I.Cmd("SELECT NOT EXISTS (SELECT 1 FROM " + target + ")", null)) empty = (long)cmd.ExecuteScalar() == 1;
            if (c.NotNull && c.Default == null && !c.Identity && !empty)
                throw new TsqlError(4901, $"ALTER TABLE only allows columns to be added that can contain nulls, or have a DEFAULT definition specified, or the column being added is an identity or timestamp column, or alternatively if none of the previous conditions are satisfied the table must be empty to allow addition of this column. Column '{c.Name}' cannot be added to non-empty table '{ti.Name}' because it does not satisfy these conditions.");
            if (c.Identity || m.Pk.Contains(c.Name) || m.Uniques.Any(u => u.Contains(c.Name)) || (c.NotNull && c.Default == null) || (c.Default != null && c.Default.StartsWith("(")))
            {
                if (c.Identity) m.Cols.ForEach(x => x.Identity = false);
                m.Cols.Add(c);
                Rebuild(I, ti, m, x => x == c ? null : Q(x.Name));
                if (c.Default != null && !c.NotNull && !(cd.DefaultConstraint?.WithValues ?? false)) I.NonQuery("UPDATE " + target + " SET " + Q(c.Name) + " = NULL");
                if (c.Identity)
                    I.NonQuery("UPDATE main.__tsql_objects SET identity_col = $c, identity_type = $t, identity_seed = $s, identity_incr = $i WHERE name = $n",
                        new() { ["$c"] = c.Name, ["$t"] = m.IdentityType.ToString(), ["$s"] = m.Seed, ["$i"] = m.Incr, ["$n"] = ti.Name });
            }
            else
            {
                var sb = new StringBuilder("ALTER TABLE " + target + " ADD COLUMN " + Q(c.Name));
                if (c.Decl.Length > 0) sb.Append(' ').Append(c.Decl);
                if (c.NotNull) sb.Append(" NOT NULL");
                if (c.Default != null) sb.Append(" DEFAULT ").Append(c.Default);
                if (c.Collate != null) sb.Append(" COLLATE ").Append(c.Collate);
                if (c.Check != null) sb.Append(' ').Append(c.Check);
                I.NonQuery(sb.ToString());
                if (c.Default != null && !c.NotNull && !(cd.DefaultConstraint?.WithValues ?? false)) I.NonQuery("UPDATE " + target + " SET " + Q(c.Name) + " = NULL");
            }
            ti = I.Table(at.SchemaObjectName);
        }
        foreach (var k in at.Definition.TableConstraints)
        {
            var m = Read(I, ti);
            // Only UNIQUE, PRIMARY KEY and column-bound DEFAULT constraints take effect when
            // added. An added CHECK or FOREIGN KEY is ignored, unlike SQL Server, which enforces
            // it.
            switch (k)
            {
                case UniqueConstraintDefinition uc:
                    {
                        var cols = uc.Columns.Select(c => c.Column.MultiPartIdentifier.Identifiers[^1].Value).ToList();
                        string iname = ti.Name + "__" + (uc.ConstraintIdentifier?.Value ?? (uc.IsPrimaryKey ? "PK" : "UQ_" + string.Join("_", cols)));
                        if (uc.IsPrimaryKey && (m.Pk.Count > 0 && !(ti.IdentityCol != null && m.Pk.Count == 1 && m.Pk[0].Equals(ti.IdentityCol, StringComparison.OrdinalIgnoreCase))))
                            throw new TsqlError(1779, $"Table '{ti.Name}' already has a primary key defined on it.");
                        I.NonQuery("CREATE UNIQUE INDEX " + Q(ti.Schema) + "." + Q(iname) + " ON " + Q(ti.Name) + " (" + string.Join(", ", cols.Select(Q)) + ")");
                        break;
                    }
                case DefaultConstraintDefinition dc when dc.Column != null:
                    {
                        TableConstraint(I, f, k, m);
                        Rebuild(I, ti, m, x => Q(x.Name));
                        break;
                    }
            }
            ti = I.Table(at.SchemaObjectName);
        }
    }

    static void AlterColumn(Interp I, AlterTableAlterColumnStatement ac, Frame f)
    {
        var ti = MustTable(I, ac);
        var col = ti.Col(ac.ColumnIdentifier.Value) ?? throw new TsqlError(4924, $"ALTER TABLE ALTER COLUMN failed because column '{ac.ColumnIdentifier.Value}' does not exist in table '{ti.Name}'.");
        if (ac.DataType == null) return;
        var t = SqlType.FromRef(ac.DataType);
        var m = Read(I, ti);
        var c = m.Cols.First(x => x.Name.Equals(col.Name, StringComparison.OrdinalIgnoreCase));
        if (col.Identity) throw new TsqlError(4928, $"Cannot alter column '{col.Name}' because it is 'IDENTITY'.");
        c.Decl = t.Decl;
        c.Collate = t.IsString ? "NOCASE" : null;
        if (ac.AlterTableAlterColumnOption == AlterTableAlterColumnOption.NoOptionDefined) c.NotNull = false;
        else if (ac.AlterTableAlterColumnOption == AlterTableAlterColumnOption.Null) c.NotNull = false;
        else if (ac.AlterTableAlterColumnOption == AlterTableAlterColumnOption.NotNull) c.NotNull = true;
        if (m.Pk.Contains(c.Name, StringComparer.OrdinalIgnoreCase)) c.NotNull = true;
        Rebuild(I, ti, m, x => x == c ? Gen.Wrap(new ColumnInfo { Type = t }, Q(x.Name)) : Q(x.Name));
    }

    static void DropElements(Interp I, AlterTableDropTableElementStatement ad, Frame f)
    {
        var ti = MustTable(I, ad);
        foreach (var e in ad.AlterTableDropTableElements)
        {
            var name = e.Name.Value;
            if (e.TableElementType == TableElementType.Column)
            {
                var col = ti.Col(name);
                if (col == null) { if (e.IsIfExists) continue; throw new TsqlError(4924, $"ALTER TABLE DROP COLUMN failed because column '{name}' does not exist in table '{ti.Name}'."); }
                var m = Read(I, ti);
                m.Cols.RemoveAll(c => c.Name.Equals(col.Name, StringComparison.OrdinalIgnoreCase));
                m.Pk.RemoveAll(c => c.Equals(col.Name, StringComparison.OrdinalIgnoreCase));
                m.Uniques.RemoveAll(u => u.Contains(col.Name, StringComparer.OrdinalIgnoreCase));
                Rebuild(I, ti, m, x => Q(x.Name));
                if (col.Identity) I.NonQuery("UPDATE main.__tsql_objects SET identity_col = NULL, identity_type = NULL WHERE name = $n", new() { ["$n"] = ti.Name });
                ti = I.Table(ad.SchemaObjectName);
            }
            else I.NonQuery("DROP INDEX IF EXISTS " + Q(ti.Schema) + "." + Q(ti.Name + "__" + name));
        }
    }

    /// <summary>sp_rename for tables and columns.</summary>
    public static void Rename(Interp I, string obj, string newName, string kind)
    {
        var parts = Conv.SplitName(obj);
        if ((kind ?? "").Equals("COLUMN", StringComparison.OrdinalIgnoreCase) || parts.Count >= 2 && I.TableInfo("main", parts[^2]) != null && kind == null && I.TableInfo("main", parts[^1]) == null)
        {
            var ti = I.TableInfo("main", parts[^2]) ?? throw new TsqlError(15248, "Either the parameter @objname is ambiguous or the claimed @objtype (COLUMN) is wrong.", 11);
            var col = ti.Col(parts[^1]) ?? throw new TsqlError(15248, "Either the parameter @objname is ambiguous or the claimed @objtype (COLUMN) is wrong.", 11);
            I.NonQuery($"ALTER TABLE {Q(ti.Name)} RENAME COLUMN {Q(col.Name)} TO {Q(newName)}");
            if (col.Identity) I.NonQuery("UPDATE main.__tsql_objects SET identity_col = $c WHERE name = $n", new() { ["$c"] = newName, ["$n"] = ti.Name });
            return;
        }
        var name = parts[^1];
        var type = ObjType(I, name) ?? throw new TsqlError(15248, "Either the parameter @objname is ambiguous or the claimed @objtype (OBJECT) is wrong.", 11);
        if (type == "U") I.NonQuery($"ALTER TABLE {Q(name)} RENAME TO {Q(newName)}");
        else if (type == "V") throw new TsqlError(40000, "The SQL Server stand-in does not rename views.");
        else I.NonQuery("UPDATE main.__tsql_params SET proc = $nn WHERE proc = $n", new() { ["$nn"] = newName, ["$n"] = name });
        I.NonQuery("UPDATE main.__tsql_objects SET name = $nn, modified = $d WHERE name = $n", new() { ["$nn"] = newName, ["$n"] = name, ["$d"] = Now });
    }
}
