// Stand-in for SQL Server: the TDS 7.4 data types (TYPE_INFO and values) that the stand-in reads from
// System.Data.SqlClient requests and writes in its answers.
using System;
using System.Globalization;
using System.IO;
using System.Numerics;
using System.Text;

namespace SqlServerStandIn
{
    sealed class TdsType
    {
        public byte Type;
        public int MaxLen;
        public byte Precision;
        public byte Scale;
        public byte[] Collation;

        // SQL_Latin1_General_CP1_CI_AS: LCID 1033, case-insensitive, sort id 52 (code page 1252).
        public static readonly byte[] DefaultCollation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
        public static readonly Encoding Ansi;
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        static readonly DateTime Base1900 = new DateTime(1900, 1, 1);

        static TdsType()
        {
            Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
            Ansi = Encoding.GetEncoding(1252, EncoderFallback.ReplacementFallback, DecoderFallback.ReplacementFallback);
        }

        public const int MaxShort = 8000;

        public static TdsType Int(int len) => new TdsType { Type = 0x26, MaxLen = len };
        public static TdsType Bit() => new TdsType { Type = 0x68, MaxLen = 1 };
        public static TdsType Float(int len) => new TdsType { Type = 0x6D, MaxLen = len };
        public static TdsType DateTime() => new TdsType { Type = 0x6F, MaxLen = 8 };
        /// <summary>
        /// Decimal columns and outputs are always declared with precision 38, and their values are
        /// always sent in 17 bytes, unlike SQL Server, which declares the column's own precision
        /// and sizes each value to it (5, 9, 13 or 17 bytes).
        /// </summary>
        public static TdsType Decimal(byte scale) => new TdsType { Type = 0x6A, MaxLen = 17, Precision = 38, Scale = scale };
        public static TdsType Guid() => new TdsType { Type = 0x24, MaxLen = 16 };
        public static TdsType VarChar(bool max) => new TdsType { Type = 0xA7, MaxLen = max ? 0xFFFF : MaxShort, Collation = DefaultCollation };
        public static TdsType VarBinary(bool max) => new TdsType { Type = 0xA5, MaxLen = max ? 0xFFFF : MaxShort };

        static bool IsByteLen(byte t) => t == 0x26 || t == 0x68 || t == 0x6D || t == 0x6F || t == 0x6A || t == 0x6C || t == 0x6E || t == 0x24 || t == 0x28 || t == 0x29 || t == 0x2A || t == 0x2B;
        static bool IsUShortLen(byte t) => t == 0xA7 || t == 0xAF || t == 0xE7 || t == 0xEF || t == 0xA5 || t == 0xAD;
        static bool IsLongLen(byte t) => t == 0x23 || t == 0x63 || t == 0x22;
        static bool HasCollation(byte t) => t == 0xA7 || t == 0xAF || t == 0xE7 || t == 0xEF || t == 0x23 || t == 0x63;
        static bool IsUnicode(byte t) => t == 0xE7 || t == 0xEF || t == 0x63;
        public bool IsString => HasCollation(Type);
        public bool IsBinary => Type == 0xA5 || Type == 0xAD || Type == 0x22;
        bool IsPlp => IsUShortLen(Type) && MaxLen == 0xFFFF;

        static int FixedLen(byte t)
        {
            switch (t)
            {
                case 0x30: case 0x32: return 1;
                case 0x34: return 2;
                case 0x38: case 0x3B: case 0x3A: case 0x7A: return 4;
                case 0x7F: case 0x3E: case 0x3D: case 0x3C: return 8;
                case 0x1F: return 0;
                default: return -1;
            }
        }

        public static TdsType Read(BinaryReader r)
        {
            var t = new TdsType { Type = r.ReadByte() };
            int fixedLen = FixedLen(t.Type);
            if (fixedLen >= 0) { t.MaxLen = fixedLen; return t; }
            if (t.Type == 0x28) { t.MaxLen = 3; return t; }
            if (t.Type == 0x29 || t.Type == 0x2A || t.Type == 0x2B) { t.Scale = r.ReadByte(); return t; }
            if (IsByteLen(t.Type))
            {
                t.MaxLen = r.ReadByte();
                if (t.Type == 0x6A || t.Type == 0x6C) { t.Precision = r.ReadByte(); t.Scale = r.ReadByte(); }
                return t;
            }
            if (IsUShortLen(t.Type)) t.MaxLen = r.ReadUInt16();
            else if (IsLongLen(t.Type)) t.MaxLen = r.ReadInt32();
            else throw new NotSupportedException("TDS type 0x" + t.Type.ToString("X2") + " is not supported by the stand-in");
            if (HasCollation(t.Type)) t.Collation = r.ReadBytes(5);
            return t;
        }

        public object ReadValue(BinaryReader r)
        {
            int fixedLen = FixedLen(Type);
            if (fixedLen >= 0) return Decode(r.ReadBytes(fixedLen));
            if (IsByteLen(Type)) { int n = r.ReadByte(); return n == 0 ? null : Decode(r.ReadBytes(n)); }
            if (IsPlp)
            {
                ulong total = r.ReadUInt64();
                if (total == ulong.MaxValue) return null;
                var ms = new MemoryStream();
                for (uint chunk = r.ReadUInt32(); chunk != 0; chunk = r.ReadUInt32()) ms.Write(r.ReadBytes((int)chunk), 0, (int)chunk);
                return Decode(ms.ToArray());
            }
            if (IsUShortLen(Type)) { int n = r.ReadUInt16(); return n == 0xFFFF ? null : Decode(r.ReadBytes(n)); }
            int len = r.ReadInt32();
            return len == -1 ? null : Decode(r.ReadBytes(len));
        }

        Encoding TextEncoding => IsUnicode(Type) ? Encoding.Unicode
            : (Collation != null && (Collation[3] & 0x04) != 0) ? Encoding.UTF8 : Ansi;

        object Decode(byte[] b)
        {
            switch (Type)
            {
                case 0x26: case 0x30: case 0x34: case 0x38: case 0x7F:
                    switch (b.Length)
                    {
                        case 1: return b[0];
                        case 2: return BitConverter.ToInt16(b, 0);
                        case 4: return BitConverter.ToInt32(b, 0);
                        default: return BitConverter.ToInt64(b, 0);
                    }
                case 0x68: case 0x32: return b[0] != 0;
                case 0x6D: case 0x3B: case 0x3E:
                    return b.Length == 4 ? (double)BitConverter.ToSingle(b, 0) : BitConverter.ToDouble(b, 0);
                case 0x6F: case 0x3D: case 0x3A:
                    if (b.Length == 4) return Base1900.AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2));
                    return Base1900.AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3));
                case 0x6A: case 0x6C:
                {
                    var mag = new BigInteger(b.AsSpan(1), isUnsigned: true);
                    decimal d = (decimal)mag / (decimal)BigInteger.Pow(10, Scale);
                    return b[0] == 0 ? -d : d;
                }
                case 0x6E: case 0x3C: case 0x7A:
                    if (b.Length == 4) return BitConverter.ToInt32(b, 0) / 10000m;
                    return (((long)BitConverter.ToInt32(b, 0) << 32) | BitConverter.ToUInt32(b, 4)) / 10000m;
                case 0x24: return new System.Guid(b);
                case 0x28: return new DateTime(1, 1, 1).AddDays(b[0] | b[1] << 8 | b[2] << 16);
                case 0x29: return TimeOf(b, b.Length);
                case 0x2A: case 0x2B:
                {
                    // For datetimeoffset the last two bytes, which hold the offset in minutes, are
                    // dropped, so the value is the UTC date and time without its offset, unlike
                    // SQL Server, which keeps the offset.
                    int tlen = Type == 0x2B ? b.Length - 5 : b.Length - 3;
                    var date = new DateTime(1, 1, 1).AddDays(b[tlen] | b[tlen + 1] << 8 | b[tlen + 2] << 16);
                    return date + TimeOf(b, tlen);
                }
                default:
                    if (IsString) return TextEncoding.GetString(b);
                    return b;
            }
        }

        TimeSpan TimeOf(byte[] b, int len)
        {
            long units = 0;
            for (int i = len - 1; i >= 0; i--) units = units << 8 | b[i];
            for (int s = Scale; s < 7; s++) units *= 10;
            return TimeSpan.FromTicks(units);
        }

        public void WriteInfo(BinaryWriter w)
        {
            w.Write(Type);
            if (FixedLen(Type) >= 0 || Type == 0x28) return;
            if (Type == 0x29 || Type == 0x2A || Type == 0x2B) { w.Write(Scale); return; }
            if (IsByteLen(Type))
            {
                w.Write((byte)MaxLen);
                if (Type == 0x6A || Type == 0x6C) { w.Write(Precision); w.Write(Scale); }
                return;
            }
            if (IsUShortLen(Type)) w.Write((ushort)MaxLen); else w.Write(MaxLen);
            if (HasCollation(Type)) w.Write(Collation ?? DefaultCollation);
        }

        /// <summary>The type used to send back a value of this type (text/ntext/image become their max forms).</summary>
        public TdsType ForOutput()
        {
            if (Type == 0x23) return new TdsType { Type = 0xA7, MaxLen = 0xFFFF, Collation = Collation };
            if (Type == 0x63) return new TdsType { Type = 0xE7, MaxLen = 0xFFFF, Collation = Collation };
            if (Type == 0x22) return VarBinary(true);
            switch (Type)
            {
                case 0x30: return Int(1);
                case 0x34: return Int(2);
                case 0x38: return Int(4);
                case 0x7F: return Int(8);
                case 0x32: return Bit();
                case 0x3B: return Float(4);
                case 0x3E: return Float(8);
                case 0x3D: case 0x3A: return DateTime();
                // Output parameters of money and smallmoney come back as decimal with scale 4, and
                // those of date, time and datetimeoffset come back as datetime2(7), unlike SQL
                // Server, which returns each output parameter in its declared type.
                case 0x6E: case 0x3C: case 0x7A: return Decimal(4);
                case 0x28: case 0x29: case 0x2B: return new TdsType { Type = 0x2A, Scale = 7 };
            }
            return this;
        }

        public void WriteValue(BinaryWriter w, object v)
        {
            if (v is DBNull) v = null;
            if (IsPlp)
            {
                if (v == null) { w.Write(ulong.MaxValue); return; }
                byte[] data = ToBytes(v);
                w.Write((ulong)data.Length);
                if (data.Length > 0) { w.Write(data.Length); w.Write(data); }
                w.Write(0);
                return;
            }
            if (IsUShortLen(Type))
            {
                if (v == null) { w.Write((ushort)0xFFFF); return; }
                byte[] data = ToBytes(v);
                if (data.Length > MaxLen) Array.Resize(ref data, MaxLen);
                w.Write((ushort)data.Length);
                w.Write(data);
                return;
            }
            if (v == null) { w.Write((byte)0); return; }
            switch (Type)
            {
                case 0x26:
                {
                    w.Write((byte)MaxLen);
                    long l = Convert.ToInt64(v is bool bo ? (bo ? 1 : 0) : v, Inv);
                    if (MaxLen == 1) w.Write((byte)l);
                    else if (MaxLen == 2) w.Write((short)l);
                    else if (MaxLen == 4) w.Write((int)l);
                    else w.Write(l);
                    return;
                }
                case 0x68:
                    w.Write((byte)1);
                    w.Write((byte)(Convert.ToBoolean(v, Inv) ? 1 : 0));
                    return;
                case 0x6D:
                    w.Write((byte)MaxLen);
                    if (MaxLen == 4) w.Write(Convert.ToSingle(v, Inv)); else w.Write(Convert.ToDouble(v, Inv));
                    return;
                case 0x6F:
                {
                    DateTime d = Convert.ToDateTime(v, Inv);
                    int days = (int)(d.Date - Base1900).TotalDays;
                    long ticks300 = (long)Math.Round(d.TimeOfDay.Ticks / (TimeSpan.TicksPerMillisecond * 10 / 3.0));
                    if (ticks300 >= 25920000) { days++; ticks300 = 0; }
                    w.Write((byte)8);
                    w.Write(days);
                    w.Write((uint)ticks300);
                    return;
                }
                case 0x6A: case 0x6C:
                {
                    decimal d = Convert.ToDecimal(v, Inv);
                    int[] bits = decimal.GetBits(d);
                    int valScale = (bits[3] >> 16) & 0xFF;
                    var mag = new BigInteger((uint)bits[0]) | new BigInteger((uint)bits[1]) << 32 | new BigInteger((uint)bits[2]) << 64;
                    if (valScale < Scale) mag *= BigInteger.Pow(10, Scale - valScale);
                    else if (valScale > Scale) mag = BigInteger.Divide(mag + BigInteger.Pow(10, valScale - Scale) / 2, BigInteger.Pow(10, valScale - Scale));
                    byte[] m = mag.ToByteArray(isUnsigned: true);
                    byte[] outb = new byte[16];
                    Array.Copy(m, outb, Math.Min(16, m.Length));
                    w.Write((byte)17);
                    w.Write((byte)(d < 0 ? 0 : 1));
                    w.Write(outb);
                    return;
                }
                case 0x24:
                    w.Write((byte)16);
                    w.Write((v is System.Guid g ? g : System.Guid.Parse(v.ToString())).ToByteArray());
                    return;
                case 0x2A:
                {
                    DateTime d = Convert.ToDateTime(v, Inv);
                    int tlen = Scale <= 2 ? 3 : Scale <= 4 ? 4 : 5;
                    long units = d.TimeOfDay.Ticks;
                    for (int s = Scale; s < 7; s++) units /= 10;
                    int days = (int)(d.Date - new DateTime(1, 1, 1)).TotalDays;
                    w.Write((byte)(tlen + 3));
                    for (int i = 0; i < tlen; i++) w.Write((byte)(units >> (8 * i)));
                    w.Write((byte)days); w.Write((byte)(days >> 8)); w.Write((byte)(days >> 16));
                    return;
                }
                default:
                    throw new NotSupportedException("cannot send TDS type 0x" + Type.ToString("X2"));
            }
        }

        byte[] ToBytes(object v)
        {
            if (IsBinary) return v as byte[] ?? Ansi.GetBytes(Convert.ToString(v, Inv));
            return TextEncoding.GetBytes(ToText(v));
        }

        public static string ToText(object v)
        {
            switch (v)
            {
                case string s: return s;
                case DateTime d: return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv);
                case bool b: return b ? "1" : "0";
                case byte[] bytes: return Ansi.GetString(bytes);
                case System.Guid g: return g.ToString().ToUpperInvariant();
                default: return Convert.ToString(v, Inv);
            }
        }

        /// <summary>The column type for values of a .NET type read from PostgreSQL.</summary>
        public static TdsType ForClr(Type t, System.Collections.Generic.List<object[]> rows, int col)
        {
            if (t == typeof(int)) return Int(4);
            if (t == typeof(short)) return Int(2);
            if (t == typeof(long)) return Int(8);
            if (t == typeof(byte)) return Int(1);
            if (t == typeof(bool)) return Bit();
            if (t == typeof(double)) return Float(8);
            if (t == typeof(float)) return Float(4);
            if (t == typeof(DateTime) || t == typeof(DateTimeOffset)) return DateTime();
            if (t == typeof(System.Guid)) return Guid();
            if (t == typeof(decimal))
            {
                int scale = 0;
                foreach (var row in rows)
                    if (row[col] is decimal d) scale = Math.Max(scale, (decimal.GetBits(d)[3] >> 16) & 0xFF);
                return Decimal((byte)scale);
            }
            bool binary = t == typeof(byte[]);
            bool max = false;
            foreach (var row in rows)
            {
                object v = row[col];
                if (v == null) continue;
                int len = binary ? ((byte[])v).Length : Ansi.GetByteCount(ToText(v));
                if (len > MaxShort) { max = true; break; }
            }
            return binary ? VarBinary(max) : VarChar(max);
        }
    }
}
