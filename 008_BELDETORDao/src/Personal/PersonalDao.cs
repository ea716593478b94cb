/*
 * Maps personnel records between the DTO layer and SQL Server stored procedures. Each public
 * method builds a stored-procedure command through the base class from one of the named constants,
 * binds DTO values as input parameters, runs it, and turns the outcome into a DTO, a list, a
 * string or a boolean. Readers are mapped by column position, so each method's sequence of
 * assignments is tied to the column order its procedure returns. Lookups that expect one person
 * count rows and return a result only for exactly one row; list methods return an empty list when
 * nothing matches. Alongside each call, a readable text of the call is assembled so that a failure
 * can be logged with the arguments that caused it before the error goes to the caller.
 */
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao.Personal
{
    /// <summary>
    /// Clase DAO para la administración de los datos del personal
    /// </summary>
    public class PersonalDao : AbstractDao
    {
        /// <summary>
        /// Nombre del Stored Procedure que obtiene los datos generales del personal
        /// </summary>
        private const string SP_GET_PERSONAL_DATOS_GENERALES = "usp_IpeReadPersonalDatosGrales";

        /// <summary>
        /// Nombre del Stored Procedure que obtiene los datos del personal
        /// </summary>
        private const string SP_SEARCH_PERSONAL= "usp_IpeReadPersonalAll";

        /// <summary>
        /// Nombre del Stored Procedure que actualiza los datos del personal
        /// </summary>
        private const string SP_UPDATE_PERSONAL = "usp_IpeUpdatePersonal";

        /// <summary>
        /// Nombre del Stored Procedure que inserta los datos del personal
        /// </summary>
        private const string SP_INSERT_PERSONAL = "usp_IpeCreatePersonal";

        /// <summary>
        /// Nombre del Stored Procedure que da de baja a los datos del personal
        /// </summary>
        private const string SP_DELETE_PERSONAL = "usp_IpeDeletePersonal";

        /// <summary>
        /// Nombre del Stored Procedure que obtiene los datos del personal por curp
        /// </summary>
        private const string SP_SEARCH_PERSONAL_CURP = "usp_IpeReadPersonalBusca";

        /// <summary>
        /// Nombre del Stored Procedure que obtiene los datos del personal de baja
        /// </summary>
        private const string SP_SEARCH_PERSONAL_REPORTE_BAJAS = "usp_IpeReadPersonalRptBajas";

        /// <summary>
        /// Nombre del Stored Procedure que obtiene los datos del personal por curp que ya cuenta con huella registrada
        /// </summary>
        private const string SP_SEARCH_PERSONAL_HUELLA_POR_CURP = "usp_IpeReadPersonalHuellaCurp";

        /// <summary>
        /// Nombre del Stored Procedure que obtiene si existe un nss o curp en la base de datos
        /// </summary>
        private const string SP_GET_EXISTECURPNSS= "usp_ExisteCURPNSSIpe";

        /// <summary>
        /// Nombre del Stored Procedure que obtiene los datos del personal por curp
        /// </summary>
        private const string SP_GET_PERSONAL_CURP = "usp_IpeReadPersonalCurp";

        /// <summary>
        /// Nombre del Stored Procedure que obtiene los datos del personal con baja
        /// </summary>
        private const string SP_SEARCH_PERSONAL_BAJA = "usp_IpeReadPersonalBaja";

        /// <summary>
        /// Nombre del Stored Procedure que obtiene los datos del personal con baja por curp
        /// </summary>
        private const string SP_SEARCH_PERSONAL_BAJA_CURP = "usp_IpeReadPersonalBajaBusca";

        /// <summary>
        /// Nombre del Stored Procedure para activar un personal con baja
        /// </summary>
        private const string SP_UPDATE_ACTIVAR_PERSONAL = "usp_IpeUpdatePersonalBaja";

        /// <summary>
        /// Nombre del Stored Procedure para actualizar curp del personal
        /// </summary>
        private const string SP_UPDATE_CURP_PERSONAL = "usp_UpdateCambiaCURPPersonal";

        /// <summary>
        /// Procedure name used by SEARCH_PERSONAL_BY_CAT, which filters personnel by a category key
        /// passed as a small integer.
        /// </summary>
        private const string SP_SEARCH_PERSONAL_CAT = "usp_SearchPersonalCategoria";

        /// <summary>
        /// Nombre del Stored Procedure para obtener los datos del personal para sincronizar con esmeralda
        /// </summary>
        private const string SP_SEARCH_PERSONAL_SYNC = "usp_ReadSyncPersonal";

        /// <summary>
        /// Nombre del Stored Procedure para marcar como enviados los datos del personal a sincronizar
        /// </summary>
        private const string SP_UPDATE_PERSONAL_SYNC = "usp_UpdateSyncPersonal";

        /// <summary>
        /// Constructor para inicializar los objetos que utilizará la clase.
        /// </summary>
        /// <param name="sqlConnection">Conexión que se utilizará</param>
        /// <param name="sqlTransaction">Transacción que se utilizará</param>
        public PersonalDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Obtener el personal
        /// </summary>
        /// <param name="dto">Datos que se utilizaran en el filtro de busqueda</param>
        /// <returns>PersonalExtendedDto</returns>
        public PersonalExtendedDto GET_PERSONAL_DATOS_GENERALES(PersonalDto dto)
        {
            // Declared outside the try so the catch block can put it in the log line; it only
            // holds a readable rendering of the call and is never sent to the server.
            string cCommand = string.Empty;

            // Only SqlException is caught below; any other exception type passes to the caller
            // without being logged.
            try
            {
                // Stays null unless exactly one row is read; see the check after the loop.
                PersonalExtendedDto objDto = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_PERSONAL_DATOS_GENERALES);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The CURP is the only filter. It travels as a parameter value, separate from the
                // command text.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));

                // Log-only text. This method tests sCurp against null only, so an empty string
                // prints as nothing after the equals sign, whereas most other methods in this
                // class print null for both null and empty.
                cCommand = string.Format("{0} @p_cCurp = {1}", SP_GET_PERSONAL_DATOS_GENERALES, dto.sCurp == null ? "null" : dto.sCurp);

                // Counts rows so that after the loop the method can tell a unique match from none
                // or several.
                Int32 i = 0;

                // ExecuteReader runs the procedure. While this reader is open, the connection
                // cannot run another command unless multiple active result sets are enabled, which
                // is why the reader is closed before returning.
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                // One object is reused across loop iterations, so after the loop it holds the
                // values of the last row read, not the first.
                var objectRow = new PersonalExtendedDto();
                while (sqlDataReader.Read())
                {
                    // Columns are read by ordinal, restarting at 0 for each row. The 31 reads
                    // below must follow the exact column order of the procedure's result set;
                    // inserting or moving a column there shifts every later field by one position.
                    int iColumn = 0;
                    objectRow.sCurp = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNss = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNombre = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNombreCompleto = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCveEstadoCivil = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sDescEstadoCivil = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCalle = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNumeroExterior = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNumeroInterior = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCodigoPostal = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sColonia = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    // Key columns for state, municipality, contract state, status and category go
                    // through GetInt16 into the si-prefixed properties, which the update and
                    // insert methods treat as nullable.
                    objectRow.siCveEntidadFederativa = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.sDescEntidadFederativa = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.siCveMunicipio = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.sDescMunicipio = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sTelefono = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sTelefonoCelular = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCorreoElectronico = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.siCveEstadoContrato = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.sDescEstadoContrato = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.siEstatus = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.siCveCategoria = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.sDescCategoria = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCveNumeroSala = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sDescSala = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCveTurno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sObservaciones = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    // The two dates are the last two ordinals. A column appended after them in the
                    // procedure is ignored here, but one inserted before them pushes the dates
                    // onto the wrong ordinals.
                    objectRow.dFechaAlta = DBNullToNotNull.GetDateTime(sqlDataReader, iColumn++);
                    objectRow.dFechaBaja = DBNullToNotNull.GetDateTime(sqlDataReader, iColumn++);
                    i++;
                }

                // Frees the connection for the next command run through this DAO.
                sqlDataReader.Close();

                // Exactly one row yields the populated object. Zero rows give null, and so do two
                // or more: with two rows, i ends at 2 and the caller gets null even though
                // objectRow holds the second row's values.
                if (i == 1)
                    objDto = objectRow;
                else
                {
                    objDto = null;
                }

                return objDto;
            }
            catch (SqlException sqlException)
            {
                // Logs the rendered call with the server message, then throws the same exception
                // object again, so callers still receive a SqlException.
                CommonLogger.EscribeLog("PersonalDao - GET_PERSONAL_DATOS_GENERALES : " + cCommand + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Obtener el personal
        /// </summary>
        /// <param name="dto">Datos que se utilizaran en el filtro de busqueda</param>
        /// <returns>PersonalExtendedDto</returns>
        public List<PersonalExtendedDto> SEARCH_PERSONAL(PersonalExtendedDto dto)
        {
            string cCommand = string.Empty;

            try
            {
                // The procedure is called with no parameters, so which rows come back is decided
                // entirely on the server.
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONAL);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                // If execution throws, no list is created and the catch block logs and rethrows.
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                // When nothing matches, this empty list is returned, never null.
                List<PersonalExtendedDto> objList = new List<PersonalExtendedDto>();
                while (sqlDataReader.Read())
                {
                    // Seven columns in this order: sCurp, sNombre, both surnames, sNombreCompleto,
                    // sNss and sObservaciones. sNss comes after the name columns here, while in
                    // the detail query it is second.
                    int iColumn = 0;
                    // A new object per row, so each list entry carries its own values.
                    PersonalExtendedDto objectRow = new PersonalExtendedDto();
                    objectRow.sCurp = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNombre = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNombreCompleto = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNss = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sObservaciones = DBNullToNotNull.GetString(sqlDataReader, iColumn++);

                    objList.Add(objectRow);
                }

                // The reader is closed before the list is returned so the connection can serve the
                // next command.
                sqlDataReader.Close();
                return objList;
            }
            catch (SqlException sqlException)
            {
                // Logs and rethrows the same SqlException.
                CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL : " + cCommand + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Actualiza los datos del personal
        /// </summary>
        /// <param name="dto">Datos que se utilizaran en el filtro de busqueda</param>
        /// <returns>Booleano que indica si fue correcto</returns>
        public bool UPDATE_PERSONAL(PersonalDto dto)
        {
            string cCommand = string.Empty;

            try
            {
                // Sends the whole record keyed by CURP. All 22 parameters are added on every call,
                // including those the caller left null, so how null values are stored is up to the
                // procedure.
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_PERSONAL);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // CURP, NSS, postal code and shift use fixed-length Char, while names and free
                // text use VarChar. The parameter names and types here must match the procedure's
                // declarations.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNss", SqlDbType.Char, dto.sNss));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                // The marital-status key is a string sent as Char under @p_cCveEstadoCivil; the
                // insert method sends the same property under @p_iCveEstadoCivil, so the two
                // procedures declare different names.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveEstadoCivil", SqlDbType.Char, dto.sCveEstadoCivil));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCodigoPostal", SqlDbType.Char, dto.sCodigoPostal));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                // State and municipality are SmallInt. Contract state, status and category below
                // are TinyInt, which on SQL Server holds only 0 to 255, so keys above 255 cannot
                // be represented.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEntidadFederativa", SqlDbType.SmallInt, dto.siCveEntidadFederativa));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMunicipio", SqlDbType.SmallInt, dto.siCveMunicipio));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cTelefonoCelular", SqlDbType.VarChar, dto.sTelefonoCelular));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCorreoElectronico", SqlDbType.VarChar, dto.sCorreoElectronico));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEstadoContrato", SqlDbType.TinyInt, dto.siCveEstadoContrato));
                // Status is sent only by this update; the insert method has no status parameter,
                // so a new record's initial status comes from the insert procedure.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.TinyInt, dto.siEstatus));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveCategoria", SqlDbType.TinyInt, dto.siCveCategoria));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.Char, dto.sCveTurno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));

                // Log-only rendering with 22 placeholders whose order mirrors the parameters
                // above. Empty strings and null both print as null, and nullable numbers print
                // null when they have no value; for example, siCveMunicipio 5 prints as
                // @p_iCveMunicipio = 5. A new parameter needs both an Add call and a placeholder
                // here, or the log stops matching the call.
                cCommand = string.Format(
                               "{0} @p_cCurp = {1}, @p_cNss = {2}, @p_cNombre = {3}, @p_cApellidoPaterno = {4}, @p_cApellidoMaterno = {5}, @p_cCveEstadoCivil = {6}, @p_cCalle = {7}, @p_cNumeroExterior = {8}, @p_cNumeroInterior = {9}, @p_cCodigoPostal = {10}, @p_cColonia = {11}, @p_iCveEntidadFederativa = {12}, @p_iCveMunicipio = {13}, @p_cTelefono = {14}, @p_cTelefonoCelular = {15}, @p_cCorreoElectronico = {16}, @p_iCveEstadoContrato = {17}, @p_iCveEstatus = {18}, @p_iCveCategoria = {19}, @p_cCveNumeroSala = {20}, @p_cCveTurno = {21}, @p_cObservaciones = {22}",
                                                        SP_UPDATE_PERSONAL,
                                                        string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp,
                                                        string.IsNullOrEmpty(dto.sNss) ? "null" : dto.sNss,
                                                        string.IsNullOrEmpty(dto.sNombre) ? "null" : dto.sNombre,
                                                        string.IsNullOrEmpty(dto.sApellidoPaterno) ? "null" : dto.sApellidoPaterno,
                                                        string.IsNullOrEmpty(dto.sApellidoMaterno) ? "null" : dto.sApellidoMaterno,
                                                        string.IsNullOrEmpty(dto.sCveEstadoCivil) ? "null" : dto.sCveEstadoCivil.ToString(),
                                                        string.IsNullOrEmpty(dto.sCalle) ? "null" : dto.sCalle,
                                                        string.IsNullOrEmpty(dto.sNumeroExterior) ? "null" : dto.sNumeroExterior,
                                                        string.IsNullOrEmpty(dto.sNumeroInterior) ? "null" : dto.sNumeroInterior,
                                                        string.IsNullOrEmpty(dto.sCodigoPostal) ? "null" : dto.sCodigoPostal,
                                                        string.IsNullOrEmpty(dto.sColonia) ? "null" : dto.sColonia,
                                                        !dto.siCveEntidadFederativa.HasValue ? "null" : dto.siCveEntidadFederativa.ToString(),
                                                        !dto.siCveMunicipio.HasValue ? "null" : dto.siCveMunicipio.ToString(),
                                                        string.IsNullOrEmpty(dto.sTelefono) ? "null" : dto.sTelefono,
                                                        string.IsNullOrEmpty(dto.sTelefonoCelular) ? "null" : dto.sTelefonoCelular,
                                                        string.IsNullOrEmpty(dto.sCorreoElectronico) ? "null" : dto.sCorreoElectronico,
                                                        !dto.siCveEstadoContrato.HasValue ? "null" : dto.siCveEstadoContrato.ToString(),
                                                        !dto.siEstatus.HasValue ? "null" : dto.siEstatus.ToString(),
                                                        !dto.siCveCategoria.HasValue ? "null" : dto.siCveCategoria.ToString(),
                                                        string.IsNullOrEmpty(dto.sCveNumeroSala) ? "null" : dto.sCveNumeroSala.ToString(),
                                                        string.IsNullOrEmpty(dto.sCveTurno) ? "null" : dto.sCveTurno.ToString(),
                                                        string.IsNullOrEmpty(dto.sObservaciones) ? "null" : dto.sObservaciones);

                // The result is true once ExecuteNonQuery returns; the affected-row count is not
                // examined, so an update whose CURP matches no row also returns true. Failures
                // never produce false: they arrive as exceptions.
                bool bResult = false;

                Int32 iResult = sqlCommand.ExecuteNonQuery();
                bResult = true;

                return bResult;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalDao - UPDATE_PERSONAL : " + cCommand + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Obtener el nss y la curp
        /// </summary>
        /// <param name="dto">Datos que se utilizaran en el filtro de busqueda</param>
        /// <returns>string</returns>
        public string GET_EXISTECURPNSS(PersonalDto dto)
        {
            string cCommand = string.Empty;
            try
            {
                // Asks the procedure about an NSS and a CURP together, sending NSS first and CURP
                // second.
                SqlCommand sqlCommand = GetNewCommand(SP_GET_EXISTECURPNSS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNss", SqlDbType.Char, dto.sNss));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));

                // Uses the null-only test, so empty strings print as empty rather than as null.
                cCommand = string.Format("{0} @p_cNss = {1}, @p_cCurp = {2}", SP_GET_EXISTECURPNSS, dto.sNss == null ? "null" : dto.sNss, dto.sCurp == null ? "null" : dto.sCurp);
                
                var objDto = string.Empty;

                // ExecuteScalar returns the first column of the first row. A DBNull value becomes
                // an empty string through ToString, but if the procedure returns no row at all,
                // ExecuteScalar gives null and ToString throws, and that exception goes through
                // the catch below.
                objDto = sqlCommand.ExecuteScalar().ToString();

                // The procedure's answer is returned as text; interpreting it is left to the
                // caller.
                return objDto;
            }
            catch (Exception ex)
            {
                // Unlike most methods here, this catch takes every exception type, so conversion
                // and null errors are logged as well before being rethrown.
                CommonLogger.EscribeLog("PersonalDao - GET_EXISTECURPNSS : " + cCommand + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Inserta los datos del personal
        /// </summary>
        /// <param name="dto">Datos que se utilizaran en el filtro de busqueda</param>
        /// <returns>Booleano que indica que si fue correcto</returns>
        public bool INSERT_PERSONAL(PersonalDto dto)
        {
            string cCommand = "";

            try
            {
                // Creates a record with 21 parameters: the update's set without status.
                SqlCommand sqlCommand = GetNewCommand(SP_INSERT_PERSONAL);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNss", SqlDbType.Char, dto.sNss));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                // Named @p_iCveEstadoCivil although it is typed Char and filled from the string
                // key; it must match the insert procedure's declaration, not the update's
                // @p_cCveEstadoCivil.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEstadoCivil", SqlDbType.Char, dto.sCveEstadoCivil));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCodigoPostal", SqlDbType.Char, dto.sCodigoPostal));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEntidadFederativa", SqlDbType.SmallInt, dto.siCveEntidadFederativa));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMunicipio", SqlDbType.SmallInt, dto.siCveMunicipio));                
                sqlCommand.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cTelefonoCelular", SqlDbType.VarChar, dto.sTelefonoCelular));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCorreoElectronico", SqlDbType.VarChar, dto.sCorreoElectronico));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEstadoContrato", SqlDbType.TinyInt, dto.siCveEstadoContrato));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveCategoria", SqlDbType.TinyInt, dto.siCveCategoria));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sCveNumeroSala));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveTurno", SqlDbType.Char, dto.sCveTurno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cObservaciones", SqlDbType.VarChar, dto.sObservaciones));

                // Placeholders 0 through 21 follow the parameter order. Because status is absent,
                // category is {18} here but {19} in the update, so the two format strings cannot
                // be swapped.
                cCommand = string.Format("{0} @p_cCurp = {1}, @p_cNss = {2}, @p_cNombre = {3}, @p_cApellidoPaterno = {4}, @p_cApellidoMaterno = {5}, @p_iCveEstadoCivil = {6}, @p_cCalle = {7}, @p_cNumeroExterior = {8}, @p_cNumeroInterior = {9}, @p_cCodigoPostal = {10}, @p_cColonia = {11}, @p_iCveEntidadFederativa = {12}, @p_iCveMunicipio = {13}, @p_cTelefono = {14}, @p_cTelefonoCelular = {15}, @p_cCorreoElectronico = {16}, @p_iCveEstadoContrato = {17}, @p_iCveCategoria = {18}, @p_cCveNumeroSala = {19}, @p_cCveTurno = {20}, @p_cObservaciones = {21}",
                                                        SP_INSERT_PERSONAL,
                                                        string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp,
                                                        string.IsNullOrEmpty(dto.sNss) ? "null" : dto.sNss,
                                                        string.IsNullOrEmpty(dto.sNombre) ? "null" : dto.sNombre,
                                                        string.IsNullOrEmpty(dto.sApellidoPaterno) ? "null" : dto.sApellidoPaterno,
                                                        string.IsNullOrEmpty(dto.sApellidoMaterno) ? "null" : dto.sApellidoMaterno,
                                                        string.IsNullOrEmpty(dto.sCveEstadoCivil) ? "null" : dto.sCveEstadoCivil.ToString(),
                                                        string.IsNullOrEmpty(dto.sCalle) ? "null" : dto.sCalle,
                                                        string.IsNullOrEmpty(dto.sNumeroExterior) ? "null" : dto.sNumeroExterior,
                                                        string.IsNullOrEmpty(dto.sNumeroInterior) ? "null" : dto.sNumeroInterior,
                                                        string.IsNullOrEmpty(dto.sCodigoPostal) ? "null" : dto.sCodigoPostal,
                                                        string.IsNullOrEmpty(dto.sColonia) ? "null" : dto.sColonia,
                                                        !dto.siCveEntidadFederativa.HasValue ? "null" : dto.siCveEntidadFederativa.ToString(),
                                                        !dto.siCveMunicipio.HasValue ? "null" : dto.siCveMunicipio.ToString(),
                                                        string.IsNullOrEmpty(dto.sTelefono) ? "null" : dto.sTelefono,
                                                        string.IsNullOrEmpty(dto.sTelefonoCelular) ? "null" : dto.sTelefonoCelular,
                                                        string.IsNullOrEmpty(dto.sCorreoElectronico) ? "null" : dto.sCorreoElectronico,
                                                        !dto.siCveEstadoContrato.HasValue ? "null" : dto.siCveEstadoContrato.ToString(),
                                                        !dto.siCveCategoria.HasValue ? "null" : dto.siCveCategoria.ToString(),
                                                        string.IsNullOrEmpty(dto.sCveNumeroSala) ? "null" : dto.sCveNumeroSala.ToString(),
                                                        string.IsNullOrEmpty(dto.sCveTurno) ? "null" : dto.sCveTurno.ToString(),
                                                        string.IsNullOrEmpty(dto.sObservaciones) ? "null" : dto.sObservaciones);


                // Same success rule as the update: true once the statement runs. Any error the
                // server raises during the insert arrives as a SqlException, not as false.
                bool bResult = false;

                Int32 iResult = sqlCommand.ExecuteNonQuery();

                bResult = true;

                return bResult;
            }
            catch (SqlException sqlException)
            {
                // Logs and rethrows the same SqlException.
                CommonLogger.EscribeLog("PersonalDao - INSERT_PERSONAL : " + cCommand + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Borra los datos del personal
        /// </summary>
        /// <param name="dto">Datos que se utilizaran en el filtro de busqueda</param>
        /// <returns>Booleano que indica que si fue correcto</returns>
        public bool DELETE_PERSONAL(PersonalDto dto)
        {
            string cCommand = "";

            try
            {
                // The record is identified only by its CURP.
                SqlCommand sqlCommand = GetNewCommand(SP_DELETE_PERSONAL);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));                

                // Log-only text for the single CURP argument; an empty CURP prints as null.
                cCommand = string.Format("{0} @p_cCurp = {1}",                                                        
                                                        SP_DELETE_PERSONAL,
                                                        string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp);

                bool bResult = false;

                // The result is true even when no row matched the CURP, because the affected count
                // is not checked.
                Int32 iResult = sqlCommand.ExecuteNonQuery();
                bResult = true;

                return bResult;
            }
            catch (SqlException sqlException)
            {
                // Logs and rethrows the same SqlException.
                CommonLogger.EscribeLog("PersonalDao - DELETE_PERSONAL : " + cCommand + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Obtener datos personal por su curp
        /// </summary>
        /// <param name="dto">Datos del personal</param>
        /// <returns>PersonalExtendedDto</returns>
        public List<PersonalExtendedDto> SEARCH_PERSONAL_CURP(PersonalDto dto)
        {
            string cCommand = string.Empty;

            try
            {
                // Searches with four filters in this parameter order: paternal surname, maternal
                // surname, given name and CURP. How blank or partial filters match is decided by
                // the procedure.
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONAL_CURP);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                // The CURP is VarChar here, unlike the Char used by the methods that target one
                // exact record.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.VarChar, dto.sCurp));                

                // All four filters use IsNullOrEmpty, so an empty filter prints as null in the
                // log.
                cCommand = string.Format("{0} @p_cApellidoPaterno = {1}, @p_cApellidoMaterno = {2}, @p_cNombre = {3}, @p_cCurp = {4}", SP_SEARCH_PERSONAL_CURP, string.IsNullOrEmpty(dto.sApellidoPaterno) ? "null" : dto.sApellidoPaterno, string.IsNullOrEmpty(dto.sApellidoMaterno) ? "null" : dto.sApellidoMaterno, string.IsNullOrEmpty(dto.sNombre) ? "null" : dto.sNombre, string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp);

                // Returned empty when nothing matches.
                List<PersonalExtendedDto> objList = new List<PersonalExtendedDto>();

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                while (sqlDataReader.Read())
                {
                    // Six columns: sCurp, sApellidoPaterno, sApellidoMaterno, sNombre,
                    // sDescCategoria and sDescSala. sNombreCompleto and sNss are not filled by
                    // this query.
                    int iColumn = 0;
                    PersonalExtendedDto objectRow = new PersonalExtendedDto();
                    objectRow.sCurp = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNombre = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sDescCategoria = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sDescSala = DBNullToNotNull.GetString(sqlDataReader, iColumn++);

                    objList.Add(objectRow);
                }

                // Closed before returning so the connection can run the next command.
                sqlDataReader.Close();
                return objList;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL_CURP : " + cCommand + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Obtiene los datos de personal de baja
        /// </summary>
        /// <param name="dto">Tipo de movimiento que se realizo Extendida</param>
        /// <returns>Lista de personal extendida con los datos que solicito el servicio</returns>
        public List<PersonalExtendedDto> SEARCH_PERSONAL_REPORTE_BAJAS(PersonalExtendedDto dto)
        {
            string cCommand = string.Empty;

            try
            {
                // Filters by month and year, taken as strings from sMes and sAnio and sent as
                // VarChar; their expected format is whatever the procedure parses.
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONAL_REPORTE_BAJAS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMes", SqlDbType.VarChar, dto.sMes));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cAnio", SqlDbType.VarChar, dto.sAnio));

                // An empty month or year prints as null in the log.
                cCommand = string.Format("{0} @p_cMes = {1}, @p_cAnio = {2}", SP_SEARCH_PERSONAL_REPORTE_BAJAS, string.IsNullOrEmpty(dto.sMes) ? "null" : dto.sMes, string.IsNullOrEmpty(dto.sAnio) ? "null" : dto.sAnio);

                List<PersonalExtendedDto> objList = new List<PersonalExtendedDto>();

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                while (sqlDataReader.Read())
                {
                    // Eight columns: sNombreCompleto first, then sDescCategoria, sDescSala, sCurp,
                    // sNss, a single sDomicilio text and the two dates. The address arrives as one
                    // field rather than as separate street and number fields.
                    int iColumn = 0;
                    PersonalExtendedDto objectRow = new PersonalExtendedDto();
                    objectRow.sNombreCompleto = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sDescCategoria = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sDescSala = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCurp = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNss = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sDomicilio = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.dFechaAlta = DBNullToNotNull.GetDateTime(sqlDataReader, iColumn++);
                    objectRow.dFechaBaja = DBNullToNotNull.GetDateTime(sqlDataReader, iColumn++);

                    objList.Add(objectRow);
                }

                // Closed before the list is returned.
                sqlDataReader.Close();
                return objList;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL_REPORTE_BAJAS : " + cCommand + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Obtener el personal por curp que ya tiene huella registrada
        /// </summary>
        /// <param name="dto">Datos que se utilizaran en el filtro de busqueda</param>
        /// <returns>PersonalExtendedDto</returns>
        public List<PersonalExtendedDto> SEARCH_PERSONAL_HUELLA_POR_CURP(PersonalDto dto)
        {
            string cCommand = string.Empty;

            try
            {
                // Created before the call; it is returned empty when the CURP matches no row.
                List<PersonalExtendedDto> objDtoList = new List<PersonalExtendedDto>();

                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONAL_HUELLA_POR_CURP);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // CURP is bound as Char, the same as in the detail lookup.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));

                // An empty CURP prints as null here, unlike the detail lookup's null-only test.
                cCommand = string.Format("{0} @p_cCurp = {1}", SP_SEARCH_PERSONAL_HUELLA_POR_CURP, string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp);

                Int32 i = 0;

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                PersonalExtendedDto objectRow = new PersonalExtendedDto();
                while (sqlDataReader.Read())
                {
                    // The mapping is identical to GET_PERSONAL_DATOS_GENERALES, column for column,
                    // all 31 reads in the same order.
                    int iColumn = 0;
                    objectRow.sCurp = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNss = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNombre = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNombreCompleto = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCveEstadoCivil = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sDescEstadoCivil = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCalle = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNumeroExterior = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNumeroInterior = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCodigoPostal = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sColonia = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.siCveEntidadFederativa = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.sDescEntidadFederativa = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.siCveMunicipio = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.sDescMunicipio = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sTelefono = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sTelefonoCelular = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCorreoElectronico = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.siCveEstadoContrato = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.sDescEstadoContrato = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.siEstatus = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.siCveCategoria = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.sDescCategoria = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCveNumeroSala = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sDescSala = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCveTurno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sObservaciones = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.dFechaAlta = DBNullToNotNull.GetDateTime(sqlDataReader, iColumn++);
                    objectRow.dFechaBaja = DBNullToNotNull.GetDateTime(sqlDataReader, iColumn++);
                    i++;
                    // One Add per row read, and there is no uniqueness check, unlike the detail
                    // lookup that returns a single object.
                    objDtoList.Add(objectRow);
                }

                // Closed before returning so the shared connection is free.
                sqlDataReader.Close();
                return objDtoList;

            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL_HUELLA_POR_CURP : " + cCommand + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Obtener datos de la persona
        /// </summary>
        /// <param name="dto">Datos que se utilizaran en el filtro de busqueda</param>
        /// <returns>PersonalExtendedDto</returns>
        public PersonalExtendedDto GET_PERSONAL_CURP(PersonalDto dto)
        {
            string cCommand = string.Empty;
            // Null unless exactly one row is read.
            PersonalExtendedDto result = null;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_GET_PERSONAL_CURP);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // CURP is VarChar here, while GET_PERSONAL_DATOS_GENERALES sends it as Char.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.VarChar, dto.sCurp));

                cCommand = string.Format("{0} @p_cCurp = {1}", SP_GET_PERSONAL_CURP, (string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp));

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                // Reused on every iteration, so after the loop it holds the last row's values.
                PersonalExtendedDto objectRow = new PersonalExtendedDto();
                Int32 i = 0;

                while (sqlDataReader.Read())
                {
                    // 24 columns in a shorter layout than the detail query: there are no
                    // description columns, and sCveTurno comes after the two dates rather than
                    // before sObservaciones.
                    int iColumn = 0;
                    objectRow.sCurp = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNss = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNombre = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCveEstadoCivil = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCalle = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNumeroExterior = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNumeroInterior = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCodigoPostal = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sColonia = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.siCveEntidadFederativa = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.siCveMunicipio = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.sTelefono = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sTelefonoCelular = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sCorreoElectronico = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.siCveEstadoContrato = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.siEstatus = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.siCveCategoria = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    objectRow.sCveNumeroSala = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sObservaciones = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.dFechaAlta = DBNullToNotNull.GetDateTime(sqlDataReader, iColumn++);
                    objectRow.dFechaBaja = DBNullToNotNull.GetDateTime(sqlDataReader, iColumn++);
                    objectRow.sCveTurno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    i++;
                }

                sqlDataReader.Close();
                // Same uniqueness rule as the detail lookup: one row returns the object, while
                // zero or several return null.
                if (i == 1)
                {
                    result = objectRow;
                }
                else
                {
                    result = null;
                }
                return result;
            }
            catch (SqlException sqlException)
            {
                // Logs and rethrows the same SqlException.
                CommonLogger.EscribeLog("PersonalDao - GET_PERSONAL_CURP : " + cCommand + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Obtener el personal que tiene baja
        /// </summary>
        /// <param name="dto">Datos que se utilizaran en el filtro de busqueda</param>
        /// <returns>PersonalExtendedDto</returns>
        public List<PersonalExtendedDto> SEARCH_PERSONAL_BAJA(PersonalExtendedDto dto)
        {
            string cCommand = string.Empty;

            try
            {
                // No parameters; the procedure alone decides which rows come back.
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONAL_BAJA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                List<PersonalExtendedDto> objList = new List<PersonalExtendedDto>();
                while (sqlDataReader.Read())
                {
                    // The same seven-column layout and order as SEARCH_PERSONAL, so one mapping
                    // change often applies to both.
                    int iColumn = 0;
                    PersonalExtendedDto objectRow = new PersonalExtendedDto();
                    objectRow.sCurp = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNombre = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNombreCompleto = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNss = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sObservaciones = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objList.Add(objectRow);
                }

                // Closed before the list is returned.
                sqlDataReader.Close();
                return objList;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL_BAJA : " + cCommand + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Obtener el personal con baja
        /// </summary>
        /// <param name="dto">Datos que se utilizaran en el filtro de busqueda</param>
        /// <returns>PersonalExtendedDto</returns>
        public List<PersonalExtendedDto> SEARCH_PERSONAL_BAJA_CURP(PersonalDto dto)
        {
            string cCommand = string.Empty;

            try
            {
                // Same four filters, in the same order and with the same VarChar types, as
                // SEARCH_PERSONAL_CURP.
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONAL_BAJA_CURP);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.VarChar, dto.sCurp));
               
                // Here the given name uses a null-only test while the other three filters also
                // print null for empty strings, so an empty sNombre shows as blank in the log.
                cCommand = string.Format("{0} @p_cApellidoPaterno = {1}, @p_cApellidoMaterno = {2}, @p_cNombre = {3}, @p_cCurp = {4}", SP_SEARCH_PERSONAL_BAJA_CURP, string.IsNullOrEmpty(dto.sApellidoPaterno) ? "null" : dto.sApellidoPaterno, string.IsNullOrEmpty(dto.sApellidoMaterno) ? "null" : dto.sApellidoMaterno, dto.sNombre == null ? "null" : dto.sNombre, string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp);

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                List<PersonalExtendedDto> objDtoList = new List<PersonalExtendedDto>();
                while (sqlDataReader.Read())
                {
                    // Six columns, the same layout as SEARCH_PERSONAL_CURP: sCurp, both surnames,
                    // sNombre, sDescCategoria and sDescSala.
                    int iColumn = 0;
                    PersonalExtendedDto objectRow = new PersonalExtendedDto();
                    objectRow.sCurp = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sNombre = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sDescCategoria = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    objectRow.sDescSala = DBNullToNotNull.GetString(sqlDataReader, iColumn++);

                    objDtoList.Add(objectRow);
                }

                // Closed before the list is returned.
                sqlDataReader.Close();
                return objDtoList;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL_BAJA_CURP : " + cCommand + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Activa nuevamente al personal con baja
        /// </summary>
        /// <param name="dto">Datos que se utilizaran en el filtro de busqueda</param>
        /// <returns>Booleano que indica que si fue correcto</returns>
        public bool UPDATE_ACTIVAR_PERSONAL(PersonalDto dto)
        {
            string cCommand = "";

            try
            {
                // The record to reactivate is identified only by its CURP, bound as Char.
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_ACTIVAR_PERSONAL);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));

                cCommand = string.Format("{0} @p_cCurp = {1}",
                                                        SP_UPDATE_ACTIVAR_PERSONAL,
                                                        string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp);

                bool bResult = false;

                // The result is true once the call returns; a CURP that matches nothing still
                // yields true.
                Int32 iResult = sqlCommand.ExecuteNonQuery();
                bResult = true;

                return bResult;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalDao - UPDATE_ACTIVAR_PERSONAL : " + cCommand + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Actualiza la curp del personal
        /// </summary>
        /// <param name="dto">Datos que se utilizaran en el filtro de busqueda</param>
        /// <returns>Booleano que indica que si fue correcto</returns>
        public bool UPDATE_CURP_PERSONAL(PersonalExtendedDto dto)
        {
            string cCommand = string.Empty;

            try
            {
                // Changes a record's CURP. sCurp supplies the current value and sCURPPersonal the
                // replacement, so the caller must fill both properties of the extended DTO;
                // swapping them would rename in the opposite direction.
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_CURP_PERSONAL);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpVieja", SqlDbType.Char, dto.sCurp));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCurpNueva", SqlDbType.Char, dto.sCURPPersonal));

                // For example, sCurp A and sCURPPersonal B log as @p_cCurpVieja = A, @p_cCurpNueva
                // = B; an empty value prints as null.
                cCommand = string.Format("{0} @p_cCurpVieja = {1}, @p_cCurpNueva = {2}",
                                                        SP_UPDATE_CURP_PERSONAL,
                                                        string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp,
                                                        string.IsNullOrEmpty(dto.sCURPPersonal) ? "null" : dto.sCURPPersonal);

                bool bResult = false;

                // The result is true once the statement runs; whether any row was renamed is not
                // checked.
                Int32 iResult = sqlCommand.ExecuteNonQuery();
                bResult = true;

                return bResult;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalDao - UPDATE_CURP_PERSONAL : " + cCommand + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Lists personnel for one category key. Each entry carries its CURP in sCURPPersonal
        /// rather than sCurp, along with both surnames, the given name and the category key read
        /// back from the result.
        /// </summary>
        public List<PersonalExtendedDto> SEARCH_PERSONAL_BY_CAT(Int16 iCveCategoria)
        {
            string cCommand = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONAL_CAT);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The key is sent as SmallInt here, while the update and insert send category as
                // TinyInt.
                sqlCommand.Parameters.Add(NewInputParameter("@p_icveCategoria", SqlDbType.SmallInt, iCveCategoria));

                List<PersonalExtendedDto> objDtoList = new List<PersonalExtendedDto>();

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                while (sqlDataReader.Read())
                {
                    int iColumn = 0;
                    // Five columns. The last one is read at iColumn without incrementing because
                    // no column follows it.
                    PersonalExtendedDto objectRow = new PersonalExtendedDto
                    {
                        sCURPPersonal = DBNullToNotNull.GetString(sqlDataReader, iColumn++),
                        sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++),
                        sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++),
                        sNombre = DBNullToNotNull.GetString(sqlDataReader, iColumn++),
                        siCveCategoria = DBNullToNotNull.GetSmallInt(sqlDataReader, iColumn)
                    };
                    // A new object per row, so entries are independent.
                    objDtoList.Add(objectRow);
                }
                return objDtoList;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL_BY_CAT : " + cCommand + " | Error: " + sqlException.Message);
                // Callers receive a general Exception carrying the same message, not a
                // SqlException, so handlers that filter on SqlException do not catch it.
                throw new Exception(sqlException.Message);
            }
        }

        /// <summary>
        /// Obtener el personal para sincronizar con esmeralda
        /// </summary>
        /// <returns>PersonalDto</returns>
        public List<PersonalDto> SEARCH_PERSONAL_SYNC()
        {
            string cCommand = string.Empty;

            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_PERSONAL_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                // There are no parameters, so the log text is just the procedure name.
                cCommand = SP_SEARCH_PERSONAL_SYNC;

                Int32 i = 0;

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                PersonalDto objectRow = new PersonalDto();
                List<PersonalDto> objList = new List<PersonalDto>();

                while (sqlDataReader.Read())
                {
                    // A fresh DTO per row, so each list entry is a distinct object.
                    var dtoRow = new PersonalDto();
                    // 23 columns: the GET_PERSONAL_CURP layout without the two dates, with
                    // sCveTurno after sObservaciones and a bEnviar flag added as the final column.
                    int iColumn = 0;
                    dtoRow.sCurp = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.sNss = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.sNombre = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.sCveEstadoCivil = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.sCalle = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.sNumeroExterior = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.sNumeroInterior = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.sCodigoPostal = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.sColonia = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    // State and municipality are read through GetSmallInt while the other keys use
                    // GetInt16; both feed the same si-prefixed properties.
                    dtoRow.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(sqlDataReader, iColumn++);
                    dtoRow.siCveMunicipio = DBNullToNotNull.GetSmallInt(sqlDataReader, iColumn++);
                    dtoRow.sTelefono = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.sTelefonoCelular = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.sCorreoElectronico = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.siCveEstadoContrato = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    dtoRow.siEstatus = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    dtoRow.siCveCategoria = DBNullToNotNull.GetInt16(sqlDataReader, iColumn++);
                    dtoRow.sCveNumeroSala = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.sObservaciones = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    dtoRow.sCveTurno = DBNullToNotNull.GetString(sqlDataReader, iColumn++);
                    // bEnviar is the last column. UPDATE_PERSONAL_SYNC takes one CURP per call, so
                    // marking a batch returned here takes one call per entry.
                    dtoRow.bEnviar = DBNullToNotNull.GetBool(sqlDataReader, iColumn++);
                    objList.Add(dtoRow);
                    i++;
                }

                // Closed before returning so the connection can run the follow-up update calls.
                sqlDataReader.Close();

                return objList;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalDao - SEARCH_PERSONAL_SYNC : " + cCommand + " | Error: " + sqlException.Message);
                // Throws a general Exception whose message repeats the whole log text, so the
                // caller's message already names the method and the call; callers catching
                // SqlException do not catch it.
                throw new Exception("PersonalDao - SEARCH_PERSONAL_SYNC : " + cCommand + " | Error: " + sqlException.Message);
            }
        }

        /// <summary>
        /// Actualiza los datos de que ya se enviaron a sincronizar
        /// </summary>
        /// <param name="dto">Datos que se utilizaran en el filtro de busqueda</param>
        /// <returns>Booleano que indica si fue correcto</returns>
        public bool UPDATE_PERSONAL_SYNC(PersonalDto dto)
        {
            string cCommand = string.Empty;
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_PERSONAL_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The parameter is named @pcCurp, without the underscore used by the other calls
                // in this class; the name has to match the sync procedure.
                sqlCommand.Parameters.Add(NewInputParameter("@pcCurp", SqlDbType.Char, dto.sCurp));

                // An empty CURP prints as null in the log.
                cCommand = string.Format("{0} @pcCurp = {1}",
                               SP_UPDATE_PERSONAL_SYNC, string.IsNullOrEmpty(dto.sCurp) ? "null" : dto.sCurp);

                var bResult = false;
                // The affected-row count is not examined, so true comes back once the call
                // returns, whether or not the CURP matched a row.
                var iResult = sqlCommand.ExecuteNonQuery();
                bResult = true;
                return bResult;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("PersonalDao - UPDATE_PERSONAL_SYNC : " + cCommand + " | Error: " + sqlException.Message);
                // Same pattern as the sync read: logs, then throws a general Exception with the
                // full log text as its message.
                throw new Exception("PersonalDao - UPDATE_PERSONAL_SYNC : " + cCommand + " | Error: " + sqlException.Message);
            }
        }
    }
}
