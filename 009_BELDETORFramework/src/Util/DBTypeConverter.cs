/*
 * Translates among CLR types, ADO.NET DbType values and SQL Server SqlDbType values using one
 * fixed table built once by the static constructor. Each public To* method calls the Find overload
 * for the kind of value it receives. That overload scans the table for the first entry whose
 * matching field is equal, and the method returns another field of that entry. A value not in the
 * table raises ApplicationException; there is no default mapping.
 */
using System;
using System.Collections;
using System.Data;

namespace BELDETOR.Framework.Util
{
	/// <summary>
	/// Summary description for DBTypeConverter.
	/// </summary>
	public class DBTypeConverter
	{
		#region Variables
		/// <summary>
		/// One row of the table; its three fields describe the same kind of value, so any one of
		/// them locates the other two.
		/// </summary>
		private struct DbTypeMapEntry
		{
			public Type Type;
			public DbType DbType;
			public SqlDbType SqlDbType;

			public DbTypeMapEntry(Type type, DbType dbType, SqlDbType sqlDbType)
			{
                this.Type = type;
                this.DbType = dbType;
                this.SqlDbType = sqlDbType;
			}
		}
		/// <summary>
		/// Holds boxed DbTypeMapEntry values, which only the static constructor adds and the Find
		/// methods only read.
		/// </summary>
		private static ArrayList _DbTypeList = new ArrayList();
		#endregion

		#region Constructor
		/// <summary>
		/// Private, so the class is used only through its static methods.
		/// </summary>
		private DBTypeConverter(){}

		// Static constructor
		static DBTypeConverter()
		{
            // Each CLR type, DbType and SqlDbType appears once in this list, so conversions
            // round-trip. For example, ToSqlDbType(typeof(string)) gives VarChar and
            // ToNetType(SqlDbType.VarChar) gives string. Types absent here, such as float, char or
            // nullable value types, throw.
            _DbTypeList.Add(new DbTypeMapEntry(typeof(bool), DbType.Boolean, SqlDbType.Bit));
            _DbTypeList.Add(new DbTypeMapEntry(typeof(byte), DbType.Byte, SqlDbType.TinyInt));
            _DbTypeList.Add(new DbTypeMapEntry(typeof(byte[]), DbType.Binary, SqlDbType.Image));
            _DbTypeList.Add(new DbTypeMapEntry(typeof(DateTime), DbType.DateTime, SqlDbType.DateTime));
            _DbTypeList.Add(new DbTypeMapEntry(typeof(decimal), DbType.Decimal, SqlDbType.Decimal));
            // A .NET double maps to SQL Float, so ToNetType(SqlDbType.Float) returns double, not
            // float.
            _DbTypeList.Add(new DbTypeMapEntry(typeof(double), DbType.Double, SqlDbType.Float));
            _DbTypeList.Add(new DbTypeMapEntry(typeof(Guid), DbType.Guid, SqlDbType.UniqueIdentifier));
            _DbTypeList.Add(new DbTypeMapEntry(typeof(Int16), DbType.Int16, SqlDbType.SmallInt));
            _DbTypeList.Add(new DbTypeMapEntry(typeof(Int32), DbType.Int32, SqlDbType.Int));
            _DbTypeList.Add(new DbTypeMapEntry(typeof(Int64), DbType.Int64, SqlDbType.BigInt));
            _DbTypeList.Add(new DbTypeMapEntry(typeof(object), DbType.Object, SqlDbType.Variant));
            _DbTypeList.Add(new DbTypeMapEntry(typeof(string), DbType.String, SqlDbType.VarChar));
            
		}
		#endregion

		#region Converters
		public static Type ToNetType(DbType dbType)
		{
			return Find(dbType).Type;
		}

		public static Type ToNetType(SqlDbType sqlDbType)
		{
			return Find(sqlDbType).Type;
		}

		public static DbType ToDbType(Type type)
		{
			return Find(type).DbType;
		}

		public static DbType ToDbType(SqlDbType sqlDbType)
		{
			return Find(sqlDbType).DbType;
		}

		public static SqlDbType ToSqlDbType(Type type)
		{
			return Find(type).SqlDbType;
		}

		public static SqlDbType ToSqlDbType(DbType dbType)
		{
			return Find(dbType).SqlDbType;
		}
		#endregion

		#region Finders
		/// <summary>
		/// Matches by exact Type equality, so a nullable or derived type does not match the entry
		/// of its underlying or base type.
		/// </summary>
		private static DbTypeMapEntry Find(Type type)
		{
            // The found struct is boxed into an object so that null can mean no entry matched.
            object retObj = null;
			for(int i=0; i < _DbTypeList.Count; i++)
			{
                DbTypeMapEntry entry = (DbTypeMapEntry)_DbTypeList[i];
                if (entry.Type == type)
                {
                    retObj = entry;
                    break;
                }
			}
			if(retObj==null)
			{
                throw new ApplicationException("Referenced an unsupported Type");
			}
			else
			{
				return (DbTypeMapEntry)retObj;
			}
		}

		private static DbTypeMapEntry Find(DbType dbType)
		{
            object retObj = null;
            for (int i = 0; i < _DbTypeList.Count; i++)
            {
                DbTypeMapEntry entry = (DbTypeMapEntry)_DbTypeList[i];
                if (entry.DbType == dbType)
                {
                    retObj = entry;
                    break;
                }
            }
            if (retObj == null)
			{
                throw new ApplicationException("Referenced an unsupported DbType");
			}
			else
			{
				return (DbTypeMapEntry)retObj;
			}
		}

		private static DbTypeMapEntry Find(SqlDbType sqlDbType)
		{
            object retObj = null;
            for (int i = 0; i < _DbTypeList.Count; i++)
            {
                DbTypeMapEntry entry = (DbTypeMapEntry)_DbTypeList[i];
                if (entry.SqlDbType == sqlDbType)
                {
                    retObj = entry;
                    break;
                }
            }
            if (retObj == null)
			{
                throw new ApplicationException("Referenced an unsupported SqlDbType");
			}
			else
			{
				return (DbTypeMapEntry)retObj;
			}
		}
		#endregion

	}
}
