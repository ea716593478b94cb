// Stand-in for SQL Server: one client connection. Reads TDS messages (PRELOGIN, LOGIN7, SQL batch, RPC,
// transaction manager request, attention), hands the work to PgBridge and answers in TDS 7.4.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using Npgsql;

namespace SqlServerStandIn
{
    sealed class RpcParam
    {
        public string Name;
        public byte Status;
        public TdsType Type;
        public object Value;
        public int Ordinal;
        public bool IsOutput => (Status & 0x01) != 0;
        public bool IsDefault => (Status & 0x02) != 0;
        public string Key => Name.TrimStart('@').ToLowerInvariant();
    }

    sealed class SqlError : Exception
    {
        public readonly int Number;
        public readonly byte Class;
        public SqlError(int number, string message, byte cls = 16) : base(message) { Number = number; Class = cls; }
    }

    sealed class TdsSession
    {
        readonly TcpClient client;
        readonly Stream stream;
        readonly int spid;
        int packetSize = 4096, newPacketSize;
        PgBridge pg;

        public TdsSession(TcpClient client, int spid)
        {
            this.client = client;
            this.spid = spid;
            stream = client.GetStream();
        }

        readonly BlockingCollection<(byte type, byte status, byte[] payload)> inbox = new BlockingCollection<(byte, byte, byte[])>();
        volatile bool busy;

        /// <summary>Reads messages as they come, so that an attention (cancel) reaches a request still running.</summary>
        void ReadLoop()
        {
            try
            {
                while (true)
                {
                    byte type, status;
                    byte[] payload = ReadMessage(out type, out status);
                    if (payload == null) break;
                    if (type == 6 && busy) pg?.Cancel();
                    inbox.Add((type, status, payload));
                }
            }
            catch (Exception) { }
            finally { inbox.CompleteAdding(); }
        }

        public void Run()
        {
            new Thread(ReadLoop) { IsBackground = true }.Start();
            try
            {
                foreach (var (type, status, payload) in inbox.GetConsumingEnumerable())
                {
                    if (Program.Trace) Console.Error.WriteLine($"[{spid}] message type {type} status {status} length {payload.Length}");
                    var w = new TdsWriter();
                    busy = true;
                    switch (type)
                    {
                        case 18: Prelogin(w); break;
                        case 16: if (!Login(w, payload)) { Send(w); return; } break;
                        case 6: w.Done(0xFD, TdsWriter.DoneAttn, 0); break;
                        case 1: case 3: case 14:
                            if ((status & 0x18) != 0) { pg.Reset((status & 0x08) != 0); w.EnvChangeBytes(18, null, null); }
                            if (type == 1) Batch(w, payload);
                            else if (type == 3) Rpc(w, payload);
                            else Transaction(w, payload);
                            break;
                        // Bulk load data (type 7) and any other type not listed here end the
                        // connection without a reply, while SQL Server accepts bulk load.
                        default:
                            Console.Error.WriteLine($"[{spid}] unsupported TDS message type {type}; closing");
                            return;
                    }
                    busy = false;
                    Send(w);
                    if (newPacketSize > 0) { packetSize = newPacketSize; newPacketSize = 0; }
                }
            }
            catch (IOException) { }
            catch (Exception e) { Console.Error.WriteLine($"[{spid}] connection ended: {e}"); }
            finally
            {
                pg?.Dispose();
                client.Close();
            }
        }

        byte[] ReadMessage(out byte type, out byte status)
        {
            type = 0; status = 0;
            var ms = new MemoryStream();
            var header = new byte[8];
            bool first = true;
            while (true)
            {
                if (!ReadExactly(header, first)) return null;
                int len = header[2] << 8 | header[3];
                var body = new byte[len - 8];
                if (!ReadExactly(body, false)) return null;
                if (first) { type = header[0]; status = header[1]; first = false; }
                ms.Write(body, 0, body.Length);
                if ((header[1] & 0x01) != 0) return ms.ToArray();
            }
        }

        bool ReadExactly(byte[] buf, bool eofAllowed)
        {
            int off = 0;
            while (off < buf.Length)
            {
                int n = stream.Read(buf, off, buf.Length - off);
                if (n == 0)
                {
                    if (off == 0 && eofAllowed) return false;
                    throw new IOException("connection closed");
                }
                off += n;
            }
            return true;
        }

        void Send(TdsWriter w)
        {
            byte[] data = w.ToArray();
            int max = packetSize - 8;
            int off = 0;
            byte id = 1;
            do
            {
                int n = Math.Min(max, data.Length - off);
                bool last = off + n >= data.Length;
                var packet = new byte[n + 8];
                packet[0] = 4;
                packet[1] = (byte)(last ? 1 : 0);
                packet[2] = (byte)((n + 8) >> 8); packet[3] = (byte)(n + 8);
                packet[4] = (byte)(spid >> 8); packet[5] = (byte)spid;
                packet[6] = id++;
                Array.Copy(data, off, packet, 8, n);
                stream.Write(packet, 0, packet.Length);
                off += n;
            } while (off < data.Length);
            stream.Flush();
        }

        void Prelogin(TdsWriter w)
        {
            // VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS, terminator.
            var opts = new List<(byte token, byte[] data)>
            {
                (0, new byte[] { 12, 0, 0x0F, 0xA0, 0, 0 }),
                (1, new byte[] { 2 }),
                (2, new byte[] { 0 }),
                (3, new byte[0]),
                (4, new byte[] { 0 }),
            };
            int offset = opts.Count * 5 + 1;
            foreach (var o in opts)
            {
                w.W.Write(o.token);
                w.W.Write((byte)(offset >> 8)); w.W.Write((byte)offset);
                w.W.Write((byte)(o.data.Length >> 8)); w.W.Write((byte)o.data.Length);
                offset += o.data.Length;
            }
            w.W.Write((byte)0xFF);
            foreach (var o in opts) w.W.Write(o.data);
        }

        static string LoginString(byte[] p, int at)
        {
            int off = BitConverter.ToUInt16(p, at), len = BitConverter.ToUInt16(p, at + 2);
            return len == 0 ? "" : Encoding.Unicode.GetString(p, off, len * 2);
        }

        bool Login(TdsWriter w, byte[] p)
        {
            int requestedPacketSize = BitConverter.ToInt32(p, 8);
            // Only the user name and the database are taken from LOGIN7, and the password is never
            // read, so any login is accepted once PgBridge opens the database, unlike SQL Server,
            // which authenticates the login.
            string user = LoginString(p, 40);
            string database = LoginString(p, 68);
            if (database == "") database = "master";
            try
            {
                pg = new PgBridge(database);
            }
            catch (Exception e)
            {
                Console.Error.WriteLine($"[{spid}] login to {database} failed: {e.Message}");
                w.Message(true, 4060, 1, 11, $"Cannot open database \"{database}\" requested by the login. The login failed.", "", 1);
                w.Message(true, 18456, 1, 14, $"Login failed for user '{user}'.", "", 1);
                w.Done(0xFD, TdsWriter.DoneError, 0);
                return false;
            }
            w.EnvChange(1, database, "master");
            w.EnvChangeBytes(7, TdsType.DefaultCollation, null);
            w.EnvChange(2, Program.Language, "");
            w.LoginAck("Microsoft SQL Server");
            int size = requestedPacketSize >= 512 && requestedPacketSize <= 32767 ? requestedPacketSize : 4096;
            w.EnvChange(4, size.ToString(), "4096");
            w.Done(0xFD, 0, 0);
            newPacketSize = size;
            return true;
        }

        static void SkipAllHeaders(BinaryReader r)
        {
            int total = r.ReadInt32();
            r.BaseStream.Position += total - 4;
        }

        void Batch(TdsWriter w, byte[] payload)
        {
            var r = new BinaryReader(new MemoryStream(payload));
            SkipAllHeaders(r);
            string sql = Encoding.Unicode.GetString(payload, (int)r.BaseStream.Position, payload.Length - (int)r.BaseStream.Position);
            if (Program.Trace) Console.Error.WriteLine($"[{spid}] batch: {sql}");
            try
            {
                var res = pg.ExecText(sql, new List<RpcParam>());
                foreach (var rs in res.Sets) { w.ResultSet(rs); w.Done(0xFD, TdsWriter.DoneMore | TdsWriter.DoneCount, rs.Rows.Count); }
                if (res.RowsAffected.HasValue) w.Done(0xFD, (ushort)(TdsWriter.DoneCount | TxFlag), res.RowsAffected.Value, 0xC5);
                else w.Done(0xFD, TxFlag, 0);
            }
            catch (Exception e)
            {
                WriteError(w, e, "");
                w.Done(0xFD, (ushort)(TdsWriter.DoneError | TxFlag), 0);
            }
        }

        ushort TxFlag => pg.InTransaction ? TdsWriter.DoneInXact : (ushort)0;

        void Rpc(TdsWriter w, byte[] payload)
        {
            var r = new BinaryReader(new MemoryStream(payload));
            SkipAllHeaders(r);
            while (r.BaseStream.Position < payload.Length)
            {
                string procName;
                int nameLen = r.ReadUInt16();
                if (nameLen == 0xFFFF)
                {
                    int procId = r.ReadUInt16();
                    // Of the well-known procedure ids only 10 gets a name; the others, such as
                    // those of sp_prepare and sp_execute, go to ExecProc as sp# plus the id,
                    // unlike SQL Server, which runs the system procedures they stand for.
                    procName = procId == 10 ? "sp_executesql" : "sp#" + procId;
                }
                else procName = Encoding.Unicode.GetString(r.ReadBytes(nameLen * 2));
                r.ReadUInt16(); // option flags
                var ps = new List<RpcParam>();
                while (r.BaseStream.Position < payload.Length)
                {
                    byte next = payload[r.BaseStream.Position];
                    if (next == 0xFF || next == 0x80 || next == 0xFE) { r.ReadByte(); break; }
                    var prm = new RpcParam { Ordinal = ps.Count };
                    int n = r.ReadByte();
                    prm.Name = Encoding.Unicode.GetString(r.ReadBytes(n * 2));
                    prm.Status = r.ReadByte();
                    prm.Type = TdsType.Read(r);
                    prm.Value = prm.Type.ReadValue(r);
                    ps.Add(prm);
                }
                bool more = r.BaseStream.Position < payload.Length;
                if (Program.Trace) Console.Error.WriteLine($"[{spid}] rpc {procName}(" + string.Join(", ", ps.ConvertAll(x => $"{x.Name}[{x.Type.Type:X2}{(x.IsOutput ? " out" : "")}]={x.Value}")) + ")");
                RunRpc(w, procName, ps, more);
            }
        }

        void RunRpc(TdsWriter w, string procName, List<RpcParam> ps, bool more)
        {
            ushort moreFlag = more ? TdsWriter.DoneMore : (ushort)0;
            try
            {
                ExecResult res;
                if (procName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
                {
                    string sql = ps.Count > 0 ? Convert.ToString(ps[0].Value) : "";
                    // The declaration string in the second parameter is skipped and never checked
                    // against the parameters after it, unlike SQL Server, which parses it and
                    // checks the parameters against it.
                    var rest = ps.Count > 2 ? ps.GetRange(2, ps.Count - 2) : new List<RpcParam>();
                    if (Program.Trace) Console.Error.WriteLine($"[{spid}] sp_executesql: {sql}");
                    res = pg.ExecText(sql, rest);
                    ps = rest;
                }
                else res = pg.ExecProc(procName, ps);
                foreach (var rs in res.Sets) { w.ResultSet(rs); w.Done(0xFF, (ushort)(TdsWriter.DoneMore | TdsWriter.DoneCount | TxFlag), rs.Rows.Count); }
                if (res.RowsAffected.HasValue) w.Done(0xFF, (ushort)(TdsWriter.DoneMore | TdsWriter.DoneCount | TxFlag), res.RowsAffected.Value, 0xC5);
                w.ReturnStatus(res.ReturnStatus);
                foreach (var p in ps)
                {
                    if (!p.IsOutput) continue;
                    object v = res.Outputs.TryGetValue(p.Key, out var o) ? o : p.Value;
                    w.ReturnValue(p.Ordinal, p.Name, p.Type.ForOutput(), PgBridge.ToParamType(v, p.Type));
                }
                w.Done(0xFE, (ushort)(moreFlag | TxFlag), 0);
            }
            catch (Exception e)
            {
                WriteError(w, e, procName);
                w.Done(0xFE, (ushort)(TdsWriter.DoneError | moreFlag | TxFlag), 0);
            }
        }

        void WriteError(TdsWriter w, Exception e, string procName)
        {
            // Exceptions that are neither SqlError nor PostgresException all go out as number
            // 50000, class 16, with the exception text, where SQL Server would give each error its
            // own number.
            int number = 50000;
            byte cls = 16;
            string text = e.Message;
            if (e is SqlError se) { number = se.Number; cls = se.Class; }
            else if (e is PostgresException pe)
            {
                number = PgBridge.MapError(pe.SqlState);
                if (number == 2627 || number == 2601) cls = 14;
                text = pe.MessageText;
            }
            else Console.Error.WriteLine($"[{spid}] {procName}: {e}");
            if (Program.Trace) Console.Error.WriteLine($"[{spid}] error {number}: {text}");
            w.Message(true, number, 1, cls, text, procName, 1);
        }

        void Transaction(TdsWriter w, byte[] payload)
        {
            var r = new BinaryReader(new MemoryStream(payload));
            SkipAllHeaders(r);
            int request = r.ReadUInt16();
            try
            {
                switch (request)
                {
                    case 5: // begin
                    {
                        int isolation = r.ReadByte();
                        byte[] id = pg.Begin(isolation);
                        w.EnvChangeBytes(8, id, null);
                        break;
                    }
                    case 7: // commit
                    case 8: // rollback
                    {
                        string name = ReadBVarChar(r);
                        if (request == 8 && name != "" && pg.InTransaction) { pg.RollbackTo(name); break; }
                        byte[] old = request == 7 ? pg.Commit() : pg.Rollback();
                        w.EnvChangeBytes((byte)(request == 7 ? 9 : 10), null, old);
                        if (r.BaseStream.Position < payload.Length && (r.ReadByte() & 1) != 0)
                        {
                            int isolation = r.BaseStream.Position < payload.Length ? r.ReadByte() : 0;
                            w.EnvChangeBytes(8, pg.Begin(isolation), null);
                        }
                        break;
                    }
                    case 9: // save
                        pg.Save(ReadBVarChar(r));
                        break;
                    // Only begin, commit, rollback and save are served; any other request,
                    // including the distributed-transaction requests that SQL Server accepts, gets
                    // error 50000 here.
                    default:
                        throw new SqlError(50000, "transaction manager request " + request + " is not supported");
                }
                w.Done(0xFD, TxFlag, 0);
            }
            catch (Exception e)
            {
                WriteError(w, e, "");
                w.Done(0xFD, (ushort)(TdsWriter.DoneError | TxFlag), 0);
            }
        }

        static string ReadBVarChar(BinaryReader r)
        {
            if (r.BaseStream.Position >= r.BaseStream.Length) return "";
            int n = r.ReadByte();
            return Encoding.Unicode.GetString(r.ReadBytes(n * 2));
        }
    }
}
