// Stand-in for Microsoft SQL Server: the SQL Server Browser answer (UDP 1434) giving the TCP port of any instance asked for.
using System.Net;
using System.Net.Sockets;
using System.Text;

namespace SqlServerStandIn;

public sealed class Browser
{
    readonly Server srv; readonly UdpClient udp;

    public Browser(Server s, IPAddress addr, int port) { srv = s; udp = new UdpClient(new IPEndPoint(addr, port)); }

    /// <summary>
    /// Any instance name, even an unknown one, gets this fixed version and the one server port; the
    /// real Browser answers only for installed instances, each with its own port and version.
    /// </summary>
    string Record(string inst) =>
        $"ServerName;{srv.ServerName};InstanceName;{inst};IsClustered;No;Version;11.0.2100.60;tcp;{srv.Port};;";

    public void Run()
    {
        while (true)
        {
            IPEndPoint from = null; byte[] req;
            try { req = udp.Receive(ref from); }
            catch (ObjectDisposedException) { return; }
            catch (SocketException) { continue; }
            if (req.Length == 0) continue;
            byte[] resp = null;
            switch (req[0])
            {
                case 0x02: case 0x03:
                    resp = Pack(string.Concat(srv.Instances.Select(Record)));
                    break;
                case 0x04:
                    {
                        var name = Encoding.ASCII.GetString(req, 1, req.Length - 1).TrimEnd('\0').Trim();
                        resp = Pack(Record(name.Length == 0 ? "MSSQLSERVER" : name.ToUpperInvariant()));
                        break;
                    }
                case 0x0F:
                    resp = new byte[] { 0x05, 0x06, 0x00, 0x01, (byte)(srv.Port & 0xFF), (byte)(srv.Port >> 8) };
                    break;
            }
            if (resp != null) try { udp.Send(resp, resp.Length, from); } catch (SocketException) { }
        }
    }

    static byte[] Pack(string s)
    {
        var b = Encoding.ASCII.GetBytes(s);
        var r = new byte[b.Length + 3];
        r[0] = 0x05; r[1] = (byte)(b.Length & 0xFF); r[2] = (byte)(b.Length >> 8);
        Buffer.BlockCopy(b, 0, r, 3, b.Length);
        return r;
    }

    public void Stop() => udp.Close();
}
