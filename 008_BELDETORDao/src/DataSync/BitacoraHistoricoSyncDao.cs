/*
 * Passes one synchronisation history record to a stored procedure. It binds the origin
 * transaction, result code, message, instruction text and server version from the DTO. There is no
 * exception handler here, so database errors go straight to the caller unlogged.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.DataSync
{
     public class BitacoraHistoricoSyncDao : AbstractDao
    {
	    private const string SP_INSERT_BITACORAHISTORICOSYNC = "usp_CreateBitacoraHistoricoSync";
		#region Constructor
		public BitacoraHistoricoSyncDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
		{
		} 
   		#endregion
		/// <summary>
		/// Returns true after the procedure runs; a failure throws instead of returning false.
		/// </summary>
		public Boolean INSERT_BITACORAHISTORICOSYNC(BitacoraHistoricoSyncDto dto) 
        {
string debugInfo="";
			SqlCommand command = GetNewCommand(SP_INSERT_BITACORAHISTORICOSYNC);
            command.CommandType = CommandType.StoredProcedure;
// Parameters are matched to the stored procedure by name, so their order here is free. The text
// fields go as VarChar and the two integer fields as Int.
command.Parameters.Add(NewInputParameter("@p_cTransaccionOrigen", SqlDbType.VarChar, dto.sTransaccionOrigen));
command.Parameters.Add(NewInputParameter("@p_iCveResultadoTransaccion", SqlDbType.Int, dto.iCveResultadoTransaccion));
command.Parameters.Add(NewInputParameter("@p_cMensajeTransaccion", SqlDbType.VarChar, dto.sMensajeTransaccion));
command.Parameters.Add(NewInputParameter("@p_tInstruccionTransaccion", SqlDbType.VarChar, dto.sInstruccionTransaccion));
command.Parameters.Add(NewInputParameter("@p_iVersionServer", SqlDbType.Int, dto.iVersionServer));
debugInfo = "usp_CreateBitacoraHistoricoSync @p_cTransaccionOrigen = " + (dto.sTransaccionOrigen == null ? "null" : dto.sTransaccionOrigen) + ", @p_iCveResultadoTransaccion = " + dto.iCveResultadoTransaccion.ToString() + ", @p_cMensajeTransaccion = " + (dto.sMensajeTransaccion == null ? "null" : dto.sMensajeTransaccion) + ", @p_tInstruccionTransaccion = " + (dto.sInstruccionTransaccion == null ? "null" : dto.sInstruccionTransaccion) + ", @p_iVersionServe = " + dto.iVersionServer.ToString();
            Boolean result = false;
            Int32 rowsAffected= command.ExecuteNonQuery();
            result = true;
            return result;
        }
    }
}
