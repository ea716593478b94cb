/*
 * Reads and writes child-to-sala records by running named stored procedures, one new SqlCommand
 * per method, through the connection and transaction the constructor hands to the AbstractDao
 * base. Each method copies DTO fields or plain arguments into input parameters with
 * NewInputParameter, executes the command, and maps result columns into SalaNinoDto or
 * SalaNinoExtendedDto objects, lists, scalars or a true flag. Columns are read mostly by ordinal
 * position, occasionally by column name. Single-record getters accept exactly one row and return
 * null otherwise, while list searches return an empty list when nothing matches. Most methods
 * build a readable text of the call that is used only in the log line written on a SqlException,
 * after which the error is rethrown, or wrapped in the sync update. The class keeps no fields of
 * its own beyond procedure-name constants, so call order matters only through what the procedures
 * change in the database.
 */
#region

using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

#endregion

namespace BELDETOR.Dao
{
    /// <summary>
    /// Every method creates its command through the base class and closes its reader before
    /// returning on success, so methods can be called one after another on the same instance. The
    /// class adds no instance state, and anything shared between calls is whatever the base keeps
    /// from the constructor's connection and transaction.
    /// </summary>
    public class SalaNinoDao : AbstractDao
    {
        /*Rutinas */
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

        private const string SP_SEARCH_SALANINO_SYNC = "usp_ReadSyncSalasNino";

        private const string SP_UPDATE_SALANINO_SYNC = "usp_UpdateSyncSalasNino";

        private const string SP_GET_CALCULA_SALA_NINO_SOLICITUD = "usp_ReadCalculaSalaSolicitud";

        private const string SP_GET_SALA_BY_EDAD = "usp_ReadSalaNinoPorEdad";

        private const string SP_GET_CALCULA_SALA_INTEGRACION = "usp_ReadCalculaSalaIntegracion";

        private const string SP_GET_ULTIMA_SALA_NINO = "usp_ReadUltimaSalaNino";

        /// <summary>
        /// 
        /// </summary>
        /// <param name="sqlConnection"></param>
        /// <param name="sqlTransaction"></param>
        public SalaNinoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) 
		: base(sqlConnection, sqlTransaction) 
		{
        }

        /// <summary>
        /// Looks up the record for one sCURPNino and sMesIngreso pair and returns it only when the
        /// procedure yields exactly one row. Zero rows and several rows both give null, so a null
        /// result cannot tell a missing record from an ambiguous one.
        /// </summary>
        public SalaNinoDto GET_SALA_BY_CURP_MESING(SalaNinoDto dto)
        {
                // Holds a readable form of the call, used only in the error log. The command
                // carries the real values as parameters, so this text never reaches the database.
                string sqlQuery = "";
                SalaNinoDto objSalaNino = null;
                SqlCommand objSqlCommand = this.GetNewCommand(SP_GET_SALA_BY_CURP_MESING);
                objSqlCommand.CommandType = CommandType.StoredProcedure;
                // Null DTO fields are handed to NewInputParameter as they are, and what a null
                // becomes on the server is decided by that helper.
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                // Null fields appear as the word null in the log text. String values are inlined
                // without quotes, so the line is meant for reading and not for pasting back as a
                // runnable statement.
                sqlQuery = "usp_ReadSalaNinoCURPMes @p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino) +
                ", @p_cMesIngreso =" + ((dto.sMesIngreso == null) ? "null" : dto.sMesIngreso);
                int _size = 0;
                // Declared outside the try so that the catch block can still see, and close, a
                // reader that was opened before the failure.
                SqlDataReader objSqlDataReader = null;
                try
                {
                    objSqlDataReader = objSqlCommand.ExecuteReader();
                    // One DTO is reused for every row, so after the loop it holds the values of
                    // the last row read. The row count, not the DTO, decides what is returned.
                    SalaNinoDto _SalaNinoDto = new SalaNinoDto();
                    while (objSqlDataReader.Read())
                    {
                        // Columns are read by position in this order: sCURPNino, sCveTurno,
                        // sMesIngreso, sCveNumeroSala, sCveNumeroUnidad, sCveDelegacion,
                        // dFechaRegistro. Reordering the procedure's result columns would silently
                        // put values into the wrong fields or fail on a type mismatch.
                        int iParameter = 0;
                        _SalaNinoDto.sCURPNino = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDto.sCveTurno = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDto.sMesIngreso = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDto.sCveNumeroSala = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDto.sCveNumeroUnidad = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDto.sCveDelegacion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDto.dFechaRegistro = DBNullToNotNull.GetDateTime(objSqlDataReader, iParameter++);

                        _size++;
                    }
                    // Closing the reader before returning frees the connection. Without multiple
                    // active result sets, a second command on the same connection fails while a
                    // reader is still open, so later calls on this DAO depend on this.
                    objSqlDataReader.Close();

                    // No rows leave _size at 0 and return null. Two rows leave _size at 2 and also
                    // return null, even though the reused DTO already holds the second row's
                    // values.
                    if (_size == 1)
                        objSalaNino = _SalaNinoDto;
                    else
                        objSalaNino = null;
                    return objSalaNino;
                }
                catch (SqlException ex)
                {
                    // The reader is still null when ExecuteReader itself threw, hence the check
                    // before closing.
                    if (objSqlDataReader != null)
                        objSqlDataReader.Close();
					// Logs the method name, the readable call text and the server message, then
					// rethrows to the caller. Exceptions other than SqlException skip this block
					// and are neither logged nor cleaned up here.
					CommonLogger.EscribeLog("SalaNinoDao - GET_SALA_BY_CURP_MESING : "+sqlQuery+" | Error: "  + ex.Message);
                    throw ex;
                }

        }

        /// <summary>
        /// Single-row lookup keyed by sCURPNino and sCveNumeroSala through
        /// usp_ReadRegistroSalaNino. It reads the same seven columns as GET_SALA_BY_CURP_MESING and
        /// returns the record only when exactly one row comes back, otherwise null.
        /// </summary>
        public SalaNinoDto GET_REGISTRO_SALA_NINO(SalaNinoDto dto)
        {
			string sqlQuery = "";
            try {
                    SalaNinoDto objSalaNino = null;
                    SqlCommand objSqlCommand = this.GetNewCommand(SP_GET_REGISTRO_SALA_NINO);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                    // string.IsNullOrEmpty is used here, so both null and empty fields show as
                    // null in the log text, unlike the plain null checks in most other methods.
                    sqlQuery = "usp_ReadSalaNinoCURPMes @p_cCURPNino = " +
                        (string.IsNullOrEmpty(dto.sCURPNino) ? "null" : dto.sCURPNino) +
                        ", @sCveNumeroSala =" + (string.IsNullOrEmpty(dto.sCveNumeroSala) ? "null" : dto.sCveNumeroSala);
                    int _size = 0;
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    SalaNinoDto _SalaNinoDto = new SalaNinoDto();
                    while (objSqlDataReader.Read())
                    {
                        int iParameter = 0;
                        // Same seven-column order as GET_SALA_BY_CURP_MESING, and a change to
                        // either procedure's column layout needs the matching change here.
                        _SalaNinoDto.sCURPNino = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDto.sCveTurno = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDto.sMesIngreso = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDto.sCveNumeroSala = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDto.sCveNumeroUnidad = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDto.sCveDelegacion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDto.dFechaRegistro = DBNullToNotNull.GetDateTime(objSqlDataReader, iParameter++);

                        _size++;
                    }
                    objSqlDataReader.Close();

                    // With zero or several rows the caller gets null, so a duplicate record for
                    // the same key reads the same as no record.
                    if (_size == 1)
                        objSalaNino = _SalaNinoDto;
                    else
                        objSalaNino = null;

                    return objSalaNino;
            }
            catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - GET_REGISTRO_SALA_NINO : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        public SalaNinoDto GET_SALA_BY_EDAD(int edadMenorMeses)
        {
			string sqlQuery = "";
            try {
                    SalaNinoDto objSalaNino = null;
                    SqlCommand objSqlCommand = this.GetNewCommand(SP_GET_SALA_BY_EDAD);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_iEdadMenor", SqlDbType.Int, edadMenorMeses));
                    sqlQuery = "usp_ReadSalaNinoPorEdad @p_iEdadMenor = " +edadMenorMeses.ToString();
                    int _size = 0;
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    SalaNinoDto _SalaNinoDto = new SalaNinoDto();
                    while (objSqlDataReader.Read())
                    {
                        // Only ordinal 0 is read, and any extra columns the procedure returns are
                        // ignored.
                        _SalaNinoDto.sCveNumeroSala = DBNullToNotNull.GetString(objSqlDataReader, 0);
                        _size++;
                    }
                    objSqlDataReader.Close();

                    // Every other field of the returned DTO keeps whatever SalaNinoDto sets by
                    // default, since only the sala key is filled.
                    if (_size == 1)
                        objSalaNino = _SalaNinoDto;
                    else
                        objSalaNino = null;

                    return objSalaNino;
            }
            catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - GET_SALA_BY_EDAD : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns every row from usp_ReadNumerosSalaPrimerSala for one sCURPNino as a new
        /// SalaNinoExtendedDto with sCveNumeroSala and sDescripcion. An unknown CURP gives an empty
        /// list, never null.
        /// </summary>
        public List<SalaNinoExtendedDto> SEARCH_PRIMER_SALA_NINO_INSCRITO(SalaNinoDto dto)
        {
            string sqlQuery = "";
            try {
                    SqlCommand objSqlCommand = this.GetNewCommand(SP_SEARCH_PRIMER_SALA_NINO_INSCRITO);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                    sqlQuery = "usp_ReadNumerosSalaPrimerSala @p_cCURPNino" + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    List<SalaNinoExtendedDto> _list = new List<SalaNinoExtendedDto>();
                    while (objSqlDataReader.Read())
                    {
                        var iParameter = 0;
                        // A fresh DTO per row keeps the list items independent, unlike the single
                        // reused instance in the one-row getters.
                        var outputDto = new SalaNinoExtendedDto();
                        // Ordinal 0 is the sala key and ordinal 1 its description, and this
                        // two-column layout is repeated by the other sala-list searches below.
                        outputDto.sCveNumeroSala = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sDescripcion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);

                        _list.Add(outputDto);
                    }
                    objSqlDataReader.Close();
                    return _list;
            }
            catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - SEARCH_PRIMER_SALA_NINO_INSCRITO : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Asks usp_ReadCalculaSala for the sala that fits sCveDelegacion, sCveNumeroUnidad and
        /// dFechaNacimiento. It returns sCveNumeroSala and sDescripcion only when exactly one row
        /// comes back, and null for no match or several candidates.
        /// </summary>
        public SalaNinoExtendedDto GET_CALCULA_SALA_NINO(SalaNinoExtendedDto dto)
        {
			string sqlQuery = "";
            try {
                    SalaNinoExtendedDto objSalaNinoExt = null;
                    SqlCommand objSqlCommand = this.GetNewCommand(SP_GET_CALCULA_SALA_NINO);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                    // dFechaNacimiento is a non-nullable DateTime, since ToShortDateString is
                    // called on it directly, so an unset DTO sends DateTime.MinValue rather than
                    // NULL.
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaNacimiento", SqlDbType.DateTime, dto.dFechaNacimiento));
                    // ToShortDateString never returns null, so the log always shows the date in
                    // the current culture's short format, which varies by machine.
                    sqlQuery = "usp_ReadCalculaSala @p_cCveDelegacion = " + ((dto.sCveDelegacion == null) ? "null" : dto.sCveDelegacion) +
                    ", @p_cCveNumeroUnidad = " + ((dto.sCveNumeroUnidad == null) ? "null" : dto.sCveNumeroUnidad) +
                    ", @p_dFechaNacimiento = " + ((dto.dFechaNacimiento.ToShortDateString() == null) ? "null" : dto.dFechaNacimiento.ToShortDateString());
                    int _size = 0;
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    SalaNinoExtendedDto _SalaNinoDtoExt = new SalaNinoExtendedDto();
                    while (objSqlDataReader.Read())
                    {
                        var iParameter = 0;
                        // Two columns per row, key then description. Because the DTO is reused,
                        // several rows leave the last one's values in it before the row check
                        // discards them.
                        _SalaNinoDtoExt.sCveNumeroSala = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDtoExt.sDescripcion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);

                        _size++;
                    }
                    objSqlDataReader.Close();

                    if (_size == 1)
                        objSalaNinoExt = _SalaNinoDtoExt;
                    else
                        objSalaNinoExt = null;

                    return objSalaNinoExt;
            }
            catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - GET_CALCULA_SALA_NINO : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Takes plain arguments plus a reference date and returns only the sala key as a string.
        /// The column is read by name, the last row read wins when several come back, and an empty
        /// string comes back when no row is returned.
        /// </summary>
        public string GET_CALCULA_SALA_INTEGRACION(string cveDelegacion, string cveNumeroUnidad, DateTime fechaNacimiento, DateTime fechaReferencia)
        {
            string sqlQuery = "";
            // Starts empty so that a procedure returning no rows yields an empty string instead of
            // null, and callers test for an empty string.
            string sala = "";
            // The command is built before the try, so a failure while creating it or adding
            // parameters is not logged by this method.
            SqlCommand objSqlCommand = this.GetNewCommand(SP_GET_CALCULA_SALA_INTEGRACION);
            objSqlCommand.CommandType = CommandType.StoredProcedure;
            objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, cveDelegacion));
            objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, cveNumeroUnidad));
            objSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaNacimiento", SqlDbType.DateTime, fechaNacimiento));
            objSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaReferencia", SqlDbType.DateTime, fechaReferencia));
            // Values are wrapped in single quotes in this log text, unlike the unquoted values in
            // the other methods.
            sqlQuery = "usp_ReadCalculaSala   @p_cCveDelegacion = '"+ cveDelegacion + "', @p_cCveNumeroUnidad = '"+ cveNumeroUnidad + "', @p_dFechaNacimiento = '" + fechaNacimiento.ToShortDateString() + "', @p_dFechaNacimiento = '" + fechaNacimiento.ToShortDateString() + "'";
            SqlDataReader objSqlDataReader = null;
            
                try
                {
                    objSqlDataReader = objSqlCommand.ExecuteReader();
                    while (objSqlDataReader.Read())
                    {
                        // Reading by column name makes the method independent of column order, but
                        // a renamed column raises IndexOutOfRangeException, which the SqlException
                        // handler does not catch. Convert.ToString turns a DBNull value into an
                        // empty string, so a NULL key and no row look the same to the caller.
                        sala = Convert.ToString(objSqlDataReader["CveNumeroSala"]);
                    }
                    objSqlDataReader.Close();

                    return sala;
                }
                catch (SqlException ex)
                {
                    // Closes a reader opened before the failure, so the connection can run further
                    // commands after the exception is handled upstream.
                    if (objSqlDataReader != null)
                        objSqlDataReader.Close();
					CommonLogger.EscribeLog("SalaNinoDao - GET_CALCULA_SALA_NINO : "+sqlQuery+" | Error: "  + ex.Message);
                    throw ex;
                }
            
        }

        /// <summary>
        /// Like GET_CALCULA_SALA_NINO, with the child's sCURPNino as a fourth input, through
        /// usp_ReadCalculaSalaSolicitud. Exactly one row yields the DTO with key and description,
        /// anything else yields null.
        /// </summary>
        public SalaNinoExtendedDto GET_CALCULA_SALA_NINO_SOLICITUD(SalaNinoExtendedDto dto)
        {
			string sqlQuery = "";
            try {
                    SalaNinoExtendedDto objSalaNinoExt = null;
                    SqlCommand objSqlCommand = this.GetNewCommand(SP_GET_CALCULA_SALA_NINO_SOLICITUD);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaNacimiento", SqlDbType.DateTime, dto.dFechaNacimiento));
                    // The CURP is the only input this method adds over GET_CALCULA_SALA_NINO, and
                    // the result mapping is the same.
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                    sqlQuery = "usp_ReadCalculaSalaSolicitud @p_cCveDelegacion = " + ((dto.sCveDelegacion == null) ? "null" : dto.sCveDelegacion) +
                    ", @p_cCveNumeroUnidad = " + ((dto.sCveNumeroUnidad == null) ? "null" : dto.sCveNumeroUnidad) +
                    ", @p_dFechaNacimiento = " + ((dto.dFechaNacimiento.ToShortDateString() == null) ? "null" : dto.dFechaNacimiento.ToShortDateString()) +
                    " @p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);
                    int _size = 0;
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    SalaNinoExtendedDto _SalaNinoDtoExt = new SalaNinoExtendedDto();
                    while (objSqlDataReader.Read())
                    {
                        var iParameter = 0;
                        // Ordinal 0 goes to sCveNumeroSala and ordinal 1 to sDescripcion, as in
                        // the other sala calculations.
                        _SalaNinoDtoExt.sCveNumeroSala = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDtoExt.sDescripcion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);

                        _size++;
                    }
                    objSqlDataReader.Close();

                    if (_size == 1)
                        objSalaNinoExt = _SalaNinoDtoExt;
                    else
                        objSalaNinoExt = null;

                    return objSalaNinoExt;
            }
            catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - GET_CALCULA_SALA_NINO_SOLICITUD : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        public Int64 GET_CALCULA_SALA_NINO_BAJA(SalaNinoExtendedDto dto)
        {
            string sqlQuery = "";
            try {
                SqlCommand objSqlCommand = this.GetNewCommand(SP_GET_CALCULA_SALA_NINO_BAJA);
                objSqlCommand.CommandType = CommandType.StoredProcedure;
                objSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaBaja", SqlDbType.DateTime, dto.dFechaInscripcion));
                objSqlCommand.Parameters.Add(NewInputParameter("@p_ccurpnino", SqlDbType.VarChar, dto.sCURPNino));
                sqlQuery = "usp_ReadCalculaSalaBaja @p_dFechaBaja = " + dto.dFechaInscripcion.ToShortDateString() +
                    ", @p_ccurpnino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                Int64 _size = 0;
                // ExecuteScalar returns DBNull.Value when the first column of the first row is
                // NULL, and that case is reported as 0.
                if (objSqlCommand.ExecuteScalar() == DBNull.Value)
                {
                    _size = 0;
                }
                else
                {
                    _size = Convert.ToInt64(objSqlCommand.ExecuteScalar());
                }
                return _size;
            } catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - GET_CALCULA_SALA_NINO_BAJA : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the scalar count for a CURP. With no rows ExecuteScalar gives null, which
        /// Convert.ToInt64 turns into 0. A NULL value gives DBNull.Value, which Convert.ToInt64
        /// rejects with InvalidCastException, and the SqlException handler does not log it.
        /// </summary>
        public Int64 COUNT_SALAS_INSCRITO(SalaNinoDto dto)
        {
            string sqlQuery = "";
            try {
                SqlCommand objSqlCommand = this.GetNewCommand(SP_COUNT_SALAS_INSCRITO);
                objSqlCommand.CommandType = CommandType.StoredProcedure;
                objSqlCommand.Parameters.Add(NewInputParameter("@p_ccurpnino", SqlDbType.VarChar, dto.sCURPNino));
                sqlQuery = "usp_ReadSalasNinoCountCurp @p_ccurpnino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);

                Int64 _size = 0;
                // A count larger than Int64 or a non-numeric text value also fails in
                // Convert.ToInt64 rather than in the database call.
                _size = Convert.ToInt64(objSqlCommand.ExecuteScalar());
                
                return _size;
            } catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - COUNT_SALAS_INSCRITO : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the scalar from usp_ReadSalasNinoMax as text. Convert.ToString maps both no row
        /// (null) and a NULL value (DBNull) to an empty string, so callers check for an empty
        /// string, not null.
        /// </summary>
        public string GET_ULTIMO_MES_INSCRITO(SalaNinoDto dto)
        {
            string sqlQuery = "";
            try {
                // Despite its name, _size holds the returned month text here, not a count.
                string _size = "";
                SqlCommand objSqlCommand = this.GetNewCommand(SP_GET_ULTIMO_MES_INSCRITO);
                objSqlCommand.CommandType = CommandType.StoredProcedure;
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, ((dto.sCURPNino == null) ? "null" : dto.sCURPNino)));
                sqlQuery = "usp_ReadSalasNinoMax @p_cCURPNino = " + dto.sCURPNino;
                _size = Convert.ToString(objSqlCommand.ExecuteScalar());
               
                return _size;
            } catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - GET_ULTIMO_MES_INSCRITO : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Lists the rows usp_ReadCambioSala returns for a sMesIngreso and a sCveNumeroSala, each
        /// as key and description. It returns an empty list when nothing matches.
        /// </summary>
        public List<SalaNinoExtendedDto> SEARCH_CAMBIO_SALA(SalaNinoDto dto)
        {
			string sqlQuery = "";
            try {
                    SqlCommand objSqlCommand = this.GetNewCommand(SP_SEARCH_CAMBIO_SALA);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                    sqlQuery = "usp_ReadCambioSala @p_cMesIngreso = " + ((dto.sMesIngreso == null) ? "null" : dto.sMesIngreso) +
                    ", @p_cCveNumeroSala = " + ((dto.sCveNumeroSala == null) ? "null" : dto.sCveNumeroSala);                    
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    List<SalaNinoExtendedDto> _list = new List<SalaNinoExtendedDto>();
                    while (objSqlDataReader.Read())
                    {
                        var iParameter = 0;
                        var outputDto = new SalaNinoExtendedDto();
                        // Each row gets its own DTO, so list order is exactly the order the
                        // procedure returns.
                        outputDto.sCveNumeroSala = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sDescripcion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);

                        _list.Add(outputDto);
                    }
                    objSqlDataReader.Close();
                    return _list;
            }
            catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - SEARCH_CAMBIO_SALA : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        public List<SalaNinoExtendedDto> SEARCH_CALCULA_SALA_POR_NINO_FECHA(InscripcionDto dto)
        {
            string sqlQuery = "";
            try
            {
                        SqlCommand objSqlCommand = this.GetNewCommand(SP_SEARCH_CALCULA_SALA_POR_NINO_FECHA);
                        objSqlCommand.CommandType = CommandType.StoredProcedure;
                        objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                        objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumUnidad));
                        objSqlCommand.Parameters.Add(NewInputParameter("@p_cFechaNacimiento", SqlDbType.DateTime, dto.dFechaNacimiento));
                        // The reference date lets the procedure compute the sala for a date other
                        // than the current one. Both dates are non-nullable DateTime values taken
                        // straight from the DTO.
                        objSqlCommand.Parameters.Add(NewInputParameter("@p_cFechaReferencia", SqlDbType.DateTime, dto.dFechaProbableInscripcion));
                        sqlQuery = "usp_ReadCalculaSalaPorNinoFecha @p_cCveDelegacion = " + ((dto.sCveDelegacion == null) ? "null" : dto.sCveDelegacion) +
                        ", @p_cCveNumeroUnidad = " + ((dto.sCveNumUnidad == null) ? "null" : dto.sCveNumUnidad) +
                        ", @p_cFechaNacimiento = " + ((dto.dFechaNacimiento.ToShortDateString() == null) ? "null" : dto.dFechaNacimiento.ToShortDateString()) +
                        ", @p_cFechaReferencia = " + ((dto.dFechaProbableInscripcion.ToShortDateString() == null) ? "null" : dto.dFechaProbableInscripcion.ToShortDateString());
                        SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                        List<SalaNinoExtendedDto> _list = new List<SalaNinoExtendedDto>();
                        while (objSqlDataReader.Read())
                        {
                            var iParameter = 0;
                            var outputDto = new SalaNinoExtendedDto();
                            // Same key-and-description mapping as the other sala lists, one new
                            // DTO per row.
                            outputDto.sCveNumeroSala = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                            outputDto.sDescripcion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);

                            _list.Add(outputDto);
                        }
                        objSqlDataReader.Close();
                        return _list;
            }
            catch (SqlException ex)
            {
				CommonLogger.EscribeLog("SalaNinoDao - SEARCH_CALCULA_SALA_POR_NINO_FECHA : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Creates one record from all seven DTO fields through usp_CreateSalaNino. The row count
        /// from ExecuteNonQuery is not used, so true means only that no exception was thrown. A
        /// SqlException, for example from a duplicate key, is logged and rethrown rather than
        /// turned into false.
        /// </summary>
        public bool INSERT_SALANINO(SalaNinoDto dto)
        {
			string sqlQuery = "";
            try
            {
               SqlCommand objSqlCommand = this.GetNewCommand(SP_INSERT_SALANINO);
                objSqlCommand.CommandType = CommandType.StoredProcedure;
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                // dFechaRegistro is written as given; this method does not supply a server-side
                // timestamp.
                objSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaRegistro", SqlDbType.DateTime, dto.dFechaRegistro));
                sqlQuery = "usp_CreateSalaNino @p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino) +
				", @p_cMesIngreso = " + ((dto.sMesIngreso == null) ? "null" : dto.sMesIngreso) +
				", @p_cCveTurno = " + ((dto.sCveTurno == null) ? "null" : dto.sCveTurno) +
				", @p_cCveNumeroSala = " + ((dto.sCveNumeroSala == null) ? "null" : dto.sCveNumeroSala) +
				", @p_cCveNumeroUnidad = " + ((dto.sCveNumeroUnidad == null) ? "null" : dto.sCveNumeroUnidad) +
				", @p_cCveDelegacion = " + ((dto.sCveDelegacion == null) ? "null" : dto.sCveDelegacion) +
				", @p_dFechaRegistro = " + ((dto.dFechaRegistro.ToShortDateString() == null) ? "null" : dto.dFechaRegistro.ToShortDateString());

                bool _rowAffected = false;
                // Any row count, including zero, leads to the same true result.
                objSqlCommand.ExecuteNonQuery();
                _rowAffected = true;

                return _rowAffected;
            } catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - INSERT_SALANINO : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends the same seven fields as INSERT_SALANINO to usp_UpdateSalaNino, and which of them
        /// select the row and which are changed is decided by the procedure. The affected-row count
        /// lands in _size but does not influence the result, so an update that touches no row still
        /// returns true.
        /// </summary>
        public bool UPDATE_SALANINO(SalaNinoDto dto)
        {
			string sqlQuery = "";
            try {
               
                SqlCommand objSqlCommand = this.GetNewCommand(SP_UPDATE_SALANINO);
                objSqlCommand.CommandType = CommandType.StoredProcedure;
                // Parameters are added by name, so their order here differs from INSERT_SALANINO
                // without effect on the call.
                objSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaRegistro", SqlDbType.DateTime, dto.dFechaRegistro));
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                sqlQuery = "usp_UpdateSalaNino @p_dFechaRegistro = " + dto.dFechaRegistro.ToShortDateString() +
				", @p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino) +
				", @p_cCveTurno = " + ((dto.sCveTurno == null) ? "null" : dto.sCveTurno) +
				", @p_cMesIngreso = " + ((dto.sMesIngreso == null) ? "null" : dto.sMesIngreso) +
				", @p_cCveNumeroSala = " + ((dto.sCveNumeroSala == null) ? "null" : dto.sCveNumeroSala) +
				", @p_cCveNumeroUnidad = " + ((dto.sCveNumeroUnidad == null) ? "null" : dto.sCveNumeroUnidad) +
				", @p_cCveDelegacion = " + ((dto.sCveDelegacion == null) ? "null" : dto.sCveDelegacion);

                bool _rowAffected = false;
                int _size = objSqlCommand.ExecuteNonQuery();
                _rowAffected = true;

                return _rowAffected;
            }
            catch (SqlException ex)
            {
				CommonLogger.EscribeLog("SalaNinoDao - UPDATE_SALANINO : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns a count for a sMesIngreso and sCveNumeroSala through usp_ReadNinoSalida.
        /// Conversion works as in COUNT_SALAS_INSCRITO: no row gives 0, while a NULL value raises
        /// InvalidCastException that this handler does not log.
        /// </summary>
        public Int64 COUNT_CAPACIDAD_OCUPADA(SalaNinoDto dto)
        {
			string sqlQuery = "";
            try {
                   SqlCommand objSqlCommand = this.GetNewCommand(SP_COUNT_CAPACIDAD_OCUPADA);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cmesingreso", SqlDbType.VarChar, dto.sMesIngreso));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_ccvenumerosala", SqlDbType.VarChar, dto.sCveNumeroSala));
                    sqlQuery = "usp_ReadNinoSalida @p_cmesingreso = " + ((dto.sMesIngreso == null) ? "null" : dto.sMesIngreso) + ", @p_ccvenumerosala = " + ((dto.sCveNumeroSala == null) ? "null" : dto.sCveNumeroSala);

                    Int64 _size = 0;
                     // The caller gets an Int64 even if the procedure returns a smaller integer
                     // type, since Convert.ToInt64 widens it.
                     _size = Convert.ToInt64(objSqlCommand.ExecuteScalar());

                    return _size;
                   
            } catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - COUNT_CAPACIDAD_OCUPADA : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Fetches sNombreMenor, sCURPNino, sDescripcion and sDescripcionTurno for a sMesIngreso,
        /// sCURPNino and integer iCveEstatus. The four columns are read by position, and the DTO is
        /// returned only when exactly one row matches.
        /// </summary>
        public SalaNinoExtendedDto GET_TURNO_SALA_BY_CURP_MESING(SalaNinoExtendedDto dto)
        {
			string sqlQuery = "";
            try {
                    SalaNinoExtendedDto objSalaNinoExt = null;
                    SqlCommand objSqlCommand = this.GetNewCommand(SP_GET_TURNO_SALA_BY_CURP_MESING);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                    // iCveEstatus is sent as an Int parameter, so the status filter must be
                    // numeric.
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_icveEstatus", SqlDbType.Int, dto.iCveEstatus));
                    sqlQuery = "usp_ReadTurnoSala @p_cMesIngreso = " + ((dto.sMesIngreso == null) ? "null" : dto.sMesIngreso) +
                    ", @p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino) +
                    ", @p_icveEstatus = " + dto.iCveEstatus.ToString();
                    int _size = 0;
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    SalaNinoExtendedDto _SalaNinoDtoExt = new SalaNinoExtendedDto();
                    while (objSqlDataReader.Read())
                    {
                        int iParameter = 0;

                        // This layout differs from the seven-column record layout: ordinal 0 is
                        // the name, not the CURP.
                        _SalaNinoDtoExt.sNombreMenor = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDtoExt.sCURPNino = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDtoExt.sDescripcion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDtoExt.sDescripcionTurno = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);

                        _size++;
                    }
                    objSqlDataReader.Close();

                    if (_size == 1)
                        objSalaNinoExt = _SalaNinoDtoExt;
                    else
                        objSalaNinoExt = null;

                    return objSalaNinoExt;
            }
            catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - GET_TURNO_SALA_BY_CURP_MESING : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Removes the child's room records of the entry months after the given one. It returns true whenever no
        /// SqlException occurs, even if no row matched.
        /// </summary>
        public bool DELETE_SALA_NINO(SalaNinoDto dto)
        {
			string sqlQuery = "";
            try {
                SqlCommand objSqlCommand = this.GetNewCommand(SP_DELETE_SALA_NINO);
                objSqlCommand.CommandType = CommandType.StoredProcedure;
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                objSqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlQuery = "usp_DeleteSalaNinoCurp @p_cCurpNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino) + ", @p_cMesIngreso = " + ((dto.sMesIngreso == null) ? "null" : dto.sMesIngreso);

                // The result comes from reaching the line after ExecuteNonQuery, not from the
                // number of rows removed.
                bool _rowAffected = false;
                objSqlCommand.ExecuteNonQuery();
                _rowAffected = true;

                return _rowAffected;
            } catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - DELETE_SALA_NINO : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Lists rows for one sMesIngreso from usp_ReadAlarmaCambiosSalaCierreMes. Five columns are
        /// read by position, and the last one goes into sFechaCambioSala as text rather than as a
        /// date, so its format is whatever the procedure produces.
        /// </summary>
        public List<SalaNinoExtendedDto> SEARCH_NINO_SIN_CAMBIO_SALA(SalaNinoDto dto)
        {
            string sqlQuery = "";
            try {
                    SqlCommand objSqlCommand = this.GetNewCommand(SP_SEARCH_NINO_SIN_CAMBIO_SALA);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                    sqlQuery = "usp_ReadAlarmaCambiosSalaCierreMes @p_cMesIngreso = " + ((dto.sMesIngreso == null) ? "null" : dto.sMesIngreso);
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    List<SalaNinoExtendedDto> _list = new List<SalaNinoExtendedDto>();
                    while (objSqlDataReader.Read())
                    {
                        var iParameter = 0;
                        var outputDto = new SalaNinoExtendedDto();
                        // Order is sCURPNino, sNombreMenor, sCveNumeroSala, sDescripcion,
                        // sFechaCambioSala, and a new DTO is created per row.
                        outputDto.sCURPNino = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sNombreMenor = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sCveNumeroSala = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sDescripcion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sFechaCambioSala = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);

                        _list.Add(outputDto);
                    }
                    objSqlDataReader.Close();

                    return _list;
            }
            catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - SEARCH_NINO_SIN_CAMBIO_SALA : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns one DTO per row for sCveDelegacion, sCveNumeroUnidad and sMesIngreso. Each DTO
        /// holds sCveNumeroSala and two integer columns stored in iGeneroA and iGeneroB.
        /// </summary>
        public List<SalaNinoExtendedDto> SEARCH_NINO_VALIDA_PREFACTURA(SalaNinoDto dto)
        {
            string sqlQuery = "";
            try {
                    SqlCommand objSqlCommand = objSqlCommand = this.GetNewCommand(SP_SEARCH_NINO_VALIDA_PREFACTURA);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                    sqlQuery = "usp_ReadSalasNinoValidaPreFactura @p_cCveDelegacion = " + ((dto.sCveDelegacion == null) ? "null" : dto.sCveDelegacion) +
                    ", @p_cCveNumeroUnidad = " + ((dto.sCveNumeroUnidad == null) ? "null" : dto.sCveNumeroUnidad) +
                    ", @p_cMesIngreso = " + ((dto.sMesIngreso == null) ? "null" : dto.sMesIngreso);
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    List<SalaNinoExtendedDto> _list = new List<SalaNinoExtendedDto>();
                    while (objSqlDataReader.Read())
                    {
                        int iParameter = 0;
                        SalaNinoExtendedDto outputDto = new SalaNinoExtendedDto();
                        outputDto.sCveNumeroSala = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        // GetInt reads ordinals 1 and 2, so the procedure must return numeric
                        // columns in those positions.
                        outputDto.iGeneroA = DBNullToNotNull.GetInt(objSqlDataReader, iParameter++);
                        outputDto.iGeneroB = DBNullToNotNull.GetInt(objSqlDataReader, iParameter++);

                        _list.Add(outputDto);
                    }
                    objSqlDataReader.Close();

                    return _list;
            } catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - SEARCH_NINO_VALIDA_PREFACTURA : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Takes month and year as two integers from iMesCierre and iAnioCierre instead of a month
        /// string. The log shows them as plain numbers, since integers need no null check.
        /// </summary>
        public List<SalaNinoExtendedDto> SEARCH_REPORTE_CAMBIO_SALA_EVD(SalaNinoExtendedDto dto)
        {
            string sqlQuery = "";
            try {
                    SqlCommand objSqlCommand = this.GetNewCommand(SP_SEARCH_REPORTE_CAMBIO_SALA_EVD);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_iMes", SqlDbType.Int, dto.iMesCierre));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_iAnio", SqlDbType.Int, dto.iAnioCierre));
                    sqlQuery = "usp_ReadSalasNinoCambio @p_iMes = " + dto.iMesCierre + ", @p_iAnio = " + dto.iAnioCierre;
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    List<SalaNinoExtendedDto> _list = new List<SalaNinoExtendedDto>();
                    while (objSqlDataReader.Read())
                    {
                        int iParameter = 0;
                        SalaNinoExtendedDto outputDto = new SalaNinoExtendedDto();
                        // Four columns per row: sCURPNino, sNombreMenor, sDescripcion, then
                        // sDescSalaSig as the fourth.
                        outputDto.sCURPNino = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sNombreMenor = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sDescripcion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sDescSalaSig = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);

                        _list.Add(outputDto);
                    }
                    objSqlDataReader.Close();

                    return _list;
            }
            catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - SEARCH_REPORTE_CAMBIO_SALA_EVD : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Lists the sala rows usp_ReadSalasMenorCargaCombo returns for one sCURPNino, each with
        /// key and description. An empty list means the procedure returned nothing.
        /// </summary>
        public List<SalaNinoExtendedDto> SEARCH_SALA_EVD(SalaNinoDto dto)
        {
			string sqlQuery = "";
            try {
                    SqlCommand objSqlCommand = objSqlCommand = this.GetNewCommand(SP_SEARCH_SALA_EVD);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                    sqlQuery = "usp_ReadSalasMenorCargaCombo @p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino);
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    List<SalaNinoExtendedDto> _list = new List<SalaNinoExtendedDto>();
                    while (objSqlDataReader.Read())
                    {
                        int iParameter = 0;
                        SalaNinoExtendedDto outputDto = new SalaNinoExtendedDto();
                        // Same two-column mapping as the other sala lists.
                        outputDto.sCveNumeroSala = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sDescripcion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);

                        _list.Add(outputDto);
                    }
                    objSqlDataReader.Close();

                    return _list;
            } catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - SEARCH_SALA_EVD : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Runs usp_ReadExisteEnSala with only a birth date and returns its bExisteSala flag. Null
        /// means the procedure did not return exactly one row, which differs from a DTO whose flag
        /// is false, so callers test for null before reading the flag.
        /// </summary>
        public SalaNinoExtendedDto GET_VALIDA_SALA(SalaNinoExtendedDto dto)
        {
			string sqlQuery = "";
            try {
                    SalaNinoExtendedDto objSalaNinoExt = null;
                    SqlCommand objSqlCommand = this.GetNewCommand(SP_GET_VALIDA_SALA);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_dFechaNacimiento", SqlDbType.DateTime, dto.dFechaNacimiento));
                    sqlQuery = "usp_ReadExisteEnSala @p_dFechaNacimiento = " + dto.dFechaNacimiento.ToShortDateString();
                    int _size = 0;
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    SalaNinoExtendedDto _SalaNinoDtoExt = new SalaNinoExtendedDto();
                    while (objSqlDataReader.Read())
                    {
                        int iParameter = 0;
                        // Ordinal 0 is read through GetBool, so the procedure must return a bit or
                        // a value that helper accepts.
                        _SalaNinoDtoExt.bExisteSala = DBNullToNotNull.GetBool(objSqlDataReader, iParameter++);

                        _size++;
                    }
                    objSqlDataReader.Close();

                    if (_size == 1)
                        objSalaNinoExt = _SalaNinoDtoExt;
                    else
                        objSalaNinoExt = null;

                    return objSalaNinoExt;
            }
            catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - GET_VALIDA_SALA : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns every record matching sCURPNino, sCveTurno, sMesIngreso and sCveNumeroSala, in
        /// the same seven-column order as GET_SALA_BY_CURP_MESING. An empty list means no match.
        /// There is no sqlQuery here, so its log line carries only the error message.
        /// </summary>
        public List<SalaNinoDto> GET_NINO_EXISTE_EN_SALA(SalaNinoDto dto)
        {
            try {
                    SqlCommand objSqlCommand = this.GetNewCommand(SP_GET_NINO_EXISTE_EN_SALA);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    List<SalaNinoDto> _list = new List<SalaNinoDto>();
                    while (objSqlDataReader.Read())
                    {
                        int iParameter = 0;
                        SalaNinoDto dtoRes = new SalaNinoDto();
                        // Each row becomes a separate SalaNinoDto, so duplicates in the data
                        // appear as separate list items instead of being collapsed as in the
                        // single-row getters.
                        dtoRes.sCURPNino = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        dtoRes.sCveTurno = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        dtoRes.sMesIngreso = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        dtoRes.sCveNumeroSala = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        dtoRes.sCveNumeroUnidad = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        dtoRes.sCveDelegacion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        dtoRes.dFechaRegistro = DBNullToNotNull.GetDateTime(objSqlDataReader, iParameter++);

                        _list.Add(dtoRes);
                    }
                    objSqlDataReader.Close();

                    return _list;
            } catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - GET_NINO_EXISTE_EN_SALA : " +" | Error: "  + ex.Message);
                throw ex;
            }
        }

        public List<SalaNinoExtendedDto> SEARCH_VERIFICA_CAMBIO_SALA_HUELLA(SalaNinoDto dto)
        {
            string sqlQuery = "";
            try {
                     SqlCommand objSqlCommand = objSqlCommand = this.GetNewCommand(SP_SEARCH_VERIFICA_CAMBIO_SALA_HUELLA);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURPNino));
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    List<SalaNinoExtendedDto> _list = new List<SalaNinoExtendedDto>();
                    while (objSqlDataReader.Read())
                    {
                        int iParameter = 0;
                        SalaNinoExtendedDto dtoRes = new SalaNinoExtendedDto();
                        // Column order matches the SalaNinoDto record readers, although the target
                        // type is the extended DTO.
                        dtoRes.sCURPNino = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        dtoRes.sCveTurno = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        dtoRes.sMesIngreso = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        dtoRes.sCveNumeroSala = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        dtoRes.sCveNumeroUnidad = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        dtoRes.sCveDelegacion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        dtoRes.dFechaRegistro = DBNullToNotNull.GetDateTime(objSqlDataReader, iParameter++);
                        _list.Add(dtoRes);
                    }
                    objSqlDataReader.Close();

                    return _list;
                
            } catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - SEARCH_VERIFICA_CAMBIO_SALA_HUELLA : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Works as a presence check: only the CURP column is read, and a DTO comes back when
        /// exactly one row matches sCURPNino and sMesIngreso, otherwise null. sqlQuery stays empty,
        /// so the log line shows no call text.
        /// </summary>
        public SalaNinoDto GET_SALAS_NINO_MES_INGRESO(SalaNinoDto dto)
        {
            string sqlQuery = "";
            try {
                    SalaNinoDto objSalaNino = null;
                    SqlCommand objSqlCommand = objSqlCommand = this.GetNewCommand(SP_GET_SALAS_NINO_MES_INGRESO);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNino", SqlDbType.VarChar, dto.sCURPNino));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                    int _size = 0;
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    SalaNinoDto _SalaNinoDto = new SalaNinoDto();
                    while (objSqlDataReader.Read())
                    {
                        int iParameter = 0;
                        // Any other columns the procedure returns are ignored, and only ordinal 0
                        // reaches the DTO.
                        _SalaNinoDto.sCURPNino = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);

                        _size++;
                    }
                    objSqlDataReader.Close();

                    if (_size == 1)
                        objSalaNino = _SalaNinoDto;
                    else
                        objSalaNino = null;

                    return objSalaNino;
            } catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - GET_SALAS_NINO_MES_INGRESO : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Sends eight inputs from the extended DTO, among them the dUltimodDiaMes date, the sala
        /// and turno keys, and the next month string. It reads eight columns per row into separate
        /// DTOs and returns an empty list when no row matches.
        /// </summary>
        public List<SalaNinoExtendedDto> SEARCH_MENORES_CAMBIO_SALA_PREESCOLAR(SalaNinoExtendedDto dto)
        {
            string sqlQuery = "";
            try {
                    SqlCommand objSqlCommand = this.GetNewCommand(SP_SEARCH_MENORES_CAMBIO_SALA_PREESCOLAR);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    // dUltimodDiaMes is passed as a DateTime, and the string fields, including
                    // sCveSalaPorAsignar, sCveUltimaSalaConcapacidad and sSalaPC, are passed as
                    // they are.
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_dUltimodiames", SqlDbType.DateTime, dto.dUltimodDiaMes));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.VarChar, dto.sCveTurno));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveSalaPorAsignar", SqlDbType.VarChar, dto.sCveSalaPorAsignar));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveUltimaSalaConCapacidad", SqlDbType.VarChar, dto.sCveUltimaSalaConcapacidad));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cSalaPC", SqlDbType.VarChar, dto.sSalaPC));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cMesSiguiente", SqlDbType.VarChar, dto.sMesSiguiente));
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    List<SalaNinoExtendedDto> _list = new List<SalaNinoExtendedDto>();
                    while (objSqlDataReader.Read())
                    {
                        int iParameter = 0;
                        SalaNinoExtendedDto outputDto = new SalaNinoExtendedDto();
                        // Order is sCURPNino, sNombreMenor, dFechaNacimiento, sSalaPropuesta,
                        // sSalaPropuesta2, sDescripcionTurno, sCveTurno, then sCveSalaPropuesta.
                        // Shifting any column moves every later value into the wrong field.
                        outputDto.sCURPNino = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sNombreMenor = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.dFechaNacimiento = DBNullToNotNull.GetDateTime(objSqlDataReader, iParameter++);
                        outputDto.sSalaPropuesta = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sSalaPropuesta2 = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sDescripcionTurno = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sCveTurno = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        outputDto.sCveSalaPropuesta = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _list.Add(outputDto);
                    }
                    objSqlDataReader.Close();

                    return _list;
            } catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - SEARCH_MENORES_CAMBIO_SALA_PREESCOLAR : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns a DTO carrying only sCURPNino when exactly one row matches sCURPNino,
        /// sMesIngreso, sCveNumeroUnidad and sCveDelegacion, and null when none or several match.
        /// The result is therefore decided by the row count alone, and sqlQuery stays empty for
        /// logging.
        /// </summary>
        public SalaNinoDto GET_REALIZO_CAMBIO_SALA_NINO(SalaNinoDto dto)
        {
            string sqlQuery = "";
            try {
                    SalaNinoDto objSalaNino = null;
                    SqlCommand objSqlCommand = this.GetNewCommand(SP_GET_REALIZO_CAMBIO_SALA_NINO);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumeroUnidad));
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                    int _size = 0;
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    SalaNinoDto _SalaNinoDto = new SalaNinoDto();
                    while (objSqlDataReader.Read())
                    {
                        int iParameter = 0;
                        // Only the CURP column is copied, so callers should rely on the null or
                        // non-null result rather than on the DTO's contents.
                        _SalaNinoDto.sCURPNino = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _size++;
                    }
                    objSqlDataReader.Close();

                    if (_size == 1)
                        objSalaNino = _SalaNinoDto;
                    else
                        objSalaNino = null;

                    return objSalaNino;
            }
            catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - GET_REALIZO_CAMBIO_SALA_NINO : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Reads dFechaNacimiento, sDescripcion and dFechaIngresoSala for one sCURPNino. Exactly
        /// one row is required for a non-null result, and the log line has no call text because
        /// sqlQuery is never assigned.
        /// </summary>
        public SalaNinoExtendedDto GET_DATOS_REPORTE_X_COMPETENCIAS(SalaNinoDto dto)
        {
			string sqlQuery = "";
            try {
                    SalaNinoExtendedDto objSalaNinoExt = null;
                    SqlCommand objSqlCommand = this.GetNewCommand(SP_GET_DATOS_REPORTE_X_COMPETENCIAS);
                    objSqlCommand.CommandType = CommandType.StoredProcedure;
                    objSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                    int _size = 0;
                    SqlDataReader objSqlDataReader = objSqlCommand.ExecuteReader();
                    SalaNinoExtendedDto _SalaNinoDtoExt = new SalaNinoExtendedDto();
                    while (objSqlDataReader.Read())
                    {
                        var iParameter = 0;
                        // Two of the three columns are read as dates through GetDateTime, at
                        // ordinals 0 and 2, so the procedure must keep date columns in those
                        // positions.
                        _SalaNinoDtoExt.dFechaNacimiento = DBNullToNotNull.GetDateTime(objSqlDataReader, iParameter++);
                        _SalaNinoDtoExt.sDescripcion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                        _SalaNinoDtoExt.dFechaIngresoSala = DBNullToNotNull.GetDateTime(objSqlDataReader, iParameter++);

                        _size++;
                    }
                    objSqlDataReader.Close();

                    if (_size == 1)
                        objSalaNinoExt = _SalaNinoDtoExt;
                    else
                        objSalaNinoExt = null;

                    return objSalaNinoExt;
            } catch (SqlException ex) {
				CommonLogger.EscribeLog("SalaNinoDao - GET_DATOS_REPORTE_X_COMPETENCIAS : "+sqlQuery+" | Error: "  + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the sala key from usp_ReadUltimaSalaNino for one CURP, wrapped in an extended
        /// DTO, when exactly one row comes back. Only the CURP is sent as a parameter, and
        /// sMesIngreso appears in the log text alone.
        /// </summary>
        public SalaNinoExtendedDto GET_ULTIMA_SALA_NINO(SalaNinoExtendedDto dto)
        {
            string sqlQuery = "";
            SalaNinoExtendedDto objSalaNino = null;
            // The command is created before the try, so errors while building it propagate without
            // being logged here.
            SqlCommand objSqlCommand = this.GetNewCommand(SP_GET_ULTIMA_SALA_NINO);
            objSqlCommand.CommandType = CommandType.StoredProcedure;
            objSqlCommand.Parameters.Add(NewInputParameter("@p_cCURPNino", SqlDbType.VarChar, dto.sCURPNino));
            sqlQuery = "usp_ReadUltimaSalaNino @p_cCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino) +
            ", @p_cMesIngreso =" + ((dto.sMesIngreso == null) ? "null" : dto.sMesIngreso);
            int _size = 0;
            SqlDataReader objSqlDataReader = null;
            try
            {
                objSqlDataReader = objSqlCommand.ExecuteReader();
                SalaNinoExtendedDto _SalaNinoDto = new SalaNinoExtendedDto();
                while (objSqlDataReader.Read())
                {
                    // DBNull is mapped to null explicitly here. A NULL key therefore gives a
                    // non-null DTO with a null sCveNumeroSala, whereas Convert.ToString alone, as
                    // in GET_CALCULA_SALA_INTEGRACION, would give an empty string.
                    _SalaNinoDto.sCveNumeroSala = System.DBNull.Value.Equals(objSqlDataReader["CveNumeroSala"]) ? null : Convert.ToString(objSqlDataReader["CveNumeroSala"]);
                    _size++;
                }
                objSqlDataReader.Close();

                // With exactly one row the DTO is returned even if its key is null, so callers
                // check both the DTO and its sCveNumeroSala.
                if (_size == 1)
                    objSalaNino = _SalaNinoDto;
                else
                    objSalaNino = null;
                return objSalaNino;
            }
            catch (SqlException ex)
            {
                if (objSqlDataReader != null)
                    objSqlDataReader.Close();
                CommonLogger.EscribeLog("SalaNinoDao - SP_GET_ULTIMA_SALA_NINO : " + sqlQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns every row of usp_ReadSyncSalasNino with no inputs, eight columns each: the seven
        /// record fields followed by the bEnviar flag. The list is empty when there are no rows.
        /// </summary>
        public List<SalaNinoDto> SEARCH_SALANINO_SYNC()
        {
            SqlDataReader objSqlDataReader = null;
            string sqlQuery = "";
            SqlCommand objSqlCommand = this.GetNewCommand(SP_SEARCH_SALANINO_SYNC);
            objSqlCommand.CommandType = CommandType.StoredProcedure;
            // With no parameters, the log text is just the procedure name.
            sqlQuery = SP_SEARCH_SALANINO_SYNC;
            int _size = 0;
            try
            {
                objSqlDataReader = objSqlCommand.ExecuteReader();

                var _ret = new List<SalaNinoDto>();
                while (objSqlDataReader.Read())
                {
                    var iParameter = 0;
                    var dtoNino = new SalaNinoDto();
                    dtoNino.sCURPNino = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                    dtoNino.sCveTurno = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                    dtoNino.sMesIngreso = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                    dtoNino.sCveNumeroSala = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                    dtoNino.sCveNumeroUnidad = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                    dtoNino.sCveDelegacion = DBNullToNotNull.GetString(objSqlDataReader, iParameter++);
                    dtoNino.dFechaRegistro = DBNullToNotNull.GetDateTime(objSqlDataReader, iParameter++);
                    // bEnviar is the only column not shared with the other record readers and is
                    // read through GetBool at the last position.
                    dtoNino.bEnviar = DBNullToNotNull.GetBool(objSqlDataReader, iParameter++);

                    _ret.Add(dtoNino);
                    _size++;
                }
                // Returning from inside the try still runs the finally block, which closes the
                // reader before control reaches the caller.
                return _ret;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaNinoDao - SEARCH_SALANINO_SYNC : " + sqlQuery + " | Error: " + ex.Message);
                throw ex;
            }
            finally
            {
                // The finally block runs on success and on any exception, not only SqlException,
                // so the reader is released on every path. The IsClosed check keeps it from
                // closing a reader that is already closed.
                if (objSqlDataReader != null && !objSqlDataReader.IsClosed)
                {
                    objSqlDataReader.Close();
                }
            }

        }

        /// <summary>
        /// Sends only sCURPNino and sMesIngreso to usp_UpdateSyncSalasNino, with parameter names
        /// that drop the p_ prefix used elsewhere. It returns true whenever no SqlException occurs,
        /// whatever the affected-row count.
        /// </summary>
        public bool UPDATE_SALANINO_SYNC(SalaNinoDto dto)
        {
            string sqlQuery = "";
            try
            {

                SqlCommand objSqlCommand = this.GetNewCommand(SP_UPDATE_SALANINO_SYNC);
                objSqlCommand.CommandType = CommandType.StoredProcedure;
                // These parameter names must match the procedure's declaration exactly, including
                // the missing underscore, or the call fails.
                objSqlCommand.Parameters.Add(NewInputParameter("@pCURPNino", SqlDbType.VarChar, dto.sCURPNino));
                objSqlCommand.Parameters.Add(NewInputParameter("@pMesIngreso", SqlDbType.VarChar, dto.sMesIngreso));
                sqlQuery = "usp_UpdateSalaNino @pCURPNino = " + ((dto.sCURPNino == null) ? "null" : dto.sCURPNino) +
                ", @pMesIngreso = " + ((dto.sMesIngreso == null) ? "null" : dto.sMesIngreso);

                bool _rowAffected = false;
                int _size = objSqlCommand.ExecuteNonQuery();
                _rowAffected = true;

                return _rowAffected;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("SalaNinoDao - UPDATE_SALANINO_SYNC : " + sqlQuery + " | Error: " + ex.Message);
                // Unlike the other methods, the failure is wrapped in a plain Exception whose
                // message repeats the logged text. Callers therefore see no SqlException type,
                // error number or inner exception, and a catch for SqlException around this call
                // will not trigger.
                throw new Exception("SalaNinoDao - UPDATE_SALANINO_SYNC : " + sqlQuery + " | Error: " + ex.Message);
            }
        }

    }
}
