/*
 * Groups the stored-procedure calls for records identified by sMesInfo, sTipoDocumento and sFolio,
 * all sharing the connection and transaction given to the constructor. The read methods map result
 * columns by position into BitacoraEnviosDto or BitacoraEnvioExtendedDto and close the reader
 * before returning. The scalar methods convert the single returned value. The insert, update and
 * history calls turn any exception into a false return, while the read and scalar methods let
 * exceptions propagate, so callers must handle both styles. No method here logs errors.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class BitacoraEnviosDao : AbstractDao
    {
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


        public BitacoraEnviosDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        public bool GET_ESTATUS_MES_ENVIO(BitacoraEnviosDto dto)
        {
            bool retVal = false;
            int counter;
            // Only sMesInfo is bound and other fields of dto are ignored.
            SqlCommand cmd = GetNewCommand(SP_GET_ESTATUS_MES_ENVIO);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.VarChar, dto.sMesInfo));
            // A null scalar becomes 0. Only a count of exactly one returns true, so both 0 and 2
            // give false, and Convert.ToInt16 throws on a count above 32767.
            counter = System.Convert.ToInt16(cmd.ExecuteScalar());
            if (counter == 1)
                retVal = true;
            else
                retVal = false;
            return retVal;
        }

        /// <summary>
        /// The four nullable statuses are passed through unchanged as Int parameters.
        /// </summary>
        public String GET_ULTIMO_MES_ENVIO(Int32? iEstatus, Int32? iEstatus1, Int32? iEstatus2, Int32? iEstatus3)
        {
            String retVal = "";
            SqlCommand cmd = GetNewCommand(SP_GET_ULTIMO_MES_ENVIO);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus", SqlDbType.Int, iEstatus));
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus1", SqlDbType.Int, iEstatus1));
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus2", SqlDbType.Int, iEstatus2));
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus3", SqlDbType.Int, iEstatus3));
            // Convert.ToString turns a null or DBNull scalar into an empty string, so a result
            // with no row gives "" rather than null.
            retVal = Convert.ToString(cmd.ExecuteScalar());
            return retVal;
        }

        public bool UPDATE_DOCUMENTO_ENVIADO(BitacoraEnvioExtendedDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_UPDATE_DOCUMENTO_ENVIADO);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus", SqlDbType.Int, dto.iEstatus));
            // iEstatusEnvio is bound as SmallInt, unlike iEstatus, so its value must fit in -32768
            // to 32767 when the command runs.
            cmd.Parameters.Add(NewInputParameter("@p_iEstatusEnvio", SqlDbType.SmallInt, dto.iEstatusEnvio));
            cmd.Parameters.Add(NewInputParameter("@p_cFolio", SqlDbType.VarChar, dto.sFolio));
            cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.VarChar, dto.sMesInfo));
            cmd.Parameters.Add(NewInputParameter("@p_cTipoDocumento", SqlDbType.VarChar, dto.sTipoDocumento));
            cmd.Parameters.Add(NewInputParameter("@p_dFecha_Envio", SqlDbType.DateTime, dto.dFecha_Envio));
            bool success = true;
            // Any exception, whether a SQL error or a parameter conversion failure, is swallowed
            // and reported as false. The affected row count is not checked, so an update that
            // touches no rows still returns true.
            try
            {
                int result = cmd.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                success = false;
            }
            return success;
        }

        public List<BitacoraEnviosDto> SEARCH_ALL_ENVIO_BY_ESTATUS(BitacoraEnviosDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_SEARCH_ALL_ENVIO_BY_ESTATUS);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus", SqlDbType.Int, dto.iEstatus));
            // Only iEstatus is bound, and other fields of dto are ignored.
            SqlDataReader reader = cmd.ExecuteReader();
            List<BitacoraEnviosDto> bitacoraEnviosDtoList = new List<BitacoraEnviosDto>();
            BitacoraEnviosDto bitacoraEnviosDto;
            int iColumn;
            // Columns are read by position: 0 is iID_Bitacora, 1 is dFecha_Envio, 2 is sMesInfo, 3
            // is sTipoDocumento, 4 is sFolio. No matching rows gives an empty list.
            while (reader.Read())
            {
                iColumn = 0;
                bitacoraEnviosDto = new BitacoraEnviosDto();
                bitacoraEnviosDto.iID_Bitacora = DBNullToNotNull.GetInt(reader, iColumn++);
                bitacoraEnviosDto.dFecha_Envio = DBNullToNotNull.GetDateTime(reader, iColumn++);
                bitacoraEnviosDto.sMesInfo = DBNullToNotNull.GetString(reader, iColumn++);
                bitacoraEnviosDto.sTipoDocumento = DBNullToNotNull.GetString(reader, iColumn++);
                bitacoraEnviosDto.sFolio = DBNullToNotNull.GetString(reader, iColumn++);
                bitacoraEnviosDtoList.Add(bitacoraEnviosDto);
            }
            reader.Close();
            return bitacoraEnviosDtoList;
        }

        public Int64 COUNT_ENVIO_DOC_POR_MES_ESTATUS(BitacoraEnvioExtendedDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_COUNT_ENVIO_DOC_POR_MES_ESTATUS);
            cmd.CommandType = CommandType.StoredProcedure;
            // The status filter travels as one VarChar string taken from sEstatusIN, not as a list
            // of int parameters.
            cmd.Parameters.Add(NewInputParameter("@p_cEstatus", SqlDbType.VarChar, dto.sEstatusIN));
            cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.VarChar, dto.sMesInfo));
            cmd.Parameters.Add(NewInputParameter("@p_cTipoDocumento", SqlDbType.VarChar, dto.sTipoDocumento));
            Int64 result = 0;
            // A null scalar becomes 0, so "no rows returned" and "a count of zero" look the same
            // to the caller.
            result = Convert.ToInt64(cmd.ExecuteScalar());
            return result;
        }

        public bool UPDATE_FECHA_ENVIO(BitacoraEnvioExtendedDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_UPDATE_FECHA_ENVIO);
            cmd.CommandType = CommandType.StoredProcedure;
            // These two fields are bound as Char here, while the other methods bind the same
            // fields as VarChar.
            cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.Char, dto.sMesInfo));
            cmd.Parameters.Add(NewInputParameter("@p_cTipoDocumento", SqlDbType.Char, dto.sTipoDocumento));
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus", SqlDbType.Int, dto.iEstatus));
            // dFecha_Envio must have a value, or .Value throws InvalidOperationException before
            // the try block, outside the false-return path. ToShortDateString formats the date
            // with the current culture and drops the time, so 10:30 on a given day is sent as that
            // day's midnight.
            cmd.Parameters.Add(NewInputParameter("@p_dFecha_Envio", SqlDbType.DateTime, dto.dFecha_Envio.Value.ToShortDateString()));
            bool success = true;
            int result;
            try
            {
                result = cmd.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                success = false;
            }
            return success;
        }

        public bool INSERT_BITACORA_ENVIO(BitacoraEnviosDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_INSERT_BITACORA_ENVIO);
            cmd.CommandType = CommandType.StoredProcedure;
            // dFecha_Envio is passed with its time intact, unlike UPDATE_FECHA_ENVIO, which sends
            // only the date part.
            cmd.Parameters.Add(NewInputParameter("@p_dFecha_Envio", SqlDbType.DateTime, dto.dFecha_Envio));
            cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.VarChar, dto.sMesInfo));
            cmd.Parameters.Add(NewInputParameter("@p_cTipoDocumento", SqlDbType.VarChar, dto.sTipoDocumento));
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus", SqlDbType.Int, dto.iEstatus));
            bool success = true;
            try
            {
                int result = cmd.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                success = false;
            }
            return success;
        }

        public bool UPDATE_ESTATUS_ENVIO(BitacoraEnvioExtendedDto dto)
        {
            SqlCommand cmd = GetNewCommand(SP_UPDATE_ESTATUS_ENVIO);
            cmd.CommandType = CommandType.StoredProcedure;
            // Binds only folio, document type, month and iEstatus. Unlike
            // UPDATE_DOCUMENTO_ENVIADO, it sends no send date and no iEstatusEnvio.
            cmd.Parameters.Add(NewInputParameter("@p_cFolio", SqlDbType.VarChar, dto.sFolio));
            cmd.Parameters.Add(NewInputParameter("@p_cTipoDocumento", SqlDbType.VarChar, dto.sTipoDocumento));
            cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.VarChar, dto.sMesInfo));
            cmd.Parameters.Add(NewInputParameter("@p_iEstatus", SqlDbType.Int, dto.iEstatus));
            bool success = true;
            try
            {
                int result = cmd.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                success = false;
            }
            return success;
        }

        public List<BitacoraEnviosDto> SEARCH_ENVIOS_MES()
        {
            SqlCommand cmd = GetNewCommand(SP_SEARCH_ENVIOS_MES);
            cmd.CommandType = CommandType.StoredProcedure;
            // A timeout of 0 removes the command time limit, so this call waits for the procedure
            // however long it runs.
            cmd.CommandTimeout = 0;
            SqlDataReader reader = cmd.ExecuteReader();
            List<BitacoraEnviosDto> bitacoraEnviosDtoList = new List<BitacoraEnviosDto>();
            BitacoraEnviosDto bitacoraEnviosDto;
            int iColumn;
            while (reader.Read())
            {
                iColumn = 0;
                bitacoraEnviosDto = new BitacoraEnviosDto();
                // Column 0 maps to iEstatus and column 1 to sMesInfo, and all other DTO fields
                // stay at their defaults.
                bitacoraEnviosDto.iEstatus = DBNullToNotNull.GetInt(reader, iColumn++);
                bitacoraEnviosDto.sMesInfo = DBNullToNotNull.GetString(reader, iColumn++);
                bitacoraEnviosDtoList.Add(bitacoraEnviosDto);
            }
            reader.Close();
            return bitacoraEnviosDtoList;

        }

        /// <summary>
        /// Passes the two month strings straight to the procedure. A true result means only that
        /// the procedure ran without an exception, and any exception gives false.
        /// </summary>
        public bool CREATE_HISTORIAL_ENVIO(string mesInicio, string mesActual)
        {
            SqlCommand cmd = GetNewCommand(SP_CREATE_HISTORIAL_ENVIO);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_cMesInicioActividades", SqlDbType.VarChar, mesInicio));
            cmd.Parameters.Add(NewInputParameter("@p_cMesActualEnvio", SqlDbType.VarChar, mesActual));
            bool success = true;
            try
            {
                int result = cmd.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                success = false;
            }
            return success;
        }

        public List<BitacoraEnviosDto> SEARCH_ENVIOS()
        {
            SqlCommand cmd = GetNewCommand(SP_SEARCH_ENVIOS);
            cmd.CommandType = CommandType.StoredProcedure;
            SqlDataReader reader = cmd.ExecuteReader();
            List<BitacoraEnviosDto> bitacoraEnviosDtoList = new List<BitacoraEnviosDto>();
            BitacoraEnviosDto bitacoraEnviosDto;
            int iColumn;
            while (reader.Read())
            {
                iColumn = 0;
                bitacoraEnviosDto = new BitacoraEnviosDto();
                // The column order differs from SEARCH_ALL_ENVIO_BY_ESTATUS: 0 is sMesInfo, 1 is
                // sTipoDocumento, 2 is dFecha_Envio, 3 is sFolio, and there is no id column.
                bitacoraEnviosDto.sMesInfo = DBNullToNotNull.GetString(reader, iColumn++);
                bitacoraEnviosDto.sTipoDocumento = DBNullToNotNull.GetString(reader, iColumn++);
                bitacoraEnviosDto.dFecha_Envio = DBNullToNotNull.GetDateTime(reader, iColumn++);
                bitacoraEnviosDto.sFolio = DBNullToNotNull.GetString(reader, iColumn++);
                bitacoraEnviosDtoList.Add(bitacoraEnviosDto);
            }
            reader.Close();
            return bitacoraEnviosDtoList;
        }




        public BitacoraEnvioExtendedDto GET_FOLIO_ENVIO(BitacoraEnviosDto dto)
        {
            BitacoraEnvioExtendedDto bitacoraEnvioDto = null;
            SqlCommand cmd = GetNewCommand(SP_GET_FOLIO_ENVIO);
            cmd.CommandType = CommandType.StoredProcedure;
            // Only sMesInfo is bound, and the other fields of dto are ignored.
            cmd.Parameters.Add(NewInputParameter("@p_cMesInfo", SqlDbType.VarChar, dto.sMesInfo));
            int iCount = 0;
            SqlDataReader reader = cmd.ExecuteReader();
            BitacoraEnvioExtendedDto auxDto = new BitacoraEnvioExtendedDto();
            int iColumn;
            // As in the single-row reads elsewhere, each row overwrites auxDto. Only a result with
            // exactly one row is returned, and zero or several rows give null.
            while (reader.Read())
            {
                iColumn = 0;
                // Four columns are read by position: sFolio and dFecha_Envio first, then
                // sFolioAsistencia and dFechaEnvioAsistencia.
                auxDto.sFolio = DBNullToNotNull.GetString(reader, iColumn++);
                auxDto.dFecha_Envio = DBNullToNotNull.GetDateTime(reader, iColumn++);
                auxDto.sFolioAsistencia = DBNullToNotNull.GetString(reader, iColumn++);
                auxDto.dFechaEnvioAsistencia = DBNullToNotNull.GetDateTime(reader, iColumn++);
                iCount++;
            }
            reader.Close();
            if (iCount == 1)
                bitacoraEnvioDto = auxDto;
            else
                bitacoraEnvioDto = null;
            return bitacoraEnvioDto;
        }
    }
}
