// Stand-in for SQL Server's Windows service MSSQL$BELDETOR, in the service-manager stand-in's terms
// (stubs/ServiceManager: the file <temp>/ServiceManager/<service> holds its status). The start registers
// the service as Running. When it is stopped (frmBackUpBD, SetupBELDETOR), the data folder, Data under
// SQLSTANDIN_SQLPATH (default <temp>/MSSQL.BELDETOR, the SQLPath of the instance's Setup key), gets
// bdsiag.mdf, a pg_dump of bdsiag that psql (or RESTORE DATABASE here) loads back, and bdsiag.ldf, the
// PostgreSQL log position of that dump. Connections are served all along.
using System;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Threading;
using Npgsql;

namespace SqlServerStandIn
{
    static class Service
    {
        public const string Name = "MSSQL$BELDETOR";
        static readonly string StatusFile = Path.Combine(Path.GetTempPath(), "ServiceManager", Name);
        static readonly string SqlPath = Environment.GetEnvironmentVariable("SQLSTANDIN_SQLPATH") is string p && p != ""
            ? p : Path.Combine(Path.GetTempPath(), "MSSQL.BELDETOR");

        public static void Run()
        {
            Directory.CreateDirectory(Path.GetDirectoryName(StatusFile));
            File.WriteAllText(StatusFile, "Running");
            string last = "Running";
            while (true)
            {
                Thread.Sleep(100);
                string status;
                try { status = File.Exists(StatusFile) ? File.ReadAllLines(StatusFile)[0].Trim() : ""; }
                catch (Exception) { continue; }
                if (status == "Stopped" && last != "Stopped")
                {
                    try { WriteDataFiles(); }
                    catch (Exception e) { Console.Error.WriteLine($"{Name} stopped, data files not written: {e.Message}"); }
                }
                last = status;
            }
        }

        static void WriteDataFiles()
        {
            string data = Path.Combine(SqlPath, "Data");
            Directory.CreateDirectory(data);
            var b = new NpgsqlConnectionStringBuilder(Program.PgConnection) { Database = "bdsiag", Pooling = false };
            string lsn;
            using (var conn = new NpgsqlConnection(b.ConnectionString))
            {
                conn.Open();
                using (var cmd = new NpgsqlCommand("SELECT pg_current_wal_lsn()::text", conn)) lsn = (string)cmd.ExecuteScalar();
            }
            var psi = new ProcessStartInfo("pg_dump") { RedirectStandardError = true, UseShellExecute = false };
            foreach (var a in new[] { "-h", b.Host, "-p", b.Port.ToString(CultureInfo.InvariantCulture), "-U", b.Username, "-d", b.Database, "-f", Path.Combine(data, "bdsiag.mdf.tmp") })
                psi.ArgumentList.Add(a);
            if (!string.IsNullOrEmpty(b.Password)) psi.Environment["PGPASSWORD"] = b.Password;
            using (var proc = Process.Start(psi))
            {
                string err = proc.StandardError.ReadToEnd();
                proc.WaitForExit();
                if (proc.ExitCode != 0) throw new IOException("pg_dump: " + err.Trim());
            }
            File.Move(Path.Combine(data, "bdsiag.mdf.tmp"), Path.Combine(data, "bdsiag.mdf"), true);
            File.WriteAllText(Path.Combine(data, "bdsiag.ldf"), "bdsiag log position " + lsn + Environment.NewLine);
        }
    }
}
