/*
 * Each public Get overload only fetches the raw value and hands it to one private To converter,
 * which returns the empty value when IsNull holds and otherwise calls the matching Convert method.
 * The value is fetched one of three ways: IDataRecord.GetValue for an ordinal, the record's
 * indexer for a name, or the DataRow indexer for either. Nothing is cached or shared between
 * calls. Changing how a type treats empty or odd input therefore means changing only its To
 * method, and that change reaches all four overloads together.
 */
using System;
using System.Data;

namespace BELDETOR.Framework.Util
{
    /// <summary>
    /// Reads a column of a data reader or a DataRow, by ordinal or by name, as the wanted type. A
    /// DBNull (or null) gives the type's empty value: "", 0, false, DateTime.MinValue, and null for
    /// byte[]. Other values are converted leniently, so a column of another numeric or text type
    /// still reads.
    /// </summary>
    public static class DBNullToNotNull
    {
        #region String
        /// <summary>
        /// A bad ordinal or an unknown column name is not caught here, so whatever the reader or
        /// row raises for it reaches the caller instead of becoming "".
        /// </summary>
        public static string GetString(IDataRecord record, int ordinal) { return ToString(record.GetValue(ordinal)); }
        public static string GetString(IDataRecord record, string column) { return ToString(record[column]); }
        public static string GetString(DataRow row, int ordinal) { return ToString(row[ordinal]); }
        public static string GetString(DataRow row, string column) { return ToString(row[column]); }
        #endregion

        #region Int
        public static int GetInt(IDataRecord record, int ordinal) { return ToInt(record.GetValue(ordinal)); }
        public static int GetInt(IDataRecord record, string column) { return ToInt(record[column]); }
        public static int GetInt(DataRow row, int ordinal) { return ToInt(row[ordinal]); }
        public static int GetInt(DataRow row, string column) { return ToInt(row[column]); }
        #endregion

        #region Int16 / SmallInt
        public static short GetInt16(IDataRecord record, int ordinal) { return ToInt16(record.GetValue(ordinal)); }
        public static short GetInt16(IDataRecord record, string column) { return ToInt16(record[column]); }
        public static short GetInt16(DataRow row, int ordinal) { return ToInt16(row[ordinal]); }
        public static short GetInt16(DataRow row, string column) { return ToInt16(row[column]); }

        /// <summary>
        /// These are the same as GetInt16 and go through the same ToInt16 conversion.
        /// </summary>
        public static short GetSmallInt(IDataRecord record, int ordinal) { return ToInt16(record.GetValue(ordinal)); }
        public static short GetSmallInt(IDataRecord record, string column) { return ToInt16(record[column]); }
        public static short GetSmallInt(DataRow row, int ordinal) { return ToInt16(row[ordinal]); }
        public static short GetSmallInt(DataRow row, string column) { return ToInt16(row[column]); }
        #endregion

        #region Byte (binary columns)
        /// <summary>
        /// These return the column's whole byte array, not a single byte, and return null rather
        /// than an empty array for an empty column.
        /// </summary>
        public static byte[] GetByte(IDataRecord record, int ordinal) { return ToBytes(record.GetValue(ordinal)); }
        public static byte[] GetByte(IDataRecord record, string column) { return ToBytes(record[column]); }
        public static byte[] GetByte(DataRow row, int ordinal) { return ToBytes(row[ordinal]); }
        public static byte[] GetByte(DataRow row, string column) { return ToBytes(row[column]); }
        #endregion

        #region Bool
        public static bool GetBool(IDataRecord record, int ordinal) { return ToBool(record.GetValue(ordinal)); }
        public static bool GetBool(IDataRecord record, string column) { return ToBool(record[column]); }
        public static bool GetBool(DataRow row, int ordinal) { return ToBool(row[ordinal]); }
        public static bool GetBool(DataRow row, string column) { return ToBool(row[column]); }
        #endregion

        #region DateTime
        public static DateTime GetDateTime(IDataRecord record, int ordinal) { return ToDateTime(record.GetValue(ordinal)); }
        public static DateTime GetDateTime(IDataRecord record, string column) { return ToDateTime(record[column]); }
        public static DateTime GetDateTime(DataRow row, int ordinal) { return ToDateTime(row[ordinal]); }
        public static DateTime GetDateTime(DataRow row, string column) { return ToDateTime(row[column]); }
        #endregion

        #region Decimal
        public static decimal GetDecimal(IDataRecord record, int ordinal) { return ToDecimal(record.GetValue(ordinal)); }
        public static decimal GetDecimal(IDataRecord record, string column) { return ToDecimal(record[column]); }
        public static decimal GetDecimal(DataRow row, int ordinal) { return ToDecimal(row[ordinal]); }
        public static decimal GetDecimal(DataRow row, string column) { return ToDecimal(row[column]); }
        #endregion

        #region Float
        public static float GetFloat(IDataRecord record, int ordinal) { return ToFloat(record.GetValue(ordinal)); }
        public static float GetFloat(IDataRecord record, string column) { return ToFloat(record[column]); }
        public static float GetFloat(DataRow row, int ordinal) { return ToFloat(row[ordinal]); }
        public static float GetFloat(DataRow row, string column) { return ToFloat(row[column]); }
        #endregion

        #region Conversions
        private static bool IsNull(object value)
        {
            // DBNull.Value is a single shared instance, so this reference comparison catches every
            // database null.
            return value == null || value == DBNull.Value;
        }

        private static string ToString(object value)
        {
            // Convert.ToString formats numbers and dates with the current culture, so a decimal
            // 1.5 can read as "1,5".
            return IsNull(value) ? "" : Convert.ToString(value);
        }

        private static int ToInt(object value)
        {
            // Convert.ToInt32 rounds fractional values to even: 2.5 gives 2 and 3.5 gives 4. A
            // value outside the Int32 range throws OverflowException, and non-numeric text throws
            // FormatException.
            return IsNull(value) ? 0 : Convert.ToInt32(value);
        }

        private static short ToInt16(object value)
        {
            // Values outside the short range throw OverflowException rather than wrapping: an int
            // of 40000 fails.
            return IsNull(value) ? (short)0 : Convert.ToInt16(value);
        }

        private static byte[] ToBytes(object value)
        {
            // A plain cast with no conversion, so any non-null value that is not byte[] (for
            // example a text column) throws InvalidCastException.
            return IsNull(value) ? null : (byte[])value;
        }

        private static bool ToBool(object value)
        {
            if (IsNull(value))
                return false;
            // A text column holding "1"/"0" reads as a flag, like a bit column.
            string text = value as string;
            if (text != null)
            {
                bool flag;
                // bool.TryParse ignores case, so " TRUE " gives true after the trim.
                if (bool.TryParse(text.Trim(), out flag))
                    return flag;
                // Otherwise the text must be an integer: "1" and "2" give true and "0" gives
                // false. Text such as "yes" or a blank "" throws FormatException.
                return Convert.ToInt32(text.Trim()) != 0;
            }
            // Numeric values are true when non-zero, such as a tinyint of 1. Types with no boolean
            // meaning, such as DateTime, throw InvalidCastException.
            return Convert.ToBoolean(value);
        }

        private static DateTime ToDateTime(object value)
        {
            // Callers detect an empty date by comparing with DateTime.MinValue. Text values are
            // parsed with the current culture.
            return IsNull(value) ? DateTime.MinValue : Convert.ToDateTime(value);
        }

        private static decimal ToDecimal(object value)
        {
            // An empty column and a real zero both read as 0m and cannot be told apart.
            return IsNull(value) ? 0m : Convert.ToDecimal(value);
        }

        private static float ToFloat(object value)
        {
            // A decimal or double is narrowed to float, so double 0.1 becomes the nearest float
            // and not exactly 0.1.
            return IsNull(value) ? 0f : Convert.ToSingle(value);
        }
        #endregion
    }
}
