/*
 * Reads and writes rows of a send log kept in SQL Server, keyed by a month string, a document
 * type, a status and a folio, by calling only stored procedures. Each method asks the base class
 * for a command by procedure name, binds typed input parameters from a DTO or plain arguments, and
 * runs it as a scalar query, a non-query or a reader. Readers map each row to a DTO by column
 * position, so every procedure must return its columns in the order the mapping code reads them.
 * The update and insert methods turn any exception into a false result, while the read methods let
 * database errors propagate to the caller.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using System.Text;
using BELDETOR.Dto;

namespace BELDETOR.Dao
{
      public class BitacoraEnviosDao : AbstractDao
    {
          /// <summary>
          /// Each constant is a stored procedure name passed to GetNewCommand; the matching method
          /// always sets CommandType.StoredProcedure, so these must be procedure names and never
          /// SQL text.
          /// </summary>
          private const string SP_GET_ESTATUS_MES_ENVIO = "usp_ReadBitacoraEnvioMesInfo";
          private const string SP_GET_ULTIMO_MES_ENVIO = "usp_ReadBitacoraEnviosMax";
          private const string SP_UPDATE_DOCUMENTO_ENVIADO = "usp_UpdateBitacoraEnvioDoc";
          private const string SP_SEARCH_ALL_ENVIO_BY_ESTATUS = "usp_ReadBitacoraEnviosEst";
          private const string SP_COUNT_ENVIO_DOC_POR_MES_ESTATUS = "usp_ReadBitacoraEnvioCount";
          private const string SP_UPDATE_FECHA_ENVIO = "usp_UpdateBitacoraEnvioInitial";
          private const string SP_INSERT_BITACORA_ENVIO = "usp_CreateBitacoraEnvio";
          private const string SP_UPDATE_ESTATUS_ENVIO = "usp_UpdateBitacoraEnvioEstatusbyFolio";
          private const string SP_SEARCH_ENVIOS_MES = "usp_ReadBitacoraEnviosCountMes";
          private const string SP_CREATE_HISTORIAL_ENVIO = "usp_ReadprocBloqueoMesesAnteriores";
          private const string SP_SEARCH_ENVIOS = "usp_ReadBitacoraEnvios_Envios";
          private const string SP_GET_FOLIO_ENVIO = "usp_ReadBitacoraEnvioFolio";
          private const string SP_READ_SYNC_BITACORAENVIOS = "usp_ReadSyncBitacoraEnvios";

          /// <summary>
          /// The connection and transaction are passed to the base class, whose GetNewCommand
          /// builds every command in this class.
          /// </summary>
          public BitacoraEnviosDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }
        
        /// <summary>
        /// Obtener el estatus del mes de envio
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool GET_ESTATUS_MES_ENVIO(BitacoraEnviosDto dto)
        {
            // The result is true only when the procedure's scalar equals exactly 1. A count of 0,
            // or 2 or more, gives false.
            bool resp = false;
            Int32 Count = 0;
            
            SqlCommand cmd = this.GetNewCommand(SP_GET_ESTATUS_MES_ENVIO);
            cmd.CommandType = CommandType.StoredProcedure;
            
            cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.VarChar, dto.sMesInfo));

            // The scalar goes through Convert.ToInt16 and is then widened to Int32. A null or
            // DBNull result converts to 0, which gives false.
            Count = System.Convert.ToInt16(cmd.ExecuteScalar());
            if (Count == 1) resp = true; else resp = false;
            return resp;
        }

        /// <summary>
        /// Obtener el último mes de envio
        /// </summary>
        public string GET_ULTIMO_MES_ENVIO(int? iEstatus, int? iEstatus1, int? iEstatus2, int? iEstatus3)
        {
            // Convert.ToString turns a null or DBNull scalar into an empty string, so a caller
            // sees "" when the procedure finds no month.
            string Mes = ""; 
            SqlCommand cmd = this.GetNewCommand(SP_GET_ULTIMO_MES_ENVIO);
            cmd.CommandType = CommandType.StoredProcedure;

            // All four statuses are nullable and are bound as they are; how a null status is
            // filtered depends on the procedure.
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus", SqlDbType.Int, iEstatus));
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus1", SqlDbType.Int, iEstatus1));
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus2", SqlDbType.Int, iEstatus2));
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus3", SqlDbType.Int, iEstatus3));

            Mes = System.Convert.ToString(cmd.ExecuteScalar());
            return Mes;

        }

        /// <summary>
        /// Actualizar documento de envío 
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool UPDATE_DOCUMENTO_ENVIADO(Dto.WebServices.BitacoraEnvioExtendedDto dto)
        {
            
            SqlCommand cmd = this.GetNewCommand(SP_UPDATE_DOCUMENTO_ENVIADO);
            cmd.CommandType = CommandType.StoredProcedure;

            // Status is bound as Int and the send status as SmallInt, so iEstatusEnvio must fit in
            // a 16-bit range.
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus", SqlDbType.Int, dto.iEstatus));
            cmd.Parameters.Add(NewInputParameter("@p_iEstatusEnvio", SqlDbType.SmallInt, dto.iEstatusEnvio));
            cmd.Parameters.Add(NewInputParameter("@p_cFolio", SqlDbType.VarChar, dto.sFolio));
            cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.VarChar, dto.sMesInfo));
            cmd.Parameters.Add(NewInputParameter("@p_cTipoDocumento", SqlDbType.VarChar, dto.sTipoDocumento));
            cmd.Parameters.Add(NewInputParameter("@p_dFecha_Envio", SqlDbType.DateTime, dto.dFecha_Envio));

            // The result starts as true and becomes false only if ExecuteNonQuery throws. The
            // affected-row count is not checked, so an update that matches no row still returns
            // true.
            Boolean Resultado = true;
            try
            {
                Int32 Count = cmd.ExecuteNonQuery();
            }
            catch (Exception)
            {
                Resultado = false;
            }
            return Resultado;
        }

        /// <summary>
        /// Búsqueda de documentos de envios
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<BitacoraEnviosDto> SEARCH_ALL_ENVIO_BY_ESTATUS(BitacoraEnviosDto dto)
        {
            SqlCommand cmd = this.GetNewCommand(SP_SEARCH_ALL_ENVIO_BY_ESTATUS);
            cmd.CommandType = CommandType.StoredProcedure;

            cmd.Parameters.Add(NewInputParameter("@p_iEstatus", SqlDbType.Int, dto.iEstatus));

            // The reader is closed before returning. While it stays open on the shared connection,
            // no other command can run unless multiple active result sets are enabled.
            SqlDataReader rd = cmd.ExecuteReader();
            List<BitacoraEnviosDto> list = new List<BitacoraEnviosDto>();

            // The column order read here is identifier, send date, month, document type, folio. A
            // reordered result set would map values into the wrong fields.
            while (rd.Read())
            {
                BitacoraEnviosDto item;
                Int32 ordinal = 0;

                item = new BitacoraEnviosDto();
                item.iID_Bitacora = Framework.Util.DBNullToNotNull.GetInt(rd, ordinal++);
                item.dFecha_Envio = Framework.Util.DBNullToNotNull.GetDateTime(rd, ordinal++);
                item.sMesInfo = Framework.Util.DBNullToNotNull.GetString(rd, ordinal++);
                item.sTipoDocumento = Framework.Util.DBNullToNotNull.GetString(rd, ordinal++);
                item.sFolio = Framework.Util.DBNullToNotNull.GetString(rd, ordinal++);

                list.Add(item);
            }
            rd.Close();

            return list;
        }
        
        /// <summary>
        /// Contador de envios por documento y estatus del mes
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public long COUNT_ENVIO_DOC_POR_MES_ESTATUS(Dto.WebServices.BitacoraEnvioExtendedDto dto)
        {
            SqlCommand cmd = this.GetNewCommand(SP_COUNT_ENVIO_DOC_POR_MES_ESTATUS);
            cmd.CommandType = CommandType.StoredProcedure;

            // The status filter is passed as one VarChar string (sEstatusIN) rather than as an
            // integer, so several statuses can travel in a single value that the procedure
            // interprets.
            cmd.Parameters.Add(NewInputParameter("@p_cEstatus", SqlDbType.VarChar, dto.sEstatusIN));
            cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.VarChar, dto.sMesInfo));
            cmd.Parameters.Add(NewInputParameter("@p_cTipoDocumento", SqlDbType.VarChar, dto.sTipoDocumento));
            
            long CountScalar = 0;
            
            // Convert.ToInt64 maps a null or DBNull scalar to 0. This makes "no rows" and "count
            // of zero" look the same to the caller.
            CountScalar = System.Convert.ToInt64(cmd.ExecuteScalar());
            return CountScalar;
        }

        /// <summary>
        /// Actualización de la fecha de envío
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool UPDATE_FECHA_ENVIO(Dto.WebServices.BitacoraEnvioExtendedDto dto)
        {

            SqlCommand cmd = this.GetNewCommand(SP_UPDATE_FECHA_ENVIO);
            cmd.CommandType = CommandType.StoredProcedure;

            // Month and document type are bound as fixed-length Char here, unlike the VarChar used
            // for the same values in the other methods.
            cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.Char, dto.sMesInfo));
            cmd.Parameters.Add(NewInputParameter("@p_cTipoDocumento", SqlDbType.Char, dto.sTipoDocumento));
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus", SqlDbType.Int, dto.iEstatus));
            // dFecha_Envio.Value throws InvalidOperationException when the date is null. That
            // happens before the try block, so it is not turned into a false result.
            // ToShortDateString drops the time of day and formats the date with the current
            // culture, and that text is what gets bound to the DateTime parameter.
            cmd.Parameters.Add(NewInputParameter("@p_dFecha_Envio", SqlDbType.DateTime, dto.dFecha_Envio.Value.ToShortDateString()));

            // Any exception from the procedure gives false. The row count in Count is never read.
            Boolean Resultado = true;
            int Count; 
            try
            {
                Count = cmd.ExecuteNonQuery();
            }
            catch (Exception)
            {
                Resultado = false;
            }
            return Resultado;
        }

        /// <summary>
        /// Insertar envios
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool INSERT_BITACORA_ENVIO(BitacoraEnviosDto dto)
        {
           
            SqlCommand cmd = this.GetNewCommand(SP_INSERT_BITACORA_ENVIO);
            cmd.CommandType = CommandType.StoredProcedure;

            // The DTO's send date, month, document type and status are bound as they are. The
            // identifier and folio are not sent, so any values for them come from the procedure.
            cmd.Parameters.Add(NewInputParameter("@p_dFecha_Envio", SqlDbType.DateTime, dto.dFecha_Envio));
            cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.VarChar, dto.sMesInfo));
            cmd.Parameters.Add(NewInputParameter("@p_cTipoDocumento", SqlDbType.VarChar, dto.sTipoDocumento));
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus", SqlDbType.Int, dto.iEstatus));
            

            // A failed insert, such as a constraint violation, is reported only as false, and the
            // exception is discarded.
            Boolean Resultado = true;
            try
            {
                Int32 Count = cmd.ExecuteNonQuery();
            }
            catch (Exception)
            {
                Resultado = false;
            }
            return Resultado;
        }

        /// <summary>
        /// Actualiza estatus de envios
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool UPDATE_ESTATUS_ENVIO(Dto.WebServices.BitacoraEnvioExtendedDto dto)
        {
            
            SqlCommand cmd = this.GetNewCommand(SP_UPDATE_ESTATUS_ENVIO);
            cmd.CommandType = CommandType.StoredProcedure;

            // The row to change is chosen by folio, document type and month together. Only the
            // status is bound as a new value.
            cmd.Parameters.Add(NewInputParameter("@p_cFolio", SqlDbType.VarChar, dto.sFolio));
            cmd.Parameters.Add(NewInputParameter("@p_cTipoDocumento", SqlDbType.VarChar, dto.sTipoDocumento));
            cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.VarChar, dto.sMesInfo));
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus", SqlDbType.Int, dto.iEstatus));

            // The result is true whenever ExecuteNonQuery returns, even if no row matched the
            // folio.
            Boolean Resultado = true;
            try
            {
                Int32 Count = cmd.ExecuteNonQuery();
            }
            catch (Exception)
            {
                Resultado = false;
            }
            return Resultado;
        }
      
        /// <summary>
        /// Busca los envios por mes con su estatus
        /// </summary>
        /// <returns></returns>
        public List<BitacoraEnviosDto> SEARCH_ENVIOS_MES() 
        {
            SqlCommand cmd = this.GetNewCommand(SP_SEARCH_ENVIOS_MES);
            cmd.CommandType = CommandType.StoredProcedure;
            // A CommandTimeout of 0 removes the time limit, so this read waits as long as the
            // procedure takes.
            cmd.CommandTimeout = 0;

            SqlDataReader rd = cmd.ExecuteReader();
            List<BitacoraEnviosDto> list = new List<BitacoraEnviosDto>();

            while (rd.Read())
            {
                BitacoraEnviosDto item;
                Int32 ordinal = 0;
                item = new BitacoraEnviosDto();
                // Each row holds only a status followed by a month string; the other DTO fields
                // stay at their defaults.
                item.iEstatus = Framework.Util.DBNullToNotNull.GetInt(rd, ordinal++);
                item.sMesInfo = Framework.Util.DBNullToNotNull.GetString(rd, ordinal++);
                list.Add(item);
            }
            rd.Close();
            return list;
        }
       
        /// <summary>
        /// Crear historial de envios
        /// </summary>
        /// <returns></returns>
        public bool CREATE_HISTORIAL_ENVIO(string mesInicio, string mesActual) 
        {
            // The two month strings are passed through unchanged. Their format must match what the
            // procedure expects, because nothing here checks them.
            SqlCommand cmd = this.GetNewCommand(SP_CREATE_HISTORIAL_ENVIO);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cMesInicioActividades", SqlDbType.VarChar, mesInicio));
            cmd.Parameters.Add(NewInputParameter("@p_cMesActualEnvio", SqlDbType.VarChar, mesActual));

            // Like the other writes, any exception becomes false and the affected-row count is
            // ignored.
            Boolean Resultado = true;
            try
            {
                Int32 Count = cmd.ExecuteNonQuery();
            }
            catch (Exception)
            {
                Resultado = false;
            }
            return Resultado;
        }

        /// <summary>
        /// Buscar envios
        /// </summary>
        /// <returns></returns>
        public List<BitacoraEnviosDto> SEARCH_ENVIOS()
        {
            SqlCommand cmd = this.GetNewCommand(SP_SEARCH_ENVIOS);
            cmd.CommandType = CommandType.StoredProcedure;

            // This uses the default command timeout, unlike SEARCH_ENVIOS_MES.
            SqlDataReader rd = cmd.ExecuteReader();
            List<BitacoraEnviosDto> list = new List<BitacoraEnviosDto>();

            while (rd.Read())
            {
                BitacoraEnviosDto item;
                Int32 ordinal = 0;
                item = new BitacoraEnviosDto();
                // The column order differs from SEARCH_ALL_ENVIO_BY_ESTATUS: month, document type,
                // send date, folio, with no identifier column.
                item.sMesInfo = Framework.Util.DBNullToNotNull.GetString(rd, ordinal++);
                item.sTipoDocumento = Framework.Util.DBNullToNotNull.GetString(rd, ordinal++);
                item.dFecha_Envio = Framework.Util.DBNullToNotNull.GetDateTime(rd, ordinal++);
                item.sFolio = Framework.Util.DBNullToNotNull.GetString(rd, ordinal++);

                list.Add(item);
            }
            rd.Close();
            return list;
        }

        /// <summary>
        /// Obtener folio de envio actual
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Dto.WebServices.BitacoraEnvioExtendedDto GET_FOLIO_ENVIO(BitacoraEnviosDto dto)
        {
            // The method returns null unless the procedure returns exactly one row for the month.
            Dto.WebServices.BitacoraEnvioExtendedDto bitacora = null;
            SqlCommand cmd = this.GetNewCommand(SP_GET_FOLIO_ENVIO);
            cmd.CommandType = CommandType.StoredProcedure;

            cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.VarChar, dto.sMesInfo));

            Int32 rows = 0;

            SqlDataReader rd = cmd.ExecuteReader();

            // One DTO is reused for every row, so each row overwrites the fields set by the one
            // before it. With two rows, Folios would hold the second row, but the row count would
            // still make the method return null.
            Dto.WebServices.BitacoraEnvioExtendedDto Folios = new Dto.WebServices.BitacoraEnvioExtendedDto();

            while (rd.Read())
            {
                Int32 ordinal = 0;
                // Each row carries two folio and date pairs: the send folio and date, then the
                // attendance folio and date.
                Folios.sFolio = Framework.Util.DBNullToNotNull.GetString(rd, ordinal++);
                Folios.dFecha_Envio=Framework.Util.DBNullToNotNull.GetDateTime(rd, ordinal++);
                Folios.sFolioAsistencia=Framework.Util.DBNullToNotNull.GetString(rd, ordinal++);
                Folios.dFechaEnvioAsistencia=Framework.Util.DBNullToNotNull.GetDateTime(rd, ordinal++);
                // Rows are counted so that zero rows and more than one row can both be rejected
                // after the loop.
                rows = rows + 1;
            }

            rd.Close();

            // For example, if the procedure returns one row, the filled DTO is returned; if it
            // returns none or three, the result is null.
            if (rows == 1) bitacora = Folios; else bitacora = null;
            return bitacora;
        }

        public List<BitacoraEnviosDto> ObtenerBitacoraEnvioSync()
        {
            // The procedure name is kept in a local only so the error log can include it.
            string strReadProcedure = "";

            SqlCommand oCommand = this.GetNewCommand(SP_READ_SYNC_BITACORAENVIOS);
            oCommand.CommandType = CommandType.StoredProcedure;

            strReadProcedure = SP_READ_SYNC_BITACORAENVIOS;

            // The reader is declared outside the try block so the finally block can close it on
            // both the success path and the error path.
            SqlDataReader oSqlDataReader = null;
            try
            {
                oSqlDataReader = oCommand.ExecuteReader();

                List<BitacoraEnviosDto> BitacoraEnvioDtoList = new List<BitacoraEnviosDto>();

                while (oSqlDataReader.Read())
                {
                    BitacoraEnviosDto itemDto;
                    int ordinal = 0;

                    itemDto = new BitacoraEnviosDto();

                    // The columns are read in this order: identifier, send date, month, document
                    // type, folio, status, suspension. The procedure must keep that order.
                    itemDto.iID_Bitacora = Framework.Util.DBNullToNotNull.GetInt(oSqlDataReader, ordinal++);
                    itemDto.dFecha_Envio = Framework.Util.DBNullToNotNull.GetDateTime(oSqlDataReader, ordinal++);
                    itemDto.sMesInfo = Framework.Util.DBNullToNotNull.GetString(oSqlDataReader, ordinal++);
                    itemDto.sTipoDocumento = Framework.Util.DBNullToNotNull.GetString(oSqlDataReader, ordinal++);
                    itemDto.sFolio = Framework.Util.DBNullToNotNull.GetString(oSqlDataReader, ordinal++);
                    itemDto.iEstatus = Framework.Util.DBNullToNotNull.GetInt(oSqlDataReader, ordinal++);
                    itemDto.iSuspension = Framework.Util.DBNullToNotNull.GetInt(oSqlDataReader, ordinal++);

                    // The value read by position is replaced by a read of the iSuspension column
                    // by name, which keeps a database null as null in the nullable field. This
                    // requires the result set to have a column with exactly that name.
                    itemDto.iSuspension = (System.DBNull.Value.Equals(oSqlDataReader["iSuspension"])) ? (int?)null : Convert.ToInt32(oSqlDataReader["iSuspension"]);

                    BitacoraEnvioDtoList.Add(itemDto);
                }
                // Returning from inside the try block still runs the finally block, which closes
                // the reader.
                return BitacoraEnvioDtoList;

            }
            catch (SqlException se)
            {
                // Only SqlException is logged, with the procedure name and message, and then
                // thrown again so the caller still sees the failure. Any other exception type
                // passes through without being logged.
                Framework.Logger.CommonLogger.EscribeLog("BitacoraEnviosDao - ObtenerBitacoraEnvioSync : " + strReadProcedure + " | Error: " + se.Message);
                throw se;
            }
            finally
            {
                // The reader is closed only if it was opened and is still open. It stays null when
                // ExecuteReader itself throws.
                if (oSqlDataReader != null && !(oSqlDataReader.IsClosed))
                {
                    oSqlDataReader.Close();
                }
            }
        }
    }
      
}
