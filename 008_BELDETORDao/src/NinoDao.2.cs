/*
 * Reads and writes child records through SQL Server stored procedures, with one public method per
 * procedure, using the connection and transaction that the constructor hands to AbstractDao. Each
 * method takes the same path: it gets a command from GetNewCommand, sets it to StoredProcedure,
 * adds input parameters from DTO fields, builds a text copy of the call for the log, then runs
 * ExecuteReader, ExecuteScalar or ExecuteNonQuery and maps the result into DTOs. Result columns
 * are mapped by ordinal or by column name, so each mapping depends on the procedure's result
 * layout. Every catch handles only SqlException: it writes the method name and error to
 * CommonLogger and throws again, and UPDATE_NINO_SYNC is the one method that throws a new
 * Exception instead.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.Inscripcion;
using NinoExtendedDto = BELDETOR.Dto.Expediente.NinoExtendedDto;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Declares only constant procedure names. Any per-instance state lives in AbstractDao, which
    /// receives the connection and transaction from the constructor.
    /// </summary>
    public class NinoDao : AbstractDao
    {
        /// <summary>
        /// Stored-procedure names, one per method. Most methods repeat the name as a literal in
        /// their log text instead of using the constant, so renaming a procedure means changing
        /// both places.
        /// </summary>
        private const string SP_GET_NINO_BY_CURP = "usp_ReadNinoAll";
        private const string SP_UPDATE_NINO = "usp_UpdateNino";
        private const string SP_INSERT_NINO = "usp_CreateNino";
        private const string SP_DELETE_NINO = "usp_DeleteNino";
        private const string SP_UPDATE_CURP_NINO = "usp_UpdateCambiaCURP";
        private const string SP_SEARCH_NINO_CURP_BY_ESTATUS = "usp_ReadNinoBusca";
        private const string SP_GET_DESCESTATUS_BY_CURP = "usp_ReadNinoEstatus";
        private const string SP_GET_DESCSALA_BY_CURP = "usp_ReadNumeroSalaByCurp";
        private const string SP_GET_REPORTE_CONTROL_PESO = "usp_ReadNinoExamenMedico";
        private const string SP_SEARCH_NINO_BY_NSS_ESTATUS = "usp_ReadNinoNss";
        private const string SP_GET_REPORTE_EXP_CERTIFICADO_DATOS_MENOR = "usp_ReadDatosNino";
        private const string SP_SEARCH_NINO_BY_ESTATUS = "usp_ReadNinoCveEst";
        private const string SP_SEARCH_REPORTE_EXP_CEDULA = "usp_ReadReporteCedula";
        private const string SP_SEARCH_REPORTE_EXP_CEDULA_X_CURP = "usp_ReadautorizadosXcurp";
        private const string SP_SEARCH_NINO_CURP_NOMBRE_BY_SALA = "usp_ReadNomCurpSala";
        private const string SP_SEARCH_NINO_REPORTE_MADRE_DRARONO = "usp_ReadNinoMenorDepen";
        private const string SP_COUNT_NINOS_X_NSS = "usp_ReadNinoNssCount";
        private const string SP_SEARCH_REPORTE_CTRL_POB_NINO_NUEVO_INGRESO = "usp_ReadIngresosSemanales";
        private const string SP_UPDATE_ESTATUS_NINO = "usp_UpdateEstatusNino";
        private const string SP_SEARCH_NINOS_BAJA_PROGRAMADA = "usp_ReadNinosconBajaProgramada";
        private const string SP_SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS = "usp_ReadNinosconBajaFaltasConsecutivas";
        private const string SP_GET_FECHA_NACIMIENTO_BY_CURP = "usp_ReadNinoFechanacimiento";
        private const string SP_SEARCH_NINOS_SYNC = "usp_ReadSyncNinos";
        private const string SP_UPDATE_NINO_SYNC = "usp_UpdateSyncNinos";
        private const string SP_VALIDA_EDAD_NINO_INSCRIPCION = "usp_ReadValidaEdadInscripcion";
        private const string SP_SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR = "usp_ReadPersonasCapturoHuellaDactilar";
        private const string SP_SEARCH_NINOS_CAMBIO_SALA_AREA = "usp_ReadNinosCambioSalaArea";

        /// <summary>
        /// Passes the caller's connection and transaction straight to AbstractDao. Nothing in this
        /// class opens, commits or closes either of them.
        /// </summary>
        public NinoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Returns the child whose CURP matches dto.sCURPNino, or null unless the procedure yields
        /// exactly one row. Zero rows and two or more rows both give null, so a caller cannot tell
        /// a missing CURP from a duplicate one.
        /// </summary>
        public NinoDto GET_NINO_BY_CURP(NinoDto dto)
        {
            // Starts empty, and the catch block logs whatever it holds when the SqlException
            // occurs.
            string QueryExecutedToLog = "";
            try
            {
                NinoDto result = null;
                // GetNewCommand comes from AbstractDao. Setting StoredProcedure afterwards makes
                // the command text be taken as a procedure name rather than as a SQL batch.
                SqlCommand spc = GetNewCommand(SP_GET_NINO_BY_CURP);
                spc.CommandType = CommandType.StoredProcedure;

                // Only sCURPNino is read from the argument; every other DTO field is ignored.
                spc.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                // Built before execution so that a failed call is logged with the exact argument
                // sent. A null CURP is shown as the word null.
                QueryExecutedToLog = "usp_ReadNinoAll @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                int count = 0;
                SqlDataReader reader = spc.ExecuteReader();
                NinoDto reg = new NinoDto();
                // Every row overwrites the same reg object. The count then decides whether it is
                // returned, so with several rows reg holds the last one, but null comes back
                // anyway.
                while (reader.Read())
                {
                    // Columns are read by ordinal. The procedure must return eleven columns in
                    // this order: surname, CURP, second surname, name, birth date, enrolment date,
                    // NSS, gender, status, modification number and photo.
                    int i = 0;
                    reg.sApellidoPaterno = DBNullToNotNull.GetString(reader, i++);
                    reg.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    reg.sApellidoMaterno = DBNullToNotNull.GetString(reader, i++);
                    reg.sNombre = DBNullToNotNull.GetString(reader, i++);
                    reg.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.sNSS = DBNullToNotNull.GetString(reader, i++);
                    reg.sGenero = DBNullToNotNull.GetString(reader, i++);
                    reg.siCveEstatus = DBNullToNotNull.GetInt16(reader, i++);
                    reg.iNumeroModificacion = DBNullToNotNull.GetInt(reader, i++);
                    reg.btFoto = DBNullToNotNull.GetByte(reader, i++);
                    count++;
                }
                // Closed before returning because an open SqlDataReader keeps its connection busy
                // for the next command.
                reader.Close();
                if (count == 1) result = reg;
                else
                {
                    result = null;
                }
                return result;
            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - GET_NINO_BY_CURP : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Sends every field of dto to usp_UpdateNino. It returns true once the procedure
        /// completes, and any failure reaches the caller as an exception, never as false.
        /// </summary>
        public bool UPDATE_NINO(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_UPDATE_NINO);
                spc.CommandType = CommandType.StoredProcedure;

                // Parameters are bound by name for a stored procedure, so the order they are added
                // in does not have to match the procedure's declaration order.
                spc.Parameters.Add(NewInputParameter("@p_pFoto", SqlDbType.Image, dto.btFoto));
                spc.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.SmallInt, dto.siCveEstatus));
                spc.Parameters.Add(NewInputParameter("@p_iNumeroModificacion", SqlDbType.Int, dto.iNumeroModificacion));
                spc.Parameters.Add(NewInputParameter("@p_dFechaNacimiento", SqlDbType.DateTime, dto.dFechaNacimiento));

                // An unset enrolment date, either null or DateTime.MinValue, goes to the procedure
                // as a null parameter instead of as the minimum date.
                if (dto.dFechaInscripcion == null || dto.dFechaInscripcion == DateTime.MinValue)
                    spc.Parameters.Add(NewInputParameter("@p_dFechaInscripcion", SqlDbType.DateTime, null));
                else
                    spc.Parameters.Add(NewInputParameter("@p_dFechaInscripcion", SqlDbType.DateTime, (DateTime.Parse(dto.dFechaInscripcion.ToString())).ToShortDateString()));

                spc.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                spc.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                spc.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                spc.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                spc.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                spc.Parameters.Add(NewInputParameter("@p_cGenero", SqlDbType.VarChar, dto.sGenero));

                // Lists the parameters in the order they were added. btFoto.ToString() writes the
                // array's type name, not its bytes, so the photo content never enters the log.
                QueryExecutedToLog = "usp_UpdateNino @p_pFoto = " + (dto.btFoto == null ? "null" : dto.btFoto.ToString())
                    + ", @p_iCveEstatus = " + (dto.siCveEstatus == null ? "null" : dto.siCveEstatus.ToString())
                    + ", @p_iNumeroModificacion = " + (dto.iNumeroModificacion == null ? "null" : dto.iNumeroModificacion.ToString())
                    + ", @p_dFechaNacimiento = " + (dto.dFechaNacimiento == null ? "null" : dto.dFechaNacimiento.Value.ToShortDateString())
                    + ", @p_dFechaInscripcion = " + (dto.dFechaInscripcion == null ? "null" : dto.dFechaInscripcion.Value.ToShortDateString())
                    + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno)
                    + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                    + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno)
                    + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre)
                    + ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS)
                    + ", @p_cGenero = " + (dto.sGenero == null ? "null" : dto.sGenero);


                // ret can only become true. Reaching the assignment below means ExecuteNonQuery
                // returned without throwing.
                bool ret = false;

                // The affected-row count is not checked, so an update that matched no CURP still
                // returns true.
                spc.ExecuteNonQuery();
                ret = true;

                return ret;
            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - UPDATE_NINO : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Creates a child row from every field of dto and returns true once usp_CreateNino
        /// completes. Any rejection by the database reaches the caller as the rethrown
        /// SqlException.
        /// </summary>
        public bool INSERT_NINO(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_INSERT_NINO);
                spc.CommandType = CommandType.StoredProcedure;

                spc.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                spc.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                spc.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                spc.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                spc.Parameters.Add(NewInputParameter("@p_dFechaNacimiento", SqlDbType.DateTime, dto.dFechaNacimiento));
                // Unlike UPDATE_NINO, the enrolment date is passed through unchanged, including
                // any time of day, with no special handling of null or MinValue.
                spc.Parameters.Add(NewInputParameter("@p_dFechaInscripcion", SqlDbType.DateTime, dto.dFechaInscripcion));
                spc.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                spc.Parameters.Add(NewInputParameter("@p_cGenero", SqlDbType.VarChar, dto.sGenero));
                spc.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.SmallInt, dto.siCveEstatus));
                spc.Parameters.Add(NewInputParameter("@p_iNumeroModificacion", SqlDbType.Int, dto.iNumeroModificacion));
                spc.Parameters.Add(NewInputParameter("@p_pFoto", SqlDbType.Image, dto.btFoto));

                // sNSS is concatenated without the null test used for the other fields, so a null
                // NSS appears as empty text in the log rather than as the word null.
                QueryExecutedToLog = "usp_CreateNino @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                    + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno)
                    + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno)
                    + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre)
                    + ", @p_dFechaNacimiento = " + (dto.dFechaNacimiento == null ? "null" : dto.dFechaNacimiento.Value.ToShortDateString())
                    + ", @p_dFechaInscripcion = " + (dto.dFechaInscripcion == null ? "null" : dto.dFechaInscripcion.Value.ToShortDateString())
                    + ", @p_cNSS = " + dto.sNSS
                    + ", @p_cGenero = " + (dto.sGenero == null ? "null" : dto.sGenero.ToString())
                    + ", @p_iCveEstatus = " + (dto.siCveEstatus == null ? "null" : dto.siCveEstatus.ToString())
                    + ", @p_iNumeroModificacion = " + (dto.iNumeroModificacion == null ? "null" : dto.iNumeroModificacion.ToString())
                    + " @p_pFoto = " + (dto.btFoto == null ? "null" : dto.btFoto.ToString());


                // As in UPDATE_NINO, the result is true whenever ExecuteNonQuery returns.
                bool ret = false;

                spc.ExecuteNonQuery();
                ret = true;

                return ret;
            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - INSERT_NINO : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Deletes by CURP. Only sCURPNino is sent, and the other DTO fields are ignored.
        /// </summary>
        public bool DELETE_NINO(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_DELETE_NINO);
                spc.CommandType = CommandType.StoredProcedure;

                spc.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                QueryExecutedToLog = "usp_DeleteNino @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);


                bool ret = false;

                // No row count is checked, so deleting a CURP that does not exist still returns
                // true.
                spc.ExecuteNonQuery();
                ret = true;

                return ret;
            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - DELETE_NINO : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Renames a child's CURP. It takes the Inscripcion NinoExtendedDto, written with its full
        /// name because the using alias makes the bare name mean the Expediente type.
        /// </summary>
        public bool UPDATE_CURP_NINO(BELDETOR.Dto.Inscripcion.NinoExtendedDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_UPDATE_CURP_NINO);
                spc.CommandType = CommandType.StoredProcedure;

                // The current CURP travels in sCURP and the replacement in sCURPNino. Filling them
                // the other way round would rename in the opposite direction.
                spc.Parameters.Add(NewInputParameter("@p_cCURPNinoVieja", SqlDbType.VarChar, dto.sCURP));
                spc.Parameters.Add(NewInputParameter("@p_cCURPNinoNueva", SqlDbType.VarChar, dto.sCURPNino));

                QueryExecutedToLog = "usp_UpdateCambiaCURP @p_cCURPNinoVieja = " + (dto.sCURP == null ? "null" : dto.sCURP)
                    + ", @p_cCURPNinoNueva = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);


                bool ret = false;

                // The row count is not used, so a rename that matched nothing still
                // returns true.
                spc.ExecuteNonQuery();
                ret = true;

                return ret;
            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - UPDATE_CURP_NINO : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Searches children by a mode number and by name, CURP, month and year filters. It returns
        /// an empty list, never null, when nothing matches.
        /// </summary>
        public List<NinoExtendedInscripcionDto> SEARCH_NINO_CURP_BY_ESTATUS(NinoExtendedDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_SEARCH_NINO_CURP_BY_ESTATUS);
                spc.CommandType = CommandType.StoredProcedure;

                // iOpcion goes first and is sent as Int; its values are interpreted inside
                // usp_ReadNinoBusca.
                spc.Parameters.Add(NewInputParameter("@p_cOpcion", SqlDbType.Int, dto.iOpcion));
                spc.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                spc.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                spc.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                spc.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // iMes and iAnio are declared as VarChar here, so the provider sends them as text.
                spc.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.VarChar, dto.iMes));
                spc.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.VarChar, dto.iAnio));

                // The log text stops after the CURP. A logged failure therefore does not show the
                // month and year that were sent.
                QueryExecutedToLog = "usp_ReadNinoBusca @p_cOpcion = " + (dto.iOpcion == null ? "null" : dto.iOpcion.ToString())
                    + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno)
                    + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno)
                    + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre)
                    + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                // Created before execution, so a procedure that returns no rows yields an empty
                // list.
                List<NinoExtendedInscripcionDto> lista = new List<NinoExtendedInscripcionDto>();

                SqlDataReader reader = spc.ExecuteReader();
                while (reader.Read())
                {
                    // A new DTO for each row, with five columns read by position: CURP, surname,
                    // second surname, name and tutor type.
                    int i = 0;
                    NinoExtendedInscripcionDto reg = new NinoExtendedInscripcionDto();
                    reg.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    reg.sApellidoPaterno = DBNullToNotNull.GetString(reader, i++);
                    reg.sApellidoMaterno = DBNullToNotNull.GetString(reader, i++);
                    reg.sNombre = DBNullToNotNull.GetString(reader, i++);
                    reg.sTipoTutor = DBNullToNotNull.GetString(reader, i++);
                    lista.Add(reg);
                }
                reader.Close();
                return lista;

            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINO_CURP_BY_ESTATUS : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Returns the first column of the first row as text. Convert.ToString turns both no row
        /// (null) and a database NULL (DBNull) into an empty string, so an empty result can mean an
        /// unknown child or no status.
        /// </summary>
        public string GET_DESCESTATUS_BY_CURP(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_GET_DESCESTATUS_BY_CURP);
                spc.CommandType = CommandType.StoredProcedure;

                spc.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                QueryExecutedToLog = "usp_ReadNinoEstatus @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                string result = "";
                result = Convert.ToString(spc.ExecuteScalar());
                return result;

            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - GET_DESCESTATUS_BY_CURP : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Follows the same scalar pattern as GET_DESCESTATUS_BY_CURP. An unknown CURP and a NULL
        /// room value both come back as an empty string.
        /// </summary>
        public string GET_DESCSALA_BY_CURP(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_GET_DESCSALA_BY_CURP);
                spc.CommandType = CommandType.StoredProcedure;

                spc.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                QueryExecutedToLog = "usp_ReadNumeroSalaByCurp @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                string result = "";
                result = Convert.ToString(spc.ExecuteScalar());
                return result;

            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - GET_DESCSALA_BY_CURP : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Builds one weight-control report record from usp_ReadNinoExamenMedico, or returns null
        /// unless exactly one row comes back.
        /// </summary>
        public NinoExtendedDto GET_REPORTE_CONTROL_PESO(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                NinoExtendedDto result = null;
                SqlCommand spc = GetNewCommand(SP_GET_REPORTE_CONTROL_PESO);
                spc.CommandType = CommandType.StoredProcedure;

                spc.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));

                QueryExecutedToLog = "usp_ReadNinoExamenMedico @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                int count = 0;
                SqlDataReader reader = spc.ExecuteReader();
                NinoExtendedDto reg = new NinoExtendedDto();
                // Holders for the three intake measurements, which the procedure returns as text
                // and which are converted to decimal below.
                string sPesoInicial, sTallaInicial, sPCInicial;
                decimal valorDecimal;
                while (reader.Read())
                {
                    // Ten columns by ordinal: name, gender, birth date, perinatal weight,
                    // enrolment date, perinatal length, then intake weight, intake length and
                    // sPCInicial as text, and the month at position nine.
                    int i = 0;
                    reg.sNombre = DBNullToNotNull.GetString(reader, i++);
                    reg.sGenero = DBNullToNotNull.GetString(reader, i++);
                    reg.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.nPesoPerinatal = DBNullToNotNull.GetDecimal(reader, i++);
                    reg.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.sTallaPerinatal = DBNullToNotNull.GetString(reader, i++);
                    sPesoInicial = DBNullToNotNull.GetString(reader, i++);
                    sTallaInicial = DBNullToNotNull.GetString(reader, i++);
                    sPCInicial = DBNullToNotNull.GetString(reader, i++);
                    // TryParse only tests the text and valorDecimal is discarded; Parse then repeats the
                    // conversion. Both use the current culture, so "3,5" and "3.5" parse
                    // differently depending on the server locale.
                    if (decimal.TryParse(sPesoInicial, out valorDecimal))
                        reg.nPesoIngreso = decimal.Parse(sPesoInicial);
                    else
                        reg.nPesoIngreso = .0M;

                    // Uses the same rule as the weight. Text that does not parse, such as an empty
                    // string or "n/a", becomes 0, so a zero in the report can mean missing data as
                    // well as a real zero.
                    if (decimal.TryParse(sTallaInicial, out valorDecimal))
                        reg.nTallaIngreso = decimal.Parse(sTallaInicial);
                    else
                        reg.nTallaIngreso = .0M;

                    if (decimal.TryParse(sPCInicial, out valorDecimal))
                        reg.nPCIngreso = decimal.Parse(sPCInicial);
                    else
                        reg.nPCIngreso = .0M;

                    // iMes is read after the three string columns. Adding a column before it in
                    // the procedure would shift this ordinal onto the wrong data.
                    reg.iMes = DBNullToNotNull.GetInt(reader, i++);
                    count++;
                }
                reader.Close();
                if (count == 1) result = reg;
                else
                {
                    result = null;
                }
                return result;
            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - GET_REPORTE_CONTROL_PESO : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Lists children for one NSS and status, with one NinoDto per row built from nine columns
        /// by position.
        /// </summary>
        public List<NinoDto> SEARCH_NINO_BY_NSS_ESTATUS(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_SEARCH_NINO_BY_NSS_ESTATUS);
                spc.CommandType = CommandType.StoredProcedure;

                // Status is sent as TinyInt here, which holds only 0 to 255, while other methods
                // send the same field as SmallInt or Int.
                spc.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.TinyInt, dto.siCveEstatus));
                spc.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                QueryExecutedToLog = "usp_ReadNinoNss @p_iCveEstatus = " + (dto.siCveEstatus == null ? "null" : dto.siCveEstatus.ToString())
                    + ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                List<NinoDto> lista = new List<NinoDto>();

                SqlDataReader reader = spc.ExecuteReader();
                while (reader.Read())
                {
                    int i = 0;
                    NinoDto reg = new NinoDto();
                    // The column order differs from GET_NINO_BY_CURP, because both surnames come
                    // before name and CURP, so the two mappings cannot be shared.
                    reg.sApellidoPaterno = DBNullToNotNull.GetString(reader, i++);
                    reg.sApellidoMaterno = DBNullToNotNull.GetString(reader, i++);
                    reg.sNombre = DBNullToNotNull.GetString(reader, i++);
                    reg.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    reg.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.sNSS = DBNullToNotNull.GetString(reader, i++);
                    reg.sGenero = DBNullToNotNull.GetString(reader, i++);
                    reg.siCveEstatus = DBNullToNotNull.GetInt16(reader, i++);
                    lista.Add(reg);
                }
                reader.Close();
                return lista;

            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINO_BY_NSS_ESTATUS : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Returns the child data for the certificate report, or null unless exactly one row comes
        /// back.
        /// </summary>
        public NinoExtendedDto GET_REPORTE_EXP_CERTIFICADO_DATOS_MENOR(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                NinoExtendedDto result = null;
                SqlCommand spc = GetNewCommand(SP_GET_REPORTE_EXP_CERTIFICADO_DATOS_MENOR);
                spc.CommandType = CommandType.StoredProcedure;

                spc.Parameters.Add(NewInputParameter("@p_cCurpnino", SqlDbType.VarChar, dto.sCURPNino));

                QueryExecutedToLog = "usp_ReadDatosNino @p_cCurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                int count = 0;
                SqlDataReader reader = spc.ExecuteReader();
                NinoExtendedDto reg = new NinoExtendedDto();
                while (reader.Read())
                {
                    // Six columns by position: name, surname, second surname, room key, birth date
                    // and enrolment date.
                    int i = 0;
                    reg.sNombre = DBNullToNotNull.GetString(reader, i++);
                    reg.sApellidoPaterno = DBNullToNotNull.GetString(reader, i++);
                    reg.sApellidoMaterno = DBNullToNotNull.GetString(reader, i++);
                    reg.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    reg.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
                    count++;
                }
                reader.Close();
                if (count == 1) result = reg;
                else
                {
                    result = null;
                }
                return result;
            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - GET_REPORTE_EXP_CERTIFICADO_DATOS_MENOR : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Lists CURP and name for each child the procedure returns for the given status. Every
        /// other DTO field stays at its default.
        /// </summary>
        public List<NinoDto> SEARCH_NINO_BY_ESTATUS(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_SEARCH_NINO_BY_ESTATUS);
                spc.CommandType = CommandType.StoredProcedure;

                // Status goes out as Int for this procedure.
                spc.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.Int, dto.siCveEstatus));

                QueryExecutedToLog = "usp_ReadNinoCveEst @p_iCveEstatus = " + (dto.siCveEstatus == null ? "null" : dto.siCveEstatus.ToString());

                List<NinoDto> lista = new List<NinoDto>();

                SqlDataReader reader = spc.ExecuteReader();
                while (reader.Read())
                {
                    int i = 0;
                    NinoDto reg = new NinoDto();
                    reg.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    reg.sNombre = DBNullToNotNull.GetString(reader, i++);
                    lista.Add(reg);
                }
                reader.Close();
                return lista;

            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINO_BY_ESTATUS : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Returns the card report rows for a CURP, one DTO per row. Each row has twenty-two
        /// columns mapped by position.
        /// </summary>
        public List<ReporteExpedienteCedulaMenorDto> SEARCH_REPORTE_EXP_CEDULA(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_SEARCH_REPORTE_EXP_CEDULA);
                spc.CommandType = CommandType.StoredProcedure;

                spc.Parameters.Add(NewInputParameter("@p_cCurpnino", SqlDbType.VarChar, dto.sCURPNino));

                QueryExecutedToLog = "usp_ReadReporteCedula @p_cCurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                List<ReporteExpedienteCedulaMenorDto> lista = new List<ReporteExpedienteCedulaMenorDto>();

                SqlDataReader reader = spc.ExecuteReader();
                while (reader.Read())
                {
                    // The child's surnames go into sPaternoNino and sMaternoNino, and the fields
                    // ending in Ase take the insured person's data. The order is fixed, so the
                    // procedure's columns must keep this sequence.
                    int i = 0;
                    ReporteExpedienteCedulaMenorDto reg = new ReporteExpedienteCedulaMenorDto();
                    reg.sDescUnidadMedica = DBNullToNotNull.GetString(reader, i++);
                    reg.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.sCveNumeroSala = DBNullToNotNull.GetString(reader, i++);
                    reg.sDescSala = DBNullToNotNull.GetString(reader, i++);
                    reg.sTipoTutor = DBNullToNotNull.GetString(reader, i++);
                    reg.sPaternoNino = DBNullToNotNull.GetString(reader, i++);
                    reg.sMaternoNino = DBNullToNotNull.GetString(reader, i++);
                    reg.sNombre = DBNullToNotNull.GetString(reader, i++);
                    reg.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.sCURPnino = DBNullToNotNull.GetString(reader, i++);
                    reg.sNSS = DBNullToNotNull.GetString(reader, i++);
                    reg.sCURPasegurado = DBNullToNotNull.GetString(reader, i++);
                    reg.sPaternoAse = DBNullToNotNull.GetString(reader, i++);
                    reg.sMaternoAse = DBNullToNotNull.GetString(reader, i++);
                    reg.sNombreAse = DBNullToNotNull.GetString(reader, i++);
                    reg.sDomicilio = DBNullToNotNull.GetString(reader, i++);
                    reg.sTelefonoAse = DBNullToNotNull.GetString(reader, i++);
                    reg.sCorreoElectronicoAse = DBNullToNotNull.GetString(reader, i++);
                    reg.sRazonSocial = DBNullToNotNull.GetString(reader, i++);
                    reg.sDomicilioEmpresa = DBNullToNotNull.GetString(reader, i++);
                    reg.sJornada = DBNullToNotNull.GetString(reader, i++);
                    reg.sTelefono = DBNullToNotNull.GetString(reader, i++);
                    lista.Add(reg);
                }
                reader.Close();
                return lista;

            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_REPORTE_EXP_CEDULA : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Uses the same DTO as SEARCH_REPORTE_EXP_CEDULA but fills only seven fields from
        /// usp_ReadautorizadosXcurp. The rest keep their defaults.
        /// </summary>
        public List<ReporteExpedienteCedulaMenorDto> SEARCH_REPORTE_EXP_CEDULA_X_CURP(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_SEARCH_REPORTE_EXP_CEDULA_X_CURP);
                spc.CommandType = CommandType.StoredProcedure;

                spc.Parameters.Add(NewInputParameter("@p_cCurpnino", SqlDbType.VarChar, dto.sCURPNino));

                QueryExecutedToLog = "usp_ReadautorizadosXcurp @p_cCurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                List<ReporteExpedienteCedulaMenorDto> lista = new List<ReporteExpedienteCedulaMenorDto>();

                SqlDataReader reader = spc.ExecuteReader();
                while (reader.Read())
                {
                    // Seven columns by position: name, surname, second surname, CURP, address,
                    // sTelefonoAse and sTelefono.
                    int i = 0;
                    ReporteExpedienteCedulaMenorDto reg = new ReporteExpedienteCedulaMenorDto();
                    reg.sNombre = DBNullToNotNull.GetString(reader, i++);
                    reg.sPaternoNino = DBNullToNotNull.GetString(reader, i++);
                    reg.sMaternoNino = DBNullToNotNull.GetString(reader, i++);
                    reg.sCURPnino = DBNullToNotNull.GetString(reader, i++);
                    reg.sDomicilio = DBNullToNotNull.GetString(reader, i++);
                    reg.sTelefonoAse = DBNullToNotNull.GetString(reader, i++);
                    reg.sTelefono = DBNullToNotNull.GetString(reader, i++);
                    lista.Add(reg);
                }
                reader.Close();
                return lista;

            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_REPORTE_EXP_CEDULA_X_CURP : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Searches by intake month, room, names and CURP, and returns names, CURP and a full-name
        /// column per row.
        /// </summary>
        public List<NinoExtendedDto> SEARCH_NINO_CURP_NOMBRE_BY_SALA(NinoExtendedDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_SEARCH_NINO_CURP_NOMBRE_BY_SALA);
                spc.CommandType = CommandType.StoredProcedure;

                // All six filters are sent as VarChar. A null field becomes a null argument
                // through NewInputParameter, and the log shows it as the word null.
                spc.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                spc.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                spc.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                spc.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                spc.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                spc.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));

                QueryExecutedToLog = "usp_ReadNomCurpSala @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso)
                    + ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala)
                    + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno)
                    + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno)
                    + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino)
                    + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre);

                List<NinoExtendedDto> lista = new List<NinoExtendedDto>();

                SqlDataReader reader = spc.ExecuteReader();
                while (reader.Read())
                {
                    int i = 0;
                    NinoExtendedDto reg = new NinoExtendedDto();
                    reg.sNombre = DBNullToNotNull.GetString(reader, i++);
                    reg.sApellidoPaterno = DBNullToNotNull.GetString(reader, i++);
                    reg.sApellidoMaterno = DBNullToNotNull.GetString(reader, i++);
                    reg.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    // sNombreCompleto comes ready-made from the fifth column; it is not built here
                    // from the three name parts.
                    reg.sNombreCompleto = DBNullToNotNull.GetString(reader, i++);
                    lista.Add(reg);
                }
                reader.Close();
                return lista;

            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINO_CURP_NOMBRE_BY_SALA : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Lists the children linked to one NSS. It uses the same nine-column layout as
        /// SEARCH_NINO_BY_NSS_ESTATUS but sends no status filter.
        /// </summary>
        public List<NinoDto> SEARCH_NINO_REPORTE_MADRE_DRARONO(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_SEARCH_NINO_REPORTE_MADRE_DRARONO);
                spc.CommandType = CommandType.StoredProcedure;

                spc.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                QueryExecutedToLog = "usp_ReadNinoMenorDepen @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                List<NinoDto> lista = new List<NinoDto>();

                SqlDataReader reader = spc.ExecuteReader();
                while (reader.Read())
                {
                    int i = 0;
                    NinoDto reg = new NinoDto();
                    reg.sApellidoPaterno = DBNullToNotNull.GetString(reader, i++);
                    reg.sApellidoMaterno = DBNullToNotNull.GetString(reader, i++);
                    reg.sNombre = DBNullToNotNull.GetString(reader, i++);
                    reg.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    reg.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.sNSS = DBNullToNotNull.GetString(reader, i++);
                    reg.sGenero = DBNullToNotNull.GetString(reader, i++);
                    reg.siCveEstatus = DBNullToNotNull.GetInt16(reader, i++);
                    lista.Add(reg);
                }
                reader.Close();
                return lista;

            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINO_REPORTE_MADRE_DRARONO : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Returns the count that usp_ReadNinoNssCount gives for an NSS.
        /// </summary>
        public long COUNT_NINOS_X_NSS(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_COUNT_NINOS_X_NSS);
                spc.CommandType = CommandType.StoredProcedure;

                spc.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                QueryExecutedToLog = "usp_ReadNinoNssCount @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);
                long result = 0;
                // Convert.ToInt64 turns a missing result (null) into 0. A database NULL in the
                // scalar would throw InvalidCastException, which the SqlException catch does not
                // log.
                result = Convert.ToInt64(spc.ExecuteScalar());
                return result;

            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - COUNT_NINOS_X_NSS : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Returns new-intake rows for a delegation, unit, room, shift and report start, with all
        /// five filters sent as text.
        /// </summary>
        public List<NinoExtendedDto> SEARCH_REPORTE_CTRL_POB_NINO_NUEVO_INGRESO(NinoExtendedDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_SEARCH_REPORTE_CTRL_POB_NINO_NUEVO_INGRESO);
                spc.CommandType = CommandType.StoredProcedure;

                spc.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                spc.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                spc.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                spc.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                spc.Parameters.Add(NewInputParameter("@p_cInicioReporte", SqlDbType.VarChar, dto.sInicioReporte));

                // A timeout of 0 means no limit, so this call waits for the procedure however long
                // it runs instead of failing after the default period.
                spc.CommandTimeout = 0;

                QueryExecutedToLog = "usp_ReadIngresosSemanales @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion)
                    + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad)
                    + ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala)
                    + ", @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno)
                    + ", @p_cInicioReporte = " + (dto.sInicioReporte == null ? "null" : dto.sInicioReporte);

                List<NinoExtendedDto> lista = new List<NinoExtendedDto>();

                SqlDataReader reader = spc.ExecuteReader();
                while (reader.Read())
                {
                    // Five columns by position: full name, birth date, enrolment date, intake
                    // month and room description.
                    int i = 0;
                    NinoExtendedDto reg = new NinoExtendedDto();
                    reg.sNombreCompleto = DBNullToNotNull.GetString(reader, i++);
                    reg.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.sMesIngreso = DBNullToNotNull.GetString(reader, i++);
                    reg.sDescSala = DBNullToNotNull.GetString(reader, i++);
                    lista.Add(reg);
                }
                reader.Close();
                return lista;

            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_REPORTE_CTRL_POB_NINO_NUEVO_INGRESO : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// PROC: Ejecuta el procedimiento que actualiza el estatus de los niños
        /// </summary>
        public bool UPDATE_ESTATUS_NINO()
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_UPDATE_ESTATUS_NINO);
                spc.CommandType = CommandType.StoredProcedure;

                // The procedure takes no parameters, so the log text is just its name.
                QueryExecutedToLog = SP_UPDATE_ESTATUS_NINO;

                bool ret = false;

                // Returns true once the procedure finishes. Which rows change is decided entirely
                // inside usp_UpdateEstatusNino.
                spc.ExecuteNonQuery();
                ret = true;

                return ret;
            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - UPDATE_ESTATUS_NINO : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Lists children with a scheduled withdrawal, together with the withdrawal reason, request
        /// year and folio, and a disability flag.
        /// </summary>
        public List<NinoExtendedInscripcionDto> SEARCH_NINOS_BAJA_PROGRAMADA()
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_SEARCH_NINOS_BAJA_PROGRAMADA);
                spc.CommandType = CommandType.StoredProcedure;

                QueryExecutedToLog = SP_SEARCH_NINOS_BAJA_PROGRAMADA;

                List<NinoExtendedInscripcionDto> lista = new List<NinoExtendedInscripcionDto>();

                SqlDataReader reader = spc.ExecuteReader();

                while (reader.Read())
                {
                    NinoExtendedInscripcionDto reg;
                    int i = 0;
                    reg = new NinoExtendedInscripcionDto();
                    // The first two columns are read by position and the rest by name. The
                    // procedure must keep CURP and status first, while the named columns may
                    // appear in any order.
                    reg.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    reg.siCveEstatus = DBNullToNotNull.GetInt16(reader, i++);
                    reg.sNSS = Convert.ToString(reader["AseguradoNSS"]);
                    // Convert.ToInt32 and Convert.ToBoolean throw InvalidCastException on a
                    // database NULL, so these columns must never be NULL, and that exception is
                    // not logged by the SqlException catch. Convert.ToString turns a NULL NSS into
                    // an empty string.
                    reg.iBajaConsecutivo = Convert.ToInt32(reader["BajaConsecutivo"]);
                    reg.iBajaCveMotivo = Convert.ToInt32(reader["BajaCveMotivo"]);
                    reg.iSolicitudBajaAnio = Convert.ToInt32(reader["SolicitudBajaAnio"]);
                    reg.iSolicitudBajaFolio = Convert.ToInt32(reader["SolicitudBajaFolio"]);
                    reg.bDiscapacidad = Convert.ToBoolean(reader["SolicitudDiscapacidad"]);
                    lista.Add(reg);
                }
                reader.Close();
                return lista;
            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINOS_BAJA_PROGRAMADA : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Lists CURP and status, read by position, for each child
        /// usp_ReadNinosconBajaFaltasConsecutivas returns.
        /// </summary>
        public List<NinoDto> SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS()
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS);
                spc.CommandType = CommandType.StoredProcedure;

                QueryExecutedToLog = SP_SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS;

                List<NinoDto> lista = new List<NinoDto>();

                SqlDataReader reader = spc.ExecuteReader();

                while (reader.Read())
                {
                    NinoDto reg;
                    int i = 0;
                    reg = new NinoDto();
                    reg.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    reg.siCveEstatus = DBNullToNotNull.GetInt16(reader, i++);
                    lista.Add(reg);
                }
                reader.Close();
                return lista;
            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Returns a NinoDto holding only the birth date, or null unless exactly one row matches
        /// the CURP.
        /// </summary>
        public NinoDto GET_FECHA_NACIMIENTO_BY_CURP(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                NinoDto result = null;
                SqlCommand spc = GetNewCommand(SP_GET_FECHA_NACIMIENTO_BY_CURP);
                spc.CommandType = CommandType.StoredProcedure;

                spc.Parameters.Add(NewInputParameter("@p_cCURPnino", SqlDbType.VarChar, dto.sCURPNino));

                int count = 0;
                SqlDataReader reader = spc.ExecuteReader();
                NinoDto reg = new NinoDto();
                while (reader.Read())
                {
                    int i = 0;
                    reg.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, i++);
                    count++;
                }
                reader.Close();
                if (count == 1) result = reg;
                else
                {
                    result = null;
                }
                return result;
            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - GET_FECHA_NACIMIENTO_BY_CURP : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Asks usp_ReadValidaEdadInscripcion about the birth date, enrolment date and room. It
        /// returns true only when the scalar result is exactly 1.
        /// </summary>
        public bool VALIDAR_EDAD_INSCRIPCION(NinoExtendedInscripcionDto dto)
        {
            try
            {
                bool valida = false;


                SqlCommand spc = GetNewCommand(SP_VALIDA_EDAD_NINO_INSCRIPCION);
                spc.CommandType = CommandType.StoredProcedure;

                spc.Parameters.Add(NewInputParameter("@p_dFechaNacimiento", SqlDbType.DateTime, dto.dFechaNacimiento));
                spc.Parameters.Add(NewInputParameter("@p_dFechaInscripcion", SqlDbType.DateTime, dto.dFechaInscripcion));
                // sCveNumeroSala is parsed to int before the call. A null or non-numeric key
                // throws ArgumentNullException or FormatException, which the SqlException catch
                // does not log.
                spc.Parameters.Add(NewInputParameter("@p_iCveNumeroSala", SqlDbType.Int, Int32.Parse(dto.sCveNumeroSala)));

                
                
                int valor = 0;
                // Convert.ToInt32 maps no row (null) to 0, so a procedure that returns nothing
                // counts as false. A result of 0, 2 or any other value also gives false.
                valor = Convert.ToInt32(spc.ExecuteScalar());
                if (valor == 1)
                {
                    valida = true;
                }
                else
                {
                    valida = false;
                }
                return valida;

            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - VALIDAR_EDAD_INSCRIPCION Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Lists fingerprint capture records for an intake month, reading every column by name, so
        /// the column order does not matter.
        /// </summary>
        public List<NinoExtendedDto> SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR(string mesIngreso)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR);
                spc.CommandType = CommandType.StoredProcedure;

                spc.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, mesIngreso));

                // Only the procedure name is logged, so mesIngreso does not appear in the log
                // text.
                QueryExecutedToLog = SP_SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR;

                List<NinoExtendedDto> lista = new List<NinoExtendedDto>();
                SqlDataReader reader = spc.ExecuteReader();

                while (reader.Read())
                {
                    NinoExtendedDto reg = new NinoExtendedDto();
                    reg.sNombre = Convert.ToString(reader["cNombreMenor"]);
                    reg.sApellidoPaterno = Convert.ToString(reader["cApellidoPaternoMenor"]);
                    reg.sApellidoMaterno = Convert.ToString(reader["cApellidoMaternoMenor"]);
                    reg.sDescEstatus = Convert.ToString(reader["cEstatus"]);
                    // The 'as DateTime?' cast yields null for a database NULL, while
                    // Convert.ToDateTime further down throws InvalidCastException on one. The
                    // enrolment date can be NULL, but the enrolment-capture date cannot.
                    reg.dFechaInscripcion = reader["dFechaInscripcion"] as DateTime?;
                    reg.sDescSala=Convert.ToString(reader["cSalaActual"]);
                    reg.sNombrePersona = Convert.ToString(reader["cNombrePersona"]);
                    reg.sApellidoPaternoPersona=Convert.ToString(reader["cApellidoPaternoPersona"]);
                    reg.sApellidoMaternoPersona=Convert.ToString(reader["cApellidoMaternoPersona"]);
                    reg.sTipoPersona=Convert.ToString(reader["cTipoPersona"]);
                    reg.dFechaEnrolamiento=Convert.ToDateTime(reader["dFechaEnrolamiento"]);
                    reg.sDescMano=Convert.ToString(reader["cMano"]);
                    reg.sDescDedo=Convert.ToString(reader["cDedo"]);
                    lista.Add(reg);
                }
                reader.Close();
                return lista;
            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_PERSONAS_CAPTURO_HUELLA_DACTILAR : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Lists children with their current room and next month's room for a room, shift and
        /// month. The command is built outside the try, so the catch covers only execution and
        /// reading.
        /// </summary>
        public List<NinoExtendedDto> SEARCH_NINOS_CAMBIO_SALA_AREA(string CveNumeroSala, string CveTurno, string MesIngreso)
        {
            string QueryExecutedToLog = "";
            SqlCommand spc = GetNewCommand(SP_SEARCH_NINOS_CAMBIO_SALA_AREA);
            spc.CommandType = CommandType.StoredProcedure;

            spc.Parameters.Add(NewInputParameter("@p_CveNumeroSala", SqlDbType.VarChar, CveNumeroSala));
            spc.Parameters.Add(NewInputParameter("@p_CveTurno", SqlDbType.VarChar, CveTurno));
            spc.Parameters.Add(NewInputParameter("@p_MesIngreso", SqlDbType.VarChar, MesIngreso));

            // The arguments are concatenated directly, so a null argument shows as empty text
            // rather than the word null.
            QueryExecutedToLog = "usp_ReadNinosCambioSalaArea   @p_CveNumeroSala = " + CveNumeroSala + ", @p_CveTurno = " + CveTurno + ", @p_MesIngreso = " + MesIngreso;

            List<NinoExtendedDto> lista = new List<NinoExtendedDto>();
            // Declared before the try so that the catch can close a reader that failed part way
            // through reading.
            SqlDataReader reader =null;
            try
            {
                 reader = spc.ExecuteReader();

                 while (reader.Read())
                 {
                     NinoExtendedDto reg = new NinoExtendedDto();
                     // Every column is read by name. Convert.ToBoolean and Convert.ToDateTime
                     // throw InvalidCastException on a database NULL, so Integracion and
                     // FechaNacimiento must always have a value.
                     reg.bIntegracion = Convert.ToBoolean(reader["Integracion"]);
                     reg.sCURPNino = Convert.ToString(reader["CURPNino"]);
                     reg.sNombre = Convert.ToString(reader["NombreNino"]);
                     reg.dFechaNacimiento = Convert.ToDateTime(reader["FechaNacimiento"]);
                     reg.sDescSala = Convert.ToString(reader["SalaActual"]);
                     reg.sCveTurno = Convert.ToString(reader["CveTurno"]);
                     reg.sCveNumeroSala = Convert.ToString(reader["CveNumeroSalaActual"]);
                     reg.sCveNumeroSalaMesSiguiente = Convert.ToString(reader["CveNumeroSalaMesSiguiente"]);
                     // Convert.ToInt16 throws OverflowException above 32767 and
                     // InvalidCastException on NULL, and neither is handled by the SqlException
                     // catch.
                     reg.iNumeroRegistrosEnSalaActual = Convert.ToInt16(reader["NumeroRegistrosEnSalaActual"]);
                     lista.Add(reg);
                 }
                 reader.Close();
                 return lista;
            }
            catch (SqlException exSQL)
            {
                if (reader != null)
                {
                    reader.Close();
                }
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINOS_CAMBIO_SALA_AREA : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
        }

        /// <summary>
        /// Returns the rows of usp_ReadSyncNinos, including the send flag and the photo.
        /// </summary>
        public List<NinoDto> SEARCH_NINO_SYNC()
        {
            string QueryExecutedToLog = "";
            SqlCommand spc = GetNewCommand(SP_SEARCH_NINOS_SYNC);
            spc.CommandType = CommandType.StoredProcedure;
            QueryExecutedToLog = SP_SEARCH_NINOS_SYNC;
            int registrosEncontrados = 0;
            // Declared outside the try so that the finally block can close it on both the normal
            // path and the exception path.
            SqlDataReader reader =null;
            try
            {
                reader = spc.ExecuteReader();
                List<NinoDto> lista = new List<NinoDto>();
                while (reader.Read())
                {
                    NinoDto reg;
                    int i = 0;
                    reg = new NinoDto();
                    // Columns 0 to 9 follow the same order as GET_NINO_BY_CURP, then bEnviar comes
                    // at position ten, and the photo is read by name.
                    reg.sApellidoPaterno = DBNullToNotNull.GetString(reader, i++);
                    reg.sCURPNino = DBNullToNotNull.GetString(reader, i++);
                    reg.sApellidoMaterno = DBNullToNotNull.GetString(reader, i++);
                    reg.sNombre = DBNullToNotNull.GetString(reader, i++);
                    reg.dFechaNacimiento = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.dFechaInscripcion = DBNullToNotNull.GetDateTime(reader, i++);
                    reg.sNSS = DBNullToNotNull.GetString(reader, i++);
                    reg.sGenero = DBNullToNotNull.GetString(reader, i++);
                    reg.siCveEstatus = DBNullToNotNull.GetInt16(reader, i++);
                    reg.iNumeroModificacion = DBNullToNotNull.GetInt(reader, i++);
                    reg.bEnviar = DBNullToNotNull.GetBool(reader, i++);
                    // A database NULL gives an empty string through ToString and so becomes null.
                    // A binary value prints as its array type name, which is never empty, so it is
                    // cast to byte[].
                    reg.btFoto = String.IsNullOrEmpty(reader["Foto"].ToString()) ? null : (byte[])reader["Foto"];
                    lista.Add(reg);
                    registrosEncontrados++;
                }
                // The reader is still open here. The finally block closes it after the return
                // value has been computed.
                return lista;
            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - SEARCH_NINO_SYNC : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                throw exSQL;
            }
            finally
            {
                // reader stays null when ExecuteReader itself throws, so only a reader that was
                // opened and is still open gets closed.
                if (reader != null && !reader.IsClosed)
                {
                    reader.Close();
                }
            }
        }

        public Boolean UPDATE_NINO_SYNC(NinoDto dto)
        {
            string QueryExecutedToLog = "";
            try
            {
                SqlCommand spc = GetNewCommand(SP_UPDATE_NINO_SYNC);
                spc.CommandType = CommandType.StoredProcedure;
                spc.Parameters.Add(NewInputParameter("@pCURPNino", SqlDbType.VarChar, dto.sCURPNino));

                QueryExecutedToLog = "usp_UpdateSyncNinos @pCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);

                bool ret = false;

                spc.ExecuteNonQuery();
                ret = true;
                return ret;
            }
            catch (SqlException exSQL)
            {
                CommonLogger.EscribeLog("NinoDao - UPDATE_NINO_SYNC : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
                // Unlike the other methods, this replaces the SqlException with a plain Exception
                // carrying the logged text as its message. Callers that catch SqlException will
                // not catch it.
                throw new Exception("NinoDao - UPDATE_NINO_SYNC : " + QueryExecutedToLog + " | Error: " + exSQL.Message);
            }
        }
    }
}
