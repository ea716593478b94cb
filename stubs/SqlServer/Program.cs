// Stand-in for SQL Server: listens on 127.0.0.1 (port 1433, or the first argument / SQLSTANDIN_PORT) and
// serves each System.Data.SqlClient connection over TDS 7.4, handing the work to PostgreSQL.
// Settings (environment): SQLSTANDIN_PORT, SQLSTANDIN_PGCONN (Npgsql connection string without the
// database, default Host=127.0.0.1;Port=5432;Username=postgres), SQLSTANDIN_DATABASE_DIR (the database/
// folder that RESTORE DATABASE runs), SQLSTANDIN_LANGUAGE (what @@LANGUAGE answers, default us_english),
// SQLSTANDIN_TRACE=1 (log every request to stderr).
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
        public static string Language = Env("SQLSTANDIN_LANGUAGE", "us_english");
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

        static int Main(string[] args)
        {
            int port = int.Parse(args.Length > 0 ? args[0] : Env("SQLSTANDIN_PORT", "1433"));
            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1,{port} (PostgreSQL: {PgConnection})");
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
