using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Dao
{
    public class DisableTriggerAllDao : AbstractDao
    {
        //SPs
        private const string SP_EXECUTE_DISABLETRIGGER = "DisableTriggerAll";

        #region Constructor(es)

        /// <summary>
        ///     Crea una instancia de la clase <see cref="DisableTriggerAllDao" />  aplicando
        ///     la conexion y la transacción pasadas como argumento.
        /// </summary>
        /// <param name="sqlConnection">Objeto SqlConnection que contiene la conexión a la base de datos.</param>
        /// <param name="sqlTransaction">Objeto SqlTransaction que contine la transacción iniciada hacia la base de datos.</param>
        public DisableTriggerAllDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        #endregion
       

        #region Métodos Públicos
        
        public bool EXECUTE_DISABLETRIGGER(bool valor)
        {
            SqlCommand Comando = GetNewCommand(SP_EXECUTE_DISABLETRIGGER);
            Comando.CommandType = CommandType.StoredProcedure;
            Comando.Parameters.Add(NewInputParameter("@Disable", SqlDbType.Bit,
                                                     valor));

            bool isSuccess = false;
            try
            {
                // The command runs inside the transaction passed to the constructor, so the
                // trigger change is committed or rolled back together with the rest of that
                // transaction.
                Comando.ExecuteNonQuery();
                isSuccess = true;
            }
            catch (SqlException)
            {
                throw new GeneralSqlException("Ocurrio un error asociado a la base de datos");
            }
            return isSuccess;
        }

        
        #endregion
    }
}
