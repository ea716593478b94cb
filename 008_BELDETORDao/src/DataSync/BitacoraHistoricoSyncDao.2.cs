/*
 * Records the outcome of one sync transaction in the historical log by calling a stored procedure
 * with the transaction's origin, result code, message, instruction text and server version. The
 * DAO uses the connection and transaction handed to its constructor through AbstractDao, so the
 * insert commits or rolls back with the caller's other work.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Bajas;
using BELDETOR.Dto.DataSync;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System.Data;
using System.Data.SqlClient;
using System.Data.SqlTypes;

namespace BELDETOR.Dao.DataSync
{
    public class BitacoraHistoricoSyncDao : AbstractDao
    {
        /*Stored Procedures utilizados*/
        private const string SP_INSERT_BITACORAHISTORICOSYNC = "usp_CreateBitacoraHistoricoSync";
        public BitacoraHistoricoSyncDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {

        }

        /// <summary>
        /// Método para registrar en la bitácora histórica el resultado de una transacción de sincronización.
        /// </summary>
        /// <param name="dto">Datos de la transacción.</param>
        public bool INSERT_BITACORAHISTORICOSYNC(BitacoraHistoricoSyncDto dto)
        {
            string sComandoSql = "";
            SqlCommand sqlCommand = GetNewCommand(SP_INSERT_BITACORAHISTORICOSYNC);
            sqlCommand.CommandType = CommandType.StoredProcedure;

            // Values are bound as typed input parameters rather than spliced into the command
            // text.
            sqlCommand.Parameters.Add(NewInputParameter("@p_cTransaccionOrigen", SqlDbType.VarChar, dto.sTransaccionOrigen));
            sqlCommand.Parameters.Add(NewInputParameter("@p_iCveResultadoTransaccion", SqlDbType.Int, dto.iCveResultadoTransaccion));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cMensajeTransaccion", SqlDbType.VarChar, dto.sMensajeTransaccion));
            sqlCommand.Parameters.Add(NewInputParameter("@p_tInstruccionTransaccion", SqlDbType.VarChar, dto.sInstruccionTransaccion));
            sqlCommand.Parameters.Add(NewInputParameter("@p_iVersionServer", SqlDbType.Int, dto.iVersionServer));
            // The readable command text writes the literal null for missing strings, so a null
            // message yields '@p_cMensajeTransaccion = null'; the text is kept in a local.
            sComandoSql = "usp_CreateBitacoraHistoricoSync" + " @p_cTransaccionOrigen = " + (dto.sTransaccionOrigen == null ? "null" : dto.sTransaccionOrigen)
                          + ", @p_iCveResultadoTransaccion = " + dto.iCveResultadoTransaccion.ToString()
                          + ", @p_cMensajeTransaccion = " + (dto.sMensajeTransaccion == null ? "null" : dto.sMensajeTransaccion)
                          + ", @p_tInstruccionTransaccion = " + (dto.sInstruccionTransaccion == null ? "null" : dto.sInstruccionTransaccion)
                          + ", @p_iVersionServe = " + dto.iVersionServer.ToString();

            bool isTodoBien = false;
            // There is no catch here, so a SqlException from the procedure propagates to the
            // caller. The method reaches true only after ExecuteNonQuery returns, and the
            // affected-row count is not checked.
            var res = sqlCommand.ExecuteNonQuery();
            isTodoBien = true;
            return isTodoBien;
        }
    }
}
