// Stand-in for Microsoft SQL Server: the start (command line), the SQL Server Browser answer on UDP
// and the TCP listener that hands each client to a TDS session. Data lives in SQLite files.
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace SqlServerStandIn
{
    class Program
    {
        static int Main(string[] args)
        {
            string data = "sqldata", user = "sa", password = null, instance = "DRALALIO";
            int port = 1433, browserPort = 1434;
            for (int i = 0; i + 1 < args.Length; i += 2)
            {
                switch (args[i])
                {
                    case "--data": data = args[i + 1]; break;
                    case "--user": user = args[i + 1]; break;
                    case "--password": password = password == null ? args[i + 1] : password + "\n" + args[i + 1]; break; // may be given more than once
                    case "--instance": instance = args[i + 1]; break;
                    case "--port": port = int.Parse(args[i + 1]); break;
                    case "--browser-port": browserPort = int.Parse(args[i + 1]); break;
                    default: Console.Error.WriteLine("unknown option " + args[i]); return 2;
                }
            }
            if (password == null)
            {
                Console.Error.WriteLine("usage: SqlServer --data <dir> --user <login> --password <password> [--password <another>] [--instance DRALALIO] [--port 1433] [--browser-port 1434]");
                return 2;
            }
            var server = new Server(Path.GetFullPath(data), user, password);
            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            port = ((IPEndPoint)listener.LocalEndpoint).Port;
            var browser = new Thread(() => Browser(browserPort, instance, port)) { IsBackground = true };
            browser.Start();
            Console.WriteLine("SQL Server stand-in: instance " + instance + " on 127.0.0.1," + port + ", data in " + server.DataDir);
            // SIGTERM / Ctrl+C: stop listening and end with exit code 0; each statement is already committed.
            bool stopping = false;
            Action<System.Runtime.InteropServices.PosixSignalContext> stop = c => { c.Cancel = true; stopping = true; listener.Stop(); };
            using var term = System.Runtime.InteropServices.PosixSignalRegistration.Create(System.Runtime.InteropServices.PosixSignal.SIGTERM, stop);
            using var intr = System.Runtime.InteropServices.PosixSignalRegistration.Create(System.Runtime.InteropServices.PosixSignal.SIGINT, stop);
            while (true)
            {
                TcpClient client;
                try { client = listener.AcceptTcpClient(); }
                catch (Exception) when (stopping) { return 0; }
                client.NoDelay = true;
                new Thread(() => new TdsSession(server, client).Run()) { IsBackground = true }.Start();
            }
        }

        // SQL Server Browser: 0x02/0x03 ask for every instance, 0x04 + name + 0x00 for one instance.
        // The answer is 0x05, the length of the text (2 bytes, little-endian) and the text.
        static void Browser(int browserPort, string instance, int port)
        {
            UdpClient udp;
            try { udp = new UdpClient(new IPEndPoint(IPAddress.Loopback, browserPort)); }
            catch (Exception ex) { Console.Error.WriteLine("SQL Browser not started on UDP " + browserPort + ": " + ex.Message); return; }
            string text = "ServerName;" + Dns.GetHostName() + ";InstanceName;" + instance + ";IsClustered;No;Version;10.50.1600.1;tcp;" + port + ";;";
            while (true)
            {
                var from = new IPEndPoint(IPAddress.Any, 0);
                byte[] req = udp.Receive(ref from);
                if (req.Length == 0) continue;
                if (req[0] == 0x04)
                {
                    string name = Encoding.ASCII.GetString(req, 1, req.Length - 1).TrimEnd('\0');
                    if (!string.Equals(name, instance, StringComparison.OrdinalIgnoreCase)) continue;
                }
                else if (req[0] != 0x02 && req[0] != 0x03) continue;
                byte[] body = Encoding.ASCII.GetBytes(text);
                byte[] resp = new byte[3 + body.Length];
                resp[0] = 0x05;
                resp[1] = (byte)body.Length;
                resp[2] = (byte)(body.Length >> 8);
                Buffer.BlockCopy(body, 0, resp, 3, body.Length);
                udp.Send(resp, resp.Length, from);
            }
        }
    }
}
