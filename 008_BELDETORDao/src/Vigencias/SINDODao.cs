/*
 * Queries coverage and status data for insured persons and children through stored procedures,
 * reading the rows into AseguradoExtendedDto objects. Three methods share usp_ReadVigencias with
 * the same selection parameters but differ in what they do with the result: two map different
 * column layouts and one only executes it. Two other methods query by room, status and month of
 * entry, and one looks up a single NSS for a pending request. All of them run on the connection
 * and transaction given to the constructor. They build a readable call string for logging, log and
 * rethrow only SqlException, and read columns by position, so the column order of each procedure's
 * result is part of the contract.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using BELDETOR.Framework.DataAccess;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using System;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Data;
using System.Globalization;

namespace BELDETOR.Dao.Vigencias
{
    /// <summary>
    /// Every method takes its filters from a VigenciaDto and uses the inherited GetNewCommand and
    /// NewInputParameter helpers to build a stored-procedure command.
    /// </summary>
    public class SINDODao : AbstractDao
    {
        #region Stored Procedures

        /// <summary>
        /// usp_ReadVigencias is used by three methods: SEARCH_VERIFICA_VIGENCIA_INSCRITOS_7,
        /// SAERCH_VERIFICA_VIGENCIA_INSCRITOS_5 and GET_VERIFICA_VIGENCIA_INSCRITOS_4.
        /// </summary>
        private const string SP_SEARCH_VERIFICA_VIGENCIA_SALA = "usp_ReadVerificacionSala";
        private const string SP_GET_VERIFICA_VIGENCIA_INSCRITOS = "usp_ReadVigencias";
        private const string SP_SEARCH_RESULTADO_VERIFICA_VIGENCIA_SALA = "usp_ReadVerificacionSalaRes";
        private const string SP_GET_VERIFICA_VIGENCIA_TRAMITE = "usp_ReadVigenciaSolicitudesTramite";

        #endregion Stored Procedures

        /// <summary>
        /// The connection and transaction are passed straight to the base class. Nothing in this
        /// class opens, commits or disposes them, so the caller owns them.
        /// </summary>
        public SINDODao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        public List<AseguradoExtendedDto> SEARCH_VERIFICA_VIGENCIA_SALA(VigenciaDto dto)
        {
            // Holds the logged form of the call. It stays empty if an error is raised before the
            // string is built below.
            String comando = string.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_VERIFICA_VIGENCIA_SALA);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.VarChar, dto.sEstatusSolicitud));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
                // The month is sent as VarChar text built from iMes, not as an integer parameter.
                command.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.iMes.ToString()));
                comando = "usp_ReadVerificacionSala @p_cCveEstatus = " + (dto.sEstatusSolicitud == null ? "null" : dto.sEstatusSolicitud)
                    + ", @p_cCveNumeroSala = " + (dto.sSala == null ? "null" : dto.sSala)
                    + ", @p_cMesIngreso = " + (dto.iMes == null ? "null" : dto.iMes.ToString());


                SqlDataReader dr = command.ExecuteReader();
                List<AseguradoExtendedDto> response = new List<AseguradoExtendedDto>();
                AseguradoExtendedDto aseguradoExtendedDto;
                // Columns are read by position with a running index, nine per row in this order.
                // If the procedure adds, drops or reorders a column, the wrong value lands in the
                // wrong field instead of raising an error. One DTO is created per row, so an empty
                // result gives an empty list, not null.
                while (dr.Read())
                {
                    int i = 0;
                    aseguradoExtendedDto = new AseguradoExtendedDto();
                    aseguradoExtendedDto.sDescEstatus = DBNullToNotNull.GetString(dr, i++);
                    aseguradoExtendedDto.sDescEstatusSINDO = DBNullToNotNull.GetString(dr, i++);
                    aseguradoExtendedDto.sNSS = DBNullToNotNull.GetString(dr, i++);
                    aseguradoExtendedDto.sNombre = DBNullToNotNull.GetString(dr, i++);
                    aseguradoExtendedDto.dFechaBajaSINDO = Convert.ToDateTime(DBNullToNotNull.GetDateTime(dr, i++));
                    aseguradoExtendedDto.sDelegacionSINDO = DBNullToNotNull.GetString(dr, i++);
                    aseguradoExtendedDto.sRegistroPatronalSINDO = DBNullToNotNull.GetString(dr, i++);
                    aseguradoExtendedDto.sNombreNino = DBNullToNotNull.GetString(dr, i++);
                    aseguradoExtendedDto.sNombreAseguradoSINDO = DBNullToNotNull.GetString(dr, i++);

                    response.Add(aseguradoExtendedDto);
                }
                // The reader is closed before returning so the connection can run the next
                // command.
                dr.Close();
                return response;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SINDODao - SEARCH_VERIFICA_VIGENCIA_SALA : " + comando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends seven parameters to usp_ReadVigencias, the same set as
        /// SAERCH_VERIFICA_VIGENCIA_INSCRITOS_5, but maps an eight-column row. The caller's iOpcion
        /// and filters must make the procedure return this layout.
        /// </summary>
        public List<AseguradoExtendedDto> SEARCH_VERIFICA_VIGENCIA_INSCRITOS_7(VigenciaDto dto)
        {
            String comando = string.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_GET_VERIFICA_VIGENCIA_INSCRITOS);
                command.CommandType = CommandType.StoredProcedure;
                // iOpcion travels as an Int parameter, and the delegation, unit, room and NSS
                // filters travel as VarChar text.
                command.Parameters.Add(NewInputParameter("@p_iOpcion", SqlDbType.Int, dto.iOpcion));
                command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumUnidad));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
                command.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.iMes.ToString()));
                command.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                command.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                // Logging only. Each null text value is written as the word null so the logged
                // call can be read back as a statement.
                comando = "usp_ReadVigencias @p_iOpcion = " + (dto.iOpcion == null ? "null" : dto.iOpcion.ToString())
                    + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion)
                    + ", @p_cCveNumeroUnidad = " + (dto.sCveNumUnidad == null ? "null" : dto.sCveNumUnidad)
                    + ",@p_cCveNumeroSala = " + (dto.sSala == null ? "null" : dto.sSala)
                    + ", @p_cMesReporte = " + (dto.iMes == null ? "null" : dto.iMes.ToString())
                    + ", @p_iPeriodo = " + (dto.iPeriodo == null ? "null" : dto.iPeriodo.ToString())
                    + ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                SqlDataReader dr = command.ExecuteReader();
                List<AseguradoExtendedDto> response = new List<AseguradoExtendedDto>();
                AseguradoExtendedDto aseguradoDto;
                CultureInfo culture = new CultureInfo("es-MX");
                while (dr.Read())
                {
                    // The index restarts at 0 for every row. Eight columns are read: status, SINDO
                    // status, NSS, name, SINDO leave date, SINDO delegation, SINDO employer
                    // registration and child name.
                    int i = 0;
                    aseguradoDto = new AseguradoExtendedDto();
                    aseguradoDto.sDescEstatus = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sDescEstatusSINDO = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sNSS = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sNombre = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(dr, i++);
                    aseguradoDto.sDelegacionSINDO = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sRegistroPatronalSINDO = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sNombreNino = DBNullToNotNull.GetString(dr, i++);

                    response.Add(aseguradoDto);
                }
                dr.Close();
                return response;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SINDODao - SEARCH_VERIFICA_VIGENCIA_INSCRITOS_7 : " + comando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends the same seven usp_ReadVigencias parameters as
        /// SEARCH_VERIFICA_VIGENCIA_INSCRITOS_7 but maps a thirteen-column row that starts with the
        /// child's CURP. The iOpcion supplied by the caller must select a result with that shape.
        /// </summary>
        public List<AseguradoExtendedDto> SAERCH_VERIFICA_VIGENCIA_INSCRITOS_5(VigenciaDto dto)
        {
            String comando = string.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_GET_VERIFICA_VIGENCIA_INSCRITOS);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_iOpcion", SqlDbType.Int, dto.iOpcion));
                command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumUnidad));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
                command.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.iMes.ToString()));
                command.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                command.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                comando = "usp_ReadVigencias @p_iOpcion = " + (dto.iOpcion == null ? "null" : dto.iOpcion.ToString())
                    + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion)
                    + ", @p_cCveNumeroUnidad = " + (dto.sCveNumUnidad == null ? "null" : dto.sCveNumUnidad)
                    + ", @p_cCveNumeroSala = " + (dto.sSala == null ? "null" : dto.sSala)
                    + ", @p_cMesReporte = " + (dto.iMes == null ? "null" : dto.iMes.ToString())
                    + ", @p_iPeriodo = " + (dto.iPeriodo == null ? "null" : dto.iPeriodo.ToString())
                    + ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                SqlDataReader dr = command.ExecuteReader();
                List<AseguradoExtendedDto> response = new List<AseguradoExtendedDto>();
                AseguradoExtendedDto aseguradoDto;
                CultureInfo culture = new CultureInfo("es-MX");
                while (dr.Read())
                {
                    // Thirteen positional columns are read. The third is read with GetSmallInt
                    // into siCveEstatus, and the tenth and eleventh are dates: the SINDO leave
                    // date and the last day of service.
                    int i = 0;
                    aseguradoDto = new AseguradoExtendedDto();
                    aseguradoDto.sCurpNino = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sNombreNino = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.siCveEstatus = DBNullToNotNull.GetSmallInt(dr, i++);
                    aseguradoDto.sDescEstatus = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sNSS = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sNombre = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sNombreAseguradoSINDO = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sDelegacionSINDO = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sRegistroPatronalSINDO = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(dr, i++);
                    aseguradoDto.dUltimoDiaServicio = DBNullToNotNull.GetDateTime(dr, i++);
                    aseguradoDto.sDescEstatusSINDO = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sRegistroPatronal = DBNullToNotNull.GetString(dr, i++);

                    response.Add(aseguradoDto);
                }
                // Closing here frees the connection for later commands. An empty result returns an
                // empty list.
                dr.Close();
                return response;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SINDODao - SAERCH_VERIFICA_VIGENCIA_INSCRITOS_5 : " + comando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Reads from usp_ReadVerificacionSalaRes with the room, status and month-of-entry filters.
        /// Its rows are mapped with the same thirteen-column layout as
        /// SAERCH_VERIFICA_VIGENCIA_INSCRITOS_5, so both procedures must keep that column order.
        /// </summary>
        public List<AseguradoExtendedDto> SEARCH_RESULTADO_VERIFICA_VIGENCIA_SALA(VigenciaDto dto)
        {
            String comando = string.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_SEARCH_RESULTADO_VERIFICA_VIGENCIA_SALA);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.Int, dto.sEstatusSolicitud));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
                command.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.iMes.ToString()));

                comando = "usp_ReadVerificacionSalaRes @p_cCveEstatus = " + (dto.sEstatusSolicitud == null ? "null" : dto.sEstatusSolicitud)
                    + ", @p_cCveNumeroSala = " + (dto.sSala == null ? "null" : dto.sSala)
                    + ", @p_cMesIngreso = " + (dto.iMes == null ? "null" : dto.iMes.ToString());

                SqlDataReader dr = command.ExecuteReader();
                List<AseguradoExtendedDto> response = new List<AseguradoExtendedDto>();
                AseguradoExtendedDto aseguradoDto;
                while (dr.Read())
                {
                    // Same order as the _5 mapping: CURP, child name, status code, status, NSS,
                    // name, SINDO insured name, SINDO delegation, SINDO employer registration,
                    // leave date, last service day, SINDO status and employer registration.
                    int i = 0;
                    aseguradoDto = new AseguradoExtendedDto();
                    aseguradoDto.sCurpNino = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sNombreNino = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.siCveEstatus = DBNullToNotNull.GetSmallInt(dr, i++);
                    aseguradoDto.sDescEstatus = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sNSS = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sNombre = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sNombreAseguradoSINDO = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sDelegacionSINDO = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sRegistroPatronalSINDO = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(dr, i++);
                    aseguradoDto.dUltimoDiaServicio = DBNullToNotNull.GetDateTime(dr, i++);
                    aseguradoDto.sDescEstatusSINDO = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.sRegistroPatronal = DBNullToNotNull.GetString(dr, i++);

                    response.Add(aseguradoDto);
                }
                dr.Close();
                return response;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SINDODao - SEARCH_RESULTADO_VERIFICA_VIGENCIA_SALA : " + comando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends six usp_ReadVigencias parameters, leaving out the NSS, and runs the procedure
        /// without reading any result.
        /// </summary>
        public Boolean GET_VERIFICA_VIGENCIA_INSCRITOS_4(VigenciaDto dto)
        {
            String comando = string.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_GET_VERIFICA_VIGENCIA_INSCRITOS);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_iOpcion", SqlDbType.Int, dto.iOpcion));
                command.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumUnidad));
                command.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
                command.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.iMes.ToString()));
                command.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
                comando = "usp_ReadVigencias @p_iOpcion = " + (dto.iOpcion == null ? "null" : dto.iOpcion.ToString())
                    + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion)
                    + ", @p_cCveNumeroUnidad = " + (dto.sCveNumUnidad == null ? "null" : dto.sCveNumUnidad)
                    + ", @p_cCveNumeroSala = " + (dto.sSala == null ? "null" : dto.sSala)
                    + ", @p_cMesReporte = " + (dto.iMes == null ? "null" : dto.iMes.ToString())
                    + ", @p_iPeriodo = " + (dto.iPeriodo == null ? "null" : dto.iPeriodo.ToString());

                Boolean retorna = false;
                // Any rows the procedure returns are discarded and the affected count is not
                // inspected. The method returns true whenever execution completes, and failures
                // arrive as exceptions.
                int rowseffected = command.ExecuteNonQuery();
                retorna = true;
                return retorna;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SINDODao - GET_VERIFICA_VIGENCIA_INSCRITOS_4 : " + comando + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Looks up a single NSS through usp_ReadVigenciaSolicitudesTramite and returns the NSS,
        /// leave date, scholarship flag and registration number.
        /// </summary>
        public AseguradoExtendedDto GET_VERIFICA_VIGENCIA_TRAMITE(VigenciaDto dto)
        {
            String comando = string.Empty;
            try
            {
                SqlCommand command = GetNewCommand(SP_GET_VERIFICA_VIGENCIA_TRAMITE);
                command.CommandType = CommandType.StoredProcedure;
                command.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                // The NSS is appended without a null check, so a null NSS shows as empty text in
                // the log rather than the word null.
                comando = "usp_ReadVigenciaSolicitudesTramite @p_cNSS = " + dto.sNSS;

                SqlDataReader dr = command.ExecuteReader();
                // The result object is created before reading. The method therefore never returns
                // null on success: with no rows, the caller gets a DTO with default field values.
                AseguradoExtendedDto aseguradoDto = new AseguradoExtendedDto();
                // Every row writes into the same object, so when the procedure returns several
                // rows only the last row's four values remain.
                while (dr.Read())
                {
                    int i = 0;
                    aseguradoDto.sNSS = DBNullToNotNull.GetString(dr, i++);
                    aseguradoDto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(dr, i++);
                    aseguradoDto.bBecario = DBNullToNotNull.GetBool(dr, i++);
                    aseguradoDto.sMatricula = DBNullToNotNull.GetString(dr, i++);
                }
                dr.Close();
                return aseguradoDto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SINDODao - GET_VERIFICA_VIGENCIA_TRAMITE : " + comando + " | Error: " + ex.Message);
                throw ex;
            }
        }
    }
}
