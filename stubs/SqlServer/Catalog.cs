// Stand-in for Microsoft SQL Server: the databases of the server (one SQLite file each) and the catalog views of a database.
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

public sealed class DbEntry
{
    public int Id; public string Name; public string File; public string Created; public int Generation;
}

/// <summary>The server: its settings and the list of databases kept in master's __databases table.</summary>
public sealed class Server
{
    public string DataDir, DrivesRoot, SaPassword, ServerName = Environment.MachineName.ToUpperInvariant();
    public int Port = 1433;
    public readonly List<string> Instances = new();
    readonly object lk = new();
    readonly Dictionary<string, DbEntry> dbs = new(StringComparer.OrdinalIgnoreCase);
    int spidSeq = 51;
    public int NextSpid() => Interlocked.Increment(ref spidSeq);

    public Server(string dataDir, string drives)
    {
        DataDir = Path.GetFullPath(dataDir);
        DrivesRoot = drives ?? Environment.GetEnvironmentVariable("WINDRIVES") ?? Path.Combine(DataDir, "drives");
        Directory.CreateDirectory(DataDir);
        Init();
    }

    string MasterFile => Path.Combine(DataDir, "master.mdf");

    SqliteConnection OpenMaster()
    {
        var c = new SqliteConnection($"Data Source={MasterFile};Pooling=False");
        c.Open();
        return c;
    }

    void Init()
    {
        using var c = OpenMaster();
        Exec(c, "CREATE TABLE IF NOT EXISTS __databases(database_id INTEGER PRIMARY KEY, name TEXT NOT NULL UNIQUE COLLATE NOCASE, file TEXT NOT NULL, create_date TEXT NOT NULL)");
        var now = Conv.DateText(DateTime.Now);
        string[] sys = { "master", "tempdb", "model", "msdb" };
        for (int i = 0; i < sys.Length; i++)
            Exec(c, "INSERT OR IGNORE INTO __databases VALUES ($id, $n, $f, $d)", ("$id", i + 1), ("$n", sys[i]), ("$f", sys[i] + ".mdf"), ("$d", now));
        // a tempdb starts empty at each start of the server
        var tf = Path.Combine(DataDir, "tempdb.mdf");
        if (File.Exists(tf)) File.Delete(tf);
        Load(c);
        // database files put into the data folder by hand are taken in, entries whose file is gone are dropped
        foreach (var f in Directory.GetFiles(DataDir, "*.mdf"))
        {
            var n = Path.GetFileNameWithoutExtension(f);
            // SQL Server never takes up a file just because it lies in the data folder. Here any
            // unregistered .mdf becomes a database named after the file, unless that name is taken
            // or another entry already points at the file.
            if (!dbs.Values.Any(d => Full(d.File) == f) && !dbs.ContainsKey(n))
                Exec(c, "INSERT INTO __databases(name, file, create_date) VALUES ($n, $f, $d)", ("$n", n), ("$f", Path.GetFileName(f)), ("$d", now));
        }
        foreach (var d in dbs.Values.Where(d => d.Id > 4 && !File.Exists(Full(d.File))).ToList())
            Exec(c, "DELETE FROM __databases WHERE database_id = $id", ("$id", d.Id));
        Load(c);
    }

    void Load(SqliteConnection c)
    {
        // entries keep their identity across reloads, so sessions notice only real changes (Generation)
        var old = dbs.Values.ToDictionary(v => v.Id);
        dbs.Clear();
        using var cmd = c.CreateCommand();
        cmd.CommandText = "SELECT database_id, name, file, create_date FROM __databases";
        using var r = cmd.ExecuteReader();
        while (r.Read())
        {
            int id = r.GetInt32(0);
            var e = old.TryGetValue(id, out var o) ? o : new DbEntry { Id = id };
            e.Name = r.GetString(1); e.File = r.GetString(2); e.Created = r.GetString(3);
            dbs[e.Name] = e;
        }
    }

    public DbEntry FindById(int id) { lock (lk) return dbs.Values.FirstOrDefault(d => d.Id == id); }

    public static void Exec(SqliteConnection c, string sql, params (string, object)[] ps)
    {
        using var cmd = c.CreateCommand();
        cmd.CommandText = sql;
        foreach (var (n, v) in ps) cmd.Parameters.AddWithValue(n, v ?? DBNull.Value);
        cmd.ExecuteNonQuery();
    }

    public string Full(string file) => Path.IsPathRooted(file) ? file : Path.Combine(DataDir, file);

    public DbEntry Find(string name) { lock (lk) return name != null && dbs.TryGetValue(name, out var d) ? d : null; }
    public List<DbEntry> All() { lock (lk) return dbs.Values.OrderBy(d => d.Id).ToList(); }

    public DbEntry Get(string name) => Find(name) ?? throw new TsqlError(911, $"Database '{name}' does not exist. Make sure that the name is entered correctly.");

    static string FileName(string db) => Regex.Replace(db, @"[\\/:*?""<>|]", "_") + ".mdf";

    /// <summary>Creates an empty database file with its catalog tables and logical file names.</summary>
    public DbEntry Create(string name, string logicalData, string logicalLog)
    {
        lock (lk)
        {
            if (dbs.ContainsKey(name)) throw new TsqlError(1801, $"Database '{name}' already exists. Choose a different database name.");
            var file = FileName(name);
            var full = Full(file);
            // A leftover file with the same name is deleted and replaced, where SQL Server refuses
            // with error 5170 because the file already exists.
            if (File.Exists(full)) File.Delete(full);
            using (var c = new SqliteConnection($"Data Source={full};Pooling=False"))
            {
                c.Open();
                EnsureCatalog(c);
                Exec(c, "INSERT OR REPLACE INTO __tsql_dbinfo VALUES ('logical_data', $a), ('logical_log', $b)", ("$a", logicalData ?? name), ("$b", logicalLog ?? name + "_log"));
            }
            File.WriteAllBytes(Path.ChangeExtension(full, ".ldf"), Array.Empty<byte>());
            Register(name, file);
            return dbs[name];
        }
    }

    void Register(string name, string file)
    {
        using var m = OpenMaster();
        Exec(m, "INSERT INTO __databases(name, file, create_date) VALUES ($n, $f, $d)", ("$n", name), ("$f", file), ("$d", Conv.DateText(DateTime.Now)));
        Load(m);
    }

    void Bump(string name) { if (dbs.TryGetValue(name, out var d)) d.Generation++; }

    public void Drop(string name, bool deleteFile = true)
    {
        lock (lk)
        {
            var d = Get(name);
            if (d.Id <= 4) throw new TsqlError(3708, $"Cannot drop the database '{d.Name}' because it is a system database.");
            d.Generation++;
            using (var m = OpenMaster()) { Exec(m, "DELETE FROM __databases WHERE database_id = $id", ("$id", d.Id)); Load(m); }
            if (deleteFile)
            {
                var full = Full(d.File);
                File.Delete(full);
                File.Delete(Path.ChangeExtension(full, ".ldf"));
            }
        }
    }

    public void Rename(string oldName, string newName)
    {
        lock (lk)
        {
            var d = Get(oldName);
            if (d.Id <= 4) throw new TsqlError(5004, "To use ALTER DATABASE, the database must be in a writable state.");
            if (dbs.ContainsKey(newName) && !newName.Equals(oldName, StringComparison.OrdinalIgnoreCase))
                throw new TsqlError(1801, $"Database '{newName}' already exists. Choose a different database name.");
            d.Generation++;
            string file = d.File;
            var full = Full(file);
            if (!Path.IsPathRooted(file) && Path.GetFileNameWithoutExtension(file).Equals(oldName, StringComparison.OrdinalIgnoreCase) && !File.Exists(Full(FileName(newName))))
            {
                file = FileName(newName);
                File.Move(full, Full(file));
                if (File.Exists(Path.ChangeExtension(full, ".ldf"))) File.Move(Path.ChangeExtension(full, ".ldf"), Path.ChangeExtension(Full(file), ".ldf"));
            }
            using var m = OpenMaster();
            Exec(m, "UPDATE __databases SET name = $n, file = $f WHERE database_id = $id", ("$n", newName), ("$f", file), ("$id", d.Id));
            Load(m);
        }
    }

    /// <summary>BACKUP DATABASE: a consistent copy of the database file at the given path.</summary>
    public void Backup(string name, string winPath)
    {
        var d = Get(name);
        var path = MapPath(winPath);
        Directory.CreateDirectory(Path.GetDirectoryName(path));
        // Each backup overwrites the target file with a plain SQLite copy made by VACUUM INTO. So
        // a file holds one backup set and is no SQL Server media set, and NOINIT cannot append as
        // it does on SQL Server.
        if (File.Exists(path)) File.Delete(path);
        using var c = new SqliteConnection($"Data Source={Full(d.File)};Pooling=False");
        c.Open();
        Exec(c, "VACUUM INTO $p", ("$p", path));
    }

    /// <summary>RESTORE DATABASE: the backup file becomes the database's file (at dataPath when a MOVE names one).</summary>
    public DbEntry Restore(string name, string winPath, bool replace, string dataPath = null)
    {
        var src = MapPath(winPath);
        if (!File.Exists(src)) throw new TsqlError(3201, $"Cannot open backup device '{winPath}'. Operating system error 2(The system cannot find the file specified.).", 16);
        CheckBackup(src, winPath);
        lock (lk)
        {
            var d = Find(name);
            // All four system databases are refused with the master message, although SQL Server
            // restores model and msdb without single-user mode.
            if (d != null && d.Id <= 4) throw new TsqlError(3108, "To restore the master database, the server must be running in single-user mode.");
            string file = d?.File ?? FileName(name);
            if (dataPath != null)
            {
                var p = MapPath(dataPath);
                file = Path.GetDirectoryName(p) == DataDir ? Path.GetFileName(p) : p;
                Directory.CreateDirectory(Path.GetDirectoryName(Full(file)));
            }
            var full = Full(file);
            var tmp = full + ".restoring";
            // The replace argument is never read, so an existing database is overwritten whether
            // or not REPLACE was given. SQL Server can refuse with error 3154 when the backup
            // holds a different database.
            File.Copy(src, tmp, true);
            File.Move(tmp, full, true);
            if (!File.Exists(Path.ChangeExtension(full, ".ldf"))) File.WriteAllBytes(Path.ChangeExtension(full, ".ldf"), Array.Empty<byte>());
            if (d != null && d.File != file)
                using (var m = OpenMaster()) { Exec(m, "UPDATE __databases SET file = $f WHERE database_id = $id", ("$f", file), ("$id", d.Id)); Load(m); }
            if (d != null) { d.Generation++; return d; }
            Register(name, file);
            return dbs[name];
        }
    }

    public void CheckBackup(string path, string shown)
    {
        try
        {
            // Any file that SQLite can open and read its schema from passes, so only SQLite files
            // are accepted; a real SQL Server .bak file fails here with error 3241.
            using var c = new SqliteConnection($"Data Source={path};Mode=ReadOnly;Pooling=False");
            c.Open();
            using var cmd = c.CreateCommand();
            cmd.CommandText = "SELECT count(*) FROM sqlite_master";
            cmd.ExecuteScalar();
        }
        catch (SqliteException)
        {
            throw new TsqlError(3241, $"The media family on device '{shown}' is incorrectly formed. SQL Server cannot process this media family.");
        }
    }

    /// <summary>Reads key/values from __tsql_dbinfo of a database file (for RESTORE FILELISTONLY/HEADERONLY).</summary>
    public Dictionary<string, string> FileInfo(string path)
    {
        var r = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        using var c = new SqliteConnection($"Data Source={path};Mode=ReadOnly;Pooling=False");
        c.Open();
        using var cmd = c.CreateCommand();
        cmd.CommandText = "SELECT key, value FROM __tsql_dbinfo";
        try { using var rd = cmd.ExecuteReader(); while (rd.Read()) r[rd.GetString(0)] = rd.IsDBNull(1) ? null : rd.GetString(1); }
        catch (SqliteException) { }
        return r;
    }

    /// <summary>sp_attach_db: registers a database file found at the given path (or by its name in the data folder).</summary>
    public void Attach(string name, string winPath)
    {
        lock (lk)
        {
            if (dbs.ContainsKey(name)) throw new TsqlError(1801, $"Database '{name}' already exists. Choose a different database name.");
            var p = MapPath(winPath);
            // When the mapped path does not exist, a file of the same name in the data folder is
            // used instead, where SQL Server would report the given path as missing.
            if (!File.Exists(p)) p = Path.Combine(DataDir, Path.GetFileName(winPath.Replace('\\', '/')));
            if (!File.Exists(p)) throw new TsqlError(5120, $"Unable to open the physical file \"{winPath}\". Operating system error 2: \"2(The system cannot find the file specified.)\".");
            CheckBackup(p, winPath);
            string file = Path.GetDirectoryName(p) == DataDir ? Path.GetFileName(p) : p;
            Register(name, file);
        }
    }

    /// <summary>Maps a Windows path (C:\a\b) to this machine: drive letters live under DrivesRoot/&lt;letter&gt;, names are matched without case.
    /// As in stubs/WinPaths, the drive is taken where a component "X:" starts (Mono clients send "/cwd/C:/a/b" for C:\a\b).</summary>
    public string MapPath(string p)
    {
        if (string.IsNullOrEmpty(p)) return p;
        var m = Regex.Match(p, @"^(?:.*?[\\/])??([A-Za-z]):(?:[\\/](.*))?$");
        if (!m.Success) return p.Replace('\\', '/');
        string cur = Path.Combine(DrivesRoot, m.Groups[1].Value.ToLowerInvariant());
        foreach (var part in m.Groups[2].Value.Split('\\', '/', StringSplitOptions.RemoveEmptyEntries))
        {
            var next = Path.Combine(cur, part);
            if (!File.Exists(next) && !Directory.Exists(next) && Directory.Exists(cur))
            {
                var hit = Directory.EnumerateFileSystemEntries(cur).FirstOrDefault(e => Path.GetFileName(e).Equals(part, StringComparison.OrdinalIgnoreCase));
                if (hit != null) next = hit;
            }
            cur = next;
        }
        return cur;
    }

    // ---------------- one database connection ----------------

    public SqliteConnection Open(DbEntry d, Func<string, object[], object> extra)
    {
        var c = new SqliteConnection($"Data Source={Full(d.File)};Pooling=False;Default Timeout=30");
        c.Open();
        // "name" is always an identifier, never a string (SQLITE_DBCONFIG_DQS_DML / _DDL off)
        SQLitePCL.raw.sqlite3_db_config(c.Handle, 1013, 0, out _);
        SQLitePCL.raw.sqlite3_db_config(c.Handle, 1014, 0, out _);
        Conv.Register(c, extra);
        EnsureCatalog(c);
        using var cmd = c.CreateCommand();
        cmd.CommandText = Views.Replace("{db}", d.Name.Replace("'", "''"));
        cmd.ExecuteNonQuery();
        return c;
    }

    public static void EnsureCatalog(SqliteConnection c)
    {
        using var cmd = c.CreateCommand();
        cmd.CommandText = @"
CREATE TABLE IF NOT EXISTS __tsql_objects(object_id INTEGER PRIMARY KEY AUTOINCREMENT, name TEXT NOT NULL UNIQUE COLLATE NOCASE, type TEXT NOT NULL,
  created TEXT, modified TEXT, definition TEXT, identity_col TEXT, identity_type TEXT, identity_seed INTEGER, identity_incr INTEGER);
CREATE TABLE IF NOT EXISTS __tsql_params(proc TEXT COLLATE NOCASE, ordinal INTEGER, name TEXT, type TEXT, is_output INTEGER, has_default INTEGER);
CREATE TABLE IF NOT EXISTS __tsql_dbinfo(key TEXT PRIMARY KEY, value TEXT);
INSERT OR IGNORE INTO sqlite_sequence(name, seq) SELECT '__tsql_objects', 245575000 WHERE NOT EXISTS (SELECT 1 FROM sqlite_sequence WHERE name = '__tsql_objects');";
        cmd.ExecuteNonQuery();
    }

    /// <summary>
    /// Every object is reported in schema dbo (schema_id 1), and sys.schemas lists only dbo.
    /// type_desc is spelled out only for U, P and V, and sys.types lists just these base types, so
    /// other schemas and user types of SQL Server never show.
    /// </summary>
    const string Views = @"
CREATE TEMP TABLE IF NOT EXISTS __sys_databases(name TEXT COLLATE NOCASE, database_id INTEGER, source_database_id INTEGER, owner_sid BLOB, create_date datetime,
  compatibility_level INTEGER, collation_name TEXT, user_access INTEGER, user_access_desc TEXT, is_read_only INTEGER, state INTEGER, state_desc TEXT,
  recovery_model INTEGER, recovery_model_desc TEXT, physical_name TEXT);
CREATE TEMP VIEW IF NOT EXISTS __sysdatabases AS SELECT name, database_id AS dbid, owner_sid AS sid, 0 AS mode, 0 AS status, 0 AS status2, create_date AS crdate,
  create_date AS reserved, 0 AS category, compatibility_level AS cmptlevel, physical_name AS filename, 706 AS version FROM __sys_databases;
CREATE TEMP VIEW IF NOT EXISTS __sys_objects AS SELECT name, object_id, NULL AS principal_id, 1 AS schema_id, 0 AS parent_object_id, type,
  CASE type WHEN 'U' THEN 'USER_TABLE' WHEN 'P' THEN 'SQL_STORED_PROCEDURE' WHEN 'V' THEN 'VIEW' ELSE type END AS type_desc,
  CAST(created AS datetime) AS create_date, CAST(modified AS datetime) AS modify_date, 0 AS is_ms_shipped, 0 AS is_published, 0 AS is_schema_published FROM main.__tsql_objects;
CREATE TEMP VIEW IF NOT EXISTS __sys_tables AS SELECT * FROM __sys_objects WHERE type = 'U';
CREATE TEMP VIEW IF NOT EXISTS __sys_procedures AS SELECT * FROM __sys_objects WHERE type = 'P';
CREATE TEMP VIEW IF NOT EXISTS __sys_views AS SELECT * FROM __sys_objects WHERE type = 'V';
CREATE TEMP VIEW IF NOT EXISTS __sys_all_objects AS SELECT * FROM __sys_objects;
CREATE TEMP VIEW IF NOT EXISTS __sysobjects AS SELECT name, object_id AS id, type AS xtype, 1 AS uid, 0 AS info, 0 AS status, 0 AS base_schema_ver, 0 AS replinfo,
  0 AS parent_obj, created AS crdate, 0 AS ftcatid, 0 AS schema_ver, 0 AS stats_schema_ver, type, 0 AS userstat, 0 AS sysstat, 0 AS indexdel, created AS refdate,
  0 AS version, 0 AS deltrig, 0 AS instrig, 0 AS updtrig, 0 AS seltrig, 0 AS category, 0 AS cache FROM main.__tsql_objects;
CREATE TEMP VIEW IF NOT EXISTS __cols AS SELECT o.object_id, o.name AS table_name, c.cid + 1 AS column_id, c.name AS name,
  CASE WHEN o.identity_col = c.name COLLATE NOCASE THEN o.identity_type ELSE c.type END AS decl, c.""notnull"" AS notnull_, c.dflt_value AS dflt_value,
  CASE WHEN o.identity_col = c.name COLLATE NOCASE THEN 1 ELSE 0 END AS is_identity
  FROM main.__tsql_objects o JOIN pragma_table_info(o.name, 'main') c WHERE o.type IN ('U', 'V');
CREATE TEMP VIEW IF NOT EXISTS __sys_columns AS SELECT object_id, name, column_id, tsql_typeinfo(decl, 'id') AS system_type_id, tsql_typeinfo(decl, 'id') AS user_type_id,
  tsql_typeinfo(decl, 'len') AS max_length, tsql_typeinfo(decl, 'prec') AS precision, tsql_typeinfo(decl, 'scale') AS scale, NULL AS collation_name,
  1 - notnull_ AS is_nullable, 0 AS is_ansi_padded, 0 AS is_rowguidcol, is_identity, 0 AS is_computed, 0 AS default_object_id FROM __cols;
CREATE TEMP VIEW IF NOT EXISTS __syscolumns AS SELECT name, object_id AS id, tsql_typeinfo(decl, 'id') AS xtype, 0 AS typestat, tsql_typeinfo(decl, 'id') AS xusertype,
  tsql_typeinfo(decl, 'len') AS length, tsql_typeinfo(decl, 'prec') AS xprec, tsql_typeinfo(decl, 'scale') AS xscale, column_id AS colid, column_id AS colorder,
  CASE is_identity WHEN 1 THEN 128 ELSE 0 END AS status, tsql_typeinfo(decl, 'id') AS type, 0 AS cdefault, 0 AS domain, 1 - notnull_ AS isnullable,
  tsql_typeinfo(decl, 'prec') AS prec, tsql_typeinfo(decl, 'scale') AS scale, 0 AS iscomputed FROM __cols;
CREATE TEMP VIEW IF NOT EXISTS __is_tables AS SELECT '{db}' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME,
  CASE type WHEN 'V' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM main.__tsql_objects WHERE type IN ('U', 'V');
CREATE TEMP VIEW IF NOT EXISTS __is_columns AS SELECT '{db}' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, table_name AS TABLE_NAME, name AS COLUMN_NAME,
  column_id AS ORDINAL_POSITION, dflt_value AS COLUMN_DEFAULT, CASE notnull_ WHEN 1 THEN 'NO' ELSE 'YES' END AS IS_NULLABLE, tsql_typeinfo(decl, 'name') AS DATA_TYPE,
  tsql_typeinfo(decl, 'charlen') AS CHARACTER_MAXIMUM_LENGTH, tsql_typeinfo(decl, 'charlen') AS CHARACTER_OCTET_LENGTH,
  CASE WHEN tsql_typeinfo(decl, 'prec') > 0 THEN tsql_typeinfo(decl, 'prec') END AS NUMERIC_PRECISION,
  CASE WHEN tsql_typeinfo(decl, 'prec') > 0 THEN tsql_typeinfo(decl, 'scale') END AS NUMERIC_SCALE, NULL AS DATETIME_PRECISION,
  NULL AS CHARACTER_SET_NAME, NULL AS COLLATION_NAME FROM __cols;
CREATE TEMP VIEW IF NOT EXISTS __is_routines AS SELECT '{db}' AS SPECIFIC_CATALOG, 'dbo' AS SPECIFIC_SCHEMA, name AS SPECIFIC_NAME, '{db}' AS ROUTINE_CATALOG,
  'dbo' AS ROUTINE_SCHEMA, name AS ROUTINE_NAME, 'PROCEDURE' AS ROUTINE_TYPE, definition AS ROUTINE_DEFINITION, created AS CREATED, modified AS LAST_ALTERED
  FROM main.__tsql_objects WHERE type = 'P';
CREATE TEMP VIEW IF NOT EXISTS __is_parameters AS SELECT '{db}' AS SPECIFIC_CATALOG, 'dbo' AS SPECIFIC_SCHEMA, proc AS SPECIFIC_NAME, ordinal AS ORDINAL_POSITION,
  CASE is_output WHEN 1 THEN 'INOUT' ELSE 'IN' END AS PARAMETER_MODE, 'NO' AS IS_RESULT, name AS PARAMETER_NAME, tsql_typeinfo(type, 'name') AS DATA_TYPE,
  tsql_typeinfo(type, 'charlen') AS CHARACTER_MAXIMUM_LENGTH FROM main.__tsql_params;
CREATE TEMP VIEW IF NOT EXISTS __sys_parameters AS SELECT o.object_id, p.name, p.ordinal AS parameter_id, tsql_typeinfo(p.type, 'id') AS system_type_id,
  tsql_typeinfo(p.type, 'id') AS user_type_id, tsql_typeinfo(p.type, 'len') AS max_length, tsql_typeinfo(p.type, 'prec') AS precision,
  tsql_typeinfo(p.type, 'scale') AS scale, p.is_output, p.has_default FROM main.__tsql_params p JOIN main.__tsql_objects o ON o.name = p.proc;
CREATE TEMP VIEW IF NOT EXISTS __sys_sql_modules AS SELECT object_id, definition FROM main.__tsql_objects WHERE definition IS NOT NULL;
CREATE TEMP VIEW IF NOT EXISTS __sys_schemas AS SELECT 'dbo' AS name, 1 AS schema_id, 1 AS principal_id;
CREATE TEMP VIEW IF NOT EXISTS __sys_types AS SELECT column1 AS name, column2 AS system_type_id, column2 AS user_type_id FROM (VALUES ('int',56),('bigint',127),('smallint',52),
  ('tinyint',48),('bit',104),('float',62),('real',59),('decimal',106),('numeric',108),('money',60),('char',175),('varchar',167),('nchar',239),('nvarchar',231),
  ('text',35),('ntext',99),('datetime',61),('smalldatetime',58),('date',40),('time',41),('datetime2',42),('uniqueidentifier',36),('binary',173),('varbinary',165),('image',34));
";

    /// <summary>Fills the session's temp copy of the database list before a statement reads it.</summary>
    public void FillDatabaseList(SqliteConnection c)
    {
        using var cmd = c.CreateCommand();
        cmd.CommandText = "DELETE FROM temp.__sys_databases";
        cmd.ExecuteNonQuery();
        // Every database, master and tempdb included, is reported ONLINE, MULTI_USER, FULL
        // recovery and compatibility 110, with one fixed collation and owner sid 0x01. SQL Server
        // reports each database's own settings and keeps tempdb in SIMPLE recovery.
        cmd.CommandText = "INSERT INTO temp.__sys_databases VALUES ($n, $id, NULL, X'01', $d, 110, 'SQL_Latin1_General_CP1_CI_AS', 0, 'MULTI_USER', 0, 0, 'ONLINE', 1, 'FULL', $f)";
        foreach (var d in All())
        {
            cmd.Parameters.Clear();
            cmd.Parameters.AddWithValue("$n", d.Name); cmd.Parameters.AddWithValue("$id", d.Id);
            cmd.Parameters.AddWithValue("$d", d.Created); cmd.Parameters.AddWithValue("$f", Full(d.File));
            cmd.ExecuteNonQuery();
        }
    }
}
