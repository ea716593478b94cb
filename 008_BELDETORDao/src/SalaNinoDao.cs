/*
 * Reads and writes the records that tie a child's CURP to a shift, entry month, room, unit and
 * delegation, through a fixed set of SQL Server stored procedures. Every method follows the same
 * path: it gets a command from the base class, marks it as a stored procedure, copies DTO fields
 * into input parameters, builds a readable text of the call for the log, runs it, and maps result
 * columns by position into DTOs. Single-record getters return a DTO only when exactly one row
 * comes back and null otherwise, searches return a list that may be empty, counters return a long
 * or a string, and writes return true whenever the call does not throw. All calls share the
 * connection and transaction given to the constructor, and nothing here commits or rolls back, so
 * the caller decides when the work becomes permanent. A SqlException is logged with the call text
 * and then thrown again, except in the two synchronisation methods, which wrap it in a plain
 * Exception.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
namespace BELDETOR.Dao
{
    /// <summary>
    /// Keeps no state of its own beyond the procedure-name constants; each public method is a
    /// self-contained round trip to the database through the connection and transaction held by
    /// AbstractDao.
    /// </summary>
    public class SalaNinoDao : AbstractDao
    {
        /// <summary>
        /// Each constant is the name of a stored procedure, handed to GetNewCommand and run with
        /// CommandType.StoredProcedure, so the name must match the database object exactly,
        /// including its casing where the server's collation makes that matter.
        /// </summary>
        private const string SP_GET_SALA_BY_CURP_MESING = "usp_ReadSalaNinoCURPMes";
        private const string SP_GET_REGISTRO_SALA_NINO = "usp_ReadRegistroSalaNino";
        private const string SP_SEARCH_PRIMER_SALA_NINO_INSCRITO = "usp_ReadNumerosSalaPrimerSala";
        private const string SP_GET_CALCULA_SALA_NINO = "usp_ReadCalculaSala";
        private const string SP_GET_CALCULA_SALA_NINO_BAJA = "usp_ReadCalculaSalaBaja";
        private const string SP_COUNT_SALAS_INSCRITO = "usp_ReadSalasNinoCountCurp";
        private const string SP_GET_ULTIMO_MES_INSCRITO = "usp_ReadSalasNinoMax";
        private const string SP_SEARCH_CAMBIO_SALA = "usp_ReadCambioSala";
        private const string SP_SEARCH_CALCULA_SALA_POR_NINO_FECHA = "usp_ReadCalculaSalaPorNinoFecha";
        private const string SP_INSERT_SALANINO = "usp_CreateSalaNino";
        private const string SP_UPDATE_SALANINO = "usp_UpdateSalaNino";
        private const string SP_COUNT_CAPACIDAD_OCUPADA = "usp_ReadNinoSalida";
        private const string SP_GET_TURNO_SALA_BY_CURP_MESING = "usp_ReadTurnoSala";
        private const string SP_DELETE_SALA_NINO = "usp_DeleteSalaNinoCurp";
        private const string SP_SEARCH_NINO_SIN_CAMBIO_SALA = "usp_ReadAlarmaCambiosSalaCierreMes";
        private const string SP_SEARCH_NINO_VALIDA_PREFACTURA = "usp_ReadSalasNinoValidaPreFactura";
        private const string SP_SEARCH_REPORTE_CAMBIO_SALA_EVD = "usp_ReadSalasNinoCambio";
        private const string SP_SEARCH_SALA_EVD = "usp_ReadSalasMenorCargaCombo";
        private const string SP_GET_VALIDA_SALA = "usp_ReadExisteEnSala";
        private const string SP_GET_NINO_EXISTE_EN_SALA = "usp_ReadSalasNinoExisteNino";
        private const string SP_SEARCH_VERIFICA_CAMBIO_SALA_HUELLA = "usp_ReadCargaCambiosSalaHuella";
        private const string SP_GET_SALAS_NINO_MES_INGRESO = "usp_ReadSalaNino";
        private const string SP_SEARCH_MENORES_CAMBIO_SALA_PREESCOLAR = "usp_ReadSalasPropuestasCambioSala";
        private const string SP_GET_REALIZO_CAMBIO_SALA_NINO = "usp_ReadRealizoCambioSala";
        private const string SP_GET_DATOS_REPORTE_X_COMPETENCIAS = "usp_ReadEncabezadoXCompetencias";
        /// <summary>
        /// These two procedures serve the synchronisation pair at the end of the class: one lists
        /// records with their send flag, the other is called per record with only CURP and entry
        /// month.
        /// </summary>
        private const string SP_SEARCH_SALANINO_SYNC = "usp_ReadSyncSalasNino";
        private const string SP_UPDATE_SALANINO_SYNC = "usp_UpdateSyncSalasNino";
        private const string SP_GET_CALCULA_SALA_NINO_SOLICITUD = "usp_ReadCalculaSalaSolicitud";
        private const string SP_GET_SALA_BY_EDAD = "usp_ReadSalaNinoPorEdad";
        /// <summary>
        /// Both the connection and the transaction go to AbstractDao, so every command built by
        /// this object runs inside that same transaction; the connection must already be open
        /// before any method is called.
        /// </summary>
        public SalaNinoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }
        /// <summary>
        /// Looks up one room record by CURP and entry month; the seven mapped columns come back in
        /// one DTO, or null when the procedure returns no row or more than one.
        /// </summary>
        public SalaNinoDto GET_SALA_BY_CURP_MESING(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SalaNinoDto resultDto = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_SALA_BY_CURP_MESING);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                // This string is only for the log line in the catch block; a null field is written
                // as the word null so the logged call still reads as a complete procedure call.
                sqlSentence = "usp_ReadSalaNinoCURPMes @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cMesIngreso =" + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso);
                int numItems = 0;
                // The reader is opened on the shared connection, so it has to be closed before any
                // other command runs on that connection, which is why Close follows the loop
                // before the method returns.
                SqlDataReader dr = sqlCommand.ExecuteReader();
                // One DTO is created before the loop and filled again on every row, so with
                // several rows it ends up holding the last row; the row count decides afterwards
                // whether it is returned at all.
                SalaNinoDto outputDto = new SalaNinoDto();
                while (dr.Read())
                {
                    // Columns are read by ordinal, so the procedure's SELECT order has to be CURP,
                    // shift, entry month, room, unit, delegation and registration date, in that
                    // order; moving a column shifts every field after it.
                    int outputField = 0;
                    outputDto.sCURPNino = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveTurno = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sMesIngreso = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveNumeroSala = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveNumeroUnidad = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveDelegacion = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.dFechaRegistro = DBNullToNotNull.GetDateTime(dr, outputField++);
                    numItems++;
                }
                dr.Close();
                // Exactly one row is the only accepted result: zero rows gives null because
                // nothing was found, and two rows also gives null even though the DTO was filled,
                // so callers see duplicates the same way as a missing record.
                if (numItems == 1)
                    resultDto = outputDto;
                else
                {
                    resultDto = null;
                }
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                // Only SqlException is caught here; it is written to the log together with the
                // call text and thrown again to the caller, while any other exception type passes
                // through without a log entry.
                CommonLogger.EscribeLog("SalaNinoDao - GET_SALA_BY_CURP_MESING : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Same mapping and one-row rule as the CURP and month lookup, but the record is chosen by
        /// CURP and room key instead of by entry month.
        /// </summary>
        public SalaNinoDto GET_REGISTRO_SALA_NINO(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SalaNinoDto resultDto = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_REGISTRO_SALA_NINO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                // Here an empty string is logged as null as well, because the check uses
                // IsNullOrEmpty; the parameters themselves still carry the original values, empty
                // strings included.
                sqlSentence = "usp_ReadSalaNinoCURPMes @p_cCURPNino = " + (string.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino) + ", @sCveNumeroSala =" + (string.IsNullOrEmpty(dto.sCveNumeroSala) ? "null" : dto.sCveNumeroSala);
                int numItems = 0;
                SqlDataReader dr = sqlCommand.ExecuteReader();
                SalaNinoDto outputDto = new SalaNinoDto();
                while (dr.Read())
                {
                    int outputField = 0;
                    outputDto.sCURPNino = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveTurno = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sMesIngreso = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveNumeroSala = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveNumeroUnidad = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveDelegacion = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.dFechaRegistro = DBNullToNotNull.GetDateTime(dr, outputField++);
                    numItems++;
                }
                dr.Close();
                // Two matching rows for the same CURP and room make this return null, just like no
                // row at all.
                if (numItems == 1)
                    resultDto = outputDto;
                else
                {
                    resultDto = null;
                }
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - GET_REGISTRO_SALA_NINO : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        //Se utiliza cuando se sube un puro Niño a la Bd sin antes no haberse calculado la sala
        public SalaNinoDto GET_SALA_BY_EDAD(int edadMenorMeses)
        {
            string sqlSentence = "";
            try
            {
                SalaNinoDto resultDto = null;
                SqlCommand command = GetNewCommand(SP_GET_SALA_BY_EDAD);
                command.CommandType = CommandType.StoredProcedure;
                // The age is sent as an integer number of months; for a child of two years and
                // three months the caller passes 27.
                command.Parameters.Add(NewInputParameter("@p_iEdadMenor", SqlDbType.Int, edadMenorMeses));
                sqlSentence = "usp_ReadSalaNinoPorEdad @p_iEdadMenor = " + edadMenorMeses;
                int numItems = 0;
                SqlDataReader dr = command.ExecuteReader();
                SalaNinoDto outputDto = new SalaNinoDto();
                while (dr.Read())
                {
                    // Only the first column, the room key, is read; any further columns the
                    // procedure might return are ignored.
                    outputDto.sCveNumeroSala = DBNullToNotNull.GetString(dr, 0);
                    numItems++;
                }
                dr.Close();
                // A returned DTO carries only the room key; every other field keeps whatever value
                // a new SalaNinoDto starts with.
                if (numItems == 1)
                    resultDto = outputDto;
                else
                {
                    resultDto = null;
                }
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - GET_SALA_BY_EDAD : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Returns every room row the procedure lists for the given CURP, each as a room key and
        /// description pair, in the order the procedure sends them.
        /// </summary>
        public List<SalaNinoExtendedDto> SEARCH_PRIMER_SALA_NINO_INSCRITO(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PRIMER_SALA_NINO_INSCRITO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // Text for the log only; the parameter added above is what actually reaches the
                // procedure.
                sqlSentence = "usp_ReadNumerosSalaPrimerSala @p_cCURPNino" + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                SqlDataReader dr = sqlCommand.ExecuteReader();
                // The list is created before reading, so a CURP with no rows yields an empty list
                // rather than null.
                List<SalaNinoExtendedDto> resultDto = new List<SalaNinoExtendedDto>();
                while (dr.Read())
                {
                    SalaNinoExtendedDto outputDto;
                    int outputField = 0;
                    // Unlike the single-record getters, a fresh DTO is made for each row so every
                    // list entry holds its own values.
                    outputDto = new SalaNinoExtendedDto();
                    outputDto.sCveNumeroSala = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sDescripcion = DBNullToNotNull.GetString(dr, outputField++);
                    resultDto.Add(outputDto);
                }
                dr.Close();
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - SEARCH_PRIMER_SALA_NINO_INSCRITO : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Asks the procedure to work out a room from delegation, unit and birth date; the result
        /// is a room key and description, or null unless exactly one row comes back.
        /// </summary>
        public SalaNinoExtendedDto GET_CALCULA_SALA_NINO(SalaNinoExtendedDto dto)
        {
            string sqlSentence = "";
            try
            {
                SalaNinoExtendedDto resultDto = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_CALCULA_SALA_NINO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                // The birth date is a plain DateTime and is always sent, so a DTO that never had
                // it set passes DateTime.MinValue, which lies outside the SQL Server datetime
                // range.
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaNacimiento", SqlDbType.DateTime, dto.dFechaNacimiento));
                sqlSentence = "usp_ReadCalculaSala @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_dFechaNacimiento = " + dto.dFechaNacimiento.ToShortDateString();
                int numItems = 0;
                SqlDataReader dr = sqlCommand.ExecuteReader();
                SalaNinoExtendedDto outputDto = new SalaNinoExtendedDto();
                while (dr.Read())
                {
                    int outputField = 0;
                    outputDto.sCveNumeroSala = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sDescripcion = DBNullToNotNull.GetString(dr, outputField++);
                    numItems++;
                }
                dr.Close();
                // If the calculation yields no room or more than one candidate, the caller
                // receives null and has to handle the missing assignment itself.
                if (numItems == 1)
                    resultDto = outputDto;
                else
                {
                    resultDto = null;
                }
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - GET_CALCULA_SALA_NINO : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Same room calculation as GET_CALCULA_SALA_NINO with the child's CURP added as a fourth
        /// parameter, read back as one room key and description pair.
        /// </summary>
        public SalaNinoExtendedDto GET_CALCULA_SALA_NINO_SOLICITUD(SalaNinoExtendedDto dto)
        {
            string sqlSentence = "";
            try
            {
                SalaNinoExtendedDto resultDto = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_CALCULA_SALA_NINO_SOLICITUD);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaNacimiento", SqlDbType.DateTime, dto.dFechaNacimiento));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // The birth date is logged with ToShortDateString, so its text follows the culture
                // of the running thread and is meant for reading only.
                sqlSentence = "usp_ReadCalculaSalaSolicitud @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_dFechaNacimiento = " + dto.dFechaNacimiento.ToShortDateString() + " @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                int numItems = 0;
                SqlDataReader dr = sqlCommand.ExecuteReader();
                SalaNinoExtendedDto outputDto = new SalaNinoExtendedDto();
                while (dr.Read())
                {
                    int outputField = 0;
                    outputDto.sCveNumeroSala = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sDescripcion = DBNullToNotNull.GetString(dr, outputField++);
                    numItems++;
                }
                dr.Close();
                // Null again means zero rows or more than one row from the procedure.
                if (numItems == 1)
                    resultDto = outputDto;
                else
                {
                    resultDto = null;
                }
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - GET_CALCULA_SALA_NINO_SOLICITUD : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Returns a number the procedure calculates from a date and a CURP, as a long, with 0
        /// standing for a database null.
        /// </summary>
        public long GET_CALCULA_SALA_NINO_BAJA(SalaNinoExtendedDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_GET_CALCULA_SALA_NINO_BAJA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The date sent as @p_dFechaBaja is taken from the DTO's dFechaInscripcion field,
                // so callers must put the withdrawal date there before calling.
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaBaja", SqlDbType.DateTime, dto.dFechaInscripcion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_ccurpnino", SqlDbType.VarChar, dto.sCURPNino));
                sqlSentence = "usp_ReadCalculaSalaBaja @p_dFechaBaja = " + dto.dFechaInscripcion.ToShortDateString() + ", @p_ccurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                long resultDto = 0;
                // ExecuteScalar gives the first column of the first row; a database null compares
                // equal to DBNull.Value and leads to 0.
                if (sqlCommand.ExecuteScalar() == DBNull.Value)
                {
                    resultDto = 0;
                }
                else
                {
                    // When no row comes back at all, ExecuteScalar returns null rather than
                    // DBNull, which also reaches this branch, and Convert.ToInt64(null) gives 0;
                    // any other value, such as the number 4, becomes 4L.
                    resultDto = System.Convert.ToInt64(sqlCommand.ExecuteScalar());
                }
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - GET_CALCULA_SALA_NINO_BAJA : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Returns the single count the procedure computes for one CURP.
        /// </summary>
        public long COUNT_SALAS_INSCRITO(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_COUNT_SALAS_INSCRITO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_ccurpnino", SqlDbType.VarChar, dto.sCURPNino));
                sqlSentence = "usp_ReadSalasNinoCountCurp @p_ccurpnino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                long resultDto = 0;
                // Convert.ToInt64 turns a null scalar, meaning no row, into 0, but a database null
                // in the first column throws InvalidCastException instead of becoming 0.
                resultDto = System.Convert.ToInt64(sqlCommand.ExecuteScalar());
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - COUNT_SALAS_INSCRITO : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Returns the procedure's scalar for one CURP as a string, with an empty string when there
        /// is no row or the value is a database null.
        /// </summary>
        public string GET_ULTIMO_MES_INSCRITO(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                string resultDto = "";
                SqlCommand sqlCommand = GetNewCommand(SP_GET_ULTIMO_MES_INSCRITO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // When the DTO has no CURP, the four-letter text null is sent as the parameter
                // value, not a database null, so the procedure looks for that literal.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, (dto.sCURPNino == null ? "null" : dto.sCURPNino)));
                sqlSentence = "usp_ReadSalasNinoMax @p_cCURPNino = " + dto.sCURPNino;
                // Convert.ToString returns an empty string for both a null scalar and
                // DBNull.Value, so callers should test for empty rather than for null.
                resultDto = System.Convert.ToString(sqlCommand.ExecuteScalar());
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - GET_ULTIMO_MES_INSCRITO : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Lists room key and description pairs for one entry month and room; an empty list means
        /// the procedure returned no rows.
        /// </summary>
        public List<SalaNinoExtendedDto> SEARCH_CAMBIO_SALA(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_CAMBIO_SALA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Entry month is passed as text exactly as held in the DTO; its format must be the
                // one the procedure compares against.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                sqlSentence = "usp_ReadCambioSala @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso) + ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala);
                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<SalaNinoExtendedDto> resultDto = new List<SalaNinoExtendedDto>();
                while (dr.Read())
                {
                    SalaNinoExtendedDto outputDto;
                    int outputField = 0;
                    outputDto = new SalaNinoExtendedDto();
                    outputDto.sCveNumeroSala = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sDescripcion = DBNullToNotNull.GetString(dr, outputField++);
                    resultDto.Add(outputDto);
                }
                dr.Close();
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - SEARCH_CAMBIO_SALA : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Takes its inputs from an InscripcionDto rather than a room DTO, reading the unit from
        /// sCveNumUnidad and using the probable enrolment date as the reference date for the
        /// calculation.
        /// </summary>
        public List<SalaNinoExtendedDto> SEARCH_CALCULA_SALA_POR_NINO_FECHA(InscripcionDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_CALCULA_SALA_POR_NINO_FECHA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cFechaNacimiento", SqlDbType.DateTime, dto.dFechaNacimiento));
                // Both dates are non-nullable DateTime values, so each is always sent; the
                // reference date sets the moment at which the child's age is measured by the
                // procedure.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cFechaReferencia", SqlDbType.DateTime, dto.dFechaProbableInscripcion));
                sqlSentence = "usp_ReadCalculaSalaPorNinoFecha @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumUnidad == null ? "null" : dto.sCveNumUnidad) + ", @p_cFechaNacimiento = " + dto.dFechaNacimiento.ToShortDateString() + ", @p_cFechaReferencia = " + dto.dFechaProbableInscripcion.ToShortDateString();
                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<SalaNinoExtendedDto> resultDto = new List<SalaNinoExtendedDto>();
                SalaNinoExtendedDto outputDto;
                while (dr.Read())
                {
                    int outputField = 0;
                    outputDto = new SalaNinoExtendedDto();
                    outputDto.sCveNumeroSala = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sDescripcion = DBNullToNotNull.GetString(dr, outputField++);
                    // Several candidate rooms can come back, one list entry per row, in procedure
                    // order.
                    resultDto.Add(outputDto);
                }
                dr.Close();
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - SEARCH_CALCULA_SALA_POR_NINO_FECHA : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Creates one room record from all seven DTO fields; the method either returns true or
        /// throws.
        /// </summary>
        public bool INSERT_SALANINO(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_INSERT_SALANINO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaRegistro", SqlDbType.DateTime, dto.dFechaRegistro));
                // Registration date is logged as a short date only, so its time part never appears
                // in the log even though it is sent to the procedure.
                sqlSentence = "usp_CreateSalaNino @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso) + ", @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno) + ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_dFechaRegistro = " + dto.dFechaRegistro.ToShortDateString();
                bool resultDto = false;
                sqlCommand.ExecuteNonQuery();
                // True is set as soon as ExecuteNonQuery returns; the number of affected rows is
                // not checked, so a call that inserts nothing still reports true.
                resultDto = true;
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - INSERT_SALANINO : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Updates a room record from the same seven fields that the insert uses; which columns
        /// form the match is decided inside the procedure.
        /// </summary>
        public bool UPDATE_SALANINO(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_SALANINO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaRegistro", SqlDbType.DateTime, dto.dFechaRegistro));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                sqlSentence = "usp_UpdateSalaNino @p_dFechaRegistro = " + dto.dFechaRegistro.ToShortDateString() + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cCveTurno = " + (dto.sCveTurno == null ? "null" : dto.sCveTurno) + ", @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso) + ", @p_cCveNumeroSala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion);
                bool resultDto = false;
                // The affected-row count is kept in a local but does not feed the result: zero
                // rows updated still returns true.
                int numItems = sqlCommand.ExecuteNonQuery();
                resultDto = true;
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - UPDATE_SALANINO : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Returns a count for an entry month and room as a long, 0 when the procedure sends no
        /// row.
        /// </summary>
        public long COUNT_CAPACIDAD_OCUPADA(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_COUNT_CAPACIDAD_OCUPADA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cmesingreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_ccvenumerosala", SqlDbType.VarChar, dto.sCveNumeroSala));
                sqlSentence = "usp_ReadNinoSalida @p_cmesingreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso) + ", @p_ccvenumerosala = " + (dto.sCveNumeroSala == null ? "null" : dto.sCveNumeroSala);
                long resultDto = 0;
                // A database null here would make Convert.ToInt64 throw InvalidCastException
                // rather than return 0.
                resultDto = System.Convert.ToInt64(sqlCommand.ExecuteScalar());
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - COUNT_CAPACIDAD_OCUPADA : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Fetches one row of name, CURP, room description and shift description for a child, entry
        /// month and status; null unless exactly one row matches.
        /// </summary>
        public SalaNinoExtendedDto GET_TURNO_SALA_BY_CURP_MESING(SalaNinoExtendedDto dto)
        {
            string sqlSentence = "";
            try
            {
                SalaNinoExtendedDto resultDto = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_TURNO_SALA_BY_CURP_MESING);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                // The status is an integer and is always sent, so a DTO left at its default sends
                // 0.
                sqlCommand.Parameters.Add(NewInputParameter("@p_icveEstatus", SqlDbType.Int, dto.iCveEstatus));
                sqlSentence = "usp_ReadTurnoSala @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso) + ", @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_icveEstatus = " + dto.iCveEstatus;
                int numItems = 0;
                SqlDataReader dr = sqlCommand.ExecuteReader();
                SalaNinoExtendedDto outputDto = new SalaNinoExtendedDto();
                while (dr.Read())
                {
                    int outputField = 0;
                    // Column order must be child name, CURP, room description, shift description;
                    // the result's room key and shift key stay unset.
                    outputDto.sNombreMenor = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCURPNino = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sDescripcion = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sDescripcionTurno = DBNullToNotNull.GetString(dr, outputField++);
                    numItems++;
                }
                dr.Close();
                if (numItems == 1)
                    resultDto = outputDto;
                else
                {
                    resultDto = null;
                }
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - GET_TURNO_SALA_BY_CURP_MESING : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Deletes the room records for a CURP and entry month; true only means the call did not
        /// throw, not that a row existed.
        /// </summary>
        public bool DELETE_SALA_NINO(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_DELETE_SALA_NINO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlSentence = "usp_DeleteSalaNinoCurp @p_cCurpNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso);
                bool resultDto = false;
                // The rows removed run in the same transaction as the other calls, so they only
                // become permanent when the caller commits it.
                sqlCommand.ExecuteNonQuery();
                resultDto = true;
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - DELETE_SALA_NINO : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        //Para reporte de Niños sin cambio sala cierre Mensual
        public List<SalaNinoExtendedDto> SEARCH_NINO_SIN_CAMBIO_SALA(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_NINO_SIN_CAMBIO_SALA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The entry month is the only filter; each returned row describes one child.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlSentence = "usp_ReadAlarmaCambiosSalaCierreMes @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso);
                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<SalaNinoExtendedDto> resultDto = new List<SalaNinoExtendedDto>();
                while (dr.Read())
                {
                    SalaNinoExtendedDto outputDto;
                    int outputField = 0;
                    outputDto = new SalaNinoExtendedDto();
                    // Column order must be CURP, child name, room key, room description and change
                    // date, read in that sequence.
                    outputDto.sCURPNino = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sNombreMenor = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveNumeroSala = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sDescripcion = DBNullToNotNull.GetString(dr, outputField++);
                    // The change date is read as text, not as a DateTime, so its format is
                    // whatever the procedure produces.
                    outputDto.sFechaCambioSala = DBNullToNotNull.GetString(dr, outputField++);
                    resultDto.Add(outputDto);
                }
                dr.Close();
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - SEARCH_NINO_SIN_CAMBIO_SALA : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        //Para reporte de ninos que no validan prefactura inscripcion
        public List<SalaNinoExtendedDto> SEARCH_NINO_VALIDA_PREFACTURA(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                // Filters by delegation, unit and entry month, returning one row per room in the
                // procedure's result.
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_NINO_VALIDA_PREFACTURA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlSentence = "usp_ReadSalasNinoValidaPreFactura @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cCveNumeroUnidad = " + (dto.sCveNumeroUnidad == null ? "null" : dto.sCveNumeroUnidad) + ", @p_cMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso);
                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<SalaNinoExtendedDto> resultDto = new List<SalaNinoExtendedDto>();
                while (dr.Read())
                {
                    SalaNinoExtendedDto outputDto;
                    int outputField = 0;
                    outputDto = new SalaNinoExtendedDto();
                    outputDto.sCveNumeroSala = DBNullToNotNull.GetString(dr, outputField++);
                    // The two integer columns after the room key go into iGeneroA and iGeneroB in
                    // that order, as counts from the procedure.
                    outputDto.iGeneroA = DBNullToNotNull.GetInt(dr, outputField++);
                    outputDto.iGeneroB = DBNullToNotNull.GetInt(dr, outputField++);
                    resultDto.Add(outputDto);
                }
                dr.Close();
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - SEARCH_NINO_VALIDA_PREFACTURA : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        //Para Reporte de cambio de Sala que vaya a Realizar
        public List<SalaNinoExtendedDto> SEARCH_REPORTE_CAMBIO_SALA_EVD(SalaNinoExtendedDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_REPORTE_CAMBIO_SALA_EVD);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Month and year are sent as separate integers, for example 3 and a four-digit
                // year for March of that year.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMesCierre));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnioCierre));
                sqlSentence = "usp_ReadSalasNinoCambio @p_iMes = " + dto.iMesCierre + ", @p_iAnio = " + dto.iAnioCierre;
                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<SalaNinoExtendedDto> resultDto = new List<SalaNinoExtendedDto>();
                SalaNinoExtendedDto outputDto;
                while (dr.Read())
                {
                    int outputField = 0;
                    outputDto = new SalaNinoExtendedDto();
                    // Each row gives CURP, child name, current room description and next room
                    // description, in that order.
                    outputDto.sCURPNino = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sNombreMenor = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sDescripcion = DBNullToNotNull.GetString(dr, outputField++);
                    // The second description column lands in sDescSalaSig, kept apart from
                    // sDescripcion so both rooms travel in one DTO.
                    outputDto.sDescSalaSig = DBNullToNotNull.GetString(dr, outputField++);
                    resultDto.Add(outputDto);
                }
                dr.Close();
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - SEARCH_REPORTE_CAMBIO_SALA_EVD : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        //Combo de Salas Carga Evd
        public List<SalaNinoExtendedDto> SEARCH_SALA_EVD(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_SALA_EVD);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The only input is the child's CURP; the rows are key and description pairs for a
                // selection list.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlSentence = "usp_ReadSalasMenorCargaCombo @p_cCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino);
                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<SalaNinoExtendedDto> resultDto = new List<SalaNinoExtendedDto>();
                SalaNinoExtendedDto outputDto;
                while (dr.Read())
                {
                    int outputField = 0;
                    outputDto = new SalaNinoExtendedDto();
                    // Room key first and description second, matching the order the selection list
                    // expects for value and text.
                    outputDto.sCveNumeroSala = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sDescripcion = DBNullToNotNull.GetString(dr, outputField++);
                    resultDto.Add(outputDto);
                }
                dr.Close();
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - SEARCH_SALA_EVD : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Returns one DTO holding a single boolean for the given birth date, or null when the
        /// procedure sends zero rows or more than one.
        /// </summary>
        public SalaNinoExtendedDto GET_VALIDA_SALA(SalaNinoExtendedDto dto)
        {
            string sqlSentence = "";
            try
            {
                SalaNinoExtendedDto resultDto = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_VALIDA_SALA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaNacimiento", SqlDbType.DateTime, dto.dFechaNacimiento));
                sqlSentence = "usp_ReadExisteEnSala @p_dFechaNacimiento = " + dto.dFechaNacimiento.ToShortDateString();
                int numItems = 0;
                SqlDataReader dr = sqlCommand.ExecuteReader();
                SalaNinoExtendedDto outputDto = new SalaNinoExtendedDto();
                while (dr.Read())
                {
                    int outputField = 0;
                    // Only bExisteSala is filled; a null DTO therefore means no answer, which the
                    // caller must keep distinct from a false answer.
                    outputDto.bExisteSala = DBNullToNotNull.GetBool(dr, outputField++);
                    numItems++;
                }
                dr.Close();
                if (numItems == 1)
                    resultDto = outputDto;
                else
                {
                    resultDto = null;
                }
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - GET_VALIDA_SALA : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        /// <summary>
        /// Returns every record the procedure finds for CURP, shift, entry month and room, each
        /// with the same seven columns as the single-record lookups.
        /// </summary>
        public List<SalaNinoDto> GET_NINO_EXISTE_EN_SALA(SalaNinoDto dto)
        {
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_GET_NINO_EXISTE_EN_SALA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                // No call text is built in this method, so the log line in the catch block carries
                // only the error message.
                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<SalaNinoDto> resultDto = new List<SalaNinoDto>();
                while (dr.Read())
                {
                    SalaNinoDto outputDto;
                    int outputField = 0;
                    outputDto = new SalaNinoDto();
                    outputDto.sCURPNino = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveTurno = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sMesIngreso = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveNumeroSala = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveNumeroUnidad = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveDelegacion = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.dFechaRegistro = DBNullToNotNull.GetDateTime(dr, outputField++);
                    // An empty list is the normal result when no matching record exists; a caller
                    // can test Count to decide.
                    resultDto.Add(outputDto);
                }
                dr.Close();
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - GET_NINO_EXISTE_EN_SALA :  | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        //Reporte Cambio Sala Verificacion huellas
        public List<SalaNinoExtendedDto> SEARCH_VERIFICA_CAMBIO_SALA_HUELLA(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_VERIFICA_CAMBIO_SALA_HUELLA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The parameter name here is @p_cCURP, unlike the @p_cCURPNino used elsewhere, and
                // must match the procedure's own declaration.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURPNino));
                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<SalaNinoExtendedDto> resultDto = new List<SalaNinoExtendedDto>();
                while (dr.Read())
                {
                    SalaNinoExtendedDto outputDto;
                    int outputField = 0;
                    outputDto = new SalaNinoExtendedDto();
                    // Same seven-column layout as the room record lookups, one fresh DTO per row.
                    outputDto.sCURPNino = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveTurno = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sMesIngreso = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveNumeroSala = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveNumeroUnidad = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveDelegacion = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.dFechaRegistro = DBNullToNotNull.GetDateTime(dr, outputField++);
                    resultDto.Add(outputDto);
                }
                dr.Close();
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                // sqlSentence is never assigned in this method, so the logged call text is empty.
                CommonLogger.EscribeLog("SalaNinoDao - SEARCH_VERIFICA_CAMBIO_SALA_HUELLA : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        //Para obtener datos de Sala Menor para despues poder utilizar el SP que descarta los ninos que se dieron de baja
        public SalaNinoDto GET_SALAS_NINO_MES_INGRESO(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SalaNinoDto resultDto = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_SALAS_NINO_MES_INGRESO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Returns a DTO holding only the CURP when exactly one row matches the CURP and
                // entry month, otherwise null; only the first column is read.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                int numItems = 0;
                SqlDataReader dr = sqlCommand.ExecuteReader();
                SalaNinoDto outputDto = new SalaNinoDto();
                while (dr.Read())
                {
                    int outputField = 0;
                    outputDto.sCURPNino = DBNullToNotNull.GetString(dr, outputField++);
                    numItems++;
                }
                dr.Close();
                // A result of null means zero or several rows, so callers use this method as a
                // one-row existence check.
                if (numItems == 1)
                    resultDto = outputDto;
                else
                {
                    resultDto = null;
                }
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - GET_SALAS_NINO_MES_INGRESO : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        public List<SalaNinoExtendedDto> SEARCH_MENORES_CAMBIO_SALA_PREESCOLAR(SalaNinoExtendedDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_MENORES_CAMBIO_SALA_PREESCOLAR);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Eight inputs drive the proposal: the last day of the month, the current room,
                // shift and month, the room to assign, the last room with capacity, the extra room
                // key and the following month.
                sqlCommand.Parameters.Add(NewInputParameter("@p_dUltimodiames", SqlDbType.DateTime, dto.dUltimodDiaMes));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveSalaPorAsignar", SqlDbType.VarChar, dto.sCveSalaPorAsignar));
                // The DTO field is spelled sCveUltimaSalaConcapacidad, with a lower-case c, while
                // the parameter name uses an upper-case C.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveUltimaSalaConCapacidad", SqlDbType.VarChar, dto.sCveUltimaSalaConcapacidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cSalaPC", SqlDbType.VarChar, dto.sSalaPC));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesSiguiente", SqlDbType.VarChar, dto.sMesSiguiente));
                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<SalaNinoExtendedDto> resultDto = new List<SalaNinoExtendedDto>();
                while (dr.Read())
                {
                    SalaNinoExtendedDto outputDto;
                    int outputField = 0;
                    outputDto = new SalaNinoExtendedDto();
                    // Eight columns per row in fixed order: CURP, name, birth date, two proposed
                    // room descriptions, shift description, shift key and proposed room key.
                    outputDto.sCURPNino = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sNombreMenor = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.dFechaNacimiento = DBNullToNotNull.GetDateTime(dr, outputField++);
                    outputDto.sSalaPropuesta = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sSalaPropuesta2 = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sDescripcionTurno = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveTurno = DBNullToNotNull.GetString(dr, outputField++);
                    // The proposed room key comes last, after the shift key, so a change in the
                    // procedure's column list must keep it in eighth place.
                    outputDto.sCveSalaPropuesta = DBNullToNotNull.GetString(dr, outputField++);
                    resultDto.Add(outputDto);
                }
                dr.Close();
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - SEARCH_MENORES_CAMBIO_SALA_PREESCOLAR : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        public SalaNinoDto GET_REALIZO_CAMBIO_SALA_NINO(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SalaNinoDto resultDto = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_REALIZO_CAMBIO_SALA_NINO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Four inputs select the record: CURP, entry month, unit and delegation.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                int numItems = 0;
                SqlDataReader dr = sqlCommand.ExecuteReader();
                SalaNinoDto outputDto = new SalaNinoDto();
                while (dr.Read())
                {
                    int outputField = 0;
                    // Only the CURP column is read, so a non-null result just confirms that
                    // exactly one matching row exists.
                    outputDto.sCURPNino = DBNullToNotNull.GetString(dr, outputField++);
                    numItems++;
                }
                dr.Close();
                if (numItems == 1)
                    resultDto = outputDto;
                else
                {
                    resultDto = null;
                }
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - GET_REALIZO_CAMBIO_SALA_NINO : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        public SalaNinoExtendedDto GET_DATOS_REPORTE_X_COMPETENCIAS(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SalaNinoExtendedDto resultDto = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_DATOS_REPORTE_X_COMPETENCIAS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The CURP is the only input; no call text is built, so failures are logged with
                // an empty call.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                int numItems = 0;
                SqlDataReader dr = sqlCommand.ExecuteReader();
                SalaNinoExtendedDto outputDto = new SalaNinoExtendedDto();
                while (dr.Read())
                {
                    int outputField = 0;
                    // Reads birth date, room description and the date the child entered the room,
                    // in that order, into one DTO.
                    outputDto.dFechaNacimiento = DBNullToNotNull.GetDateTime(dr, outputField++);
                    outputDto.sDescripcion = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.dFechaIngresoSala = DBNullToNotNull.GetDateTime(dr, outputField++);
                    numItems++;
                }
                dr.Close();
                // Null means zero rows or several rows for this CURP, and the caller's report gets
                // no header data in either case.
                if (numItems == 1)
                    resultDto = outputDto;
                else
                {
                    resultDto = null;
                }
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - GET_DATOS_REPORTE_X_COMPETENCIAS : " + sqlSentence + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        //METODOS SINCRONIZACION
        public List<SalaNinoDto> SEARCH_SALANINO_SYNC()
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_SALANINO_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The procedure takes no parameters, so its bare name is the whole call text kept
                // for the log.
                sqlSentence = SP_SEARCH_SALANINO_SYNC;
                int numItems = 0;
                SqlDataReader dr = sqlCommand.ExecuteReader();
                List<SalaNinoDto> resultDto = new List<SalaNinoDto>();
                while (dr.Read())
                {
                    SalaNinoDto outputDto;
                    int outputField = 0;
                    outputDto = new SalaNinoDto();
                    outputDto.sCURPNino = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveTurno = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sMesIngreso = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveNumeroSala = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveNumeroUnidad = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.sCveDelegacion = DBNullToNotNull.GetString(dr, outputField++);
                    outputDto.dFechaRegistro = DBNullToNotNull.GetDateTime(dr, outputField++);
                    // The eighth column, read after the registration date, is the send flag,
                    // stored in bEnviar for each record.
                    outputDto.bEnviar = DBNullToNotNull.GetBool(dr, outputField++);
                    resultDto.Add(outputDto);
                    numItems++;
                }
                dr.Close();
                // All rows are returned as a list, empty when nothing is pending.
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - SEARCH_SALANINO_SYNC : " + sqlSentence + " | Error: " + sqlException.Message);
                // A SqlException is logged and replaced by a plain Exception carrying the same
                // text, so callers that only catch SqlException will not catch this one.
                throw new Exception("SalaNinoDao - SEARCH_SALANINO_SYNC : " + sqlSentence + " | Error: " + sqlException.Message);
            }
        }
        /// <summary>
        /// Updates one record identified by CURP and entry month through the synchronisation
        /// procedure, returning true whenever no exception is thrown.
        /// </summary>
        public bool UPDATE_SALANINO_SYNC(SalaNinoDto dto)
        {
            string sqlSentence = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_SALANINO_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // These parameter names use the @p prefix without the type letter, unlike the
                // other procedures, and must match this procedure's declaration exactly.
                sqlCommand.Parameters.Add(NewInputParameter("@pCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                sqlCommand.Parameters.Add(NewInputParameter("@pMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlSentence = "usp_UpdateSalaNino @pCURPNino = " + (dto.sCURPNino == null ? "null" : dto.sCURPNino) + ", @pMesIngreso = " + (dto.sMesIngreso == null ? "null" : dto.sMesIngreso);
                bool resultDto = false;
                // The number of affected rows is not used for the result, so an update that
                // matches nothing still returns true.
                int numItems = sqlCommand.ExecuteNonQuery();
                resultDto = true;
                return resultDto;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("SalaNinoDao - UPDATE_SALANINO_SYNC : " + sqlSentence + " | Error: " + sqlException.Message);
                // As in the sync search, the original SqlException is turned into a plain
                // Exception whose message holds the call text and error, so the SqlException type
                // does not reach the caller.
                throw new Exception("SalaNinoDao - UPDATE_SALANINO_SYNC : " + sqlSentence + " | Error: " + sqlException.Message);
            }
        }
    }
}
