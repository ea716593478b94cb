using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;
using Microsoft.VisualBasic;


namespace BELDETOR.Dao
{
    /// <summary> Clase base para los DAO que comunican a clases de persistencia y clases de lógica de negocio
    /// <br>
    /// PersistenceLayer
    /// Nivel de acceso a datos
    /// <br>
    /// Esta clase que representa una tabla de datos del servidor.
    /// Esta clase no es thread safe, la responsabilidad de la manipulacion en multiples threads
    /// esta en manos del objeto que la utiliza.
    /// </summary>
    /// <version>  1.0 </version>
    public abstract class AbstractDao
    {
        #region Atributos
        /// <summary>Cantidad de Registro del select </summary>
        protected int searchCount;

        //----		Propiedad para el manejo de las transacciones
        /// <summary>Transaccion SQL </summary>
        protected SqlTransaction sqlTransaction;
        //----		Propiedad para el manejo de la conexion con la BD
        /// <summary>Conexion SQL </summary>
        protected SqlConnection sqlConnection;
        #endregion

        
        /// <summary> Inicializa una instancia de la clase AbstractDAO </summary>
        /// <param name="sqlConnection">The SQL connection.</param>
        /// <param name="sqlTransaction">The SQL transaction.</param>
        public AbstractDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
        {
            // The transaction may be null; commands from this DAO then run outside any
            // transaction.
            this.sqlTransaction = sqlTransaction;
            this.sqlConnection = sqlConnection;
        }


        /// <summary> Crea nuevo comando SQL </summary>
        /// <param name="sqlStatement">The SQL statement.</param>
        protected SqlCommand GetNewCommand(string sqlStatement)
        {
            SqlCommand sqlCommand = new SqlCommand(sqlStatement, this.sqlConnection);
            // Timeout is in seconds, so each command may run for up to two minutes instead of the
            // default 30.
            sqlCommand.CommandTimeout = 120;
            if (this.sqlTransaction == null)
            {
                return sqlCommand;
            }
            else
            {
                // SqlClient refuses to run a command on a connection with a pending local
                // transaction unless the command is enlisted in it.
                sqlCommand.Transaction = this.sqlTransaction;
                return sqlCommand;
            }
        }
        /// <summary> Construye una nueva SqlParameter </summary>
        /// <param name="parameterName">Nombre del Parámetro</param>
        /// <param name="parameterType">Tpo de Dato</param>
        /// <param name="parameterValue">Valor del Parámetro</param>
        protected static SqlParameter NewInputParameter(string parameterName, SqlDbType parameterType, object parameterValue)
        {
            SqlParameter sqlParam = new SqlParameter(parameterName, parameterType);
            sqlParam.Direction = ParameterDirection.Input;
            sqlParam.Value = parameterValue;
            return sqlParam;
        }
        /// <summary> Construye un nuevo parámetro con el valor especificado </summary>
        /// <param name="parameterName">Nombre del parámetro</param>
        /// <param name="parameterValue">Valor del parámetro</param>
        protected static SqlParameter NewInputParameterNull(string parameterName, object parameterValue)
        {
            // This constructor infers the parameter type from the value.
            SqlParameter sqlParam = new SqlParameter(parameterName, parameterValue);
            sqlParam.Direction = ParameterDirection.Input;
            sqlParam.Value = parameterValue;
            return sqlParam;
        }
        /// <summary> Construye un nuevo parámetro con el valor especificado </summary>
        /// <param name="parameterName">Nombre del parámetro</param>
        /// <param name="parameterValue">Valor del parámetro</param>
        protected static SqlParameter NewInputParameter(string parameterName, object parameterValue)
        {
            // A null value has no runtime type to map to a SqlDbType, so the type is left unset.
            if (parameterValue == null) return NewInputParameterNull(parameterName, System.DBNull.Value);
            return NewInputParameter(parameterName, DBTypeConverter.ToSqlDbType(parameterValue.GetType()), parameterValue);
        }

        /// <summary>Cuenta la cantidad de registros encontrados.
        /// Indica la cantidad de registros encontrados en una busqueda Select.
        /// Funciona una vez realizado el select.
        /// </summary>
        /// <returns>   cantidad de registros encontrados en select(tablas temporales)  </returns>
        public int SearchCount
        {
            get
            {
                // Stays 0 until a derived class assigns it after a search.
                return searchCount;
            }
        }


        #region Metodos Genericos 

        /// <summary>Verifica si el error SQL producido es por dato duplicado</summary>
        /// <param name="sqle">excepcion SQL</param>
        /// <returns>true-si es por dato duplicado, false-cualquier otro error</returns>
        public static bool isDuplicateKeyError(SqlException sqle)
        {
            // SQL Server raises 2627 for a unique constraint violation and 2601 for a duplicate
            // key in a unique index. Only the number of the first error in the exception is
            // checked.
            if (sqle.Number == 2627 || sqle.Number == 2601)
                return true;
            return false;
        }

        #endregion
    }
} // namespace BELDETOR.Dao
