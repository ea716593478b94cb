/*
 * Runs the DisableTriggerAll stored procedure with one bit flag on the connection and transaction
 * passed to the constructor, and turns database errors into a GeneralSqlException with a generic
 * message.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dao;
using System.Data;
using BELDETOR.Dto.Administracion.RetiroTransferencias;

///DisableTriggerAll
namespace BELDETOR.Dao
{
    public class DisableTriggerAllDao : AbstractDao
    {
        private const String SP_EXECUTE_DISABLETRIGGER = "DisableTriggerAll";
        
        public DisableTriggerAllDao(
            SqlConnection sqlConnection,
            SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
     
        /// <summary>
        /// Returns true only when the procedure ran. A SqlException is replaced by
        /// GeneralSqlException and any other exception passes through, so false is never returned.
        /// </summary>
        public bool EXECUTE_DISABLETRIGGER(Boolean valor)
        {

            String comando = "";
            SqlCommand cmd = GetNewCommand(SP_EXECUTE_DISABLETRIGGER);
            cmd.CommandType = System.Data.CommandType.StoredProcedure;
            // valor is sent to @Disable as a bit: true sends 1 and false sends 0.
            cmd.Parameters.Add(NewInputParameter("@Disable", SqlDbType.Bit, valor));            
            comando = "DisableTriggerAll @Disable = " + valor.ToString();



            Boolean exito = false;

            try
            {
                cmd.ExecuteNonQuery();
                exito = true;
            }
            catch (SqlException err)
            {
                throw new GeneralSqlException("Ocurrio un error asociado a la base de datos");
            }
            return exito;
        }
    }
}
