// Stand-in for SQL Server Management Objects (SMO): Server, Database, Backup, Restore and their helpers as telvoDex calls them; each action is sent as T-SQL (BACKUP/RESTORE/DROP DATABASE, sys.databases) to the server named.
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.SqlServer.Management.Common;

namespace Microsoft.SqlServer.Management.Common
{
    /// <summary>Login data of a Server; Windows login (LoginSecure) is the default, as in SMO.</summary>
    public class ServerConnection
    {
        public ServerConnection(string serverInstance) { ServerInstance = serverInstance; }
        public string ServerInstance { get; }
        public bool LoginSecure { get; set; } = true;
        public string Login { get; set; } = "";
        public string Password { get; set; } = "";
        public string DatabaseName { get; set; } = "master";

        /// <summary>A Windows login is presented to the server as the current user's name (Mono's SqlClient has no integrated security).</summary>
        public string ConnectionString
        {
            get
            {
                var b = new SqlConnectionStringBuilder { DataSource = ServerInstance, InitialCatalog = DatabaseName };
                b.UserID = LoginSecure ? Environment.UserName : Login;
                b.Password = LoginSecure ? "" : Password;
                return b.ConnectionString;
            }
        }

        internal void Execute(string sql, SqlInfoMessageEventHandler onInfo = null)
        {
            using (var cn = new SqlConnection(ConnectionString))
            {
                if (onInfo != null) { cn.InfoMessage += onInfo; cn.FireInfoMessageEventOnUserErrors = false; }
                cn.Open();
                using (var cmd = new SqlCommand(sql, cn) { CommandTimeout = 0 }) cmd.ExecuteNonQuery();
            }
        }
    }
}

namespace Microsoft.SqlServer.Management.Smo
{
    public enum DeviceType { LogicalDevice = 0, Tape = 1, File = 2, Pipe = 3, VirtualDevice = 4, Url = 5 }
    public enum BackupActionType { Database = 0, Files = 1, Log = 2 }

    internal static class Sql
    {
        public static string Name(string s) => "[" + s.Replace("]", "]]") + "]";
        public static string Str(string s) => "N'" + s.Replace("'", "''") + "'";
    }

    public class Server
    {
        public Server(string name) { Name = name; ConnectionContext = new ServerConnection(name); }
        public string Name { get; }
        public ServerConnection ConnectionContext { get; }
        public DatabaseCollection Databases => new DatabaseCollection(this);
    }

    /// <summary>The server's databases, read from sys.databases at each look-up.</summary>
    public class DatabaseCollection
    {
        private readonly Server server;
        internal DatabaseCollection(Server server) { this.server = server; }

        /// <summary>Nothing when the server has no database of that name (as SMO).</summary>
        public Database this[string name]
        {
            get
            {
                using (var cn = new SqlConnection(server.ConnectionContext.ConnectionString))
                {
                    cn.Open();
                    using (var cmd = new SqlCommand("SELECT name FROM sys.databases", cn))
                    using (var rd = cmd.ExecuteReader())
                        while (rd.Read())
                            if (string.Equals(rd.GetString(0), name, StringComparison.OrdinalIgnoreCase))
                                return new Database(server, rd.GetString(0));
                }
                return null;
            }
        }
    }

    public class Database
    {
        internal Database(Server parent, string name) { Parent = parent; Name = name; }
        public Server Parent { get; }
        public string Name { get; }
        public void Drop() => Parent.ConnectionContext.Execute("DROP DATABASE " + Sql.Name(Name));
    }

    public class BackupDeviceItem
    {
        public BackupDeviceItem(string name, DeviceType deviceType) { Name = name; DeviceType = deviceType; }
        public string Name { get; }
        public DeviceType DeviceType { get; }
        internal string ToSql()
        {
            // Only file devices become T-SQL here; a logical device, tape, pipe, virtual device or
            // URL throws NotSupportedException, while SMO also sends these to the server.
            if (DeviceType != DeviceType.File) throw new NotSupportedException("Only file devices are supported.");
            return "DISK = " + Sql.Str(Name);
        }
    }

    public class BackupDeviceList : List<BackupDeviceItem>
    {
        public void AddDevice(string name, DeviceType deviceType) => Add(new BackupDeviceItem(name, deviceType));
        internal string ToSql() => string.Join(", ", ConvertAll(d => d.ToSql()));
    }

    public class RelocateFile
    {
        public RelocateFile() { }
        public RelocateFile(string logicalFileName, string physicalFileName) { LogicalFileName = logicalFileName; PhysicalFileName = physicalFileName; }
        public string LogicalFileName { get; set; }
        public string PhysicalFileName { get; set; }
    }

    public class PercentCompleteEventArgs : EventArgs
    {
        public PercentCompleteEventArgs(int percent, string message) { Percent = percent; Message = message; }
        public int Percent { get; }
        public string Message { get; }
    }

    public delegate void PercentCompleteEventHandler(object sender, PercentCompleteEventArgs e);

    public abstract class BackupRestoreBase
    {
        public string Database { get; set; }
        public BackupDeviceList Devices { get; } = new BackupDeviceList();
        public int PercentCompleteNotification { get; set; }
        public event PercentCompleteEventHandler PercentComplete;

        /// <summary>Runs the statement on master; the server's "n percent processed." messages raise PercentComplete.</summary>
        protected void Run(Server srv, string sql)
        {
            if (PercentCompleteNotification > 0) sql += ", STATS = " + PercentCompleteNotification;
            srv.ConnectionContext.Execute(sql, (s, e) =>
            {
                foreach (SqlError err in e.Errors)
                {
                    var m = Regex.Match(err.Message, @"^(\d+) percent processed");
                    if (m.Success) PercentComplete?.Invoke(this, new PercentCompleteEventArgs(int.Parse(m.Groups[1].Value), err.Message));
                }
            });
        }
    }

    public class Backup : BackupRestoreBase
    {
        public BackupActionType Action { get; set; } = BackupActionType.Database;
        public bool Initialize { get; set; }

        public void SqlBackup(Server srv)
        {
            var sql = new StringBuilder("BACKUP ");
            // Any action other than Log, Files included, is sent as a full BACKUP DATABASE. A
            // Files backup therefore copies the whole database here, instead of only the chosen
            // files or filegroups as in SMO.
            sql.Append(Action == BackupActionType.Log ? "LOG " : "DATABASE ").Append(Sql.Name(Database));
            sql.Append(" TO ").Append(Devices.ToSql());
            sql.Append(" WITH ").Append(Initialize ? "INIT" : "NOINIT");
            Run(srv, sql.ToString());
        }
    }

    public class Restore : BackupRestoreBase
    {
        public bool ReplaceDatabase { get; set; }
        public List<RelocateFile> RelocateFiles { get; } = new List<RelocateFile>();

        public void SqlRestore(Server srv)
        {
            var with = new List<string>();
            foreach (var r in RelocateFiles) with.Add("MOVE " + Sql.Str(r.LogicalFileName) + " TO " + Sql.Str(r.PhysicalFileName));
            if (ReplaceDatabase) with.Add("REPLACE");
            var sql = "RESTORE DATABASE " + Sql.Name(Database) + " FROM " + Devices.ToSql();
            if (with.Count == 0 && PercentCompleteNotification > 0) with.Add("RECOVERY");
            if (with.Count > 0) sql += " WITH " + string.Join(", ", with);
            Run(srv, sql);
        }
    }
}
