/*
 * Reads and writes request rows through SQL Server stored procedures using ADO.NET. Each public
 * method asks the AbstractDao base for a command by procedure name and binds DTO fields as input
 * parameters. It then runs the command and returns a scalar, a true flag, or a list of DTOs filled
 * column by column from a SqlDataReader. The instance is built around the SqlConnection and
 * SqlTransaction handed to the base constructor, and the class keeps no state of its own. Before
 * executing, every method except CREATE_OID builds a readable text of the call, which its catch
 * block writes to CommonLogger on SqlException before rethrowing or wrapping the error. Reading
 * methods close their reader before returning, so the next call can use the same connection.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Data.SqlClient;

using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.Inscripcion
{
    /// <summary>
    /// Holds only constant procedure names, so one instance can run any sequence of these methods.
    /// The one condition is that each reader-based call has returned, and so closed its reader,
    /// before the next command starts on the shared connection.
    /// </summary>
    public class SolicitudDao : AbstractDao
    {
        
        /*
         * Se utilizan los siguientes procedimientos almacernados
         * que hacen referencia a la tabla TB_SizO_Solicitud
         */
        private const String SP_SEARCH_SOLICITUD_NINOS = "usp_ReadSolicitud";
        /// <summary>
        /// Used by SEARCH_SOLICITUD_INS_TRAM_PEN with a single status key.
        /// SEARCH_SOLICITUD_POR_ESTATUS sends the same kind of key to a different procedure and
        /// maps a wider row.
        /// </summary>
        private const String SP_SEARCH_SOLICITUD_INS_TRAM_PEN = "usp_ReadSolicitudInsTramPen";
        private const String SP_SEARCH_SOLICITUD_BY_GROUP = "usp_ReadSolicitudByGrupo";
        /// <summary>
        /// Shared by UPDATE_SOLICITUD and UPDATE_SOLICITUD_TRAMITE_PRIORIZADA. The first sends
        /// every column of the row; the second sends only status, year, folio and tramite date.
        /// </summary>
        private const String SP_UPDATE_SOLICITUD = "usp_UpdateSolicitud";
        private const String SP_SEARCH_SOLICITUD_PENDIENTE = "usp_ReadSolicitudObtiene";
        private const String SP_COUNT_NOT_ESTATUS_CURSO = "usp_ReadsolicitudEstBaja";
        private const String SP_INSERT_SOLICITUD = "usp_CreateSolicitud";
        private const String SP_SEARCH_SOLICITUD_PENDIENTE_MENOR_FECHA = "usp_ReadSolicitudPenMenorFecha";
        private const String SP_DELETE_SOLICITUD = "usp_DeleteSolicitud";
        private const String SP_UPDATE_ESTATUS_SOLICITUD = "usp_UpdateSolicitudCurp";
        private const String SP_GET_FECHA_INICIO_ACTIVIDADES = "usp_ReadSolicitudFechaMin";
        /// <summary>
        /// Run through ExecuteScalar by CREATE_OID with just the year. Whatever the procedure
        /// selects in its first column of the first row becomes the returned text.
        /// </summary>
        private const String SP_CREATE_OID = "usp_ReadSolicitudOIDFolio";
        /// <summary>
        /// SEARCH_SOLICITUD_SYNC returns siAnio and dcFolio for each row, and these are exactly the
        /// two keys UPDATE_SOLICITUD_SYNC sends. A row read by the first can therefore be passed
        /// straight to the second.
        /// </summary>
        private const string SP_SEARCH_SOLICITUD_SYNC = "usp_ReadSyncSolicitudes";
        private const string SP_UPDATE_SOLICITUD_SYNC = "usp_UpdateSyncSolicitudes";
        private const string SP_SEARCH_SOLICITUD_INTERNETEXIST = "usp_ReadSolicitudInternetExist";
        /// <summary>
        /// The method using this procedure runs it with ExecuteReader and maps the rows it selects.
        /// Whatever the procedure changes, only the rows it returns reach the caller.
        /// </summary>
        private const string SP_UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO = "usp_UpdSolicitudesVencidasenTram";
        private const string SP_SEARCH_SOLICITUD_CANCELADA = "usp_ReadSolicitudInternetExistCancelada";
        private const string SP_SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA = "usp_ReadSolicitudesPriorizadasPorSala";
        private const string SP_GET_EXAMEN_SOLICITUD_MAIL = "usp_ReadInscripcionSolicitudReporte";
        private const string SP_UPDATE_ESTATUS_SOLICITUD_NINO = "usp_UpdateEstatusSolicitud";
        private const string SP_READ_OBTIENE_SOLICITUD_NINO = "usp_ReadSolicitudNino";
        private const string SP_GET_CALCULA_SALA_NINO = "usp_ReadCalculaSala";
        private const string SP_SEARCH_REPORTE_SOLICITUDES_CANCELADAS = "usp_ReadSolicitudesCanceladasPorFecha";
        private const string SP_SEARCH_SOLICITUD_POR_ESTATUS = "usp_ReadSolicitudPorEstatus";
        // constructor para manejo de transaccionalidad
        public SolicitudDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) :
            base(sqlConnection, sqlTransaction)
        {
        }

        // Metodos
        public string CREATE_OID(SolicitudDto dto)
        {
            String cadenaEjecucion =  String.Empty;
            SqlCommand comando = GetNewCommand(SP_CREATE_OID);

            comando.CommandType = CommandType.StoredProcedure;

            comando.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.siAnio));

            cadenaEjecucion = SP_CREATE_OID + " @p_iAnio = " + (dto.siAnio == null ? "null" : dto.siAnio.ToString());

            String scalar = String.Empty;

            // ExecuteScalar yields the first column of the first row, and ToString turns it into
            // the returned text; for example a numeric 125 comes back as "125". No try block
            // surrounds this call, so a SqlException reaches the caller directly and no
            // CommonLogger entry is written.
            scalar = comando.ExecuteScalar().ToString();


            return scalar;
        }

        /// <summary>
        /// Busca una lista de solicitudes de nenes
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<SolicitudExtendedDto> SEARCH_SOLICITUD_NINOS(SolicitudExtendedDto dto)
        {
            // Holds the call text for the error log. It stays empty if a SqlException is raised
            // before the assignment further down.
            String cadenaEjecucion = String.Empty;
            try
            {
                SqlCommand comando = GetNewCommand(SP_SEARCH_SOLICITUD_NINOS);

                comando.CommandType = CommandType.StoredProcedure;

                // Two status keys plus paternal surname, maternal surname, name and CURP filters
                // are bound. Null DTO fields are handed to NewInputParameter unchanged, so how an
                // absent filter behaves is up to the procedure.
                comando.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.Int, dto.iCveEstatus));
                comando.Parameters.Add(NewInputParameter("@p_iCveEstatus_2", SqlDbType.Int, dto.iCveEstatus2));
                comando.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                comando.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                comando.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                comando.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                // Built after binding and before execution so the catch block can log the exact
                // values sent. Null fields print as the word null, and other values print through
                // ToString.
                cadenaEjecucion = SP_SEARCH_SOLICITUD_NINOS + " @p_iCveEstatus = " + (dto.iCveEstatus == null ? "null" : dto.iCveEstatus.ToString()) + ", @p_iCveEstatus_2 = " + (dto.iCveEstatus2 == null ? "null" : dto.iCveEstatus2.ToString()) + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                // The reader occupies the instance's connection until it is closed. This is why
                // every reading method here closes it before returning.
                SqlDataReader reader = comando.ExecuteReader();

                List<SolicitudExtendedDto> dtos = new List<SolicitudExtendedDto>();

                while (reader.Read())
                {
                    // indice restarts at 0 for each row and advances once per field. The mapping
                    // therefore depends on the procedure returning folio, CURP, paternal surname,
                    // maternal surname and name in exactly this column order. Inserting a column
                    // upstream shifts every later field.
                    int indice = 0;
                    // The parameter variable is reassigned to a fresh object per row after the
                    // filters have been bound. Each list entry is a separate instance, and the
                    // caller's own DTO is not written to.
                    dto = new SolicitudExtendedDto();

                    dto.sFolio = DBNullToNotNull.GetString(reader, indice++);
                    dto.sCURPNino = DBNullToNotNull.GetString(reader, indice++);
                    dto.sApellidoPaterno = DBNullToNotNull.GetString(reader, indice++);
                    dto.sApellidoMaterno = DBNullToNotNull.GetString(reader, indice++);
                    dto.sNombre = DBNullToNotNull.GetString(reader, indice++);

                    dtos.Add(dto);
                }

                // Reached also when no row matched, in which case the method returns an empty
                // list, never null.
                reader.Close();

                return dtos;
            }
            catch (SqlException sqlE)
            {
                // The log line combines the method name, the call text and the SQL message. The
                // same SqlException is then rethrown, so callers still receive a SqlException.
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_NINOS : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }

        }


        /// <summary>
        /// Busca una lista de solicitudes para ser tramitadas o que estan pendientes pr insertar.
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<SolicitudExtendedDto> SEARCH_SOLICITUD_INS_TRAM_PEN(SolicitudExtendedDto dto)
        {
            String cadenaEjecucion = String.Empty;
            try
            {
                SqlCommand comando = GetNewCommand(SP_SEARCH_SOLICITUD_INS_TRAM_PEN);

                comando.CommandType = CommandType.StoredProcedure;

                // The status is bound as TinyInt, the same type UPDATE_SOLICITUD and
                // INSERT_SOLICITUD use for this key. SEARCH_SOLICITUD_NINOS binds its status as
                // Int.
                comando.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.TinyInt, dto.iCveEstatus));

                cadenaEjecucion = SP_SEARCH_SOLICITUD_INS_TRAM_PEN + " @p_iCveEstatus = " + (dto.iCveEstatus == null ? "null" : dto.iCveEstatus.ToString());

                SqlDataReader reader = comando.ExecuteReader();

                List<SolicitudExtendedDto> dtos = new List<SolicitudExtendedDto>();

                while (reader.Read())
                {
                    // Nine columns are read in this order: folio text, emission date, name, CURP,
                    // observations, internet folio, tramite date, inscription date and room
                    // description. The date fields are nullable and receive whatever
                    // DBNullToNotNull.GetDateTime returns for a column.
                    int indice = 0;
                    dto = new SolicitudExtendedDto();
                    dto.sFolio = DBNullToNotNull.GetString(reader, indice++);
                    dto.dFechaEmision = DBNullToNotNull.GetDateTime(reader, indice++);
                    dto.sNombre = DBNullToNotNull.GetString(reader, indice++);
                    dto.sCURPNino = DBNullToNotNull.GetString(reader, indice++);
                    dto.sObservaciones = DBNullToNotNull.GetString(reader, indice++);
                    dto.sFolioInternet = DBNullToNotNull.GetString(reader, indice++);
                    dto.dFechaTramite = DBNullToNotNull.GetDateTime(reader, indice++);
                    dto.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, indice++);
                    dto.sDescripcionSala = DBNullToNotNull.GetString(reader, indice++);
                    dtos.Add(dto);
                }

                // Closing before returning frees the connection for the caller's next command. An
                // empty result still returns an empty list.
                reader.Close();

                return dtos;
            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_INS_TRAM_PEN : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }

        }

        /// <summary>
        /// Busca un lista de solicitudes por grupo
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<SolicitudExtendedDto> SEARCH_SOLICITUD_BY_GROUP(SolicitudExtendedDto dto)
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SqlCommand comando = GetNewCommand(SP_SEARCH_SOLICITUD_BY_GROUP);

                comando.CommandType = CommandType.StoredProcedure;

                // Year, folio text and two status keys are the filters, and all four are bound as
                // VarChar parameters.
                comando.Parameters.Add(NewInputParameter("@p_cAnio", SqlDbType.VarChar, dto.siAnio));
                comando.Parameters.Add(NewInputParameter("@p_cFolio", SqlDbType.VarChar, dto.sFolio));
                comando.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.VarChar, dto.iCveEstatus));
                comando.Parameters.Add(NewInputParameter("@p_cCveEstatus_1", SqlDbType.VarChar, dto.iCveEstatus2));

                cadenaEjecucion = SP_SEARCH_SOLICITUD_BY_GROUP + " @p_cAnio = " + (dto.siAnio == null ? "null" : dto.siAnio.ToString()) + ", @p_cFolio = " + (dto.sFolio == null ? "null" : dto.sFolio) + ", @p_cCveEstatus = " + (dto.iCveEstatus == null ? "null" : dto.iCveEstatus.ToString()) + ",@p_cCveEstatus_1 = " + (dto.iCveEstatus2 == null ? "null" : dto.iCveEstatus2.ToString());

                SqlDataReader reader = comando.ExecuteReader();

                List<SolicitudExtendedDto> dtos = new List<SolicitudExtendedDto>();

                while (reader.Read())
                {
                    // Twelve columns map to indices 0 through 11. The key comes back split into
                    // siAnio and the decimal dcFolio, rather than the text sFolio that was sent as
                    // a filter.
                    int indice = 0;
                    dto = new SolicitudExtendedDto();

                    dto.siAnio = DBNullToNotNull.GetSmallInt(reader, indice++);
                    dto.dcFolio = DBNullToNotNull.GetDecimal(reader, indice++);
                    dto.sCURPNino = DBNullToNotNull.GetString(reader, indice++);

                    dto.dFechaEmision = DBNullToNotNull.GetDateTime(reader, indice++);

                    dto.dFechaProbableInscripcion = DBNullToNotNull.GetDateTime(reader, indice++);

                    dto.dFechaOrientacionInicial = DBNullToNotNull.GetDateTime(reader, indice++);

                    dto.sObservaciones = DBNullToNotNull.GetString(reader, indice++);

                    dto.iCveEstatus = DBNullToNotNull.GetInt16(reader, indice++);

                    dto.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, indice++);

                    dto.iRedictaminacion = DBNullToNotNull.GetInt(reader, indice++);

                    dto.dFechaTramite = DBNullToNotNull.GetDateTime(reader, indice++);

                    // The last field reads indice without advancing because nothing follows it; it
                    // is index 11, the twelfth column of the row.
                    dto.sFolioInternet = DBNullToNotNull.GetString(reader, indice);

                    dtos.Add(dto);
                }

                reader.Close();

                return dtos;
            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_BY_GROUP : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }

        /// <summary>
        /// Actualiza una solicitud
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Boolean UPDATE_SOLICITUD(SolicitudDto dto)
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SqlCommand comando = GetNewCommand(SP_UPDATE_SOLICITUD);

                comando.CommandType = CommandType.StoredProcedure;

                // Every column of the request row is bound, so the caller must supply a fully
                // populated DTO. A field left null is still added as a parameter with a null value
                // and is not skipped.
                comando.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.TinyInt, dto.iCveEstatus));
                comando.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.SmallInt, dto.siAnio));
                comando.Parameters.Add(NewInputParameter("@p_dFechaEmision", SqlDbType.DateTime, dto.dFechaEmision));
                comando.Parameters.Add(NewInputParameter("@p_dFechaProbableInscripcion", SqlDbType.DateTime, dto.dFechaProbableInscripcion));
                // A non-null date goes through ToString, DateTime.Parse and ToShortDateString,
                // which drops the time of day; a value at 14:30 is passed as its date alone. Both
                // conversions use the current culture, so the round trip relies on them agreeing.
                // A null takes the first branch and is passed unchanged.
                if (dto.dFechaOrientacionInicial == null)
                    comando.Parameters.Add(NewInputParameter("@p_dFechaOrientacionInicial", SqlDbType.DateTime, dto.dFechaOrientacionInicial));
                else
                    comando.Parameters.Add(NewInputParameter("@p_dFechaOrientacionInicial", SqlDbType.DateTime, DateTime.Parse(dto.dFechaOrientacionInicial.ToString()).ToShortDateString()));


                // Same date-only conversion as the orientation date. The emission, probable
                // inscription and cancellation dates are passed with their time part intact.
                if (dto.dFechaInscripcion == null)
                    comando.Parameters.Add(NewInputParameter("@p_dFechaInscripcion", SqlDbType.DateTime, dto.dFechaInscripcion));
                else
                    comando.Parameters.Add(NewInputParameter("@p_dFechaInscripcion", SqlDbType.DateTime, DateTime.Parse(dto.dFechaInscripcion.ToString()).ToShortDateString()));

                comando.Parameters.Add(NewInputParameter("@p_nFolio", SqlDbType.Decimal, dto.dcFolio));
                comando.Parameters.Add(NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));
                comando.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                comando.Parameters.Add(NewInputParameter("@p_iRedictaminacion", SqlDbType.Int, dto.iRedictaminacion));
                comando.Parameters.Add(NewInputParameter("@p_iPrioridad", SqlDbType.Int, dto.iPrioridad));
                // The tramite date is also cut to its date part, as is done in
                // UPDATE_SOLICITUD_TRAMITE_PRIORIZADA.
                if (dto.dFechaTramite == null)
                    comando.Parameters.Add(NewInputParameter("@p_dFechaTramite", SqlDbType.DateTime, dto.dFechaTramite));
                else
                    comando.Parameters.Add(NewInputParameter("@p_dFechaTramite", SqlDbType.DateTime, DateTime.Parse(dto.dFechaTramite.ToString()).ToShortDateString()));
                // Cancellation data: the date, the medium id, the reason id and the status the
                // request had when it was cancelled. The two ids are bound as SmallInt and the
                // status as TinyInt.
                comando.Parameters.Add(NewInputParameter("@p_dFechaCancelacion", SqlDbType.DateTime, dto.dFechaCancelacion));
                comando.Parameters.Add(NewInputParameter("@p_iIdMedioCancelacion", SqlDbType.SmallInt, dto.iIdMedioCancelacion));
                comando.Parameters.Add(NewInputParameter("@p_iIdMotivoCancelacion", SqlDbType.SmallInt, dto.iIdMotivoCancelacion));
                comando.Parameters.Add(NewInputParameter("@p_iCveEstatusAlCancelar", SqlDbType.TinyInt, dto.iCveEstatusAlCancelar));

                cadenaEjecucion = SP_UPDATE_SOLICITUD + " @p_iCveEstatus = " + (dto.iCveEstatus == null ? "null" : dto.iCveEstatus.ToString()) + ", @p_iAnio = " + (dto.siAnio == null ? "null" : dto.siAnio.ToString()) + ", @p_dFechaEmision = " + (dto.dFechaEmision == null ? "null" : dto.dFechaEmision.Value.ToShortDateString()) + ", @p_dFechaProbableInscripcion = " + (dto.dFechaProbableInscripcion == null ? "null" : dto.dFechaProbableInscripcion.Value.ToShortDateString()) + ", @p_dFechaOrientacionInicial = " + (dto.dFechaOrientacionInicial == null ? "null" : dto.dFechaOrientacionInicial.Value.ToShortDateString()) + ", @p_dFechaInscripcion = " + (dto.dFechaInscripcion == null ? "null" : dto.dFechaInscripcion.Value.ToShortDateString()) + ", @p_nFolio = " + (dto.dcFolio == null ? "null" : dto.dcFolio.ToString()) + ", @p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_iRedictaminacion = " + (dto.iRedictaminacion == null ? "null" : dto.iRedictaminacion.ToString()) + ", @p_iPrioridad = " + (dto.iPrioridad == null ? "null" : dto.iPrioridad.ToString() + ", @p_dFechaCancelacion = " + (dto.dFechaCancelacion == null ? "null" : dto.dFechaCancelacion.Value.ToShortDateString())) + ", @p_iIdMedioCancelacion = " + (dto.iIdMedioCancelacion == null  ? "null" : dto.iIdMedioCancelacion.ToString()) + ", @p_iIdMotivoCancelacion = " + (dto.iIdMotivoCancelacion == null ? "null" : dto.iIdMotivoCancelacion.ToString()) + ", @p_iCveEstatusAlCancelar = " + (dto.iCveEstatusAlCancelar == null ? "null" : dto.iCveEstatusAlCancelar.ToString());

                Boolean respuesta = false;

                // The affected-row count is stored but not compared. True is returned whenever the
                // procedure completes, so an update matching zero rows still returns true. A
                // failure reaches the caller only as the rethrown SqlException.
                int filasAlteradas = comando.ExecuteNonQuery();

                respuesta = true;

                return respuesta;

            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - UPDATE_SOLICITUD : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }

        /// <summary>
        /// Busca las solicitudes que estan pendientes
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<SolicitudPendienteDto> SEARCH_SOLICITUD_PENDIENTE(SolicitudExtendedDto dto)
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SqlCommand comando = GetNewCommand(SP_SEARCH_SOLICITUD_PENDIENTE);
                comando.CommandType = CommandType.StoredProcedure;

                // Status, folio, CURP, NSS and child name are the filters. The status is bound as
                // Int here, while the search methods based on iCveEstatus elsewhere use TinyInt.
                comando.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.Int, dto.iCveEstatus));
                comando.Parameters.Add(NewInputParameter("@p_cFolio", SqlDbType.VarChar, dto.sFolio));
                comando.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                comando.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                comando.Parameters.Add(NewInputParameter("@p_cNombreNino", SqlDbType.VarChar, dto.sNombre));

                cadenaEjecucion = SP_SEARCH_SOLICITUD_PENDIENTE + " @p_cCveEstatus = " + (dto.iCveEstatus == null ? "null" : dto.iCveEstatus.ToString()) + ", @p_cFolio = " + (dto.sFolio == null ? "null" : dto.sFolio) + ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) + ", @p_cNombreNino = " + (dto.sNombre == null ? "null" : dto.sNombre);

                SqlDataReader reader = comando.ExecuteReader();

                List<SolicitudPendienteDto> dtos = new List<SolicitudPendienteDto>();

                while (reader.Read())
                {
                    int indice = 0;
                    // A SolicitudPendienteDto is created per row because the result type differs
                    // from the filter type. The input DTO is left untouched.
                    SolicitudPendienteDto pendienteDto = new SolicitudPendienteDto();

                    // Fifteen columns, indices 0 to 14, are read in this order: folio, child CURP,
                    // child name, NSS, insured name, home phone, work phone, birth date,
                    // inscription request date, unit number, delegation key, internet folio,
                    // sFolioIxdeVio, attention room and email.
                    pendienteDto.sFolio = DBNullToNotNull.GetString(reader, indice++);
                    pendienteDto.sCURPNino = DBNullToNotNull.GetString(reader, indice++);
                    pendienteDto.sNombreNino = DBNullToNotNull.GetString(reader, indice++);
                    pendienteDto.sNSS = DBNullToNotNull.GetString(reader, indice++);
                    pendienteDto.sNombreAsegurado = DBNullToNotNull.GetString(reader, indice++);
                    pendienteDto.sTelParticular = DBNullToNotNull.GetString(reader, indice++);
                    pendienteDto.sTelLaboral= DBNullToNotNull.GetString(reader, indice++);
                    pendienteDto.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, indice++);
                    pendienteDto.dFechaSolInscripcion = DBNullToNotNull.GetDateTime(reader, indice++);
                    pendienteDto.sNumeroUnidad = DBNullToNotNull.GetString(reader, indice++);
                    pendienteDto.sCveDelegacion = DBNullToNotNull.GetString(reader, indice++);
                    pendienteDto.sFolioInternet = DBNullToNotNull.GetString(reader, indice++);
                    pendienteDto.sFolioIxdeVio = DBNullToNotNull.GetString(reader, indice++);
                    pendienteDto.sSalaAtencion = DBNullToNotNull.GetString(reader, indice++);
                    pendienteDto.sCorreoElectronico = DBNullToNotNull.GetString(reader, indice++);

                    dtos.Add(pendienteDto);
                }

                reader.Close();

                return dtos;
            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_PENDIENTE : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }

        /// <summary>
        /// Indica si el nene tiene un estatus diferente a curso recursamiento o coincidente
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public long COUNT_NOT_ESTATUS_CURSO(SolicitudDto dto)
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SqlCommand comando = GetNewCommand(SP_COUNT_NOT_ESTATUS_CURSO);
                comando.CommandType = CommandType.StoredProcedure;

                // The child's CURP is the only input. A null CURP is still bound, and the
                // procedure decides what is counted for it.
                comando.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                cadenaEjecucion = SP_COUNT_NOT_ESTATUS_CURSO + " @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                Int64 respuesta = 0;
                // Convert.ToInt64 widens whatever integer type the procedure selects. A null
                // scalar, as when no row is returned, converts to 0, so callers get 0 rather than
                // an exception in that case.
                respuesta = Convert.ToInt64(comando.ExecuteScalar());

                return respuesta;
            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - COUNT_NOT_ESTATUS_CURSO : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }

        /// <summary>
        /// Guarda una solitud
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Boolean INSERT_SOLICITUD(SolicitudDto dto)
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SqlCommand comando = GetNewCommand(SP_INSERT_SOLICITUD);

                comando.CommandType = CommandType.StoredProcedure;

                // Year and decimal folio form the key that DELETE_SOLICITUD, UPDATE_SOLICITUD_SYNC
                // and GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC later send back. Dates here are passed
                // unchanged, unlike UPDATE_SOLICITUD, which cuts three of them to the date part.
                comando.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.SmallInt, dto.siAnio));
                comando.Parameters.Add(NewInputParameter("@p_nFolio", SqlDbType.Decimal, dto.dcFolio));
                comando.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                comando.Parameters.Add(NewInputParameter("@p_dFechaEmision", SqlDbType.DateTime, dto.dFechaEmision));
                comando.Parameters.Add(NewInputParameter("@p_dFechaProbableInscripcion", SqlDbType.DateTime, dto.dFechaProbableInscripcion));
                comando.Parameters.Add(NewInputParameter("@p_dFechaOrientacionInicial", SqlDbType.DateTime, dto.dFechaOrientacionInicial));
                comando.Parameters.Add(NewInputParameter("@p_dFechaInscripcion", SqlDbType.DateTime, dto.dFechaInscripcion));
                comando.Parameters.Add(NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));
                comando.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.TinyInt, dto.iCveEstatus));
                comando.Parameters.Add(NewInputParameter("@p_cFolioInternet", SqlDbType.VarChar, (dto.sFolioInternet != null) ? dto.sFolioInternet : null));
                // iIdInternet is the same field that SEARCH_SOLICITUD_INTERNETEXIST and
                // SEARCH_SOLICITUD_CANCELADA send as their only parameter. Those checks can
                // therefore be run on a DTO before it is passed here.
                comando.Parameters.Add(NewInputParameter("@p_iIdInternet", SqlDbType.Int, dto.iIdInternet));
                comando.Parameters.Add(NewInputParameter("@p_iRedictaminacion", SqlDbType.Int, dto.iRedictaminacion));
                comando.Parameters.Add(NewInputParameter("@p_iPrioridad", SqlDbType.Int, dto.iPrioridad));
                comando.Parameters.Add(NewInputParameter("@p_dFechaTramite", SqlDbType.DateTime, dto.dFechaTramite));
                comando.Parameters.Add(NewInputParameter("@p_dFechaCancelacion", SqlDbType.DateTime, dto.dFechaCancelacion));

                cadenaEjecucion = SP_INSERT_SOLICITUD + " @p_iAnio = " + (dto.siAnio == null ? "null" : dto.siAnio.ToString()) + ", @p_nFolio = " + (dto.dcFolio == null ? "null" : dto.dcFolio.ToString()) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_dFechaEmision = " + (dto.dFechaEmision == null ? "null" : dto.dFechaEmision.Value.ToShortDateString()) + ", @p_dFechaProbableInscripcion = " + (dto.dFechaProbableInscripcion == null ? "null" : dto.dFechaProbableInscripcion.Value.ToShortDateString()) + ", @p_dFechaOrientacionInicial = " + (dto.dFechaOrientacionInicial == null ? "null" : dto.dFechaOrientacionInicial.Value.ToShortDateString()) + ", @p_dFechaInscripcion = " + (dto.dFechaInscripcion == null ? "null" : dto.dFechaInscripcion.Value.ToShortDateString()) + ", @p_cObservaciones = " + (dto.sObservaciones == null ? "null" : dto.sObservaciones) + ", @p_iCveEstatus = " + (dto.iCveEstatus == null ? "null" : dto.iCveEstatus.ToString() + ", @p_cFolioInternet = " + (dto.sFolioInternet == null ? "null" : dto.sFolioInternet) + ", @p_iIdInternet = " + (dto.iIdInternet == null ? "null" : dto.iIdInternet.ToString())) + ", @p_iRedictaminacion = " + (dto.iRedictaminacion == null ? "null" : dto.iRedictaminacion.ToString()) + ", @p_iPrioridad = " + (dto.iPrioridad == null ? "null" : dto.iPrioridad.ToString()) + ", @p_dFechaTramite = " + (dto.dFechaTramite == null ? "null" : dto.dFechaTramite.Value.ToShortDateString()) + ", @p_dFechaCancelacion = " + (dto.dFechaCancelacion == null ? "null" : dto.dFechaCancelacion.Value.ToShortDateString());

                Boolean respuesta = false;

                // The row count is ignored, so true means only that the procedure ran without a
                // SqlException. A rejected insert, for example on a key the table enforces, is
                // logged and rethrown.
                comando.ExecuteNonQuery();

                respuesta = true;

                return respuesta;
            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - INSERT_SOLICITUD : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }

        /// <summary>
        /// Busca el menor year por la fecha de emision
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<SolicitudDto> SEARCH_SOLICITUD_PENDIENTE_MENOR_FECHA(SolicitudDto dto)
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SqlCommand comando = GetNewCommand(SP_SEARCH_SOLICITUD_PENDIENTE_MENOR_FECHA);
                comando.CommandType = CommandType.StoredProcedure;

                // Only the emission date is sent, with its time part. The log text shows just its
                // short date.
                comando.Parameters.Add(NewInputParameter("@p_dFechaEmision", SqlDbType.DateTime, dto.dFechaEmision));

                cadenaEjecucion = SP_SEARCH_SOLICITUD_PENDIENTE_MENOR_FECHA + " @p_dFechaEmision = " + (dto.dFechaEmision == null ? "null" : dto.dFechaEmision.Value.ToShortDateString());

                SqlDataReader reader = comando.ExecuteReader();

                List<SolicitudDto> dtos = new List<SolicitudDto>();

                while (reader.Read())
                {
                    int indice = 0;
                    dto = new SolicitudDto();

                    // Each row gives decimal folio, year and CURP, in that order. This is folio
                    // before year, which is the reverse of SEARCH_SOLICITUD_BY_GROUP and
                    // SEARCH_SOLICITUD_SYNC.
                    dto.dcFolio = DBNullToNotNull.GetDecimal(reader, indice++);
                    dto.siAnio = DBNullToNotNull.GetSmallInt(reader, indice++);
                    dto.sCURPNino = DBNullToNotNull.GetString(reader, indice++);


                    dtos.Add(dto);
                }

                reader.Close();

                return dtos;
            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_PENDIENTE_MENOR_FECHA : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }


        /// <summary>
        /// Retorna una lista de solicitudes priorizadas por el identificador de la sala
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<SolicitudDto> SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA(SalaDto dto)
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SqlCommand comando = GetNewCommand(SP_SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA);
                comando.CommandType = CommandType.StoredProcedure;

                // A SalaDto is taken instead of a request DTO, and only its sCveNumeroSala is
                // used, bound as fixed-length Char.
                comando.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.Char, dto.sCveNumeroSala));

                cadenaEjecucion = SP_SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA + " @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala);

                SqlDataReader reader = comando.ExecuteReader();

                List<SolicitudDto> dtos = new List<SolicitudDto>();

                while (reader.Read())
                {
                    SolicitudDto solicitudDto;
                    int indice = 0;
                    solicitudDto = new SolicitudDto();

                    // Four columns are read: CURP, year, folio and priority. The list keeps the
                    // order the procedure returns, so any ordering by priority comes from the
                    // procedure.
                    solicitudDto.sCURPNino = DBNullToNotNull.GetString(reader, indice++);
                    solicitudDto.siAnio = DBNullToNotNull.GetSmallInt(reader, indice++);
                    solicitudDto.dcFolio = DBNullToNotNull.GetDecimal(reader, indice++);
                    // Unlike SEARCH_SOLICITUD_SYNC and GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC, a
                    // priority read as -1 is kept as -1 here and not turned into null.
                    solicitudDto.iPrioridad = DBNullToNotNull.GetInt(reader, indice++); 

                    dtos.Add(solicitudDto);
                }

                reader.Close();

                return dtos;
            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }

        /// <summary>
        /// Borra una solicitud por el anio y folio
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Boolean DELETE_SOLICITUD(SolicitudDto dto)
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SqlCommand comando = GetNewCommand(SP_DELETE_SOLICITUD);

                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.siAnio));
                comando.Parameters.Add(NewInputParameter("@p_nFolio", SqlDbType.Int, dto.dcFolio));

                cadenaEjecucion = SP_DELETE_SOLICITUD + " @p_iAnio = " + (dto.siAnio == null ? "null" : dto.siAnio.ToString()) + ", @p_nFolio = " + (dto.dcFolio == null ? "null" : dto.dcFolio.ToString());

                Boolean respuesta = false;

                // The affected-row count is not read. Deleting a year and folio pair that matches
                // nothing still returns true, and only a SqlException signals failure.
                comando.ExecuteNonQuery();

                respuesta = true;

                return respuesta;
            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - DELETE_SOLICITUD : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }


        /// <summary>
        /// Actualiza el estatus de una solicitud por la curp del nene.
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Boolean UPDATE_ESTATUS_SOLICITUD(SolicitudDto dto)
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SqlCommand comando = GetNewCommand(SP_UPDATE_ESTATUS_SOLICITUD);

                comando.CommandType = CommandType.StoredProcedure;

                // The child's CURP is the only selector, with no year or folio. Which of that
                // child's requests change status is decided by the procedure.
                comando.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.Int, dto.iCveEstatus));
                comando.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                cadenaEjecucion = SP_UPDATE_ESTATUS_SOLICITUD + " @p_cCveEstatus = " + (dto.iCveEstatus == null ? "null" : dto.iCveEstatus.ToString()) + ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                Boolean respuesta = false;

                int filasAlteradas = comando.ExecuteNonQuery();

                respuesta = true;

                return respuesta;

            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - UPDATE_ESTATUS_SOLICITUD : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }

        /// <summary>
        /// Obtiene la fecha minima en la que las actividades iniciaran.
        /// </summary>
        /// <returns></returns>
        public SolicitudDto GET_FECHA_INICIO_ACTIVIDADES()
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SolicitudDto dto = null;

                SqlCommand comando = GetNewCommand(SP_GET_FECHA_INICIO_ACTIVIDADES);

                comando.CommandType = CommandType.StoredProcedure;

                cadenaEjecucion = SP_GET_FECHA_INICIO_ACTIVIDADES;

                // indiceRegistro counts the rows read. The single DTO is overwritten on each row,
                // so if several rows arrived only the last row's date would remain in it.
                int indiceRegistro = 0;

                SqlDataReader reader = comando.ExecuteReader();

                dto = new SolicitudDto();
                while (reader.Read())
                {
                    int indice = 0;

                    // Only index 0 is read, and the start date is returned in dFechaEmision.
                    dto.dFechaEmision = DBNullToNotNull.GetDateTime(reader, indice++);

                    ++indiceRegistro;
                }

                reader.Close();

                // Exactly one row yields the filled DTO; zero rows, or two or more, yield null.
                // For example, a result of two rows leaves indiceRegistro at 2, so the DTO is
                // discarded and null is returned.
                if (indiceRegistro == 1)
                    return dto;

                dto = null;

                return dto;
            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - GET_FECHA_INICIO_ACTIVIDADES : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }

        /// <summary>
        /// Actualiza una solicitud que se tramito de forma priorizada, no predecible.
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Boolean UPDATE_SOLICITUD_TRAMITE_PRIORIZADA(SolicitudDto dto)
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                // Calls usp_UpdateSolicitud with only status, year, folio and tramite date. SQL
                // Server rejects a call that omits a parameter without a default, so the
                // procedure's defaults for the other parameters decide what happens to the columns
                // not sent.
                SqlCommand comando = GetNewCommand(SP_UPDATE_SOLICITUD);

                comando.CommandType = CommandType.StoredProcedure;

                comando.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.TinyInt, dto.iCveEstatus));
                comando.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.SmallInt, dto.siAnio));
                comando.Parameters.Add(NewInputParameter("@p_nFolio", SqlDbType.Decimal, dto.dcFolio));
                // The tramite date gets the same culture-based, date-only conversion as in
                // UPDATE_SOLICITUD, and a null passes through unchanged.
                if (dto.dFechaTramite == null)
                    comando.Parameters.Add(NewInputParameter("@p_dFechaTramite", SqlDbType.DateTime, dto.dFechaTramite));
                else
                    comando.Parameters.Add(NewInputParameter("@p_dFechaTramite", SqlDbType.DateTime, DateTime.Parse(dto.dFechaTramite.ToString()).ToShortDateString()));

                cadenaEjecucion = SP_UPDATE_SOLICITUD + " @p_iCveEstatus = " + (dto.iCveEstatus == null ? "null" : dto.iCveEstatus.ToString()) + ", @p_iAnio = " + (dto.siAnio == null ? "null" : dto.siAnio.ToString()) + ", @p_nFolio = " + (dto.dcFolio == null ? "null" : dto.dcFolio.ToString()) + ", @p_dFechaTramite = " + (dto.dFechaTramite == null ? "null" : dto.dFechaTramite.Value.ToShortDateString());

                Boolean respuesta = false;

                int filasAlteradas = comando.ExecuteNonQuery();

                respuesta = true;

                return respuesta;

            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - UPDATE_SOLICITUD_TRAMITE_PRIORIZADA : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }

        /// <summary>
        /// Obtiene una solicitud de una nenepara enviar email de examen medico
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public EnvioExamenMedicoSolicitudMailDto GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC(SolicitudDto dto)
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                EnvioExamenMedicoSolicitudMailDto resultDto = null;

                SqlCommand comando = GetNewCommand(SP_GET_EXAMEN_SOLICITUD_MAIL);

                comando.CommandType = CommandType.StoredProcedure;

                // Year and folio select one request, and the folio is bound as Int.
                comando.Parameters.Add(NewInputParameter("@p_Anio", SqlDbType.Int, dto.siAnio));
                comando.Parameters.Add(NewInputParameter("@p_Folio", SqlDbType.Int, dto.dcFolio));

                // Only the procedure name is logged; the year and folio values are not part of the
                // call text.
                cadenaEjecucion = SP_GET_EXAMEN_SOLICITUD_MAIL;

                int indiceRegistro = 0;

                SqlDataReader reader = comando.ExecuteReader();

                // One result object is created before reading and filled on each row. As in
                // GET_FECHA_INICIO_ACTIVIDADES, it is returned only when exactly one row was read;
                // otherwise null is returned.
                resultDto = new EnvioExamenMedicoSolicitudMailDto();
                while (reader.Read())
                {
                    int indice = 0;

                    // Column order is the contract. Request fields come first, then unit, child,
                    // insured person and company fields, and finally four place names. The nested
                    // UnidadDto, Nino, Asegurado and Empresa objects are written through directly,
                    // so they must exist once the result DTO is constructed.
                    resultDto.siAnio = DBNullToNotNull.GetInt16(reader, indice++);
                    resultDto.sFolioInternet = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.sCURPNino = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.dcFolio = DBNullToNotNull.GetDecimal(reader, indice++);
                    resultDto.dFechaEmision = DBNullToNotNull.GetDateTime(reader, indice++);
                    resultDto.dFechaProbableInscripcion = DBNullToNotNull.GetDateTime(reader, indice++);
                    resultDto.dFechaOrientacionInicial = DBNullToNotNull.GetDateTime(reader, indice++);
                    resultDto.sObservaciones = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.iCveEstatus = DBNullToNotNull.GetInt16(reader, indice++);
                    resultDto.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, indice++);
                    resultDto.dFechaTramite = DBNullToNotNull.GetDateTime(reader, indice++);
                    resultDto.bEnviar = DBNullToNotNull.GetBool(reader, indice++);
                    resultDto.iIdInternet = DBNullToNotNull.GetInt(reader, indice++);
                    // A value of -1 read for iIdInternet is turned into null, so callers see no
                    // internet id instead of -1. Priority gets the same treatment two fields
                    // later, and iRedictaminacion does not.
                    if (resultDto.iIdInternet == -1) resultDto.iIdInternet = null;
                    resultDto.iRedictaminacion = DBNullToNotNull.GetInt(reader, indice++);
                    resultDto.iPrioridad = DBNullToNotNull.GetInt(reader, indice++);
                    if (resultDto.iPrioridad == -1) resultDto.iPrioridad = null;
                    resultDto.dFechaCancelacion = DBNullToNotNull.GetDateTime(reader, indice++);
                    resultDto.iIdMedioCancelacion = DBNullToNotNull.GetInt16(reader, indice++);
                    resultDto.iIdMotivoCancelacion = DBNullToNotNull.GetInt16(reader, indice++);
                    resultDto.iCveEstatusAlCancelar = DBNullToNotNull.GetInt16(reader, indice++);
                    resultDto.sNombreMotivoCancelacion = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.sNombreMedioGenerado = DBNullToNotNull.GetString(reader, indice++);
                    // The due date is computed from the tramite date with
                    // CommonUtils.sumaDiasLaborales and 7, and it consumes no column, so indice
                    // does not move. dFechaTramite must have a value here, because Nullable.Value
                    // throws InvalidOperationException when it is null.
                    resultDto.dFechaVencimiento = CommonUtils.sumaDiasLaborales(7, resultDto.dFechaTramite.Value);

                    // Six unit columns fill the nested UnidadDto: phone, extension, sCvePrei,
                    // sDirectora, name and email.
                    resultDto.UnidadDto.sTelefono = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.UnidadDto.sExtension = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.UnidadDto.sCvePrei = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.UnidadDto.sDirectora = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.UnidadDto.sNombre = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.UnidadDto.sCorreoElectronico = DBNullToNotNull.GetString(reader, indice++);

                    // Ten child columns: surnames, name, birth date, gender, CURP, inscription
                    // date, NSS, status and modification number.
                    resultDto.Nino.sApellidoPaterno = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Nino.sApellidoMaterno = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Nino.sNombre = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Nino.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, indice++);
                    resultDto.Nino.sGenero = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Nino.sCURPNino = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Nino.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, indice++);
                    resultDto.Nino.sNSS = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Nino.siCveEstatus = DBNullToNotNull.GetInt16(reader, indice++);
                    resultDto.Nino.iNumeroModificacion = DBNullToNotNull.GetInt(reader, indice++);

                    // Insured person block. The maternal surname is read before the paternal one,
                    // the reverse of the child block, so the procedure must return them in that
                    // order.
                    resultDto.Asegurado.sApellidoMaterno = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sApellidoPaterno = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sNombre = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sCalle = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sNumeroExterior = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sNumeroInterior = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sColonia = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sCodigoPostal = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sTelefono = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sCorreoElectronico = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sCURP = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sNSS = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sGenero = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(reader, indice++);
                    resultDto.Asegurado.bPuedeDarBaja = DBNullToNotNull.GetBool(reader, indice++);
                    resultDto.Asegurado.sAdscripcion = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sCveEstadoCivil = DBNullToNotNull.GetString(reader, indice++);
                    // Two auxiliary keys are stored on the result object itself and sit between
                    // the insured person's marital status and delegation columns. They must stay
                    // at this position in the result set.
                    resultDto.sCveUnidadMedicaAux = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.sCveParentescoAux = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sCveDelegacion = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.siCveEstatus = DBNullToNotNull.GetSmallInt(reader, indice++);
                    resultDto.Asegurado.siCveMovimiento = DBNullToNotNull.GetSmallInt(reader, indice++);
                    resultDto.Asegurado.siCveMunicipio = DBNullToNotNull.GetSmallInt(reader, indice++);
                    resultDto.Asegurado.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(reader, indice++);
                    resultDto.Asegurado.bBecario = DBNullToNotNull.GetBool(reader, indice++);
                    resultDto.Asegurado.sCveParentesco = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Asegurado.sCveUnidadMedica = DBNullToNotNull.GetString(reader, indice++);

                    // Twelve company columns, from business name through matricula, fill the
                    // nested Empresa object.
                    resultDto.Empresa.sRazonSocial = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Empresa.sRegistroPatronal = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Empresa.sCalle = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Empresa.sNumeroExterior = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Empresa.sNumeroInterior = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Empresa.sColonia = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Empresa.sCodigoPostal = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Empresa.sHorarioTrabajoInicio = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Empresa.sHorarioTrabajoFin = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Empresa.sTelefono = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Empresa.sExts = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.Empresa.sMatricula = DBNullToNotNull.GetString(reader, indice++);

                    // The last four columns are city and state names for the insured person and
                    // the company, stored directly on the result object.
                    resultDto.sCiudadAsegurado = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.sCiudadEmpresa = DBNullToNotNull.GetString(reader, indice++);                    
                    resultDto.sEntidadFederativaAsegurado = DBNullToNotNull.GetString(reader, indice++);
                    resultDto.sEntidadFederativaEmpresa = DBNullToNotNull.GetString(reader, indice++);

                    ++indiceRegistro;
                }

                reader.Close();

                if (indiceRegistro == 1)
                    return resultDto;

                resultDto = null;

                return resultDto;
            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }

        /// <summary>
        /// Metodo que retorna el reporte de solicitudes canceladas entre dos fechas
        /// </summary>
        /// <param name="dFechaInicio"></param>
        /// <param name="dFechaFin"></param>
        /// <returns></returns>
        public List<SolicitudExtendedDto> SEARCH_REPORTE_SOLICITUDES_CANCELADAS(DateTime dFechaInicio, DateTime dFechaFin)
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SqlCommand comando = GetNewCommand(SP_SEARCH_REPORTE_SOLICITUDES_CANCELADAS);

                comando.CommandType = CommandType.StoredProcedure;

                // Both bounds are converted to short date strings, so any time of day on the
                // inputs is dropped before binding. Whether the end day is included in full is
                // decided by the procedure.
                comando.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dFechaInicio.ToShortDateString()));
                comando.Parameters.Add(NewInputParameter("@p_dFechaFin", SqlDbType.DateTime, dFechaFin.ToShortDateString()));
                
                cadenaEjecucion = SP_SEARCH_REPORTE_SOLICITUDES_CANCELADAS + " @p_dFechaInicio = " + dFechaInicio.ToShortDateString() + ", @p_dFechaFin = " + dFechaFin.ToShortDateString();

                SqlDataReader reader = comando.ExecuteReader();

                List<SolicitudExtendedDto> dtos = new List<SolicitudExtendedDto>();

                while (reader.Read())
                {
                    SolicitudExtendedDto dto;
                    int indice = 0;
                    dto = new SolicitudExtendedDto();

                    // Fifteen columns are mapped in order, from unit name through room
                    // description, into a new DTO per row.
                    dto.sNombreUnidad = DBNullToNotNull.GetString(reader, indice++);
                    dto.sNombreDelegacion = DBNullToNotNull.GetString(reader, indice++);
                    dto.sNombreLocalidad = DBNullToNotNull.GetString(reader, indice++);
                    dto.sFolioInternet = DBNullToNotNull.GetString(reader, indice++);
                    dto.sFolioIxdeVio = DBNullToNotNull.GetString(reader, indice++);
                    dto.dFechaEmision = DBNullToNotNull.GetDateTime(reader, indice++);
                    dto.dFechaCancelacion = DBNullToNotNull.GetDateTime(reader, indice++);
                    dto.sNombreMedioCancelacion = DBNullToNotNull.GetString(reader, indice++);
                    dto.sNombreEstatusAlCancelar = DBNullToNotNull.GetString(reader, indice++);
                    dto.sCURPNino = DBNullToNotNull.GetString(reader, indice++);
                    dto.sNombre = DBNullToNotNull.GetString(reader, indice++);
                    dto.sNSS = DBNullToNotNull.GetString(reader, indice++);
                    dto.sNombreAsegurado = DBNullToNotNull.GetString(reader, indice++);
                    dto.sNombreMotivoCancelacion = DBNullToNotNull.GetString(reader, indice++);
                    dto.sDescripcionSala = DBNullToNotNull.GetString(reader, indice++);

                    // sNombreMedioGenerado is derived rather than read. An internet folio equal to
                    // the empty string gives "Cliente", and any other value, null included, gives
                    // "STIGI".
                    if (dto.sFolioInternet == "")
                    {
                        dto.sNombreMedioGenerado = "Cliente";
                    }
                    else
                    {
                        dto.sNombreMedioGenerado = "STIGI";
                    }

                    dtos.Add(dto);
                }

                reader.Close();

                return dtos;
            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_REPORTE_SOLICITUDES_CANCELADAS : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }

        }

        /// <summary>
        /// Busca una lista de solicitudes para ser tramitadas o que estan pendientes pr insertar.
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public List<SolicitudExtendedDto> SEARCH_SOLICITUD_POR_ESTATUS(SolicitudExtendedDto dto)
        {
            String cadenaEjecucion = String.Empty;
            try
            {
                SqlCommand comando = GetNewCommand(SP_SEARCH_SOLICITUD_POR_ESTATUS);

                comando.CommandType = CommandType.StoredProcedure;

                // The status is bound as TinyInt, as in SEARCH_SOLICITUD_INS_TRAM_PEN.
                comando.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.TinyInt, dto.iCveEstatus));

                cadenaEjecucion = SP_SEARCH_SOLICITUD_POR_ESTATUS + " @p_iCveEstatus = " + (dto.iCveEstatus == null ? "null" : dto.iCveEstatus.ToString());

                SqlDataReader reader = comando.ExecuteReader();

                List<SolicitudExtendedDto> dtos = new List<SolicitudExtendedDto>();

                while (reader.Read())
                {
                    int indice = 0;
                    dto = new SolicitudExtendedDto();
                    // The first nine columns match SEARCH_SOLICITUD_INS_TRAM_PEN. This procedure
                    // adds year, decimal folio, probable inscription date, insured name, phone and
                    // email, and room number.
                    dto.sFolio = DBNullToNotNull.GetString(reader, indice++);
                    dto.dFechaEmision = DBNullToNotNull.GetDateTime(reader, indice++);
                    dto.sNombre = DBNullToNotNull.GetString(reader, indice++);
                    dto.sCURPNino = DBNullToNotNull.GetString(reader, indice++);
                    dto.sObservaciones = DBNullToNotNull.GetString(reader, indice++);
                    dto.sFolioInternet = DBNullToNotNull.GetString(reader, indice++);
                    dto.dFechaTramite = DBNullToNotNull.GetDateTime(reader, indice++);
                    dto.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, indice++);
                    dto.sDescripcionSala = DBNullToNotNull.GetString(reader, indice++);
                    dto.siAnio = DBNullToNotNull.GetInt16(reader, indice++);
                    dto.dcFolio = DBNullToNotNull.GetDecimal(reader, indice++);
                    dto.dFechaProbableInscripcion = DBNullToNotNull.GetDateTime(reader, indice++);
                    // The due date is derived only when a tramite date exists; without one,
                    // dFechaVencimiento keeps whatever a new DTO starts with. The calculation
                    // consumes no column, so the next read is still the insured name.
                    if (dto.dFechaTramite.HasValue) dto.dFechaVencimiento = CommonUtils.sumaDiasLaborales(7, dto.dFechaTramite.Value);
                    dto.sNombreAsegurado = DBNullToNotNull.GetString(reader, indice++);
                    dto.sTelefonoAsegurado = DBNullToNotNull.GetString(reader, indice++);
                    dto.sCorreoElectronicoAsegurado = DBNullToNotNull.GetString(reader, indice++);
                    dto.iCveNumeroSala = DBNullToNotNull.GetInt16(reader, indice++);
                    dtos.Add(dto);
                }

                reader.Close();

                return dtos;
            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_POR_ESTATUS : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }

        /// <summary>
        /// Busca solicitudes Pendientes a sincronizar (Proceso actualizacion en Cliente Lite)
        /// </summary>
        /// <returns></returns>
        public List<SolicitudDto> SEARCH_SOLICITUD_SYNC()
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SqlCommand comando = GetNewCommand(SP_SEARCH_SOLICITUD_SYNC);

                comando.CommandType = CommandType.StoredProcedure;

                // No parameters are sent, so the procedure alone chooses which rows are returned.
                cadenaEjecucion = SP_SEARCH_SOLICITUD_SYNC;

                SqlDataReader reader = comando.ExecuteReader();

                List<SolicitudDto> dtos = new List<SolicitudDto>();

                while (reader.Read())
                {
                    SolicitudDto dto;
                    int indice = 0;
                    // A SolicitudExtendedDto is created but held through a SolicitudDto variable
                    // and list. Only base-type members are filled, and callers see the base type.
                    dto = new SolicitudExtendedDto();

                    // Tabla Solicitud Matriz
                    dto.siAnio = DBNullToNotNull.GetSmallInt(reader, indice++);
                    dto.dcFolio = DBNullToNotNull.GetDecimal(reader, indice++);
                    dto.sCURPNino = DBNullToNotNull.GetString(reader, indice++);
                    dto.dFechaEmision = DBNullToNotNull.GetDateTime(reader, indice++);
                    dto.dFechaProbableInscripcion = DBNullToNotNull.GetDateTime(reader, indice++);
                    dto.dFechaOrientacionInicial = DBNullToNotNull.GetDateTime(reader, indice++);
                    dto.sObservaciones = DBNullToNotNull.GetString(reader, indice++);
                    dto.iCveEstatus = DBNullToNotNull.GetInt16(reader, indice++);
                    dto.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, indice++);
                    dto.dFechaTramite = DBNullToNotNull.GetDateTime(reader, indice++);
                    dto.bEnviar = DBNullToNotNull.GetBool(reader, indice++);
                    dto.sFolioInternet = DBNullToNotNull.GetString(reader, indice++);
                    dto.iIdInternet = DBNullToNotNull.GetInt(reader, indice++);
                    // A value of -1 read for iIdInternet becomes null, as in
                    // GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC.
                    if (dto.iIdInternet == -1) dto.iIdInternet = null;
                    dto.iRedictaminacion = DBNullToNotNull.GetInt(reader, indice++);
                    dto.iPrioridad = DBNullToNotNull.GetInt(reader, indice++);
                    dto.dFechaCancelacion = DBNullToNotNull.GetDateTime(reader, indice++);
                    dto.iIdMedioCancelacion = DBNullToNotNull.GetInt16(reader, indice++);
                    dto.iIdMotivoCancelacion = DBNullToNotNull.GetInt16(reader, indice++);
                    dto.iCveEstatusAlCancelar = DBNullToNotNull.GetInt16(reader, indice++);
                    // The priority check runs after the cancellation fields are read. Its position
                    // does not matter, because it only touches the value already stored.
                    if (dto.iPrioridad == -1) dto.iPrioridad = null;

                    dtos.Add(dto);
                }

                reader.Close();

                return dtos;
            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_SYNC : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                // Unlike most methods here, the SqlException is replaced by a plain Exception
                // whose message repeats the log line. A caller catching only SqlException will not
                // catch it.
                throw new Exception("SolicitudDao - SEARCH_SOLICITUD_SYNC : " + cadenaEjecucion + " | Error: " + sqlE.Message);
            }
        }

        /// <summary>
        /// Actualiza las solicitudes para indicar que estas ya fueron sincronizadas en las
        /// matrices de inscripciones (Proceso Cliente Lite)
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Boolean UPDATE_SOLICITUD_SYNC(SolicitudDto dto)
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SqlCommand comando = GetNewCommand(SP_UPDATE_SOLICITUD_SYNC);

                comando.CommandType = CommandType.StoredProcedure;

                // Parameter names here lack the p_ prefix used elsewhere, so they must match
                // usp_UpdateSyncSolicitudes as named. The key is the siAnio and dcFolio pair that
                // SEARCH_SOLICITUD_SYNC returns per row.
                comando.Parameters.Add(NewInputParameter("@pAnio", SqlDbType.SmallInt, dto.siAnio));
                comando.Parameters.Add(NewInputParameter("@pFolio", SqlDbType.Int, dto.dcFolio));

                cadenaEjecucion = SP_UPDATE_SOLICITUD_SYNC + " @pAnio = " + (dto.siAnio == null ? "null" : dto.siAnio.ToString()) + ", @pFolio = " + (dto.dcFolio == null ? "null" : dto.dcFolio.ToString());

                Boolean respuesta = false;

                // The row count is not checked, so true is returned even if the pair matched
                // nothing.
                int filasAlteradas = comando.ExecuteNonQuery();

                respuesta = true;

                return respuesta;

            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - UPDATE_SOLICITUD_SYNC : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                // Wrapped in a plain Exception, as in SEARCH_SOLICITUD_SYNC, so callers see
                // Exception rather than SqlException.
                throw new Exception("SolicitudDao - UPDATE_SOLICITUD_SYNC : " + cadenaEjecucion + " | Error: " + sqlE.Message);
            }
        }

        /// <summary>
        /// Valida si existe un id de solicitud del internet en el sistema
        /// </summary>
        /// <param name="SolDto">Dto de la solicitud a validar</param>
        /// <returns>True si ya existe</returns>
        public Boolean SEARCH_SOLICITUD_INTERNETEXIST(SolicitudDto SolDto)
        {

            String cadenaEjecucion = String.Empty;

            try
            {

                SqlCommand comando = GetNewCommand(SP_SEARCH_SOLICITUD_INTERNETEXIST);

                comando.CommandType = CommandType.StoredProcedure;

                // The internet id is the only input, bound as Int; a null id is still bound.
                comando.Parameters.Add(NewInputParameter("@p_iIdInternet", SqlDbType.Int, SolDto.iIdInternet));

                cadenaEjecucion = SP_SEARCH_SOLICITUD_INTERNETEXIST + " @p_iIdInternet = " + (SolDto.iIdInternet == null ? "null" : SolDto.iIdInternet.ToString());

                // The scalar is converted with Convert.ToInt16 and compared to zero. A result of 3
                // returns true and 0 returns false. A null scalar, as when no row is selected,
                // converts to 0 and returns false.
                if (Convert.ToInt16(comando.ExecuteScalar()) > 0)
                {
                    //YA EXISTE
                    return true;
                }
                else
                {
                    //NO EXISTE
                    return false;
                }
                

            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - SP_SEARCH_SOLICITUD_INTERNETEXIST : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }

        /// <summary>
        /// Valida si existe un id de solicitud del internet en el sistema
        /// </summary>
        /// <param name="SolDto">Dto de la solicitud a validar</param>
        /// <returns>True si ya existe</returns>
        public Boolean SEARCH_SOLICITUD_CANCELADA(SolicitudDto SolDto)
        {

            String cadenaEjecucion = String.Empty;

            try
            {

                SqlCommand comando = GetNewCommand(SP_SEARCH_SOLICITUD_CANCELADA);

                comando.CommandType = CommandType.StoredProcedure;

                // Same shape as SEARCH_SOLICITUD_INTERNETEXIST. The two methods differ only in the
                // procedure called and the log tag.
                comando.Parameters.Add(NewInputParameter("@p_iIdInternet", SqlDbType.Int, SolDto.iIdInternet));

                cadenaEjecucion = SP_SEARCH_SOLICITUD_CANCELADA + " @p_iIdInternet = " + (SolDto.iIdInternet == null ? "null" : SolDto.iIdInternet.ToString());

                // Same rule: any count above zero returns true, and zero or a null scalar returns
                // false.
                if (Convert.ToInt16(comando.ExecuteScalar()) > 0)
                {
                    //YA EXISTE
                    return true;
                }
                else
                {
                    //NO EXISTE
                    return false;
                }


            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - SP_SEARCH_SOLICITUD_CANCELADA : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }

        /// <summary>
        /// Takes no parameters, so which rows change is decided by the procedure. The rows it
        /// selects are read with ExecuteReader and mapped to CURP, observations, year and folio, in
        /// that column order.
        /// </summary>
        public List<SolicitudDto> UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO()
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SqlCommand comando = GetNewCommand(SP_UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO);

                comando.CommandType = CommandType.StoredProcedure;

                cadenaEjecucion = SP_UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO;

                SqlDataReader reader = comando.ExecuteReader();

                List<SolicitudDto> dtos = new List<SolicitudDto>();

                while (reader.Read())
                {
                    SolicitudDto dto;
                    int indice = 0;
                    // Instances are SolicitudExtendedDto stored as SolicitudDto, so only the four
                    // base fields read below are set.
                    dto = new SolicitudExtendedDto();

                    dto.sCURPNino = DBNullToNotNull.GetString(reader, indice++);
                    dto.sObservaciones = DBNullToNotNull.GetString(reader, indice++);
                    dto.siAnio = DBNullToNotNull.GetSmallInt(reader, indice++);
                    dto.dcFolio = DBNullToNotNull.GetDecimal(reader, indice++);


                    dtos.Add(dto);
                }

                // Closing the reader before returning lets the caller run further commands, such
                // as per-row updates, on the same connection.
                reader.Close();

                return dtos;
            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                // Wrapped in a plain Exception carrying the logged text, so callers must catch
                // Exception rather than SqlException.
                throw new Exception("SolicitudDao - UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO : " + cadenaEjecucion + " | Error: " + sqlE.Message);
            }
        }

        /// <summary>
        /// Actualiza el estatus de una solicitud por la curp del nene.
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public Boolean UPDATE_ESTATUS_SOLICITUD_NINO(SolicitudDto dto)
        {
            String cadenaEjecucion = String.Empty;

            try
            {
                SqlCommand comando = GetNewCommand(SP_UPDATE_ESTATUS_SOLICITUD_NINO);

                comando.CommandType = CommandType.StoredProcedure;

                // Unlike UPDATE_ESTATUS_SOLICITUD, this also sends year, internet folio,
                // cancellation date and tramite date. The procedure therefore receives more than
                // the CURP, and the dates go in with their time part.
                comando.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.Int, dto.iCveEstatus));
                comando.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                comando.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.siAnio));
                comando.Parameters.Add(NewInputParameter("@p_cFolioInternet", SqlDbType.VarChar, dto.sFolioInternet));
                comando.Parameters.Add(NewInputParameter("@p_dFechaCancelacion", SqlDbType.DateTime, dto.dFechaCancelacion));
                comando.Parameters.Add(NewInputParameter("@p_dFechaTramite", SqlDbType.DateTime, dto.dFechaTramite));

                cadenaEjecucion = SP_UPDATE_ESTATUS_SOLICITUD_NINO + " @p_cCveEstatus = " + (dto.iCveEstatus == null ? "null" : dto.iCveEstatus.ToString()) + ", @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + "@p_iAnio = " + (dto.siAnio.ToString()) + "@p_cFolioInternet = " + (dto.sFolioInternet == null ? "null" : dto.sFolioInternet) + "@p_dFechaCancelacion = " + (dto.dFechaCancelacion.ToString());

                Boolean respuesta = false;

                // The row count is stored but not compared. True is returned whenever the
                // procedure completes, and a SqlException is logged and rethrown unchanged.
                int filasAlteradas = comando.ExecuteNonQuery();

                respuesta = true;

                return respuesta;

            }
            catch (SqlException sqlE)
            {
                CommonLogger.EscribeLog("SolicitudDao - UPDATE_ESTATUS_SOLICITUD_NINO : " + cadenaEjecucion + " | Error: " + sqlE.Message);
                throw sqlE;
            }
        }

    }
}
