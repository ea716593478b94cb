/*
 * Reads and writes child enrolment requests (solicitudes) through stored procedures, with one
 * public method per procedure call. Each method gets a command from the inherited GetNewCommand,
 * binds its inputs with NewInputParameter, and builds sQuery, a readable text of the call that is
 * used only in the error log. It then runs the command and maps each row to a DTO, either by
 * ordinal position through the DBNullToNotNull helpers or by column name through Convert. All
 * commands share the connection and transaction handed to the constructor. For that reason every
 * method closes its reader before it returns normally, and most methods log a SqlException and
 * rethrow it.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Dao.Inscripcion
{
    /// <summary>
    /// The class keeps no fields of its own. Every call runs on the connection and transaction that
    /// AbstractDao received from the constructor. Nothing in this class commits or rolls back that
    /// transaction, so whoever created the transaction decides whether the writes made here are
    /// kept. Since all methods share one connection, a reader left open by one call would block the
    /// next command unless the connection allows multiple active result sets.
    /// </summary>
    public class SolicitudDao : AbstractDao
    {
        /// <summary>
        /// Procedure names passed to GetNewCommand. A method is tied to its procedure only through
        /// these constants, so renaming a procedure in the database means changing the matching
        /// constant here. Some constants are used by more than one method.
        /// </summary>
        private const string SP_SEARCH_SOLICITUD_NINOS = "usp_ReadSolicitud";
        private const string SP_SEARCH_SOLICITUD_INS_TRAM_PEN = "usp_ReadSolicitudInsTramPen";
        private const string SP_SEARCH_SOLICITUD_BY_GROUP = "usp_ReadSolicitudByGrupo";
        /// <summary>
        /// Two methods use this procedure. UPDATE_SOLICITUD sends the full set of request fields.
        /// UPDATE_SOLICITUD_TRAMITE_PRIORIZADA sends only status, year, folio and tramite date, so
        /// the procedure must accept the omitted parameters.
        /// </summary>
        private const string SP_UPDATE_SOLICITUD = "usp_UpdateSolicitud";
        private const string SP_SEARCH_SOLICITUD_PENDIENTE = "usp_ReadSolicitudObtiene";
        private const string SP_COUNT_NOT_ESTATUS_CURSO = "usp_ReadsolicitudEstBaja";
        private const string SP_INSERT_SOLICITUD = "usp_CreateSolicitud";
        private const string SP_SEARCH_SOLICITUD_PENDIENTE_MENOR_FECHA = "usp_ReadSolicitudPenMenorFecha";
        private const string SP_DELETE_SOLICITUD = "usp_DeleteSolicitud";
        private const string SP_UPDATE_ESTATUS_SOLICITUD = "usp_UpdateSolicitudCurp";
        private const string SP_GET_FECHA_INICIO_ACTIVIDADES = "usp_ReadSolicitudFechaMin";
        private const string SP_CREATE_OID = "usp_ReadSolicitudOIDFolio";
        private const string SP_SEARCH_SOLICITUD_SYNC = "usp_ReadSyncSolicitudes";
        private const string SP_UPDATE_SOLICITUD_SYNC = "usp_UpdateSyncSolicitudes";
        private const string SP_SEARCH_SOLICITUD_INTERNETEXIST = "usp_ReadSolicitudInternetExist";
        private const string SP_UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO = "usp_UpdSolicitudesVencidasenTram";
        private const string SP_SEARCH_SOLICITUD_CANCELADA = "usp_ReadSolicitudInternetExistCancelada";
        private const string SP_SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA = "usp_ReadSolicitudesPriorizadasPorSala";
        private const string SP_SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA_ESPECIAL = "usp_ReadSolicitudesPriorizadasPorSalaEspecial";
        private const string SP_GET_EXAMEN_SOLICITUD_MAIL = "usp_ReadInscripcionSolicitudReporte";
        private const string SP_UPDATE_ESTATUS_SOLICITUD_NINO = "usp_UpdateEstatusSolicitud";
        private const string SP_READ_OBTIENE_SOLICITUD_NINO = "usp_ReadSolicitudNino";
        private const string SP_GET_CALCULA_SALA_NINO = "usp_ReadCalculaSala";
        private const string SP_SEARCH_REPORTE_SOLICITUDES_CANCELADAS = "usp_ReadSolicitudesCanceladasPorFecha";
        private const string SP_SEARCH_SOLICITUD_POR_ESTATUS = "usp_ReadSolicitudPorEstatus";
        private const string SP_SEARCH_SOLICITUDES_CAMBIO_TIPO_TUTOR = "usp_ReadSolicitudesCambioTipoTutor";
        private const string SP_SEARCH_SOLICITUD_CAMBIO_TIPO_TUTOR = "usp_ReadSolicitudCambioTipoTutor";
        private const string SP_SEARCH_ALARMA_PROXIMOS_A_CUMPLIR_CUATRO = "usp_SearchAlarmaProximosACumplirCuatro";
        /// <summary>
        /// Two methods run this procedure: SEARCH_ALARMA_PROXIMOS_A_CUMPLIR_CUATRO and
        /// SEARCH_SOLICITUDES_CANDIDATOS_CONTINUIDAD_SERVICIO. They differ only in which named
        /// columns they read from its rows, so each column either method reads must exist in this
        /// procedure's result.
        /// </summary>
        private const string SP_SEARCH_SOLICITUDES_CANDIDATOS_CONTINUIDAD_SERVICIO = "usp_ReadNinosCandidatosContinuidadServicio";
        private const string SP_SEARCH_SOLICITUD_POR_CURP = "usp_ReadSolicitudPorCURP";
        private const string SP_UPDATE_SOLICITUD_FECHA_EXAMEN_NO_REQUISITADO = "usp_UpdateSolicitudFechaExamenNoRequisitado";


        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="sqlConnection"></param>
        /// <param name="sqlTransaction"></param>
        public SolicitudDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction) { }


        /// <summary>
        /// Metodo para crear el Oid.
        /// </summary>
        /// <param name="dto"></param>
        public string CREATE_OID(SolicitudDto dto)
        {
            // This method has no try/catch, unlike the other methods. A SqlException therefore
            // reaches the caller without being logged. The year is bound as an Int parameter from
            // the nullable siAnio, and the procedure's scalar result becomes the returned string.
            string sQuery = "";
            SqlCommand cmd = GetNewCommand(SP_CREATE_OID);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.siAnio));

            sQuery = SP_CREATE_OID + " @p_iAnio = " + (null == dto.siAnio ? "null" : dto.siAnio.ToString());

            string resultado = "";

            // ExecuteScalar returns the first column of the first row. If the procedure returns no
            // row, ExecuteScalar yields null and calling ToString on it throws
            // NullReferenceException. So the procedure must always return at least one row for
            // this call to succeed.
            resultado = cmd.ExecuteScalar().ToString();

            return resultado;
        }


        /// <summary>
        /// Metodo para buscar las solicitudes de los ninos.
        /// </summary>
        /// <param name="dto"></param>
        public List<SolicitudExtendedDto> SEARCH_SOLICITUD_NINOS(SolicitudExtendedDto dto)
        {
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_SOLICITUD_NINOS);
                cmd.CommandType = CommandType.StoredProcedure;

                // Two status keys narrow the search, alongside the name parts and the child's
                // CURP. Each nullable field goes to NewInputParameter unchanged, so a null filter
                // reaches the procedure as a null argument, and the procedure decides whether null
                // means "any".
                cmd.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.Int, dto.iCveEstatus));
                cmd.Parameters.Add(NewInputParameter("@p_iCveEstatus_2", SqlDbType.Int, dto.iCveEstatus2));
                cmd.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                cmd.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                cmd.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                // The log text lists each argument as name = value, with null written as the word
                // null. String values are not quoted. The text is never executed and serves only
                // to show the call in the error log.
                sQuery = SP_SEARCH_SOLICITUD_NINOS + " @p_iCveEstatus = " + (null == dto.iCveEstatus ? "null" : dto.iCveEstatus.ToString()) +
                                                   ", @p_iCveEstatus_2 = " + (null == dto.iCveEstatus2 ? "null" : dto.iCveEstatus2.ToString()) +
                                                   ", @p_cApellidoPaterno = " + (null == dto.sApellidoPaterno ? "null" : dto.sApellidoPaterno.ToString()) +
                                                   ", @p_cApellidoMaterno = " + (null == dto.sApellidoMaterno ? "null" : dto.sApellidoMaterno) +
                                                   ", @p_cNombre = " + (null == dto.sNombre ? "null" : dto.sNombre) +
                                                   ", @p_cCURPNino = " + (null == dto.sCURPNino ? "null" : dto.sCURPNino);

                SqlDataReader reader = cmd.ExecuteReader();

                List<SolicitudExtendedDto> list = new List<SolicitudExtendedDto>();
                SolicitudExtendedDto exdto;

                while (reader.Read())
                {
                    // Resetting index for each row keeps the ordinal reads aligned with the
                    // columns. The procedure's first six columns must come in this order: folio,
                    // CURP, paternal surname, maternal surname, name, tutor type. Inserting a
                    // column ahead of them in the procedure would shift every value that follows.
                    int index = 0;

                    exdto = new SolicitudExtendedDto();
                    exdto.sFolio = DBNullToNotNull.GetString(reader, index++);
                    exdto.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    exdto.sApellidoPaterno = DBNullToNotNull.GetString(reader, index++);
                    exdto.sApellidoMaterno = DBNullToNotNull.GetString(reader, index++);
                    exdto.sNombre = DBNullToNotNull.GetString(reader, index++);
                    exdto.sTipoTutor = DBNullToNotNull.GetString(reader, index++);
                    // These two columns are read by name, so they do not advance index and can sit
                    // anywhere in the row. Continuity keeps three states: a DBNull value stays
                    // null. Disability has only two: a DBNull value becomes false.
                    exdto.bContinuidad = System.DBNull.Value.Equals(reader["bContinuidad"]) ? (bool?)null : System.Convert.ToBoolean(reader["bContinuidad"]);
                    exdto.bDiscapacidad = System.DBNull.Value.Equals(reader["bDiscapacidad"]) ? false : System.Convert.ToBoolean(reader["bDiscapacidad"]);
                    list.Add(exdto);
                }

                // The reader is closed before returning so the shared connection is free for the
                // next command. Only a SqlException is caught below. An InvalidCastException
                // raised while mapping a row passes through without being logged.
                reader.Close();

                return list;
            }
            catch (SqlException ex)
            {
                // The log line joins the class and method name, the call text and the SQL error
                // message. The same exception is then rethrown to the caller.
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_NINOS : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Obtiene los registros del estatus indicado.
        /// </summary>
        /// <param name="dto"></param>
        public List<SolicitudExtendedDto> SEARCH_SOLICITUD_INS_TRAM_PEN(SolicitudExtendedDto dto)
        {
            // Filters by a single status key, bound as TinyInt. A status value outside 0–255
            // cannot be carried by that parameter type. Each row maps ten ordinal columns into a
            // SolicitudExtendedDto.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_SOLICITUD_INS_TRAM_PEN);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.TinyInt, dto.iCveEstatus));

                sQuery = SP_SEARCH_SOLICITUD_INS_TRAM_PEN + " @p_iCveEstatus = " + (null == dto.iCveEstatus ? "null" : dto.iCveEstatus.ToString());

                SqlDataReader reader = cmd.ExecuteReader();

                List<SolicitudExtendedDto> list = new List<SolicitudExtendedDto>();
                SolicitudExtendedDto exdto;

                while (reader.Read())
                {
                    int index = 0;

                    exdto = new SolicitudExtendedDto();
                    // Column order expected from the procedure: folio text, emission date, name,
                    // CURP, observations, internet folio, tramite date, enrolment date, room
                    // description, tutor type. The same layout, followed by further columns, is
                    // read in SEARCH_SOLICITUD_POR_ESTATUS.
                    exdto.sFolio = DBNullToNotNull.GetString(reader, index++);
                    exdto.dFechaEmision = DBNullToNotNull.GetDateTime(reader, index++);
                    exdto.sNombre = DBNullToNotNull.GetString(reader, index++);
                    exdto.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    exdto.sObservaciones = DBNullToNotNull.GetString(reader, index++);
                    exdto.sFolioInternet = DBNullToNotNull.GetString(reader, index++);
                    exdto.dFechaTramite = DBNullToNotNull.GetDateTime(reader, index++);
                    exdto.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, index++);
                    exdto.sDescripcionSala = DBNullToNotNull.GetString(reader, index++);
                    exdto.sTipoTutor = DBNullToNotNull.GetString(reader, index++);
                    list.Add(exdto);
                }

                reader.Close();

                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_INS_TRAM_PEN : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para buscar las solicitudes por Grupo.
        /// </summary>
        /// <param name="dto"></param>
        public List<SolicitudExtendedDto> SEARCH_SOLICITUD_BY_GROUP(SolicitudExtendedDto dto)
        {
            string sQuery = "";
            try
            {

                SqlCommand cmd = GetNewCommand(SP_SEARCH_SOLICITUD_BY_GROUP);
                cmd.CommandType = CommandType.StoredProcedure;

                // All four parameters are declared VarChar. The year and both status keys are
                // numeric values, so the procedure receives them as character data and must
                // convert them back itself.
                cmd.Parameters.Add(NewInputParameter("@p_cAnio", SqlDbType.VarChar, dto.siAnio)); //anio
                cmd.Parameters.Add(NewInputParameter("@p_cFolio", SqlDbType.VarChar, dto.sFolio));//folio
                cmd.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.VarChar, dto.iCveEstatus));//estatus
                cmd.Parameters.Add(NewInputParameter("@p_cCveEstatus_1", SqlDbType.VarChar, dto.iCveEstatus2));//estatus_1

                // There is no space between the comma and the last parameter name in this text.
                // That affects only how the log line reads, not the call.
                sQuery = SP_SEARCH_SOLICITUD_BY_GROUP + " @p_cAnio = " + (null == dto.siAnio ? "null" : dto.siAnio.ToString()) +
                                                      ", @p_cFolio = " + (null == dto.sFolio ? "null" : dto.sFolio) +
                                                      ", @p_cCveEstatus = " + (null == dto.iCveEstatus ? "null" : dto.iCveEstatus.ToString()) +
                                                      ",@p_cCveEstatus_1 = " + (null == dto.iCveEstatus2 ? "null" : dto.iCveEstatus2.ToString());

                SqlDataReader reader = cmd.ExecuteReader();

                List<SolicitudExtendedDto> list = new List<SolicitudExtendedDto>();
                SolicitudExtendedDto exdto;

                while (reader.Read())
                {
                    int index = 0;

                    exdto = new SolicitudExtendedDto();
                    // The first twelve columns are read by position, in this order: year, numeric
                    // folio, CURP, emission, probable enrolment, initial orientation,
                    // observations, status, enrolment date, re-ruling count, tramite date,
                    // internet folio. The three reads after them are by name and do not depend on
                    // index.
                    exdto.siAnio = DBNullToNotNull.GetSmallInt(reader, index++);
                    exdto.dcFolio = DBNullToNotNull.GetDecimal(reader, index++);
                    exdto.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    exdto.dFechaEmision = DBNullToNotNull.GetDateTime(reader, index++);
                    exdto.dFechaProbableInscripcion = DBNullToNotNull.GetDateTime(reader, index++);
                    exdto.dFechaOrientacionInicial = DBNullToNotNull.GetDateTime(reader, index++);
                    exdto.sObservaciones = DBNullToNotNull.GetString(reader, index++);
                    exdto.iCveEstatus = DBNullToNotNull.GetInt16(reader, index++);
                    exdto.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, index++);
                    exdto.iRedictaminacion = DBNullToNotNull.GetInt(reader, index++);
                    exdto.dFechaTramite = DBNullToNotNull.GetDateTime(reader, index++);
                    exdto.sFolioInternet = DBNullToNotNull.GetString(reader, index++);
                    // Disability is converted without a DBNull check.
                    // Convert.ToBoolean(DBNull.Value) throws InvalidCastException, so this column
                    // must never be null in the procedure's result. That exception is not a
                    // SqlException and is not logged here.
                    exdto.bDiscapacidad = System.Convert.ToBoolean(reader["bDiscapacidad"]);
                    // For the disability room key and the exam date, a DBNull value becomes null.
                    // In SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA_ESPECIAL the same room column
                    // goes through Convert.ToString instead.
                    exdto.sCveNumeroSalaDiscapacidad = System.DBNull.Value.Equals(reader["cCveNumeroSalaDiscapacidad"]) ? null : System.Convert.ToString(reader["cCveNumeroSalaDiscapacidad"]);
                    exdto.dFechaExamenNoRequisitado = System.DBNull.Value.Equals(reader["dFechaExamenNoRequisitado"]) ? (System.DateTime?)null : System.Convert.ToDateTime(reader["dFechaExamenNoRequisitado"]);
                    list.Add(exdto);
                }

                reader.Close();

                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_BY_GROUP : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para actualizar la Solicitud.
        /// </summary>
        /// <param name="dto"></param>
        public bool UPDATE_SOLICITUD(SolicitudDto dto)
        {
            // Writes every request field in one call, so the caller must pass a fully populated
            // DTO. Any field left null is sent as null and the procedure stores whatever it
            // receives. The request is identified by year (SmallInt) and folio (Decimal).
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_SOLICITUD);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.TinyInt, dto.iCveEstatus));
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.SmallInt, dto.siAnio));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaEmision", SqlDbType.DateTime, dto.dFechaEmision));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaProbableInscripcion", SqlDbType.DateTime, dto.dFechaProbableInscripcion));
                // When the date has a value, it is turned into text, parsed back, and cut to
                // ToShortDateString. The parameter therefore receives date-only text in the
                // current culture, and the time of day is dropped. For example, a value at 15:30
                // arrives as that day at midnight. The emission and probable-enrolment dates above
                // are sent with their time intact.
                if (dto.dFechaOrientacionInicial == null)
                    cmd.Parameters.Add(NewInputParameter("@p_dFechaOrientacionInicial", SqlDbType.DateTime, dto.dFechaOrientacionInicial));
                else
                    cmd.Parameters.Add(NewInputParameter("@p_dFechaOrientacionInicial", SqlDbType.DateTime, System.DateTime.Parse(dto.dFechaOrientacionInicial.ToString()).ToShortDateString()));
                // The enrolment date is sent date-only in the same way as the orientation date; a
                // null date is passed through as null.
                if (dto.dFechaInscripcion == null)
                    cmd.Parameters.Add(NewInputParameter("@p_dFechaInscripcion", SqlDbType.DateTime, dto.dFechaInscripcion));
                else
                    cmd.Parameters.Add(NewInputParameter("@p_dFechaInscripcion", SqlDbType.DateTime, System.DateTime.Parse(dto.dFechaInscripcion.ToString()).ToShortDateString()));
                // The numeric folio is sent as Decimal together with observations, CURP, re-ruling
                // count and priority. Priority is an Int, and a null priority reaches the
                // procedure as null rather than as a sentinel value.
                cmd.Parameters.Add(NewInputParameter("@p_nFolio", SqlDbType.Decimal, dto.dcFolio));
                cmd.Parameters.Add(NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iRedictaminacion", SqlDbType.Int, dto.iRedictaminacion));
                cmd.Parameters.Add(NewInputParameter("@p_iPrioridad", SqlDbType.Int, dto.iPrioridad));
                // The tramite date is also cut to its short date text before sending. The dates
                // that follow — cancellation, continuity and the exam date — keep their time.
                if (dto.dFechaTramite == null)
                    cmd.Parameters.Add(NewInputParameter("@p_dFechaTramite", SqlDbType.DateTime, dto.dFechaTramite));
                else
                    cmd.Parameters.Add(NewInputParameter("@p_dFechaTramite", SqlDbType.DateTime, System.DateTime.Parse(dto.dFechaTramite.ToString()).ToShortDateString()));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaCancelacion", SqlDbType.DateTime, dto.dFechaCancelacion));
                cmd.Parameters.Add(NewInputParameter("@p_iIdMedioCancelacion", SqlDbType.SmallInt, dto.iIdMedioCancelacion));
                cmd.Parameters.Add(NewInputParameter("@p_iIdMotivoCancelacion", SqlDbType.SmallInt, dto.iIdMotivoCancelacion));
                cmd.Parameters.Add(NewInputParameter("@p_iCveEstatusAlCancelar", SqlDbType.TinyInt, dto.iCveEstatusAlCancelar));
                // The continuity fields tie this request to an earlier one through a reference
                // year (SmallInt) and reference folio (Decimal).
                // UPDATE_SOLICITUD_TRAMITE_PRIORIZADA does not touch them.
                cmd.Parameters.Add(NewInputParameter("@p_bContinuidad", SqlDbType.Bit, dto.bContinuidad));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaContinuidad", SqlDbType.DateTime, dto.dFechaContinuidad));
                cmd.Parameters.Add(NewInputParameter("@p_iAnioReferenciaContinuidad", SqlDbType.SmallInt, dto.siAnioReferenciaContinuidad));
                cmd.Parameters.Add(NewInputParameter("@p_nFolioReferenciaContinuidad", SqlDbType.Decimal, dto.dcFolioReferenciaContinuidad));
                cmd.Parameters.Add(NewInputParameter("@p_bDiscapacidad", SqlDbType.Bit, dto.bDiscapacidad));
                // The disability room key is sent as NVarChar here, while INSERT_SOLICITUD sends
                // it as VarChar.
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSalaDiscapacidad", SqlDbType.NVarChar, dto.sCveNumeroSalaDiscapacidad));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaExamenNoRequisitado", SqlDbType.DateTime, dto.dFechaExamenNoRequisitado));

                // Log text only. Dates appear through ToShortDateString, and disability is written
                // with bool.ToString. The string is not used for the call.
                sQuery = SP_UPDATE_SOLICITUD + " @p_iCveEstatus = " + (null == dto.iCveEstatus ? "null" : dto.iCveEstatus.ToString()) +
                                                 ", @p_iAnio = " + (null == dto.siAnio ? "null" : dto.siAnio.ToString()) +
                                                 ", @p_dFechaEmision = " + (null == dto.dFechaEmision ? "null" : dto.dFechaEmision.Value.ToShortDateString()) +
                                                 ", @p_dFechaProbableInscripcion = " + (null == dto.dFechaProbableInscripcion ? "null" : dto.dFechaProbableInscripcion.Value.ToShortDateString()) +
                                                 ", @p_dFechaOrientacionInicial = " + (null == dto.dFechaOrientacionInicial ? "null" : dto.dFechaOrientacionInicial.Value.ToShortDateString()) +
                                                 ", @p_dFechaInscripcion = " + (null == dto.dFechaInscripcion ? "null" : dto.dFechaInscripcion.Value.ToShortDateString()) +
                                                 ", @p_nFolio = " + (null == dto.dcFolio ? "null" : dto.dcFolio.ToString()) + ", " +
                                                 ", @p_cObservaciones = " + (null == dto.sObservaciones ? "null" : dto.sObservaciones) + ", " +
                                                 ", @p_cCURPNino = " + (null == dto.sCURPNino ? "null" : dto.sCURPNino) +
                                                 ", @p_iRedictaminacion = " + (null == dto.iRedictaminacion ? "null" : dto.iRedictaminacion.ToString()) +
                                                 ", @p_iPrioridad = " + (null == dto.iPrioridad ? "null" : dto.iPrioridad.ToString() +
                                                 ", @p_dFechaCancelacion = " + (null == dto.dFechaCancelacion ? "null" : dto.dFechaCancelacion.Value.ToShortDateString())) +
                                                 ", @p_iIdMedioCancelacion = " + (null == dto.iIdMedioCancelacion ? "null" : dto.iIdMedioCancelacion.ToString()) +
                                                 ", @p_iIdMotivoCancelacion = " + (null == dto.iIdMotivoCancelacion ? "null" : dto.iIdMotivoCancelacion.ToString()) +
                                                 ", @p_iCveEstatusAlCancelar = " + (null == dto.iCveEstatusAlCancelar ? "null" : dto.iCveEstatusAlCancelar.ToString()) +
                                                 ", @p_bContinuidad = " + (null == dto.bContinuidad ? "null" : dto.bContinuidad.ToString()) +
                                                 ", @p_dFechaContinuidad = " + (null == dto.dFechaContinuidad ? "null" : dto.dFechaContinuidad.Value.ToShortDateString()) +
                                                 ", @p_iAnioReferenciaContinuidad = " + (null == dto.siAnioReferenciaContinuidad ? "null" : dto.siAnioReferenciaContinuidad.ToString()) +
                                                 ", @p_nFolioReferenciaContinuidad = " + (null == dto.dcFolioReferenciaContinuidad ? "null" : dto.dcFolioReferenciaContinuidad.ToString()) +
                                                 ", @p_bDiscapacidad = " + (dto.bDiscapacidad) +
                                                 ", @p_cCveNumeroSalaDiscapacidad = " + (null == dto.sCveNumeroSalaDiscapacidad ? "null" : dto.sCveNumeroSalaDiscapacidad) +
                                                 ", @p_dFechaExamenNoRequisitado = " + (null == dto.dFechaExamenNoRequisitado ? "null" : dto.dFechaExamenNoRequisitado.ToString());

                // Returns true whenever ExecuteNonQuery completes, whether or not any row changed.
                // A failure shows up as an exception, never as false.
                bool resultado = false;

                cmd.ExecuteNonQuery();

                resultado = true;

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - UPDATE_SOLICITUD : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para buscar las solicitudes pendientes.
        /// </summary>
        /// <param name="dto"></param>
        public List<SolicitudPendienteDto> SEARCH_SOLICITUD_PENDIENTE(SolicitudExtendedDto dto)
        {
            // Searches pending requests by status key (Int), folio text, child CURP, social
            // security number and child name. The rows are mapped into SolicitudPendienteDto, a
            // shape different from the one taken as input.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_SOLICITUD_PENDIENTE);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.Int, dto.iCveEstatus));
                cmd.Parameters.Add(NewInputParameter("@p_cFolio", SqlDbType.VarChar, dto.sFolio));
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                cmd.Parameters.Add(NewInputParameter("@p_cNombreNino", SqlDbType.VarChar, dto.sNombre));

                sQuery = SP_SEARCH_SOLICITUD_PENDIENTE + " @p_cCveEstatus = " + (null == dto.iCveEstatus ? "null" : dto.iCveEstatus.ToString()) +
                                                       ", @p_cFolio = " + (null == dto.sFolio ? "null" : dto.sFolio) +
                                                       ", @p_cCurpNino = " + (null == dto.sCURPNino ? "null" : dto.sCURPNino) +
                                                       ", @p_cNSS = " + (null == dto.sNSS ? "null" : dto.sNSS) +
                                                       ", @p_cNombreNino = " + (null == dto.sNombre ? "null" : dto.sNombre);

                SqlDataReader reader = cmd.ExecuteReader();

                List<SolicitudPendienteDto> list = new List<SolicitudPendienteDto>();
                SolicitudPendienteDto spdto;

                while (reader.Read())
                {
                    int index = 0;

                    spdto = new SolicitudPendienteDto();
                    // Fifteen columns are read by position. The order is folio, CURP, child name,
                    // social security number, insured person's name, home phone, work phone, birth
                    // date, request date, unit number, delegation key, internet folio, the
                    // sFolioIxdeVio value, care room, e-mail. A reordering in the procedure would
                    // put data into the wrong fields without any error.
                    spdto.sFolio = DBNullToNotNull.GetString(reader, index++);
                    spdto.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    spdto.sNombreNino = DBNullToNotNull.GetString(reader, index++);
                    spdto.sNSS = DBNullToNotNull.GetString(reader, index++);
                    spdto.sNombreAsegurado = DBNullToNotNull.GetString(reader, index++);
                    spdto.sTelParticular = DBNullToNotNull.GetString(reader, index++);
                    spdto.sTelLaboral = DBNullToNotNull.GetString(reader, index++);
                    spdto.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, index++);
                    spdto.dFechaSolInscripcion = DBNullToNotNull.GetDateTime(reader, index++);
                    spdto.sNumeroUnidad = DBNullToNotNull.GetString(reader, index++);
                    spdto.sCveDelegacion = DBNullToNotNull.GetString(reader, index++);
                    spdto.sFolioInternet = DBNullToNotNull.GetString(reader, index++);
                    spdto.sFolioIxdeVio = DBNullToNotNull.GetString(reader, index++);
                    spdto.sSalaAtencion = DBNullToNotNull.GetString(reader, index++);
                    spdto.sCorreoElectronico = DBNullToNotNull.GetString(reader, index++);
                    list.Add(spdto);
                }

                reader.Close();

                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_PENDIENTE : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        
        
        /// <summary>
        /// Metodo para buscar los cursos en baja.
        /// </summary>
        /// <param name="dto"></param>
        public long COUNT_NOT_ESTATUS_CURSO(SolicitudDto dto)
        {
            // Sends only the child's CURP and returns the procedure's scalar as a count. The
            // caller reads any value above zero as the existence of matching records.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_NOT_ESTATUS_CURSO);
                cmd.CommandType = CommandType.StoredProcedure;

                
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                sQuery = SP_COUNT_NOT_ESTATUS_CURSO + " @p_cCurpNino = " + (null == dto.sCURPNino ? "null" : dto.sCURPNino);
                
                long resultado = 0;

                // Convert.ToInt64 maps a null scalar, which means no row came back, to 0. A DBNull
                // value instead throws InvalidCastException. For example, a scalar of 2 returns 2,
                // and an empty result returns 0.
                resultado = System.Convert.ToInt64(cmd.ExecuteScalar());

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - COUNT_NOT_ESTATUS_CURSO : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para insertar la solicitud.
        /// </summary>
        /// <param name="dto"></param>
        public bool INSERT_SOLICITUD(SolicitudDto dto)
        {
            // Creates the request under the year and folio the caller supplies. This method does
            // not generate those keys, so the caller must already hold a year/folio pair that does
            // not exist yet. A duplicate key surfaces as a SqlException, which is logged and
            // rethrown.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_SOLICITUD);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.SmallInt, dto.siAnio));
                cmd.Parameters.Add(NewInputParameter("@p_nFolio", SqlDbType.Decimal, dto.dcFolio));
                cmd.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaEmision", SqlDbType.DateTime, dto.dFechaEmision));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaProbableInscripcion", SqlDbType.DateTime, dto.dFechaProbableInscripcion));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaOrientacionInicial", SqlDbType.DateTime, dto.dFechaOrientacionInicial));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaInscripcion", SqlDbType.DateTime, dto.dFechaInscripcion));
                cmd.Parameters.Add(NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));
                cmd.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.TinyInt, dto.iCveEstatus));
                // The conditional hands sFolioInternet through unchanged, including null. The
                // internet id next to it is a nullable Int.
                cmd.Parameters.Add(NewInputParameter("@p_cFolioInternet", SqlDbType.VarChar, dto.sFolioInternet != null ? dto.sFolioInternet : null));
                cmd.Parameters.Add(NewInputParameter("@p_iIdInternet", SqlDbType.Int, dto.iIdInternet));
                cmd.Parameters.Add(NewInputParameter("@p_iRedictaminacion", SqlDbType.Int, dto.iRedictaminacion));
                cmd.Parameters.Add(NewInputParameter("@p_iPrioridad", SqlDbType.Int, dto.iPrioridad));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaTramite", SqlDbType.DateTime, dto.dFechaTramite));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaCancelacion", SqlDbType.DateTime, dto.dFechaCancelacion));
                // Here the continuity reference year and folio are both bound as Int.
                // UPDATE_SOLICITUD binds the same fields as SmallInt and Decimal.
                cmd.Parameters.Add(NewInputParameter("@p_iAnioReferenciaContinuidad", SqlDbType.Int, dto.siAnioReferenciaContinuidad));
                cmd.Parameters.Add(NewInputParameter("@p_iFolioReferenciaContinuidad", SqlDbType.Int, dto.dcFolioReferenciaContinuidad));
                cmd.Parameters.Add(NewInputParameter("@p_bDiscapacidad", SqlDbType.Bit, dto.bDiscapacidad));
                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSalaDiscapacidad", SqlDbType.VarChar, dto.sCveNumeroSalaDiscapacidad));

                // Log text only. Disability is written as 1 or 0 and the dates as short date text.
                // The time part of each date is absent from the log but is still sent in the
                // parameters above.
                sQuery = SP_INSERT_SOLICITUD + " @p_iAnio = " + (null == dto.siAnio ? "null" : dto.siAnio.ToString()) +
                                              ", @p_nFolio = " + (null == dto.dcFolio ? "null" : dto.dcFolio.ToString()) +
                                              ", @p_cCURPNino = " + (null == dto.sCURPNino ? "null" : dto.sCURPNino) +
                                              ", @p_dFechaEmision = " + (null == dto.dFechaEmision ? "null" : dto.dFechaEmision.Value.ToShortDateString()) +
                                              ", @p_dFechaProbableInscripcion = " + (null == dto.dFechaProbableInscripcion ? "null" : dto.dFechaProbableInscripcion.Value.ToShortDateString()) +
                                              ", @p_dFechaOrientacionInicial = " + (null == dto.dFechaOrientacionInicial ? "null" : dto.dFechaOrientacionInicial.Value.ToShortDateString()) +
                                              ", @p_dFechaInscripcion = " + (null == dto.dFechaInscripcion ? "null" : dto.dFechaInscripcion.Value.ToShortDateString()) +
                                              ", @p_cObservaciones = " + (null == dto.sObservaciones ? "null" : dto.sObservaciones) +
                                              ", @p_iCveEstatus = " + (null == dto.iCveEstatus ? "null" : dto.iCveEstatus.ToString()) +
                                              ", @p_cFolioInternet = " + (null == dto.sFolioInternet ? "null" : dto.sFolioInternet) +
                                              ", @p_iIdInternet = " + (null == dto.iIdInternet ? "null" : dto.iIdInternet.ToString()) +
                                              ", @p_iRedictaminacion = " + (null == dto.iRedictaminacion ? "null" : dto.iRedictaminacion.ToString()) +
                                              ", @p_iPrioridad = " + (null == dto.iPrioridad ? "null" : dto.iPrioridad.ToString()) +
                                              ", @p_dFechaTramite = " + (null == dto.dFechaTramite ? "null" : dto.dFechaTramite.Value.ToShortDateString())+
                                              ", @p_dFechaCancelacion = " + (null == dto.dFechaCancelacion ? "null" : dto.dFechaCancelacion.Value.ToShortDateString()) +
                                              ", @p_iAnioReferenciaContinuidad = " + (null == dto.siAnioReferenciaContinuidad ? "null" : dto.siAnioReferenciaContinuidad.ToString()) +
                                              ", @p_iFolioReferenciaContinuidad = " + (null == dto.dcFolioReferenciaContinuidad ? "null" : dto.dcFolioReferenciaContinuidad.ToString()) +
                                              ", @p_bDiscapacidad = " + (dto.bDiscapacidad == true ? "1" : "0") +
                                              ", @p_cCveNumeroSalaDiscapacidad = " + (dto.sCveNumeroSalaDiscapacidad == null ? "null" : dto.sCveNumeroSalaDiscapacidad);

                // As in the other write methods, the result is true once ExecuteNonQuery returns.
                // The number of affected rows is not checked.
                bool resultado = false;

                cmd.ExecuteNonQuery();

                resultado = true;

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - INSERT_SOLICITUD : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para buscar los pendientes con menor fecha.
        /// </summary>
        /// <param name="dto"></param>
        public List<SolicitudDto> SEARCH_SOLICITUD_PENDIENTE_MENOR_FECHA(SolicitudDto dto)
        {
            // Takes a single emission date and lists the requests the procedure returns for it.
            // Each row carries only the keys and the CURP.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_SOLICITUD_PENDIENTE_MENOR_FECHA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_dFechaEmision", SqlDbType.DateTime, dto.dFechaEmision));

                sQuery = SP_SEARCH_SOLICITUD_PENDIENTE_MENOR_FECHA + " @p_dFechaEmision = " + (null == dto.dFechaEmision ? "null" : dto.dFechaEmision.Value.ToShortDateString());

                SqlDataReader reader = cmd.ExecuteReader();

                List<SolicitudDto> list = new List<SolicitudDto>();
                SolicitudDto sdto;

                while (reader.Read())
                {
                    int index = 0;
                    sdto = new SolicitudDto();
                    // The columns come in the order folio, year, CURP. This differs from the
                    // priority searches, which read CURP, year, folio, so the mappings cannot be
                    // copied from one method to another.
                    sdto.dcFolio = DBNullToNotNull.GetDecimal(reader, index++);
                    sdto.siAnio = DBNullToNotNull.GetSmallInt(reader, index++);
                    sdto.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    list.Add(sdto);
                }

                reader.Close();

                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_PENDIENTE_MENOR_FECHA : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para buscar las solicitudes priorizadas por sala.
        /// </summary>
        /// <param name="dto"></param>
        public List<SolicitudDto> SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA(SalaDto dto)
        {
            // Lists the requests for one room key, bound as Char. The method adds rows in the
            // order the reader yields them and does not sort them, so any priority order comes
            // entirely from the procedure.
            string sQuery = "";

            try
            {
                SqlCommand cmd = null;
                cmd = GetNewCommand(SP_SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA);

                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.Char, dto.sCveNumeroSala));

                sQuery = SP_SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA + " @p_cCveNumeroSala = " + (null == dto.sCveNumeroSala ? "null" : dto.sCveNumeroSala);

                SqlDataReader reader = cmd.ExecuteReader();

                List<SolicitudDto> list = new List<SolicitudDto>();

                while (reader.Read())
                {
                    SolicitudDto sdto;
                    int index = 0;

                    sdto = new SolicitudDto();
                    // Each row maps CURP, year, folio and priority by position. A SolicitudDto is
                    // created for every row, so list entries never share an instance.
                    sdto.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    sdto.siAnio = DBNullToNotNull.GetSmallInt(reader, index++);
                    sdto.dcFolio = DBNullToNotNull.GetDecimal(reader, index++);
                    sdto.iPrioridad = DBNullToNotNull.GetInt(reader, index++);
                    list.Add(sdto);
                }

                reader.Close();

                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para buscar las solicitudes priorizadas por sala especial.
        /// </summary>
        /// <param name="dto"></param>
        public List<SolicitudDto> SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA_ESPECIAL(SalaDto dto)
        {
            // Same call shape and first four columns as SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA,
            // plus two named disability columns. The room key is again bound as Char.
            string sQuery = "";

            try
            {
                SqlCommand cmd = null;
                cmd = GetNewCommand(SP_SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA_ESPECIAL);

                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.Char, dto.sCveNumeroSala));

                sQuery = SP_SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA_ESPECIAL + " @p_cCveNumeroSala = " + (null == dto.sCveNumeroSala ? "null" : dto.sCveNumeroSala);

                SqlDataReader reader = cmd.ExecuteReader();

                List<SolicitudDto> list = new List<SolicitudDto>();

                while (reader.Read())
                {
                    SolicitudDto sdto;
                    int index = 0;

                    sdto = new SolicitudDto();
                    sdto.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    sdto.siAnio = DBNullToNotNull.GetSmallInt(reader, index++);
                    sdto.dcFolio = DBNullToNotNull.GetDecimal(reader, index++);
                    sdto.iPrioridad = DBNullToNotNull.GetInt(reader, index++);
                    // Disability has no DBNull guard, so a null value throws InvalidCastException.
                    // For the room key, Convert.ToString turns DBNull into an empty string rather
                    // than null, unlike the null mapping in SEARCH_SOLICITUD_BY_GROUP.
                    sdto.bDiscapacidad = System.Convert.ToBoolean(reader["bDiscapacidad"]);
                    sdto.sCveNumeroSalaDiscapacidad = System.Convert.ToString(reader["cCveNumeroSalaDiscapacidad"]);
                    list.Add(sdto);
                }

                reader.Close();

                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA_ESPECIAL : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }  


        /// <summary>
        /// Metodo para eliminar las solicitudes.
        /// </summary>
        /// <param name="dto"></param>
        public bool DELETE_SOLICITUD(SolicitudDto dto)
        {
            // Deletes by year and folio, both bound as Int. It returns true once the command
            // completes, even if no row matched, so a true result does not prove that a request
            // existed.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_DELETE_SOLICITUD);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.siAnio));
                cmd.Parameters.Add(NewInputParameter("@p_nFolio", SqlDbType.Int, dto.dcFolio));

                sQuery = SP_DELETE_SOLICITUD + " @p_iAnio = " + (null == dto.siAnio ? "null" : dto.siAnio.ToString()) +
                                               ", @p_nFolio = " + (null == dto.dcFolio ? "null" : dto.dcFolio.ToString());

                bool resultado = false;

                cmd.ExecuteNonQuery();

                resultado = true;

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - DELETE_SOLICITUD : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para actualizar el estatus.
        /// </summary>
        /// <param name="dto"></param>
        public bool UPDATE_ESTATUS_SOLICITUD(SolicitudDto dto)
        {
            // Changes the status by the child's CURP instead of by year and folio. Every request
            // the procedure matches for that CURP is affected, not one specific request.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_ESTATUS_SOLICITUD);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.Int, dto.iCveEstatus));
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                sQuery = SP_UPDATE_ESTATUS_SOLICITUD + " @p_cCveEstatus = " + (null == dto.iCveEstatus ? "null" : dto.iCveEstatus.ToString()) +
                                                     ", @p_cCurpNino = " + (null == dto.sCURPNino ? "null" : dto.sCURPNino);

                bool resultado = false;

                cmd.ExecuteNonQuery();

                resultado = true;

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - UPDATE_ESTATUS_SOLICITUD : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para buscar la fecha minima de solicitudes.
        /// </summary>
        public SolicitudDto GET_FECHA_INICIO_ACTIVIDADES()
        {
            // Reads a single date from a procedure that takes no parameters. sdto starts as null
            // and becomes non-null only when exactly one row comes back.
            string sQuery = "";
            try
            {
                SolicitudDto sdto = null;
                SqlCommand cmd = GetNewCommand(SP_GET_FECHA_INICIO_ACTIVIDADES);
                cmd.CommandType = CommandType.StoredProcedure;

                sQuery = SP_GET_FECHA_INICIO_ACTIVIDADES;

                // datos counts the rows read. solTemp is one instance that each row overwrites, so
                // after the loop it holds the last row's date.
                int datos = 0;
                SqlDataReader reader = cmd.ExecuteReader();

                SolicitudDto solTemp = new SolicitudDto();

                while (reader.Read())
                {
                    int index = 0;

                    solTemp.dFechaEmision = DBNullToNotNull.GetDateTime(reader, index++);

                    datos++;
                }
                reader.Close();

                // Exactly one row yields the DTO. Zero rows, or for example two rows, yield null,
                // even though solTemp already holds a date in the two-row case. Callers must check
                // for null.
                if (datos == 1)
                    sdto = solTemp;

                else
                {
                    sdto = null;
                }

                return sdto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - GET_FECHA_INICIO_ACTIVIDADES : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Metodo para actualizar la solicitud en tramite a priorizada
        /// </summary>
        /// <param name="dto"></param>
        public bool UPDATE_SOLICITUD_TRAMITE_PRIORIZADA(SolicitudDto dto)
        {
            // Runs the general update procedure with only status, year, folio and tramite date.
            // SQL Server rejects a call that omits a parameter without a default, so this relies
            // on the procedure declaring defaults for the rest. Such an error would be logged and
            // rethrown here.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_SOLICITUD);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.TinyInt, dto.iCveEstatus));
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.SmallInt, dto.siAnio));
                cmd.Parameters.Add(NewInputParameter("@p_nFolio", SqlDbType.Decimal, dto.dcFolio));
                // The tramite date is cut to its short date text in the same way as in
                // UPDATE_SOLICITUD, so the time of day does not reach the database.
                if (dto.dFechaTramite == null)
                    cmd.Parameters.Add(NewInputParameter("@p_dFechaTramite", SqlDbType.DateTime, dto.dFechaTramite));
                else
                    cmd.Parameters.Add(NewInputParameter("@p_dFechaTramite", SqlDbType.DateTime, System.DateTime.Parse(dto.dFechaTramite.ToString()).ToShortDateString()));

                sQuery = SP_UPDATE_SOLICITUD + " @p_iCveEstatus = " + (null == dto.iCveEstatus ? "null" : dto.iCveEstatus.ToString()) +
                                                 ", @p_iAnio = " + (null == dto.siAnio ? "null" : dto.siAnio.ToString()) +
                                                 ", @p_nFolio = " + (null == dto.dcFolio ? "null" : dto.dcFolio.ToString()) +
                                                 ", @p_dFechaTramite = " + (null == dto.dFechaTramite ? "null" : dto.dFechaTramite.Value.ToShortDateString());

                bool resultado = false;

                cmd.ExecuteNonQuery();

                resultado = true;

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - UPDATE_SOLICITUD_TRAMITE_PRIORIZADA : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            } 
        }


        /// <summary>
        /// Metodo para buscar si una solicitud debe enviarse via mail.
        /// </summary>
        public EnvioExamenMedicoSolicitudMailDto GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC(SolicitudDto dto)
        {
            // Loads one request together with its unit, child, insured person and employer data
            // for the exam-mail flow. Year and folio are bound as Int. The log text holds only the
            // procedure name, without argument values.
            string sQuery = "";
            try
            {
                EnvioExamenMedicoSolicitudMailDto sdto = null;
                SqlCommand cmd = GetNewCommand(SP_GET_EXAMEN_SOLICITUD_MAIL);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_Anio", SqlDbType.Int, dto.siAnio));
                cmd.Parameters.Add(NewInputParameter("@p_Folio", SqlDbType.Int, dto.dcFolio));
                sQuery = SP_GET_EXAMEN_SOLICITUD_MAIL;

                int datos = 0;
                SqlDataReader reader = cmd.ExecuteReader();

                // As in GET_FECHA_INICIO_ACTIVIDADES, a single object receives every row and only
                // an exactly-one-row result is returned. The nested UnidadDto, Nino, Asegurado and
                // Empresa objects are written through the instance created here.
                EnvioExamenMedicoSolicitudMailDto solTemp = new EnvioExamenMedicoSolicitudMailDto();

                while (reader.Read())
                {
                    int index = 0;

                    // The long positional sequence starting here must match the procedure's column
                    // list exactly. Reads for the request, unit, child, insured person and
                    // employer follow one after another with a single running index.
                    solTemp.siAnio = DBNullToNotNull.GetInt16(reader, index++);
                    solTemp.sFolioInternet = DBNullToNotNull.GetString(reader, index++);
                    solTemp.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    solTemp.dcFolio = DBNullToNotNull.GetDecimal(reader, index++);
                    solTemp.dFechaEmision = DBNullToNotNull.GetDateTime(reader, index++);
                    solTemp.dFechaProbableInscripcion = DBNullToNotNull.GetDateTime(reader, index++);
                    solTemp.dFechaOrientacionInicial = DBNullToNotNull.GetDateTime(reader, index++);
                    solTemp.sObservaciones = DBNullToNotNull.GetString(reader, index++);
                    solTemp.iCveEstatus = DBNullToNotNull.GetInt16(reader, index++);
                    solTemp.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, index++);
                    solTemp.dFechaTramite = DBNullToNotNull.GetDateTime(reader, index++);
                    solTemp.bEnviar = DBNullToNotNull.GetBool(reader, index++);
                    solTemp.iIdInternet = DBNullToNotNull.GetInt(reader, index++);
                    // A -1 from GetInt is turned into null for the internet id, and the same is
                    // done for priority below. Re-ruling gets no such mapping, so a -1 there is
                    // kept as it is.
                    if (solTemp.iIdInternet == -1)
                        solTemp.iIdInternet = null;
                    solTemp.iRedictaminacion = DBNullToNotNull.GetInt(reader, index++);
                    solTemp.iPrioridad = DBNullToNotNull.GetInt(reader, index++);
                    if (solTemp.iPrioridad == -1)
                        solTemp.iPrioridad = null;
                    solTemp.dFechaCancelacion = DBNullToNotNull.GetDateTime(reader, index++);
                    solTemp.iIdMedioCancelacion = DBNullToNotNull.GetInt16(reader, index++);
                    solTemp.iIdMotivoCancelacion = DBNullToNotNull.GetInt16(reader, index++);
                    solTemp.iCveEstatusAlCancelar = DBNullToNotNull.GetInt16(reader, index++);
                    solTemp.sNombreMotivoCancelacion = DBNullToNotNull.GetString(reader, index++);
                    solTemp.sNombreMedioGenerado = DBNullToNotNull.GetString(reader, index++);
                    // The expiry date is derived by CommonUtils.sumaDiasLaborales from 7 and the
                    // tramite date already read on this row. It is computed before the remaining
                    // columns are read, which does not change the index. If the tramite date is
                    // null, .Value throws InvalidOperationException. That exception is not a
                    // SqlException, so it escapes without being logged.
                    solTemp.dFechaVencimiento = CommonUtils.sumaDiasLaborales(7, solTemp.dFechaTramite.Value);
                    solTemp.bDiscapacidad = DBNullToNotNull.GetBool(reader, index++);
                    solTemp.sCveNumeroSalaDiscapacidad = DBNullToNotNull.GetString(reader, index++);
                    // An empty disability room key is stored as null, so callers see null whether
                    // the column was empty or missing a value.
                    if (solTemp.sCveNumeroSalaDiscapacidad == "")
                    {
                        solTemp.sCveNumeroSalaDiscapacidad = null;
                        
                    }

                    // Unit columns: phone, extension, the sCvePrei value, director, name, e-mail.
                    // The child block that follows has ten columns, starting with the surnames and
                    // ending with the modification number.
                    solTemp.UnidadDto.sTelefono = DBNullToNotNull.GetString(reader, index++);
                    solTemp.UnidadDto.sExtension = DBNullToNotNull.GetString(reader, index++);
                    solTemp.UnidadDto.sCvePrei = DBNullToNotNull.GetString(reader, index++);
                    solTemp.UnidadDto.sDirectora = DBNullToNotNull.GetString(reader, index++);
                    solTemp.UnidadDto.sNombre = DBNullToNotNull.GetString(reader, index++);
                    solTemp.UnidadDto.sCorreoElectronico = DBNullToNotNull.GetString(reader, index++);

                    solTemp.Nino.sApellidoPaterno = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Nino.sApellidoMaterno = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Nino.sNombre = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Nino.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, index++);
                    solTemp.Nino.sGenero = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Nino.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Nino.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, index++);
                    solTemp.Nino.sNSS = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Nino.siCveEstatus = DBNullToNotNull.GetInt16(reader, index++);
                    solTemp.Nino.iNumeroModificacion = DBNullToNotNull.GetInt(reader, index++);

                    // In the insured person's block the maternal surname comes before the paternal
                    // one, the reverse of the child's block. Two auxiliary keys
                    // (sCveUnidadMedicaAux and sCveParentescoAux) sit between the civil-status key
                    // and the delegation key. Moving either in the procedure would shift every
                    // later column.
                    solTemp.Asegurado.sApellidoMaterno = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sApellidoPaterno = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sNombre = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sCalle = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sNumeroExterior = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sNumeroInterior = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sColonia = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sCodigoPostal = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sTelefono = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sCorreoElectronico = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sCURP = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sNSS = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sGenero = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(reader, index++);
                    solTemp.Asegurado.bPuedeDarBaja = DBNullToNotNull.GetBool(reader, index++);
                    solTemp.Asegurado.sAdscripcion = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sCveEstadoCivil = DBNullToNotNull.GetString(reader, index++);
                    solTemp.sCveUnidadMedicaAux = DBNullToNotNull.GetString(reader, index++);
                    solTemp.sCveParentescoAux = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sCveDelegacion = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.siCveEstatus = DBNullToNotNull.GetSmallInt(reader, index++);
                    solTemp.Asegurado.siCveMovimiento = DBNullToNotNull.GetSmallInt(reader, index++);
                    solTemp.Asegurado.siCveMunicipio = DBNullToNotNull.GetSmallInt(reader, index++);
                    solTemp.Asegurado.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(reader, index++);
                    solTemp.Asegurado.iIdCatTipoTutor = DBNullToNotNull.GetInt16(reader, index++);
                    solTemp.Asegurado.sCveParentesco = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Asegurado.sCveUnidadMedica = DBNullToNotNull.GetString(reader, index++);

                    // Twelve employer columns, then four city and state names for the insured
                    // person and the employer. These are the last positional reads, so extra
                    // columns at the end of the procedure's result are ignored.
                    solTemp.Empresa.sRazonSocial = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Empresa.sRegistroPatronal = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Empresa.sCalle = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Empresa.sNumeroExterior = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Empresa.sNumeroInterior = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Empresa.sColonia = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Empresa.sCodigoPostal = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Empresa.sHorarioTrabajoInicio = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Empresa.sHorarioTrabajoFin = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Empresa.sTelefono = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Empresa.sExts = DBNullToNotNull.GetString(reader, index++);
                    solTemp.Empresa.sMatricula = DBNullToNotNull.GetString(reader, index++);

                    solTemp.sCiudadAsegurado = DBNullToNotNull.GetString(reader, index++);
                    solTemp.sCiudadEmpresa = DBNullToNotNull.GetString(reader, index++);
                    solTemp.sEntidadFederativaAsegurado = DBNullToNotNull.GetString(reader, index++);
                    solTemp.sEntidadFederativaEmpresa = DBNullToNotNull.GetString(reader, index++);

                    datos++;
                }
                reader.Close();

                // Returns null unless exactly one row was read, so an ambiguous or missing request
                // yields no mail data.
                if (datos == 1)
                    sdto = solTemp;

                else
                {
                    sdto = null;
                }

                return sdto;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - GET_SOLICITUD_SOL_EXAMEN_MED_SOL_INSC : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para buscar las solicitudes canceladas
        /// </summary>
        public List<SolicitudExtendedDto> SEARCH_REPORTE_SOLICITUDES_CANCELADAS(DateTime dFechaInicio, DateTime dFechaFin)
        {
            // Both bounds are sent as ToShortDateString text, so any time on dFechaInicio or
            // dFechaFin is dropped before the procedure sees it. Whether the end day is included
            // in the range is decided by the procedure.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_REPORTE_SOLICITUDES_CANCELADAS);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_dFechaInicio", SqlDbType.DateTime, dFechaInicio.ToShortDateString()));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaFin", SqlDbType.DateTime, dFechaFin.ToShortDateString()));

                sQuery = SP_SEARCH_REPORTE_SOLICITUDES_CANCELADAS + " @p_dFechaInicio = " + dFechaInicio.ToShortDateString() +
                                                                  ", @p_dFechaFin = " + dFechaFin.ToShortDateString();

                SqlDataReader reader = cmd.ExecuteReader();

                List<SolicitudExtendedDto> list = new List<SolicitudExtendedDto>();
                SolicitudExtendedDto exdto;
                // Each row maps fifteen positional columns: unit, delegation, locality, both
                // folios, emission and cancellation dates, cancellation channel and status, CURP,
                // name, social security number, insured person, cancellation reason, room.
                while (reader.Read())
                {
                    exdto = new SolicitudExtendedDto();
                    int index = 0;

                    exdto.sNombreUnidad = DBNullToNotNull.GetString(reader, index++);
                    exdto.sNombreDelegacion = DBNullToNotNull.GetString(reader, index++);
                    exdto.sNombreLocalidad = DBNullToNotNull.GetString(reader, index++);
                    exdto.sFolioInternet = DBNullToNotNull.GetString(reader, index++);
                    exdto.sFolioIxdeVio = DBNullToNotNull.GetString(reader, index++);
                    exdto.dFechaEmision = DBNullToNotNull.GetDateTime(reader, index++);
                    exdto.dFechaCancelacion = DBNullToNotNull.GetDateTime(reader, index++);
                    exdto.sNombreMedioCancelacion = DBNullToNotNull.GetString(reader, index++);
                    exdto.sNombreEstatusAlCancelar = DBNullToNotNull.GetString(reader, index++);
                    exdto.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    exdto.sNombre = DBNullToNotNull.GetString(reader, index++);
                    exdto.sNSS = DBNullToNotNull.GetString(reader, index++);
                    exdto.sNombreAsegurado = DBNullToNotNull.GetString(reader, index++);
                    exdto.sNombreMotivoCancelacion = DBNullToNotNull.GetString(reader, index++);
                    exdto.sDescripcionSala = DBNullToNotNull.GetString(reader, index++);
                    // The origin label is derived in code rather than read from the database. An
                    // empty internet folio gives "Cliente", and any other value gives the second
                    // fixed label. This therefore depends on what GetString returns for the folio
                    // column.
                    if (exdto.sFolioInternet == "")
                    {
                        exdto.sNombreMedioGenerado = "Cliente";
                    }
                    else
                    {
                        exdto.sNombreMedioGenerado = "STIGI";
                    }
                    list.Add(exdto);
                }

              

                reader.Close();

                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_REPORTE_SOLICITUDES_CANCELADAS : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para buscar las solicitudes por estatus
        /// </summary>
        public List<SolicitudExtendedDto> SEARCH_SOLICITUD_POR_ESTATUS(SolicitudExtendedDto dto)
        {
            // Lists requests in one status, bound as TinyInt. The first nine columns follow the
            // layout of SEARCH_SOLICITUD_INS_TRAM_PEN, with year, folio, probable date, insured
            // person data and room number after them.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_SOLICITUD_POR_ESTATUS);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.TinyInt, dto.iCveEstatus));

                sQuery = SP_SEARCH_SOLICITUD_POR_ESTATUS + " @p_iCveEstatus = " + (null == dto.iCveEstatus ? "null" : dto.iCveEstatus.ToString());

                SqlDataReader reader = cmd.ExecuteReader();

                List<SolicitudExtendedDto> list = new List<SolicitudExtendedDto>();
                SolicitudExtendedDto exdto;

                while (reader.Read())
                {
                    int index = 0;

                    exdto = new SolicitudExtendedDto();
                    exdto.sFolio = DBNullToNotNull.GetString(reader, index++);
                    exdto.dFechaEmision = DBNullToNotNull.GetDateTime(reader, index++);
                    exdto.sNombre = DBNullToNotNull.GetString(reader, index++);
                    exdto.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    exdto.sObservaciones = DBNullToNotNull.GetString(reader, index++);
                    exdto.sFolioInternet = DBNullToNotNull.GetString(reader, index++);
                    exdto.dFechaTramite = DBNullToNotNull.GetDateTime(reader, index++);
                    exdto.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, index++);
                    exdto.sDescripcionSala = DBNullToNotNull.GetString(reader, index++);
                    exdto.siAnio = DBNullToNotNull.GetInt16(reader, index++);
                    exdto.dcFolio = DBNullToNotNull.GetDecimal(reader, index++);
                    exdto.dFechaProbableInscripcion = DBNullToNotNull.GetDateTime(reader, index++);
                    // The expiry date is computed from the tramite date read at position 6. A row
                    // whose tramite date comes back null makes .Value throw
                    // InvalidOperationException and aborts the whole list.
                    exdto.dFechaVencimiento = CommonUtils.sumaDiasLaborales(7, exdto.dFechaTramite.Value);
                    exdto.sNombreAsegurado = DBNullToNotNull.GetString(reader, index++);
                    exdto.sTelefonoAsegurado = DBNullToNotNull.GetString(reader, index++);
                    exdto.sCorreoElectronicoAsegurado = DBNullToNotNull.GetString(reader, index++);
					// The room number is read as Int16. The column must hold a value in that
					// range, or the conversion fails.
					exdto.iCveNumeroSala = DBNullToNotNull.GetInt16(reader, index++);
                    list.Add(exdto);
                }

                reader.Close();

                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_POR_ESTATUS : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para buscar las solicitudes pendientes de realizar el cambio de tipo de tutor
        /// </summary>
        public List<SolicitudExtendedDto> SEARCH_SOLICITUDES_CAMBIO_TIPO_TUTOR()
        {
            // The command is built before the try, so a failure while building it is not logged.
            // reader is declared outside the try so that the catch block can close it.
            string sQuery = "";
            SqlCommand cmd = GetNewCommand(SP_SEARCH_SOLICITUDES_CAMBIO_TIPO_TUTOR);
            cmd.CommandType = CommandType.StoredProcedure;
            sQuery = SP_SEARCH_SOLICITUDES_CAMBIO_TIPO_TUTOR;

            SqlDataReader reader = null;
            try
            {
                reader = cmd.ExecuteReader();

                List<SolicitudExtendedDto> list = new List<SolicitudExtendedDto>();

                while (reader.Read())
                {
                    SolicitudExtendedDto exdto = new SolicitudExtendedDto();

                    // Columns are read by name, so their order in the procedure does not matter,
                    // but their names must match exactly. For any of these DBNull values,
                    // Convert.ToString gives an empty string rather than null.
                    exdto.sFolio = Convert.ToString(reader["Folio"]);
                    exdto.sTipoTutor = Convert.ToString(reader["TipoTutor"]);
                    exdto.sNombre = Convert.ToString(reader["NombreNino"]);
                    exdto.sCURPNino = Convert.ToString(reader["CurpNino"]);
                    exdto.sNombreAsegurado = Convert.ToString(reader["NombreAsegurado"]);
                    exdto.sDescripcionSala = Convert.ToString(reader["SalaAtencion"]);
                    exdto.sFolioInternet = Convert.ToString(reader["FolioInternet"]);
                    exdto.sObservaciones = Convert.ToString(reader["Observaciones"]);

                    list.Add(exdto);
                }

                reader.Close();

                return list;
            }
            catch (SqlException ex)
            {
                // Closing the reader on failure frees the shared connection before the exception
                // goes up. Only a SqlException takes this path.
                if (reader != null)
                    reader.Close();
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUDES_CAMBIO_TIPO_TUTOR : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para buscar las solicitudes que requieren se realice el cambio de tipo de tutor
        /// </summary>
        public SolicitudExtendedDto SEARCH_SOLICITUD_CAMBIO_TIPO_TUTOR(int anio, int folio)
        {
            // Looks up one request by year and folio, both plain ints, so the log text needs no
            // null checks. The result object is created before the query and is always returned,
            // never null.
            string sQuery = "";
            SqlCommand cmd = GetNewCommand(SP_SEARCH_SOLICITUD_CAMBIO_TIPO_TUTOR);
            cmd.CommandType = CommandType.StoredProcedure;

            cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, anio));
            cmd.Parameters.Add(NewInputParameter("@p_iFolio", SqlDbType.Int, folio));
            sQuery = SP_SEARCH_SOLICITUD_CAMBIO_TIPO_TUTOR + " @p_iAnio = " + anio.ToString() + ", @p_iFolio = " + folio.ToString();

            SqlDataReader reader = null;
            SolicitudExtendedDto exdto = new SolicitudExtendedDto();
            try
            {
                reader = cmd.ExecuteReader();

                // Every row overwrites the same object. With no rows, the caller gets a DTO whose
                // fields are all unset. With several rows, the last row wins.
                while (reader.Read())
                {
                    exdto.sNombre = Convert.ToString(reader["NombreNino"]);
                    exdto.sCURPNino = Convert.ToString(reader["CurpNino"]);
                    // Convert.ToDateTime and Convert.ToInt32 throw InvalidCastException on DBNull.
                    // The enrolment date and tutor type id must therefore be non-null in every
                    // row.
                    exdto.dFechaInscripcion = Convert.ToDateTime(reader["FechaInscripcion"]);
                    exdto.sDescripcionSala = Convert.ToString(reader["SalaAtencion"]);
                    exdto.sNombreAsegurado = Convert.ToString(reader["NombreAsegurado"]);
                    exdto.sNSS = Convert.ToString(reader["NSS"]);
                    exdto.sCURPAsegurado = Convert.ToString(reader["CurpTutor"]);
                    exdto.iTipoTutor = Convert.ToInt32(reader["IdCatTipoTutor"]);
                                        
                }

                reader.Close();

                return exdto;
            }
            catch (SqlException ex)
            {
                if (reader != null)
                    reader.Close();
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_CAMBIO_TIPO_TUTOR : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// metodo que sirve para identificar los niños que estan proximos a cumplir 4 años
        /// </summary>
        /// <returns></returns>
        public List<SolicitudExtendedDto> SEARCH_ALARMA_PROXIMOS_A_CUMPLIR_CUATRO()
        {
            // Runs the continuity-candidates procedure and reads the columns for age, continuity
            // and working days left. A procedure result that lacks any of these named columns
            // makes the reader throw IndexOutOfRangeException, which is not caught here.
            string sQuery = "";
            SqlCommand cmd = GetNewCommand(SP_SEARCH_SOLICITUDES_CANDIDATOS_CONTINUIDAD_SERVICIO);
            cmd.CommandType = CommandType.StoredProcedure;
            sQuery = SP_SEARCH_SOLICITUDES_CANDIDATOS_CONTINUIDAD_SERVICIO;

            SqlDataReader reader = null;
            try
            {
                reader = cmd.ExecuteReader();

                List<SolicitudExtendedDto> list = new List<SolicitudExtendedDto>();

                while (reader.Read())
                {
                    SolicitudExtendedDto exdto = new SolicitudExtendedDto();

                    exdto.sCURPNino = Convert.ToString(reader["CurpNino"]);
                    exdto.sNombre = Convert.ToString(reader["NombreNino"]);
                    exdto.sDescripcionSala = Convert.ToString(reader["SalaAtencion"]);
                    exdto.sTipoTutor = Convert.ToString(reader["TipoTutor"]);
                    // The birth date and day count have no DBNull guard, so those columns must
                    // always hold a value. Age is kept as text, exactly as the procedure formats
                    // it.
                    exdto.dFechaNacimiento = Convert.ToDateTime(reader["FechaNacimiento"]);
                    exdto.sEdad = Convert.ToString(reader["Edad"]);
                    exdto.bContinuidad = System.DBNull.Value.Equals(reader["Continuidad"]) ? (bool?)null : System.Convert.ToBoolean(reader["Continuidad"]);
                    exdto.iDiasHabilesParaCumplir4Anios = Convert.ToInt32(reader["DiasHabilesParaCumplir4Anios"]);
                    exdto.bContinuidad = System.DBNull.Value.Equals(reader["Continuidad"]) ? (bool?)null : System.Convert.ToBoolean(reader["Continuidad"]);
                                    
                    list.Add(exdto);
                }

                reader.Close();

                return list;
            }
            catch (SqlException ex)
            {
                if (reader != null)
                    reader.Close();
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_ALARMA_PROXIMOS_A_CUMPLIR_CUATRO : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo que sirve para buscar niños en candidatos para continuidad de servicio
        /// </summary>
        public List<SolicitudExtendedDto> SEARCH_SOLICITUDES_CANDIDATOS_CONTINUIDAD_SERVICIO()
        {
            // Same procedure as the alarm search, but it reads folio, folios, emission date and
            // observations instead of age data. The list is created before the try but is only
            // returned from inside it.
            string sQuery = "";
            SqlCommand cmd = GetNewCommand(SP_SEARCH_SOLICITUDES_CANDIDATOS_CONTINUIDAD_SERVICIO);
            cmd.CommandType = CommandType.StoredProcedure;
            sQuery = SP_SEARCH_SOLICITUDES_CANDIDATOS_CONTINUIDAD_SERVICIO;

            SqlDataReader reader = null;
            List<SolicitudExtendedDto> list = new List<SolicitudExtendedDto>();
            try
            {
                reader = cmd.ExecuteReader();

                while (reader.Read())
                {
                    SolicitudExtendedDto exdto = new SolicitudExtendedDto();

                    exdto.sFolio = Convert.ToString(reader["Folio"]);
                    exdto.sTipoTutor = Convert.ToString(reader["TipoTutor"]);
                    exdto.sNombre = Convert.ToString(reader["NombreNino"]);
                    exdto.sCURPNino = Convert.ToString(reader["CurpNino"]);
                    exdto.sDescripcionSala = Convert.ToString(reader["SalaAtencion"]);
                    exdto.sFolioInternet = Convert.ToString(reader["FolioInternet"]);
                    // Continuity and emission date keep DBNull as null. The other text columns go
                    // through Convert.ToString, which gives an empty string for DBNull.
                    exdto.bContinuidad = System.DBNull.Value.Equals(reader["Continuidad"]) ? (bool?)null : System.Convert.ToBoolean(reader["Continuidad"]);
                    exdto.dFechaEmision = System.DBNull.Value.Equals(reader["FechaEmision"]) ? (DateTime?)null : System.Convert.ToDateTime(reader["FechaEmision"]);
                    exdto.sObservaciones = Convert.ToString(reader["Observaciones"]);


                    list.Add(exdto);
                }

                reader.Close();

                return list;
            }
            catch (SqlException ex)
            {
                if (reader != null)
                    reader.Close();
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUDES_CANDIDATOS_CONTINUIDAD_SERVICIO : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Lists every request for a CURP and maps each column by name with an explicit DBNull
        /// check, so missing values stay null instead of becoming defaults. ExecuteReader runs
        /// before the try, so a SqlException raised by the call itself is not logged. The finally
        /// block closes the reader on every exit, including after a conversion error.
        /// </summary>
        public List<SolicitudDto> SEARCH_SOLICITUD_POR_CURP(string curpNino)
        {

            SqlCommand cmd = GetNewCommand(SP_SEARCH_SOLICITUD_POR_CURP);
            cmd.CommandType = CommandType.StoredProcedure;

            cmd.Parameters.Add(NewInputParameter("@p_CURPNino", SqlDbType.VarChar, curpNino));

            string sQuery = "";
            sQuery = SP_SEARCH_SOLICITUD_POR_CURP + " @p_CURPNino = " + (null == curpNino ? "null" : curpNino);

            SqlDataReader reader = cmd.ExecuteReader();

            try
            {
                List<SolicitudDto> list = new List<SolicitudDto>();

                while (reader.Read())
                {
                    SolicitudDto solicitud = new SolicitudDto();
                    // The pattern on each line is the same: test Convert.IsDBNull, then convert,
                    // otherwise use a typed null. For example, a row with Anio NULL and Folio 15
                    // gives siAnio null and dcFolio 15.
                    solicitud.siAnio = !Convert.IsDBNull(reader["Anio"]) ? Convert.ToInt16(reader["Anio"]) : (short?)null;
                    solicitud.dcFolio = !Convert.IsDBNull(reader["Folio"]) ? Convert.ToDecimal(reader["Folio"]) : (decimal?)null;
                    solicitud.sCURPNino = Convert.IsDBNull(reader["CURPNino"]) ? null : Convert.ToString(reader["CURPNino"]);
                    solicitud.dFechaEmision = !Convert.IsDBNull(reader["FechaEmision"]) ? Convert.ToDateTime(reader["FechaEmision"]) : (DateTime?)null;
                    solicitud.dFechaProbableInscripcion = !Convert.IsDBNull(reader["FechaProbableInscripcion"]) ? Convert.ToDateTime(reader["FechaProbableInscripcion"]) : (DateTime?)null;
                    solicitud.dFechaOrientacionInicial = !Convert.IsDBNull(reader["FechaOrientacionInicial"]) ? Convert.ToDateTime(reader["FechaOrientacionInicial"]) : (DateTime?)null;
                    solicitud.sObservaciones = Convert.IsDBNull(reader["Observaciones"]) ? null : Convert.ToString(reader["Observaciones"]);
                    solicitud.iCveEstatus = !Convert.IsDBNull(reader["CveEstatus"]) ? Convert.ToInt16(reader["CveEstatus"]) : (short?)null;
                    solicitud.dFechaInscripcion = !Convert.IsDBNull(reader["FechaInscripcion"]) ? Convert.ToDateTime(reader["FechaInscripcion"]) : (DateTime?)null;
                    solicitud.dFechaTramite = !Convert.IsDBNull(reader["FechaTramite"]) ? Convert.ToDateTime(reader["FechaTramite"]) : (DateTime?)null;
                    solicitud.bEnviar = !Convert.IsDBNull(reader["bEnviar"]) ? Convert.ToBoolean(reader["bEnviar"]) : (bool?)null;
                    solicitud.iPrioridad = !Convert.IsDBNull(reader["iPrioridad"]) ? Convert.ToInt32(reader["iPrioridad"]) : (int?)null;
                    solicitud.sFolioInternet = Convert.IsDBNull(reader["cFolioInternet"]) ? null : Convert.ToString(reader["cFolioInternet"]);
                    solicitud.iIdInternet = !Convert.IsDBNull(reader["iIdInternet"]) ? Convert.ToInt32(reader["iIdInternet"]) : (int?)null;
                    solicitud.iRedictaminacion = !Convert.IsDBNull(reader["iRedictaminacion"]) ? Convert.ToInt32(reader["iRedictaminacion"]) : (int?)null;
                    solicitud.dFechaCancelacion = !Convert.IsDBNull(reader["dFechaCancelacion"]) ? Convert.ToDateTime(reader["dFechaCancelacion"]) : (DateTime?)null;
                    solicitud.iIdMedioCancelacion = !Convert.IsDBNull(reader["iIdMedioCancelacion"]) ? Convert.ToInt16(reader["iIdMedioCancelacion"]) : (short?)null;
                    solicitud.iIdMotivoCancelacion = !Convert.IsDBNull(reader["iIdMotivoCancelacion"]) ? Convert.ToInt16(reader["iIdMotivoCancelacion"]) : (short?)null;
                    solicitud.iCveEstatusAlCancelar = !Convert.IsDBNull(reader["iCveEstatusAlCancelar"]) ? Convert.ToInt16(reader["iCveEstatusAlCancelar"]) : (short?)null;
                    solicitud.bContinuidad = !Convert.IsDBNull(reader["bContinuidad"]) ? Convert.ToBoolean(reader["bContinuidad"]) : (bool?)null;
                    solicitud.dFechaContinuidad = !Convert.IsDBNull(reader["dFechaContinuidad"]) ? Convert.ToDateTime(reader["dFechaContinuidad"]) : (DateTime?)null;
                    solicitud.siAnioReferenciaContinuidad = !Convert.IsDBNull(reader["iAnioReferenciaContinuidad"]) ? Convert.ToInt16(reader["iAnioReferenciaContinuidad"]) : (short?)null;
                    solicitud.dcFolioReferenciaContinuidad = !Convert.IsDBNull(reader["iFolioReferenciaContinuidad"]) ? Convert.ToDecimal(reader["iFolioReferenciaContinuidad"]) : (decimal?)null;
                    // The && short-circuits, so DBNull yields false without calling
                    // Convert.ToBoolean. Disability is therefore never null in this mapping.
                    solicitud.bDiscapacidad = !Convert.IsDBNull(reader["bDiscapacidad"]) && Convert.ToBoolean(reader["bDiscapacidad"]);
                    solicitud.sCveNumeroSalaDiscapacidad = Convert.IsDBNull(reader["cCveNumeroSalaDiscapacidad"]) ? null : Convert.ToString(reader["cCveNumeroSalaDiscapacidad"]);

                    list.Add(solicitud);
                }

                // The finally block below runs after the return value is fixed but before control
                // reaches the caller. The list is complete before the reader closes.
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - SP_SEARCH_SOLICITUD_POR_CURP : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                reader.Close();
            }
        }


        /// <summary>
        /// Metodo para actualizar la fecha de examen no requisitado de la inscripcion en tramite o tramite inscrito
        /// </summary>
        public bool UPDATE_SOLICITUD_FECHA_EXAMEN_NO_REQUISITADO(SolicitudDto dto)
        {
            // Sets only the no-requisite exam date for the request given by year (SmallInt) and
            // folio (Decimal). A null date reaches the procedure as null.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_SOLICITUD_FECHA_EXAMEN_NO_REQUISITADO);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.SmallInt, dto.siAnio));
                cmd.Parameters.Add(NewInputParameter("@p_nFolio", SqlDbType.Decimal, dto.dcFolio));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaExamenNoRequisitado", SqlDbType.DateTime, dto.dFechaExamenNoRequisitado));

                // Unlike the other methods, the log text here comes from the inherited
                // ObtenerQueryStoredProcedure, built from the command after all parameters are
                // bound.
                sQuery = ObtenerQueryStoredProcedure(cmd);

                bool resultado = false;

                cmd.ExecuteNonQuery();

                resultado = true;

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - SP_UPDATE_SOLICITUD_FECHA_EXAMEN_NO_REQUISITADO : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para consultar todas las solicitudes que se encuentran en tramite para ser sincronizadas en BELDETOR SmartClient
        /// </summary>
        public List<SolicitudDto> SEARCH_SOLICITUD_SYNC()
        {
            // Lists the requests the sync procedure returns, reading both positional and named
            // columns. The finally block closes the reader on every exit, including non-SQL
            // exceptions raised while mapping.
            string sQuery = "";
            SqlCommand cmd = GetNewCommand(SP_SEARCH_SOLICITUD_SYNC);
            cmd.CommandType = CommandType.StoredProcedure;
            sQuery = SP_SEARCH_SOLICITUD_SYNC;

            SqlDataReader reader = null;
            try
            {
                reader = cmd.ExecuteReader();

                List<SolicitudDto> list = new List<SolicitudDto>();

                while (reader.Read())
                {
                    SolicitudDto sdto;
                    int index = 0;

                    // Each element is created as a SolicitudExtendedDto but stored and typed as
                    // SolicitudDto. Callers can cast back to the extended type, although none of
                    // its extra fields are filled here.
                    sdto = new SolicitudExtendedDto();
                    sdto.siAnio = DBNullToNotNull.GetSmallInt(reader, index++);
                    sdto.dcFolio = DBNullToNotNull.GetDecimal(reader, index++);
                    sdto.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    sdto.dFechaEmision = DBNullToNotNull.GetDateTime(reader, index++);
                    sdto.dFechaProbableInscripcion = DBNullToNotNull.GetDateTime(reader, index++);
                    sdto.dFechaOrientacionInicial = DBNullToNotNull.GetDateTime(reader, index++);
                    sdto.sObservaciones = DBNullToNotNull.GetString(reader, index++);
                    sdto.iCveEstatus = DBNullToNotNull.GetInt16(reader, index++);
                    sdto.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, index++);
                    sdto.dFechaTramite = DBNullToNotNull.GetDateTime(reader, index++);
                    sdto.bEnviar = DBNullToNotNull.GetBool(reader, index++);
                    sdto.sFolioInternet = DBNullToNotNull.GetString(reader, index++);
                    sdto.iIdInternet = DBNullToNotNull.GetInt(reader, index++);
                    // A -1 internet id becomes null straight after reading. The -1 priority check
                    // is made after all other reads, at the end of the row.
                    if (sdto.iIdInternet == -1)
                        sdto.iIdInternet = null;
                    sdto.iRedictaminacion = DBNullToNotNull.GetInt(reader, index++);
                    sdto.iPrioridad = DBNullToNotNull.GetInt(reader, index++);
                    sdto.dFechaCancelacion = DBNullToNotNull.GetDateTime(reader, index++);
                    sdto.iIdMedioCancelacion = DBNullToNotNull.GetInt16(reader, index++);
                    sdto.iIdMotivoCancelacion = DBNullToNotNull.GetInt16(reader, index++);
                    sdto.iCveEstatusAlCancelar = DBNullToNotNull.GetInt16(reader, index++);
                    // These reads are by name, after twenty positional columns. Continuity,
                    // continuity date, reference year and reference folio each map DBNull to null.
                    sdto.bContinuidad = System.DBNull.Value.Equals(reader["bContinuidad"]) ? (bool?)null : System.Convert.ToBoolean(reader["bContinuidad"]);
                    sdto.dFechaContinuidad = System.DBNull.Value.Equals(reader["dFechaContinuidad"]) ? (DateTime?)null : System.Convert.ToDateTime(reader["dFechaContinuidad"]);
                    sdto.siAnioReferenciaContinuidad = System.DBNull.Value.Equals(reader["iAnioReferenciaContinuidad"]) ? (short?)null : System.Convert.ToInt16(reader["iAnioReferenciaContinuidad"]);
                    // The reference folio is read through Convert.ToInt64 and then widened to
                    // decimal, so a fractional part in the column would not survive.
                    sdto.dcFolioReferenciaContinuidad = System.DBNull.Value.Equals(reader["iFolioReferenciaContinuidad"]) ? (System.Decimal?)null : System.Convert.ToInt64(reader["iFolioReferenciaContinuidad"]);
                    sdto.bDiscapacidad = System.Convert.ToBoolean(reader["bDiscapacidad"]);
                    // The as cast yields null for DBNull or for any value that is not a string, so
                    // the room key is either text or null.
                    sdto.sCveNumeroSalaDiscapacidad = reader["cCveNumeroSalaDiscapacidad"] as System.String;
					sdto.dFechaExamenNoRequisitado = System.DBNull.Value.Equals(reader["dFechaExamenNoRequisitado"]) ? (System.DateTime?)null : System.Convert.ToDateTime(reader["dFechaExamenNoRequisitado"]);

                    if (sdto.iPrioridad == -1)
                        sdto.iPrioridad = null;

                    list.Add(sdto);
                }

                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - SEARCH_SOLICITUD_SYNC : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
            finally {
                // Closes only when a reader was opened and is still open. This covers both the
                // normal return and any exception thrown while reading rows.
                if (reader != null && !reader.IsClosed) {
                    reader.Close();
                }
            }
        }


        /// <summary>
        /// Metodo para actualizar la sincronizacion de la solicitud
        /// </summary>
        public bool UPDATE_SOLICITUD_SYNC(SolicitudDto dto)
        {
            // Marks one request as synchronized by year (SmallInt) and folio (Int). Returns true
            // once the command completes.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_SOLICITUD_SYNC);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@pAnio", SqlDbType.SmallInt, dto.siAnio));
                cmd.Parameters.Add(NewInputParameter("@pFolio", SqlDbType.Int, dto.dcFolio));

                sQuery = SP_UPDATE_SOLICITUD_SYNC + " @pAnio = " + (null == dto.siAnio ? "null" : dto.siAnio.ToString()) +
                                               ", @pFolio = " + (null == dto.dcFolio ? "null" : dto.dcFolio.ToString());

                bool resultado = false;

                cmd.ExecuteNonQuery();

                resultado = true;

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - UPDATE_SOLICITUD_SYNC : " + sQuery + " | Error: " + ex.Message);
                // The SqlException is replaced by a plain Exception that carries only its message
                // text. Callers that catch SqlException will not catch this one, and the original
                // exception is not attached as an inner exception.
                throw new Exception("SolicitudDao - UPDATE_SOLICITUD_SYNC : " + sQuery + " | Error: " + ex.Message);
            }
        }


        /// <summary>
        /// Metodo para buscar la existencia de las solicitudes por el identidicador unico que viene de Internet
        /// </summary>
        public bool SEARCH_SOLICITUD_INTERNETEXIST(SolicitudDto SolDto)
        {
            // Asks whether a request already exists for an internet id, bound as a nullable Int.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_SOLICITUD_INTERNETEXIST);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iIdInternet", SqlDbType.Int, SolDto.iIdInternet));

                sQuery = SP_SEARCH_SOLICITUD_INTERNETEXIST + " @p_iIdInternet = " + (null == SolDto.iIdInternet ? "null" : SolDto.iIdInternet.ToString());
                // The scalar is converted to Int16 and compared with zero. For example, 1 gives
                // true and 0 gives false. A null scalar, meaning no row, converts to 0 and gives
                // false. DBNull throws InvalidCastException, and a count above 32767 throws
                // OverflowException.
                if (Convert.ToInt16(cmd.ExecuteScalar()) > 0)
                {
                    return true;
                }
                return false;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - SP_SEARCH_SOLICITUD_INTERNETEXIST : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para buscar la existencia de las solicitudes canceladas por el identificador unico que viene de Internet
        /// </summary>
        public bool SEARCH_SOLICITUD_CANCELADA(SolicitudDto SolDto)
        {
            // Same check as SEARCH_SOLICITUD_INTERNETEXIST but against a different procedure, with
            // the same Int16 conversion and the same rule that true means a result above zero.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_SOLICITUD_CANCELADA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_iIdInternet", SqlDbType.Int, SolDto.iIdInternet));

                sQuery = SP_SEARCH_SOLICITUD_CANCELADA + " @p_iIdInternet = " + (null == SolDto.iIdInternet ? "null" : SolDto.iIdInternet.ToString());

                if (Convert.ToInt16(cmd.ExecuteScalar()) > 0)
                {
                    return true;
                }
                return false;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - SP_SEARCH_SOLICITUD_CANCELADA : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Metodo para buscar las solicitudes en tramite vencidas para ser canceladas por el sistema
        /// </summary>
        public List<SolicitudDto> UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO()
        {
            // Runs the expired-tramite procedure through ExecuteReader and returns whatever rows
            // it selects. Each row gives CURP, observations, year and folio, stored as
            // SolicitudExtendedDto instances.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO);
                cmd.CommandType = CommandType.StoredProcedure;
                sQuery = SP_UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO;

                SqlDataReader reader = cmd.ExecuteReader();

                List<SolicitudDto> list = new List<SolicitudDto>();

                while (reader.Read())
                {
                    SolicitudDto sdto;
                    int index = 0;

                    sdto = new SolicitudExtendedDto();
                    // The order here is CURP, observations, year, folio, which differs from every
                    // other mapping in the class. The procedure's column order must match it.
                    sdto.sCURPNino = DBNullToNotNull.GetString(reader, index++);
                    sdto.sObservaciones = DBNullToNotNull.GetString(reader, index++);
                    sdto.siAnio = DBNullToNotNull.GetSmallInt(reader, index++);
                    sdto.dcFolio = DBNullToNotNull.GetDecimal(reader, index++);
                    list.Add(sdto);
                }

                reader.Close();

                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO : " + sQuery + " | Error: " + ex.Message);
                // As in UPDATE_SOLICITUD_SYNC, the SqlException is turned into a plain Exception
                // carrying only the message.
                throw new Exception("SolicitudDao - UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO : " + sQuery + " | Error: " + ex.Message);
            }

        }


        /// <summary>
        /// Metodo para actualizar el estatus del niño.
        /// </summary>
        /// <param name="dto"></param>
        public bool UPDATE_ESTATUS_SOLICITUD_NINO(SolicitudDto dto)
        {
            // Updates a request's status by CURP, year and internet folio, and also passes
            // cancellation and tramite dates. The year is bound as Int although it is held as a
            // short.
            string sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_ESTATUS_SOLICITUD_NINO);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cCveEstatus", SqlDbType.Int, dto.iCveEstatus));
                cmd.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                cmd.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.siAnio));
                cmd.Parameters.Add(NewInputParameter("@p_cFolioInternet", SqlDbType.VarChar, dto.sFolioInternet));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaCancelacion", SqlDbType.DateTime, dto.dFechaCancelacion));
                cmd.Parameters.Add(NewInputParameter("@p_dFechaTramite", SqlDbType.DateTime, dto.dFechaTramite));

                // The year and cancellation date are written without null checks.
                // Nullable<T>.ToString() does not throw on a null value, so the log line still
                // builds when they are missing.
                sQuery = SP_UPDATE_ESTATUS_SOLICITUD_NINO + " @p_cCveEstatus = " + (null == dto.iCveEstatus ? "null" : dto.iCveEstatus.ToString()) +
                                                     ", @p_cCurpNino = " + (null == dto.sCURPNino ? "null" : dto.sCURPNino) +
                                                     "@p_iAnio = " + dto.siAnio.ToString()+
                                                     "@p_cFolioInternet = " + (null == dto.sFolioInternet ? "null" : dto.sFolioInternet) +
                                                     "@p_dFechaCancelacion = " + dto.dFechaCancelacion.ToString();

                // Returns true once ExecuteNonQuery completes, as the other write methods do.
                // Rows-affected is not checked, so an update that matched nothing still reports
                // true.
                bool resultado = false;

                cmd.ExecuteNonQuery();

                resultado = true;

                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SolicitudDao - UPDATE_ESTATUS_SOLICITUD_NINO : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

    }
}
