// Stand-in for SQL Server: hands each request of one connection to PostgreSQL (database bdsiag, see
// database/README.md): a stored procedure becomes the function of the same name called with named
// parameters, the few fixed SQL texts the code sends are answered here, other text passes through.
// Log-file upkeep (DBCC SHRINKFILE, ALTER DATABASE … REBUILD LOG) runs a CHECKPOINT, which frees the used
// WAL; USE, other DBCC and ALTER DATABASE texts (database states such as EMERGENCY) and OPEN/CLOSE
// SYMMETRIC KEY have no PostgreSQL counterpart and are accepted without doing anything.
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using Npgsql;
using NpgsqlTypes;

namespace SqlServerStandIn
{
    sealed class ExecResult
    {
        public List<ResultSet> Sets = new List<ResultSet>();
        public long? RowsAffected;
        public int ReturnStatus;
        public Dictionary<string, object> Outputs = new Dictionary<string, object>();
    }

    sealed class FunctionInfo
    {
        public string Name;
        public string[] ArgNames;
        public string[] ArgModes;
        public string[] ArgTypes;
        public string ReturnType;
        public int InputCount;
        public int DefaultCount;

        public bool IsInput(int i) => ArgModes == null || ArgModes[i] == "i" || ArgModes[i] == "b" || ArgModes[i] == "v";
    }

    sealed class PgBridge : IDisposable
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        const RegexOptions RX = RegexOptions.IgnoreCase | RegexOptions.Singleline;

        readonly string sqlDatabase;
        NpgsqlConnection conn;
        NpgsqlTransaction tx;
        long txCounter;
        byte[] txId;
        string dateOrder = Program.DateOrder;

        public bool InTransaction => tx != null;

        public PgBridge(string sqlDatabase)
        {
            this.sqlDatabase = sqlDatabase;
            Open();
        }

        static string PgDatabase(string sqlDatabase)
        {
            string db = sqlDatabase.Trim('[', ']').ToLowerInvariant();
            return db == "master" ? "postgres" : db;
        }

        // The session's clock is this machine's time zone, as SQL Server's GETDATE() is its machine's.
        static string ConnString(string database) =>
            new NpgsqlConnectionStringBuilder(Program.PgConnection) { Database = database, Timezone = TimeZoneInfo.Local.Id }.ConnectionString;

        static volatile int restores;
        int generation;

        void Open()
        {
            generation = restores;
            conn = new NpgsqlConnection(ConnString(PgDatabase(sqlDatabase)));
            conn.Open();
            SetDateStyle();
        }

        /// <summary>Opens a new PostgreSQL session when the old one was ended (by a RESTORE of its database, or a server restart).</summary>
        void EnsureOpen()
        {
            if (conn.State == ConnectionState.Open && conn.FullState != ConnectionState.Broken && generation == restores) return;
            tx = null;
            conn.Dispose();
            Open();
        }

        void SetDateStyle() => Run("SET DateStyle = 'ISO, " + dateOrder.ToUpperInvariant() + "'");

        void Run(string sql)
        {
            using (var cmd = new NpgsqlCommand(sql, conn, tx)) cmd.ExecuteNonQuery();
        }

        public void Dispose()
        {
            try { tx?.Dispose(); conn?.Dispose(); } catch { }
        }

        /// <summary>Attention from the client: cancels the statement running on this connection.</summary>
        public void Cancel()
        {
            try
            {
                using (var admin = new NpgsqlConnection(ConnString("postgres")))
                {
                    admin.Open();
                    using (var cmd = new NpgsqlCommand("SELECT pg_cancel_backend($1)", admin))
                    {
                        cmd.Parameters.Add(new NpgsqlParameter { Value = conn.ProcessID });
                        cmd.ExecuteNonQuery();
                    }
                }
            }
            catch (Exception e) { Console.Error.WriteLine("cancel failed: " + e.Message); }
        }

        // ---- connection reset and transactions ----

        public void Reset(bool resetTransaction)
        {
            if (resetTransaction && tx != null) Rollback();
            if (dateOrder != Program.DateOrder) { dateOrder = Program.DateOrder; SetDateStyle(); }
        }

        public byte[] Begin(int isolation)
        {
            EnsureOpen();
            if (tx != null) throw new SqlError(50000, "A transaction is already open on this connection.");
            IsolationLevel level = isolation == 4 ? IsolationLevel.RepeatableRead : isolation >= 5 ? IsolationLevel.Serializable : IsolationLevel.ReadCommitted;
            tx = conn.BeginTransaction(level);
            txId = BitConverter.GetBytes(++txCounter);
            return txId;
        }

        public byte[] Commit()
        {
            if (tx == null) throw new SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
            try { tx.Commit(); } finally { tx.Dispose(); tx = null; }
            return txId;
        }

        public byte[] Rollback()
        {
            if (tx == null) throw new SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.");
            try { tx.Rollback(); } finally { tx.Dispose(); tx = null; }
            return txId;
        }

        public void Save(string name) => Run("SAVEPOINT " + Quote(name));
        public void RollbackTo(string name) => Run("ROLLBACK TO SAVEPOINT " + Quote(name));

        static string Quote(string ident) => "\"" + ident.Replace("\"", "\"\"") + "\"";

        /// <summary>Runs one request; inside a client transaction a failed request undoes only itself, as in SQL Server.</summary>
        ExecResult Guarded(Func<ExecResult> work)
        {
            if (tx == null) return work();
            Run("SAVEPOINT tds_request");
            try
            {
                var r = work();
                Run("RELEASE SAVEPOINT tds_request");
                return r;
            }
            catch (PostgresException)
            {
                Run("ROLLBACK TO SAVEPOINT tds_request");
                throw;
            }
        }

        // ---- stored procedures ----

        FunctionInfo FindFunction(string name, Func<FunctionInfo, bool> fits)
        {
            const string q = @"SELECT p.proname, p.proargnames, p.proargmodes::text[],
  (SELECT array_agg(format_type(t, NULL) ORDER BY i) FROM unnest(coalesce(p.proallargtypes, p.proargtypes::oid[])) WITH ORDINALITY u(t, i)),
  format_type(p.prorettype, NULL), p.pronargs, p.pronargdefaults
FROM pg_proc p JOIN pg_namespace n ON n.oid = p.pronamespace
WHERE n.nspname NOT IN ('pg_catalog', 'information_schema') AND lower(p.proname) = $1
ORDER BY p.pronargs";
            var found = new List<FunctionInfo>();
            using (var cmd = new NpgsqlCommand(q, conn, tx))
            {
                cmd.Parameters.Add(new NpgsqlParameter { Value = name.ToLowerInvariant() });
                using (var rd = cmd.ExecuteReader())
                    while (rd.Read())
                        found.Add(new FunctionInfo
                        {
                            Name = rd.GetString(0),
                            ArgNames = rd.IsDBNull(1) ? null : (string[])rd.GetValue(1),
                            ArgModes = rd.IsDBNull(2) ? null : (string[])rd.GetValue(2),
                            ArgTypes = rd.IsDBNull(3) ? new string[0] : (string[])rd.GetValue(3),
                            ReturnType = rd.GetString(4),
                            InputCount = rd.GetInt16(5),
                            DefaultCount = rd.GetInt16(6),
                        });
            }
            return found.FirstOrDefault(fits) ?? found.FirstOrDefault();
        }

        static string ProcKey(string procName)
        {
            string n = procName.Trim();
            int dot = n.LastIndexOf('.');
            if (dot >= 0) n = n.Substring(dot + 1);
            return n.Trim('[', ']', '"').ToLowerInvariant();
        }

        public ExecResult ExecProc(string procName, List<RpcParam> ps)
        {
            EnsureOpen();
            return Guarded(() => CallProc(procName, ps));
        }

        ExecResult CallProc(string procName, List<RpcParam> ps)
        {
            string key = ProcKey(procName);
            var sent = ps.ToList();
            var fn = FindFunction(key, f => sent.All(p => p.Name == "" || f.ArgNames != null && Array.FindIndex(f.ArgNames, a => a.ToLowerInvariant() == p.Key) >= 0));
            if (fn == null) throw new SqlError(2812, $"Could not find stored procedure '{procName}'.");

            var args = new List<string>();
            var cmd = new NpgsqlCommand { Connection = conn, Transaction = tx };
            var inputs = Enumerable.Range(0, fn.ArgTypes.Length).Where(fn.IsInput).ToList();
            for (int k = 0; k < sent.Count; k++)
            {
                var p = sent[k];
                int i = p.Name == "" ? (k < inputs.Count ? inputs[k] : -1)
                    : fn.ArgNames == null ? -1 : Array.FindIndex(fn.ArgNames, a => a.ToLowerInvariant() == p.Key);
                // SQL Server binds positional arguments to any procedure. Here a positional
                // argument is refused when the function declares no argument names, because each
                // value is bound by name in the generated call.
                if (i >= 0 && p.Name == "" && fn.ArgNames == null) throw new SqlError(50000, $"Function {fn.Name} needs named parameters.");
                if (i < 0 && p.Name == "") throw new SqlError(8144, $"Procedure or function {procName} has too many arguments specified.");
                if (i < 0) throw new SqlError(8145, $"{p.Name} is not a parameter for procedure {procName}.");
                if (!fn.IsInput(i)) continue;
                // A parameter sent as "default" (C# null) takes the function's DEFAULT where it has one, else NULL.
                if (p.IsDefault && inputs.IndexOf(i) >= inputs.Count - fn.DefaultCount) continue;
                cmd.Parameters.Add(Coerce(p.Value, fn.ArgTypes[i], p.Type));
                args.Add(Quote(fn.ArgNames[i]) + " => $" + cmd.Parameters.Count);
            }
            string call = Quote(fn.Name) + "(" + string.Join(", ", args) + ")";
            var res = new ExecResult();
            using (cmd)
            {
                if (fn.ReturnType == "void")
                {
                    cmd.CommandText = "SELECT " + call;
                    cmd.ExecuteNonQuery();
                    return res;
                }
                if (fn.ReturnType == "refcursor")
                {
                    cmd.CommandText = "SELECT * FROM " + call;
                    return WithCursors(cmd, res);
                }
                cmd.CommandText = "SELECT * FROM " + call;
                ResultSet rs;
                using (var rd = cmd.ExecuteReader()) rs = ReadSet(rd);
                Split(rs, ps, res);
            }
            return res;
        }

        /// <summary>Result columns named like an output parameter, return_value or rows_affected go back as such; the rest is the result set.</summary>
        static void Split(ResultSet rs, List<RpcParam> ps, ExecResult res)
        {
            var outs = new HashSet<string>(ps.Where(p => p.IsOutput).Select(p => p.Key));
            var keep = new List<int>();
            object first(int i) => rs.Rows.Count > 0 ? rs.Rows[0][i] : null;
            for (int i = 0; i < rs.Names.Length; i++)
            {
                string n = rs.Names[i].ToLowerInvariant();
                if (n == "return_value") res.ReturnStatus = first(i) == null ? 0 : System.Convert.ToInt32(first(i), Inv);
                else if (n == "rows_affected" && rs.Names.Length == 1) res.RowsAffected = first(i) == null ? 0 : System.Convert.ToInt64(first(i), Inv);
                else if (outs.Contains(n)) res.Outputs[n] = first(i);
                else keep.Add(i);
            }
            if (keep.Count == 0) return;
            if (keep.Count == rs.Names.Length) { res.Sets.Add(rs); return; }
            var cut = new ResultSet { Names = keep.Select(i => rs.Names[i]).ToArray(), Types = keep.Select(i => rs.Types[i]).ToArray() };
            foreach (var row in rs.Rows) cut.Rows.Add(keep.Select(i => row[i]).ToArray());
            res.Sets.Add(cut);
        }

        ExecResult WithCursors(NpgsqlCommand cmd, ExecResult res)
        {
            NpgsqlTransaction own = tx == null ? conn.BeginTransaction() : null;
            try
            {
                cmd.Transaction = tx ?? own;
                var names = new List<string>();
                using (var rd = cmd.ExecuteReader())
                    while (rd.Read()) if (!rd.IsDBNull(0)) names.Add(rd.GetString(0));
                foreach (var name in names)
                    using (var fetch = new NpgsqlCommand("FETCH ALL FROM " + Quote(name), conn, tx ?? own))
                    using (var rd = fetch.ExecuteReader())
                        res.Sets.Add(ReadSet(rd));
                own?.Commit();
                return res;
            }
            finally { own?.Dispose(); }
        }

        static ResultSet ReadSet(NpgsqlDataReader rd)
        {
            var rs = new ResultSet { Names = new string[rd.FieldCount] };
            var clr = new Type[rd.FieldCount];
            for (int i = 0; i < rd.FieldCount; i++)
            {
                rs.Names[i] = rd.GetName(i);
                clr[i] = rd.GetFieldType(i);
            }
            while (rd.Read())
            {
                var row = new object[rd.FieldCount];
                for (int i = 0; i < row.Length; i++) row[i] = rd.IsDBNull(i) ? null : Normalize(rd.GetValue(i));
                rs.Rows.Add(row);
            }
            rs.Types = new TdsType[clr.Length];
            for (int i = 0; i < clr.Length; i++)
            {
                Type t = clr[i];
                if (t == typeof(DateTimeOffset)) t = typeof(DateTime);
                else if (t != typeof(int) && t != typeof(short) && t != typeof(long) && t != typeof(bool) && t != typeof(double)
                         && t != typeof(float) && t != typeof(decimal) && t != typeof(DateTime) && t != typeof(Guid) && t != typeof(byte[]))
                    t = typeof(string);
                rs.Types[i] = TdsType.ForClr(t, rs.Rows, i);
            }
            return rs;
        }

        static object Normalize(object v)
        {
            switch (v)
            {
                case DateTime d: return d.Kind == DateTimeKind.Utc ? d.ToLocalTime() : d;
                case DateTimeOffset o: return o.LocalDateTime;
                case int _: case short _: case long _: case bool _: case double _: case float _: case decimal _: case Guid _: case byte[] _: case string _:
                    return v;
                default: return TdsType.ToText(v);
            }
        }

        // ---- values: SQL Server's implicit conversions to the function's declared types ----

        static NpgsqlDbType DbType(string pgType, out bool known)
        {
            known = true;
            string t = pgType.ToLowerInvariant();
            if (t == "integer") return NpgsqlDbType.Integer;
            if (t == "smallint") return NpgsqlDbType.Smallint;
            if (t == "bigint") return NpgsqlDbType.Bigint;
            if (t == "boolean") return NpgsqlDbType.Boolean;
            if (t.StartsWith("numeric")) return NpgsqlDbType.Numeric;
            if (t == "double precision") return NpgsqlDbType.Double;
            if (t == "real") return NpgsqlDbType.Real;
            if (t.StartsWith("character varying")) return NpgsqlDbType.Varchar;
            if (t.StartsWith("character")) return NpgsqlDbType.Char;
            if (t == "text") return NpgsqlDbType.Text;
            if (t.StartsWith("timestamp") && t.EndsWith("with time zone") && !t.EndsWith("without time zone")) return NpgsqlDbType.TimestampTz;
            if (t.StartsWith("timestamp")) return NpgsqlDbType.Timestamp;
            if (t == "date") return NpgsqlDbType.Date;
            if (t == "bytea") return NpgsqlDbType.Bytea;
            if (t == "uuid") return NpgsqlDbType.Uuid;
            known = false;
            return NpgsqlDbType.Unknown;
        }

        NpgsqlParameter Coerce(object v, string pgType, TdsType sentType)
        {
            var dbType = DbType(pgType, out bool known);
            if (!known)
            {
                var untyped = new NpgsqlParameter { Value = v ?? DBNull.Value };
                if (v == null || v is string) untyped.DataTypeName = pgType;
                return untyped;
            }
            object value = v == null ? DBNull.Value : Convert(v, dbType);
            return new NpgsqlParameter { NpgsqlDbType = dbType, Value = value };
        }

        object Convert(object v, NpgsqlDbType t)
        {
            string s = v as string;
            if (s != null && t != NpgsqlDbType.Varchar && t != NpgsqlDbType.Char && t != NpgsqlDbType.Text && t != NpgsqlDbType.Bytea) s = s.Trim();
            switch (t)
            {
                case NpgsqlDbType.Integer: return (int)ToInteger(v, s);
                case NpgsqlDbType.Smallint: return (short)ToInteger(v, s);
                case NpgsqlDbType.Bigint: return ToInteger(v, s);
                case NpgsqlDbType.Boolean:
                    if (v is bool b) return b;
                    if (s != null)
                    {
                        if (s.Equals("true", StringComparison.OrdinalIgnoreCase)) return true;
                        if (s.Equals("false", StringComparison.OrdinalIgnoreCase) || s == "") return false;
                        return decimal.Parse(s, Inv) != 0;
                    }
                    return System.Convert.ToDecimal(v, Inv) != 0;
                case NpgsqlDbType.Numeric:
                    if (s != null) return ParseDecimal(s);
                    return v is bool bn ? (bn ? 1m : 0m) : System.Convert.ToDecimal(v, Inv);
                case NpgsqlDbType.Double:
                    // A string bound for double precision or real is parsed as a decimal. An empty
                    // string therefore fails with 8114 where SQL Server gives 0, and a value
                    // beyond decimal's range of about 7.9e28 fails even though float can hold it.
                    return s != null ? (double)ParseDecimal(s) : v is bool bd ? (bd ? 1.0 : 0.0) : System.Convert.ToDouble(v, Inv);
                case NpgsqlDbType.Real:
                    return s != null ? (float)ParseDecimal(s) : v is bool br ? (br ? 1f : 0f) : System.Convert.ToSingle(v, Inv);
                case NpgsqlDbType.Varchar: case NpgsqlDbType.Char: case NpgsqlDbType.Text:
                    return TdsType.ToText(v);
                case NpgsqlDbType.Timestamp: case NpgsqlDbType.Date:
                {
                    DateTime d = v is DateTime dt ? dt : ParseDate(s ?? TdsType.ToText(v));
                    d = DateTime.SpecifyKind(d, DateTimeKind.Unspecified);
                    return t == NpgsqlDbType.Date ? d.Date : d;
                }
                case NpgsqlDbType.TimestampTz:
                {
                    DateTime d = v is DateTime dt ? dt : ParseDate(s ?? TdsType.ToText(v));
                    return DateTime.SpecifyKind(d, DateTimeKind.Local).ToUniversalTime();
                }
                case NpgsqlDbType.Bytea: return v as byte[] ?? TdsType.Ansi.GetBytes(TdsType.ToText(v));
                case NpgsqlDbType.Uuid: return v is Guid g ? g : Guid.Parse(s ?? TdsType.ToText(v));
            }
            return v;
        }

        static decimal ParseDecimal(string s)
        {
            if (decimal.TryParse(s, NumberStyles.Float, Inv, out var d)) return d;
            throw new SqlError(8114, $"Error converting data type varchar to numeric.");
        }

        static long ToInteger(object v, string s)
        {
            if (s != null)
            {
                if (s == "") return 0;
                if (long.TryParse(s, NumberStyles.AllowLeadingSign | NumberStyles.AllowLeadingWhite | NumberStyles.AllowTrailingWhite, Inv, out long l)) return l;
                throw new SqlError(245, $"Conversion failed when converting the varchar value '{s}' to data type int.");
            }
            if (v is bool b) return b ? 1 : 0;
            if (v is decimal || v is double || v is float) return (long)Math.Truncate(System.Convert.ToDecimal(v, Inv));
            if (v is DateTime) throw new SqlError(206, "Operand type clash: datetime is incompatible with int");
            return System.Convert.ToInt64(v, Inv);
        }

        static readonly string[] IsoFormats = { "yyyy-MM-dd", "yyyyMMdd", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.fff", "yyyy-MM-ddTHH:mm:ss.fff", "yyyyMMdd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy/MM/dd", "yyyy/MM/dd HH:mm:ss" };

        DateTime ParseDate(string s)
        {
            if (s == "") return new DateTime(1900, 1, 1);
            if (DateTime.TryParseExact(s, IsoFormats, Inv, DateTimeStyles.AllowWhiteSpaces, out var d)) return d;
            var m = Regex.Match(s, @"^(\d{1,4})[/\-.](\d{1,2})[/\-.](\d{1,4})(?:[ T]+(\d{1,2}):(\d{2})(?::(\d{2})(?:[.:](\d{1,3}))?)?\s*([AaPp][Mm])?)?$");
            if (m.Success)
            {
                int a = int.Parse(m.Groups[1].Value), b = int.Parse(m.Groups[2].Value), c = int.Parse(m.Groups[3].Value);
                int year, month, day;
                if (m.Groups[1].Value.Length == 4) { year = a; month = b; day = c; }
                else if (dateOrder == "dmy") { day = a; month = b; year = c; }
                else if (dateOrder == "ymd") { year = a; month = b; day = c; }
                else { month = a; day = b; year = c; }
                if (year < 100) year += year < 50 ? 2000 : 1900;
                int hh = m.Groups[4].Success ? int.Parse(m.Groups[4].Value) : 0;
                if (m.Groups[8].Success)
                {
                    bool pm = char.ToLowerInvariant(m.Groups[8].Value[0]) == 'p';
                    if (pm && hh < 12) hh += 12;
                    if (!pm && hh == 12) hh = 0;
                }
                int mi = m.Groups[5].Success ? int.Parse(m.Groups[5].Value) : 0;
                int ss = m.Groups[6].Success ? int.Parse(m.Groups[6].Value) : 0;
                int ms = m.Groups[7].Success ? int.Parse(m.Groups[7].Value.PadRight(3, '0')) : 0;
                try { return new DateTime(year, month, day, hh, mi, ss, ms); } catch (ArgumentException) { }
            }
            else
            {
                var culture = dateOrder == "dmy" ? CultureInfo.GetCultureInfo("es-MX") : CultureInfo.GetCultureInfo("en-US");
                if (DateTime.TryParse(s, culture, DateTimeStyles.AllowWhiteSpaces, out d)) return d;
            }
            throw new SqlError(241, "Conversion failed when converting date and/or time from character string.");
        }

        /// <summary>Converts a value read from PostgreSQL to the type of the output parameter it goes back in.</summary>
        public static object ToParamType(object v, TdsType t)
        {
            if (v == null || v is DBNull) return null;
            try
            {
                switch (t.ForOutput().Type)
                {
                    case 0x26: return v is bool b ? (b ? 1L : 0L) : v is string s ? long.Parse(s.Trim(), Inv) : System.Convert.ToInt64(v, Inv);
                    case 0x68: return v is string s2 ? (s2.Trim() == "1" || s2.Trim().Equals("true", StringComparison.OrdinalIgnoreCase)) : System.Convert.ToBoolean(v, Inv);
                    case 0x6D: return System.Convert.ToDouble(v, Inv);
                    case 0x6A: case 0x6C: return System.Convert.ToDecimal(v, Inv);
                    case 0x6F: case 0x2A: return System.Convert.ToDateTime(v, Inv);
                    case 0x24: return v is Guid ? v : Guid.Parse(v.ToString());
                }
            }
            catch (FormatException) { throw new SqlError(245, $"Conversion failed when converting the value '{v}' to the type of an output parameter."); }
            return v;
        }

        public static int MapError(string sqlState)
        {
            switch (sqlState)
            {
                case "23505": return 2627;
                case "23503": return 547;
                case "23502": return 515;
                case "23514": return 547;
                case "42883": return 2812;
                case "42P01": return 208;
                case "42703": return 207;
                case "22P02": return 245;
                case "22007": case "22008": return 241;
                case "22003": return 8115;
                case "22012": return 8134;
                case "22001": return 8152;
                case "40001": case "40P01": return 1205;
                // Any other SQLSTATE becomes 50000, the number SQL Server gives to messages raised
                // without one. A client then sees no specific SQL Server error number for such a
                // failure.
                default: return 50000;
            }
        }

        // ---- SQL text ----

        public ExecResult ExecText(string sql, List<RpcParam> ps)
        {
            EnsureOpen();
            string s = sql.Trim();
            var res = new ExecResult();
            // Session settings at the start of a batch.
            while (true)
            {
                // Only SET statements at the very start of a batch are read here, and of these
                // only DATEFORMAT has an effect. NOCOUNT, DATEFIRST and LANGUAGE are consumed and
                // dropped, unlike SQL Server, where they change row-count messages, the first day
                // of the week and the session language. A SET later in the batch is not consumed
                // here and goes on with the rest of the text.
                var m = Regex.Match(s, @"^SET\s+(DATEFIRST\s+\d+|DATEFORMAT\s+(\w+)|NOCOUNT\s+\w+|LANGUAGE\s+\S+)\s*;?\s*", RX);
                if (!m.Success) break;
                if (m.Groups[2].Success)
                {
                    string order = m.Groups[2].Value.ToLowerInvariant();
                    // SQL Server also accepts ydm, myd and dym, but here any order other than dmy
                    // and ymd becomes mdy. Later strings are then read month first.
                    dateOrder = order == "dmy" ? "dmy" : order == "ymd" ? "ymd" : "mdy";
                    SetDateStyle();
                }
                s = s.Substring(m.Length);
            }
            if (s == "") return res;
            // SQL Server's own key encryption, data files and database states have no counterpart here;
            // shrinking or rebuilding the log file is a CHECKPOINT, which lets PostgreSQL's log (the WAL) go.
            if (Regex.IsMatch(s, @"^(OPEN|CLOSE)\s+SYMMETRIC\s+KEY\b", RX)) return res;
            if (Regex.IsMatch(s, @"^(DBCC\s|USE\s|ALTER\s+DATABASE\s)", RX))
            {
                if (Regex.IsMatch(s, @"^DBCC\s+SHRINKFILE\b|\bREBUILD\s+LOG\b", RX)) Run("CHECKPOINT");
                return res;
            }
            // This is answered with Program.Language even after a SET LANGUAGE, because that SET
            // is dropped above, whereas SQL Server reports the language the session set.
            if (Regex.IsMatch(s, @"^SELECT\s+@@LANGUAGE\s*;?$", RX))
            {
                var rs = new ResultSet { Names = new[] { "" }, Types = new[] { TdsType.VarChar(false) } };
                rs.Rows.Add(new object[] { Program.Language });
                res.Sets.Add(rs);
                return res;
            }
            // Unlike SQL Server, no backup is read. The DISK path counts only when it is a folder
            // of .sql files, or a file with no NUL among its first 512 characters; any other path
            // falls back to the scripts of the database folder. The database is then dropped and
            // rebuilt from those scripts. WITH options after the path, such as MOVE or REPLACE,
            // are not matched and have no effect.
            var restore = Regex.Match(s, @"^RESTORE\s+DATABASE\s+\[?(\w+)\]?\s+FROM\s+DISK\s*=\s*(?:@(\w+)|N?'([^']*)')", RX);
            if (restore.Success)
            {
                string file = restore.Groups[3].Success ? restore.Groups[3].Value
                    : System.Convert.ToString(ps.FirstOrDefault(p => p.Key == restore.Groups[2].Value.ToLowerInvariant())?.Value);
                Restore(restore.Groups[1].Value, file);
                return res;
            }
            var call = Regex.Match(s, @"^SELECT\s+(?:\[?dbo\]?\.)?\[?(\w+)\]?\s*\(([^()]*)\)\s*;?$", RX);
            if (call.Success)
            {
                var r = CallFunction(call.Groups[1].Value, call.Groups[2].Value, ps);
                if (r != null) return r;
            }
            var execs = ParseExecs(s);
            if (execs != null)
                return Guarded(() =>
                {
                    foreach (var (proc, args) in execs)
                    {
                        var one = CallProc(proc, args);
                        res.Sets.AddRange(one.Sets);
                        if (one.RowsAffected.HasValue) res.RowsAffected = (res.RowsAffected ?? 0) + one.RowsAffected;
                    }
                    return res;
                });
            return Guarded(() => PassThrough(s, ps));
        }

        /// <summary>A text made only of `EXEC [dbo.]proc [@p =] literal, ...` statements (as sync texts are); null otherwise.</summary>
        static List<(string proc, List<RpcParam> args)> ParseExecs(string s)
        {
            var list = new List<(string, List<RpcParam>)>();
            var head = new Regex(@"\G[\s;]*(?:EXEC|EXECUTE)\s+([\[\]\w.]+)", RX);
            var arg = new Regex(@"\G\s*(?:(@\w+)\s*=\s*)?(N?'(?:[^']|'')*'|-?\d+(?:\.\d+)?|NULL\b)\s*", RX);
            int pos = 0;
            while (true)
            {
                if (Regex.IsMatch(s.Substring(pos), @"^[\s;]*$")) return list.Count > 0 ? list : null;
                var m = head.Match(s, pos);
                if (!m.Success) return null;
                pos = m.Index + m.Length;
                var args = new List<RpcParam>();
                while (true)
                {
                    var a = arg.Match(s, pos);
                    if (!a.Success) break;
                    string lit = a.Groups[2].Value;
                    object v;
                    if (lit.Equals("NULL", StringComparison.OrdinalIgnoreCase)) v = null;
                    else if (lit.EndsWith("'")) v = lit.Substring(lit.IndexOf('\'') + 1, lit.Length - lit.IndexOf('\'') - 2).Replace("''", "'");
                    else if (lit.Contains(".")) v = decimal.Parse(lit, Inv);
                    else v = long.Parse(lit, Inv);
                    args.Add(new RpcParam { Name = a.Groups[1].Value, Value = v, Type = TdsType.VarChar(false), Ordinal = args.Count });
                    pos = a.Index + a.Length;
                    if (pos < s.Length && s[pos] == ',') pos++; else break;
                }
                list.Add((m.Groups[1].Value, args));
            }
        }

        /// <summary>`SELECT dbo.fX(@a, @b)`: the function fx, its arguments converted to the types it declares.</summary>
        ExecResult CallFunction(string name, string argText, List<RpcParam> ps)
        {
            var args = argText.Trim() == "" ? new string[0] : argText.Split(',').Select(a => a.Trim()).ToArray();
            var fn = FindFunction(name, f => f.InputCount == args.Length);
            if (fn == null || fn.InputCount != args.Length) return null;
            return Guarded(() =>
            {
                var cmd = new NpgsqlCommand { Connection = conn, Transaction = tx };
                var inputTypes = fn.ArgTypes.Where((t, i) => fn.IsInput(i)).ToArray();
                var parts = new List<string>();
                for (int i = 0; i < args.Length; i++)
                {
                    var p = args[i].StartsWith("@") ? ps.FirstOrDefault(x => x.Key == args[i].Substring(1).ToLowerInvariant()) : null;
                    if (p == null) { parts.Add(args[i]); continue; }
                    cmd.Parameters.Add(Coerce(p.Value, inputTypes[i], p.Type));
                    parts.Add("$" + cmd.Parameters.Count);
                }
                cmd.CommandText = "SELECT " + Quote(fn.Name) + "(" + string.Join(", ", parts) + ")";
                var res = new ExecResult();
                using (cmd)
                using (var rd = cmd.ExecuteReader())
                {
                    var rs = ReadSet(rd);
                    rs.Names[0] = "";
                    res.Sets.Add(rs);
                }
                return res;
            });
        }

        ExecResult PassThrough(string sql, List<RpcParam> ps)
        {
            var res = new ExecResult();
            // Apart from removing dbo. qualifiers, the text is not translated. Any other T-SQL
            // syntax, such as other square-bracketed names, reaches PostgreSQL as written.
            string text = Regex.Replace(sql, @"\[?\bdbo\]?\.", "", RegexOptions.IgnoreCase);
            using (var cmd = new NpgsqlCommand(text, conn, tx))
            {
                foreach (var p in ps)
                {
                    var prm = new NpgsqlParameter(p.Key, p.Value ?? DBNull.Value);
                    var t = SentType(p.Type);
                    if (t != NpgsqlDbType.Unknown) { prm.NpgsqlDbType = t; if (p.Value != null) prm.Value = Convert(p.Value, t); }
                    cmd.Parameters.Add(prm);
                }
                using (var rd = cmd.ExecuteReader())
                {
                    do
                    {
                        if (rd.FieldCount > 0) res.Sets.Add(ReadSet(rd));
                    } while (rd.NextResult());
                    // A row count is reported only when the batch returned no result set, and it
                    // is one total for the whole text. SQL Server instead reports a count for each
                    // statement.
                    if (rd.RecordsAffected >= 0 && res.Sets.Count == 0) res.RowsAffected = rd.RecordsAffected;
                }
            }
            return res;
        }

        static NpgsqlDbType SentType(TdsType t)
        {
            switch (t.Type)
            {
                case 0x26: return t.MaxLen == 1 || t.MaxLen == 2 ? NpgsqlDbType.Smallint : t.MaxLen == 4 ? NpgsqlDbType.Integer : NpgsqlDbType.Bigint;
                case 0x68: return NpgsqlDbType.Boolean;
                case 0x6D: return t.MaxLen == 4 ? NpgsqlDbType.Real : NpgsqlDbType.Double;
                case 0x6F: case 0x2A: return NpgsqlDbType.Timestamp;
                case 0x28: return NpgsqlDbType.Date;
                case 0x6A: case 0x6C: case 0x6E: return NpgsqlDbType.Numeric;
                case 0x24: return NpgsqlDbType.Uuid;
                case 0xA5: case 0xAD: case 0x22: return NpgsqlDbType.Bytea;
                case 0xA7: case 0xAF: case 0xE7: case 0xEF: case 0x23: case 0x63: return NpgsqlDbType.Text;
                default: return NpgsqlDbType.Unknown;
            }
        }

        // ---- RESTORE DATABASE: create the database from the SQL files (database/create.sh does the same) ----

        void Restore(string sqlDbName, string file)
        {
            var scripts = new List<string>();
            string path = (file ?? "").Replace('\\', '/');
            if (Directory.Exists(path)) scripts.AddRange(Directory.GetFiles(path, "*.sql").OrderBy(f => Path.GetFileName(f), StringComparer.Ordinal));
            else if (File.Exists(path) && LooksLikeSql(path)) scripts.Add(path);
            else
            {
                string dir = Program.FindDatabaseDir();
                if (dir == null) throw new SqlError(3201, $"Cannot open backup device '{file}'. The database/ folder with the SQL files was not found (set SQLSTANDIN_DATABASE_DIR).");
                scripts.AddRange(Directory.GetFiles(dir, "*.sql").OrderBy(f => Path.GetFileName(f), StringComparer.Ordinal));
            }
            string db = PgDatabase(sqlDbName);
            bool own = conn.Database == db;
            if (own) { tx?.Dispose(); tx = null; conn.Dispose(); }
            restores++;
            NpgsqlConnection.ClearAllPools();
            using (var admin = new NpgsqlConnection(ConnString("postgres")))
            {
                admin.Open();
                using (var cmd = new NpgsqlCommand($"DROP DATABASE IF EXISTS {Quote(db)} WITH (FORCE)", admin)) cmd.ExecuteNonQuery();
                using (var cmd = new NpgsqlCommand($"CREATE DATABASE {Quote(db)} TEMPLATE template0 ENCODING 'UTF8'", admin)) cmd.ExecuteNonQuery();
            }
            var b = new NpgsqlConnectionStringBuilder(Program.PgConnection);
            foreach (var script in scripts)
            {
                var psi = new ProcessStartInfo("psql") { RedirectStandardError = true, RedirectStandardOutput = true, UseShellExecute = false };
                foreach (var a in new[] { "-X", "-q", "-v", "ON_ERROR_STOP=1", "-h", b.Host, "-p", b.Port.ToString(Inv), "-U", b.Username, "-d", db, "-f", script })
                    psi.ArgumentList.Add(a);
                if (!string.IsNullOrEmpty(b.Password)) psi.Environment["PGPASSWORD"] = b.Password;
                using (var proc = Process.Start(psi))
                {
                    var err = proc.StandardError.ReadToEndAsync();
                    proc.StandardOutput.ReadToEnd();
                    proc.WaitForExit();
                    if (proc.ExitCode != 0)
                        throw new SqlError(3013, $"RESTORE DATABASE is terminating abnormally. {Path.GetFileName(script)}: {err.Result.Trim()}");
                }
            }
            if (own) Open();
        }

        static bool LooksLikeSql(string path)
        {
            var head = new char[512];
            int n;
            using (var r = new StreamReader(path)) n = r.Read(head, 0, head.Length);
            for (int i = 0; i < n; i++) if (head[i] == '\0') return false;
            return true;
        }
    }
}
