// Stand-in for SQL Server: listens on 127.0.0.1 (port 1433, or the first argument / SQLSTANDIN_PORT) and
// serves each System.Data.SqlClient connection over TDS 7.4, handing the work to PostgreSQL.
// Settings (environment): SQLSTANDIN_PORT, SQLSTANDIN_PGCONN (Npgsql connection string without the
// database, default Host=127.0.0.1;Port=5432;Username=postgres), SQLSTANDIN_DATABASE_DIR (the database/
// folder that RESTORE DATABASE runs), SQLSTANDIN_LANGUAGE (what @@LANGUAGE answers, default Español, a Mexican
// unit's server, whose dates are day first; us_english gives month first),
// SQLSTANDIN_TRACE=1 (log every request to stderr), SQLSTANDIN_SSRP_PORT (UDP port of the SQL Server Browser
// answer that names this TCP port for every instance, e.g. localhost\BELDETOR; default 1434),
// SQLSTANDIN_SQLPATH (the SQL Server folder of the service MSSQL$BELDETOR, see Service.cs).
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading;

namespace SqlServerStandIn
{
    static class Program
    {
        public const string ServerName = "SQLSTANDIN";
        public static string PgConnection = Env("SQLSTANDIN_PGCONN", "Host=127.0.0.1;Port=5432;Username=postgres");
        public static string Language = Env("SQLSTANDIN_LANGUAGE", "Español");
        public static string DateOrder = Language == "us_english" ? "mdy" : "dmy";
        public static bool Trace = Env("SQLSTANDIN_TRACE", "") == "1";

        static string Env(string name, string fallback)
        {
            string v = Environment.GetEnvironmentVariable(name);
            return string.IsNullOrEmpty(v) ? fallback : v;
        }

        public static string FindDatabaseDir()
        {
            string configured = Env("SQLSTANDIN_DATABASE_DIR", "");
            if (configured != "") return Directory.Exists(configured) ? configured : null;
            foreach (string start in new[] { AppContext.BaseDirectory, Directory.GetCurrentDirectory() })
                for (var d = new DirectoryInfo(start); d != null; d = d.Parent)
                {
                    string candidate = Path.Combine(d.FullName, "database");
                    if (File.Exists(Path.Combine(candidate, "create.sh"))) return candidate;
                }
            return null;
        }

        // SQL Server Browser ([MC-SQLR]): CLNT_UCAST_INST (0x04 + instance name) gets SVR_RESP (0x05, length, text).
        static void AnswerBrowser(int ssrpPort, int tcpPort)
        {
            try
            {
                var udp = new UdpClient(new IPEndPoint(IPAddress.Loopback, ssrpPort));
                while (true)
                {
                    var from = new IPEndPoint(IPAddress.Any, 0);
                    byte[] request = udp.Receive(ref from);
                    if (request.Length < 2 || request[0] != 0x04) continue;
                    string instance = System.Text.Encoding.ASCII.GetString(request, 1, request.Length - 1).TrimEnd('\0');
                    byte[] text = System.Text.Encoding.ASCII.GetBytes($"ServerName;{ServerName};InstanceName;{instance};IsClustered;No;Version;15.0.2000.5;tcp;{tcpPort};;");
                    var answer = new byte[text.Length + 3];
                    answer[0] = 0x05; answer[1] = (byte)text.Length; answer[2] = (byte)(text.Length >> 8);
                    text.CopyTo(answer, 3);
                    udp.Send(answer, answer.Length, from);
                }
            }
            catch (SocketException e) { Console.Error.WriteLine($"SQL Server Browser answer off (UDP {ssrpPort}): {e.Message}"); }
        }

        static int Main(string[] args)
        {
            int port = int.Parse(args.Length > 0 ? args[0] : Env("SQLSTANDIN_PORT", "1433"));
            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1,{port} (PostgreSQL: {PgConnection})");
            new Thread(() => AnswerBrowser(int.Parse(Env("SQLSTANDIN_SSRP_PORT", "1434")), port)) { IsBackground = true }.Start();
            new Thread(Service.Run) { IsBackground = true }.Start();
            int spid = 50;
            while (true)
            {
                var client = listener.AcceptTcpClient();
                client.NoDelay = true;
                var session = new TdsSession(client, Interlocked.Increment(ref spid));
                new Thread(session.Run) { IsBackground = true }.Start();
            }
        }
    }
}
