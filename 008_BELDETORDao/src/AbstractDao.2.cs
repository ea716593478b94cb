using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    /// <summary>
    /// All normal methods used in all (or most) of the DAOs are here.
    /// </summary>
    public abstract class AbstractDao
    {  
        /// <summary>
        /// Creates a new DBAccess object. It's a SQL Server database.
        /// </summary>
        /// <param name="sqlConnection">The <see cref="SqlConnection"/> for the SQL Server database...</param>
        /// <param name="sqlTransaction">The <see cref="SqlTransaction"/> for the SQL Server database...</param>
        public AbstractDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
        {   
            this.sqlTransaction = sqlTransaction;
            this.sqlConnection = sqlConnection;
        }

        /// <summary>
        /// Creates a new <see cref="SqlCommand"/> object for a specified SQL statement, 
        /// sets the command timeout and assigns the connection and/or the current transaction
        /// if there is one.
        /// </summary>
        /// <param name="sqlStatement">The SQL statement</param>
        protected SqlCommand GetNewCommand(string sqlStatement)
        {	
			SqlCommand cmd =  new SqlCommand(sqlStatement,sqlConnection);
            // Timeout in seconds: 120 s is two minutes, overriding the SqlCommand default of 30 s.
            cmd.CommandTimeout = 120; //Dos minutos.
			// Without a transaction the command runs on the connection alone; with one,
			// Transaction must be set, since SqlClient rejects a command on a connection that has
			// a pending transaction unless it is enlisted.
			if (sqlTransaction == null)
					return cmd;
            	cmd.Transaction = sqlTransaction;
            	return cmd;

        }

        /// <summary>
		/// Creates a new SqlParameter.
		/// Its direction is Input and its value is the one passed.
		/// </summary>
		/// <param name="parameterName">Name of the SqlParameter</param>
		/// <param name="parameterType">Type of the SqlParameter</param>
		/// <param name="parameterValue">The value of the SqlParameter. It MUST NOT be null</param>
		protected static SqlParameter NewInputParameter(string parameterName,
								   SqlDbType parameterType,
								   object	 parameterValue)
		{
			SqlParameter	parameter	= new SqlParameter(parameterName, parameterType);
			
			parameter.Direction		= ParameterDirection.Input;
			parameter.Value			= parameterValue;
             
			return parameter;
			
		}

        protected static SqlParameter NewInputParameterNull(string parameterName,
                                          object parameterValue)
        {
            // This constructor infers the SqlDbType from the value, so a null value leaves the
            // type to the provider; the value is assigned again on the next lines.
            SqlParameter parameter = new SqlParameter(parameterName, parameterValue);

            parameter.Direction = ParameterDirection.Input;
            parameter.Value = parameterValue;

            return parameter;

        }

        static SqlParameter NewInputParameterNull(string parameterName)
        {
            SqlParameter parameter =
            new SqlParameter
            {
                ParameterName = parameterName,
                Value = DBNull.Value
            };

            return parameter;

        }
		
		/// <summary>
		/// Create a new SqlParameter. 
		/// Its direction is Input and its value and type are based on the Object passed.
		/// </summary>
		/// <param name="parameterName">Name of the SqlParameter</param>
		/// <param name="parameterValue">The value of the SqlParameter. It MAY be null</param>
		protected static SqlParameter NewInputParameter(string parameterName, object parameterValue)
		{	
			// The type is resolved only for a non-null value, because GetType() on null would
			// throw.
			if (parameterValue == null)
                return NewInputParameterNull(parameterName);
            else 
                return NewInputParameter(parameterName, DBTypeConverter.ToSqlDbType(parameterValue.GetType()), parameterValue);

		}
		
        protected static SqlParameter NewParameter(string parameterName, object parameterValue)
        {
            // Null becomes DBNull.Value with no SqlDbType set, as in NewInputParameter(string,
            // object).
            if (parameterValue == null)
                return NewInputParameterNull(parameterName);
            else 
                return NewInputParameter(parameterName, DBTypeConverter.ToSqlDbType(parameterValue.GetType()), parameterValue);
        }

		/* ----------------------------------------------------------
		 *  AbstractDaoInterface 
		 * ---------------------------------------------------------- */
		/// <summary>
		/// In spite of its name, it's similar to a ResultSet.Size() method, for searches, but only for printing or showing purposes.
		/// 
		/// Used in Search-methods, both for normal and paginated searches
		/// 
		/// </summary>
		protected int  searchCount;
		public int SearchCount {
		    get{ return searchCount; }
		}

        protected SqlConnection sqlConnection;
		protected SqlTransaction sqlTransaction;
		
        public static bool isDuplicateKeyError(SqlException sqle) {
            //Violation of %ls constraint '%.*ls'. Cannot insert duplicate key in object '%.*ls'.
            //The duplicate key value is %ls.

            if (sqle.Number == 2627 || sqle.Number == 2601) return true;
            return false;
        }

        /// <summary>
        /// Guarda en caso que los sql queries realizados por programas como Linqpad, no lleguen a la base de datos.
        /// así se pueden utilizar en la Consola directamente.
        /// </summary>
        public string ObtenerQueryStoredProcedure(SqlCommand cmd)
        {
            List<System.Data.SqlDbType> listSqlTypesString = new List<System.Data.SqlDbType>();
            listSqlTypesString.Add(System.Data.SqlDbType.Char);
            listSqlTypesString.Add(System.Data.SqlDbType.VarChar);
            listSqlTypesString.Add(System.Data.SqlDbType.Date);
            listSqlTypesString.Add(System.Data.SqlDbType.DateTime);

            // The text is built from CommandText and parameter values only; it is never executed,
            // and CommandType is not checked, so a plain SQL statement is also prefixed with EXEC.
            string SP = "EXEC " + cmd.CommandText + " ";
            SP +=
                string.Join(", ",
                    cmd.Parameters.Cast<SqlParameter>().Select(
                    p => p.ParameterName + " = " + (listSqlTypesString.Contains(p.SqlDbType) ? "'" + Convert.ToString(p.Value) + "'" : (p.Value == DBNull.Value ? "NULL" : Convert.ToString(p.Value)))
                    ));
            return SP;
        }
	}
}
