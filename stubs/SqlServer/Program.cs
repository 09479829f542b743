// Stand-in for Microsoft SQL Server: start, listeners on 127.0.0.1, script mode, clean stop on SIGTERM.
using System.Globalization;
using System.Net;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Text;
using SqlServerStandIn;

// Parses the command line, then takes one of two paths: with any --script or --sql job it runs
// each job against the data folder and exits with 0 or 1 depending on whether errors were counted,
// and otherwise it serves TDS clients on one background thread per connection until SIGTERM or
// SIGINT sets the stop event.
CultureInfo.DefaultThreadCurrentCulture = CultureInfo.InvariantCulture;
CultureInfo.CurrentCulture = CultureInfo.InvariantCulture;
Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
Tds.Ansi = Encoding.GetEncoding(1252);

string data = null, drives = null, sa = null; int port = 1433, browserPort = 1434; bool verbose = false, browser = true;
var instances = new List<string>(); var scripts = new List<(string db, string file)>();
for (int i = 0; i < args.Length; i++)
{
    string Next() => i + 1 < args.Length ? args[++i] : throw new ArgumentException("missing value after " + args[i]);
    switch (args[i])
    {
        case "--data": data = Next(); break;
        case "--port": port = int.Parse(Next()); break;
        case "--browser-port": browserPort = int.Parse(Next()); break;
        case "--no-browser": browser = false; break;
        case "--sa-password": sa = Next(); break;
        case "--instance": instances.Add(Next()); break;
        case "--drives": drives = Next(); break;
        case "--script": { var db = Next(); scripts.Add((db, Next())); break; }
        case "--sql": { var db = Next(); scripts.Add((db, "sql:" + Next())); break; }
        case "--verbose": verbose = true; break;
        default:
            Console.Error.WriteLine("usage: SqlServer --data <folder> [--port 1433] [--browser-port 1434] [--no-browser] [--instance RCIMSQLDATA2012]... [--sa-password pw] [--drives <folder for C:\\ ...>] [--script <db> <file.sql>]... [--sql <db> <statements>]... [--verbose]");
            return 2;
    }
}
if (data == null) { Console.Error.WriteLine("--data <folder> is required"); return 2; }
if (instances.Count == 0) instances.Add("RCIMSQLDATA2012");
var srv = new Server(data, drives) { Port = port, SaPassword = sa };
srv.Instances.AddRange(instances);

if (scripts.Count > 0)
{
    int errs = 0;
    foreach (var (db, file) in scripts)
    {
        bool text = file.StartsWith("sql:");
        errs += Session.RunScript(srv, db, text ? null : file, text ? file.Substring(4) : null);
        Console.WriteLine($"ran {(text ? "statements" : file)} on {db}");
    }
    return errs == 0 ? 0 : 1;
}

var listener = new TcpListener(IPAddress.Loopback, port);
listener.Start();
Browser br = null;
if (browser)
{
    br = new Browser(srv, IPAddress.Loopback, browserPort);
    new Thread(br.Run) { IsBackground = true }.Start();
}
var stop = new ManualResetEventSlim();
using var onSigterm = PosixSignalRegistration.Create(PosixSignal.SIGTERM, c => { c.Cancel = true; stop.Set(); });
using var onSigint = PosixSignalRegistration.Create(PosixSignal.SIGINT, c => { c.Cancel = true; stop.Set(); });
new Thread(() =>
{
    while (!stop.IsSet)
    {
        TcpClient client;
        try { client = listener.AcceptTcpClient(); }
        catch (SocketException) { return; }
        catch (ObjectDisposedException) { return; }
        client.NoDelay = true;
        var s = new Session(srv, client.GetStream());
        if (verbose) s.Log = m => Console.WriteLine($"[{s.Spid}] {m}");
        new Thread(() => { try { s.Run(); } catch (Exception e) { Console.Error.WriteLine($"[{s.Spid}] {e}"); } finally { client.Close(); } }) { IsBackground = true }.Start();
    }
}) { IsBackground = true }.Start();
Console.WriteLine($"SQL Server stand-in ready: tcp 127.0.0.1:{port}" + (browser ? $", browser udp 127.0.0.1:{browserPort}" : "") + $", instances {string.Join(",", instances)}, data {srv.DataDir}");
stop.Wait();
listener.Stop();
br?.Stop();
Console.WriteLine("SQL Server stand-in stopped");
return 0;
