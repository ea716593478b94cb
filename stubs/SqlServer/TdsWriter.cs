// Stand-in for SQL Server: writes the TDS 7.4 token stream of a server answer (LOGINACK, ENVCHANGE,
// COLMETADATA/ROW, RETURNSTATUS, RETURNVALUE, ERROR/INFO, DONE).
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace SqlServerStandIn
{
    sealed class TdsWriter
    {
        public const ushort DoneMore = 0x01, DoneError = 0x02, DoneInXact = 0x04, DoneCount = 0x10, DoneAttn = 0x20;

        readonly MemoryStream ms = new MemoryStream();
        public readonly BinaryWriter W;

        public TdsWriter() { W = new BinaryWriter(ms); }

        public bool IsEmpty => ms.Length == 0;
        public byte[] ToArray() { W.Flush(); return ms.ToArray(); }

        public void BVarChar(string s)
        {
            s = s ?? "";
            if (s.Length > 255) s = s.Substring(0, 255);
            W.Write((byte)s.Length);
            W.Write(Encoding.Unicode.GetBytes(s));
        }

        public void USVarChar(string s)
        {
            s = s ?? "";
            W.Write((ushort)s.Length);
            W.Write(Encoding.Unicode.GetBytes(s));
        }

        public void EnvChange(byte type, string newValue, string oldValue)
        {
            var nv = Encoding.Unicode.GetBytes(newValue ?? "");
            var ov = Encoding.Unicode.GetBytes(oldValue ?? "");
            W.Write((byte)0xE3);
            W.Write((ushort)(3 + nv.Length + ov.Length));
            W.Write(type);
            W.Write((byte)(nv.Length / 2)); W.Write(nv);
            W.Write((byte)(ov.Length / 2)); W.Write(ov);
        }

        public void EnvChangeBytes(byte type, byte[] newValue, byte[] oldValue)
        {
            newValue = newValue ?? new byte[0];
            oldValue = oldValue ?? new byte[0];
            W.Write((byte)0xE3);
            W.Write((ushort)(3 + newValue.Length + oldValue.Length));
            W.Write(type);
            W.Write((byte)newValue.Length); W.Write(newValue);
            W.Write((byte)oldValue.Length); W.Write(oldValue);
        }

        public void LoginAck(string progName)
        {
            var name = Encoding.Unicode.GetBytes(progName);
            W.Write((byte)0xAD);
            W.Write((ushort)(1 + 4 + 1 + name.Length + 4));
            W.Write((byte)1);
            // The TDS version here and the program version below are fixed, whatever the client's
            // log-in asked for; SQL Server answers with its own program version and the TDS
            // version it settles on with the client.
            W.Write(new byte[] { 0x74, 0x00, 0x00, 0x04 });
            W.Write((byte)(name.Length / 2)); W.Write(name);
            W.Write(new byte[] { 12, 0, 0x0F, 0xA0 });
        }

        public void Message(bool error, int number, byte state, byte cls, string text, string procName, int line)
        {
            var body = new TdsWriter();
            body.W.Write(number);
            body.W.Write(state);
            body.W.Write(cls);
            body.USVarChar(text);
            body.BVarChar(Program.ServerName);
            body.BVarChar(procName ?? "");
            body.W.Write(line);
            var b = body.ToArray();
            W.Write((byte)(error ? 0xAA : 0xAB));
            W.Write((ushort)b.Length);
            W.Write(b);
        }

        public void Done(byte token, ushort status, long rowCount, ushort curCmd = 0xC1)
        {
            W.Write(token);
            W.Write(status);
            W.Write(curCmd);
            W.Write(rowCount);
        }

        public void ResultSet(ResultSet rs)
        {
            W.Write((byte)0x81);
            W.Write((ushort)rs.Names.Length);
            for (int i = 0; i < rs.Names.Length; i++)
            {
                // Every column is sent with user type 0 and the same flags, whatever its data is;
                // SQL Server sends each column's own user type and flags.
                W.Write(0u);
                W.Write((ushort)0x0009);
                rs.Types[i].WriteInfo(W);
                BVarChar(rs.Names[i]);
            }
            foreach (var row in rs.Rows)
            {
                W.Write((byte)0xD1);
                for (int i = 0; i < row.Length; i++) rs.Types[i].WriteValue(W, row[i]);
            }
        }

        public void ReturnStatus(int value)
        {
            W.Write((byte)0x79);
            W.Write(value);
        }

        public void ReturnValue(int ordinal, string name, TdsType type, object value)
        {
            W.Write((byte)0xAC);
            W.Write((ushort)ordinal);
            BVarChar(name);
            W.Write((byte)0x01);
            W.Write(0u);
            W.Write((ushort)0x0009);
            type.WriteInfo(W);
            type.WriteValue(W, value);
        }
    }

    sealed class ResultSet
    {
        public string[] Names;
        public TdsType[] Types;
        public List<object[]> Rows = new List<object[]>();
    }
}
