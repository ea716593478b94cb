/*
 * Reads and writes Asegurado records by running SQL Server stored procedures through SqlClient
 * commands, one procedure per public method. Every method follows the same path: get a command
 * from GetNewCommand, mark it as a stored procedure, add typed input parameters from a DTO or
 * argument, then run it with ExecuteReader or ExecuteNonQuery. Reader methods copy each row into a
 * DTO by column position, so each method depends on the column order its procedure returns. Most
 * methods also build a readable call string in a local variable, used only as text for
 * CommonLogger when a SqlException is caught and rethrown. The connection and transaction are
 * shared by all calls on one instance, and each reader is closed before the method returns
 * normally.
 */
using System;
using System.Data;
using System.Collections.Generic;
using SqlTransaction = System.Data.SqlClient.SqlTransaction;
using SqlConnection = System.Data.SqlClient.SqlConnection;
using SqlCommand = System.Data.SqlClient.SqlCommand;
using SqlDataReader = System.Data.SqlClient.SqlDataReader;
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using DBNullToNotNull = BELDETOR.Framework.Util.DBNullToNotNull;
using BELDETOR.Framework.Logger;
using ControlPoblacion = BELDETOR.Dto.ControlPoblacion;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Data access for Asegurado rows, with no state of its own beyond what the constructor hands
    /// to AbstractDao. An instance can run its methods one after another on the same connection and
    /// transaction, and each method builds a fresh SqlCommand.
    /// </summary>
    public class AseguradoDao : AbstractDao
    {
        #region SPs
        /// <summary>
        /// Names of the stored procedures this class calls, each passed to GetNewCommand as the
        /// command text. Several methods write the procedure name again as a literal inside their
        /// log string, so renaming a constant here changes the call but not the text that appears
        /// in the log.
        /// </summary>
        private const string SP_GET_ASEGURADO_BY_NSS = "usp_ReadAsegurados";
        private const string SP_SEARCH_ASEGURADOS_ESTATUS_SOLICITUD = "usp_ReadAseguradosEstatusSolicitud";
        private const string SP_UPDATE_ASEGURADO = "usp_UpdateAsegurados";
        private const string SP_UPDATE_ASEGURADO_FECHA_SINDO = "usp_UpdateAseguradosFechaSindo";
        private const string SP_INSERT_ASEGURADO = "usp_CreateAsegurados";
        private const string SP_DELETE_ASEGURADO = "usp_DeleteAsegurados";
        /// <summary>
        /// This name is used by UPDATE_NSS_ASEGURADO, which runs it with ExecuteNonQuery and sends
        /// the old and new number as two parameters.
        /// </summary>
        private const string SP_UPDATE_NSS_ASEGURADO = "usp_ReadCambiaNSS";
        private const string SP_SEARCH_ASEGURADOS = "usp_ReadAseguradosObtieneAsegurados";
        private const string SP_SEARCH_ASEGURADOS_REPORTE_MADRE_DRARONO = "usp_ReadDatosReporteMadresDRARONO";
        private const string SP_SEARCH_REPORTE_NINO_ASEGURADOS_ASE = "usp_ReadRecogenNinoAse";
        private const string SP_SEARCH_REPORTE_NINO_ASEGURADOS_AUT = "usp_ReadRecogenNinoAut";
        private const string SP_SEARCH_ALARMA_BAJA_SINDO = "usp_ReadAseguradoFechabaja";
        private const string SP_SEARCH_ALARMA_VIGENCIAS = "usp_ReadAlarmaVigencia";
        private const string SP_SEARCH_VERIFICAR_VIGENCIA = "usp_ReadAseguradosVerificarVigencia";
        private const string SP_SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA_SALA = "usp_ReadVigencias";
        private const string SP_SEARCH_ASEGURADOS_NSS = "usp_ReadObtieneAsegurados";
        private const string SP_GET_ASEGURADO_BY_CURP_HUELLA = "usp_ReadAseguradoHuella";
        private const string SP_SEARCH_ASEGURADOS_SYNC = "usp_ReadSyncAsegurados";
        private const string SP_UPDATE_ASEGURADO_SYNC = "usp_UpdateSyncAsegurados";
        private const string SP_UPDATE_ASEGURADO_ESTATUS = "usp_UpdateAseguradoEstatus";
        private const string SP_CAMBIAR_NSS = "conCambiaNSS";
        #endregion

        /// <summary>
        /// Hands the connection and transaction to AbstractDao unchanged; no method in this class
        /// opens, commits, rolls back or closes them, so the caller owns their lifetime and must
        /// keep the connection open while methods run.
        /// </summary>
        public AseguradoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Returns one AseguradoDto per row whose status matches estatus; with no matching rows the
        /// list is empty, not null. A SqlException is logged with the call text and then thrown
        /// again to the caller.
        /// </summary>
        public List<AseguradoDto> SEARCH_ASEGURADOS_ESTATUS_SOLICITUD(int estatus)
        {
            // Starts empty so that, if a SqlException is raised before the call text is built, the
            // log line still has a value to concatenate. Only SqlException is caught here; any
            // other exception passes through with no log entry.
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_SEARCH_ASEGURADOS_ESTATUS_SOLICITUD);

                oSqlComm.CommandType = CommandType.StoredProcedure;

                // The status is sent as an Int parameter, so the value reaches the procedure as
                // data and is not spliced into SQL text.
                oSqlComm.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.Int, estatus));

                // Human-readable form of the call, kept only for the log message in the catch
                // block; it is never executed.
                sp = "usp_ReadAseguradosEstatusSolicitud @p_iCveEstatus = " + estatus.ToString();

                // With SqlClient, a connection can hold only one open reader unless multiple
                // active result sets are enabled, so this reader must be closed before the next
                // command runs on the same connection.
                SqlDataReader datareader = oSqlComm.ExecuteReader();
                List<AseguradoDto> aseg = new List<AseguradoDto>();

                // Each Read advances to the next row and returns false once rows run out, which
                // ends the loop and leaves the list with exactly as many entries as rows.
                while (datareader.Read())
                {


                    // Reset to zero for every row; each DBNullToNotNull call reads column indice
                    // and the postfix increment moves to the next one. The 26 reads below cover
                    // columns 0 through 25, so adding, removing or reordering any line shifts
                    // every later field onto the wrong column.
                    int indice = 0;

                    AseguradoDto dto = new AseguradoDto();

                    // Column 0 holds the NSS here, whereas GET_ASEGURADO_BY_NSS and
                    // SEARCH_ASEGURADOS_SYNC expect it at column 1; each mapping follows its own
                    // procedure's output.
                    dto.sNSS = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sApellidoPaterno = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sApellidoMaterno = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sNombre = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCalle = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sNumeroExterior = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sNumeroInterior = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sColonia = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCodigoPostal = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCURP = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sTelefono = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sGenero = DBNullToNotNull.GetString(datareader, indice++);
                    // Column 12 is read as a date; the procedure must return a date type at this
                    // position for GetDateTime to succeed.
                    dto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(datareader, indice++);
                    dto.bPuedeDarBaja = DBNullToNotNull.GetBool(datareader, indice++);
                    dto.sAdscripcion = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCorreoElectronico = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCveEstadoCivil = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCveUnidadMedica = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCveParentesco = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCveDelegacion = DBNullToNotNull.GetString(datareader, indice++);
                    // Columns 20 to 23 are read as small integers, matching the SmallInt type used
                    // for the same fields when INSERT_ASEGURADO and UPDATE_ASEGURADO send them.
                    dto.siCveEstatus = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    dto.siCveMovimiento = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    dto.siCveMunicipio = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    dto.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    // The last two columns, 24 and 25, are read as booleans; this method reads no
                    // photo, verification date or tutor type, unlike GET_ASEGURADO_BY_NSS.
                    dto.bVerificarDerecho = DBNullToNotNull.GetBool(datareader, indice++);
                    dto.bAdaptacion = DBNullToNotNull.GetBool(datareader, indice++);

                    // A new DTO is created for every row, so each list entry is independent of the
                    // others.
                    aseg.Add(dto);


                }
                // Closing here frees the connection for the next command; the close only happens
                // on this normal path.
                datareader.Close();

                return aseg;
            }
            catch (System.Data.SqlClient.SqlException e)
            {

                // The log line joins the method name, the call text from sp and the SQL error
                // message.
                CommonLogger.EscribeLog("AseguradoDao - SEARCH_ASEGURADOS_ESTATUS_SOLICITUD : " + sp + " | Error: " + e.Message);
                // The exception is passed on after logging, so the caller still sees the failure.
                throw e;


            }
        }
        /// <summary>
        /// Looks up one Asegurado by the NSS in dto.sNSS and returns a new DTO, or null when the
        /// procedure returns anything other than exactly one row. Only sNSS is read from the
        /// argument.
        /// </summary>
        public AseguradoDto GET_ASEGURADO_BY_NSS(AseguradoDto dto)
        {
            string sp = "";
            try
            {
                // Holds the value returned; it stays null unless the row count check below passes.
                AseguradoDto resultado = null;

                SqlCommand oSqlComm = GetNewCommand(SP_GET_ASEGURADO_BY_NSS);

                oSqlComm.CommandType = CommandType.StoredProcedure;
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                // A null NSS appears as the word null in the log text, while the parameter itself
                // still carries dto.sNSS.
                sp = "usp_ReadAsegurados @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                // Counts the rows read so the single-match rule below can be checked after the
                // loop.
                int count = 0;

                SqlDataReader datareader = oSqlComm.ExecuteReader();
                // Created once, before the loop, so every row overwrites the same object; after
                // two rows it holds the second row's values.
                AseguradoDto dtoResultado = new AseguradoDto();

                while (datareader.Read())
                {
                    // Column order for this procedure starts with apellido paterno at 0 and the
                    // NSS at 1; the 30 reads below cover columns 0 through 29.
                    int indice = 0;

                    dtoResultado.sApellidoPaterno = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNSS = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sApellidoMaterno = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNombre = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCalle = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNumeroExterior = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNumeroInterior = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sColonia = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCodigoPostal = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCURP = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sTelefono = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sGenero = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(datareader, indice++);
                    dtoResultado.bPuedeDarBaja = DBNullToNotNull.GetBool(datareader, indice++);
                    dtoResultado.sAdscripcion = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCorreoElectronico = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCveEstadoCivil = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCveUnidadMedica = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCveParentesco = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCveDelegacion = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.siCveEstatus = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    dtoResultado.siCveMovimiento = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    dtoResultado.siCveMunicipio = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    dtoResultado.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    dtoResultado.bVerificarDerecho = DBNullToNotNull.GetBool(datareader, indice++);
                    dtoResultado.bAdaptacion = DBNullToNotNull.GetBool(datareader, indice++);
                    // Columns 26 to 29 are the ones this method reads beyond the status search:
                    // last verification date, SINDO status, photo and tutor type.
                    dtoResultado.dFechaUltimaVerificacion = DBNullToNotNull.GetDateTime(datareader, indice++);
                    dtoResultado.iEstatusSINDO = DBNullToNotNull.GetInt(datareader, indice++);
                    // The photo column is read through GetByte into btFoto, the same field that
                    // SEARCH_ASEGURADOS_SYNC fills with a byte array cast.
                    dtoResultado.btFoto = DBNullToNotNull.GetByte(datareader, indice++);
                    dtoResultado.iIdCatTipoTutor = DBNullToNotNull.GetInt16(datareader, indice++);

                    // Counts every row read, including rows after the first.
                    count++;
                }

                // Closed before the count check so the connection can serve the next command.
                datareader.Close();

                // Worked cases: 0 rows leaves count at 0 and returns null; 1 row returns the
                // filled DTO; 2 rows give count 2 and return null even though dtoResultado holds
                // the second row. Callers therefore cannot tell "not found" from "more than one
                // match".
                if (count == 1)
                    resultado = dtoResultado;
                else
                    resultado = null;

                return resultado;
            }
            catch (System.Data.SqlClient.SqlException e)
            {

                // Same log format as the other methods, naming this method and the call text.
                CommonLogger.EscribeLog("AseguradoDao - GET_ASEGURADO_BY_NSS : " + sp + " | Error: " + e.Message);
                throw e;


            }
        }

        public bool UPDATE_ASEGURADO(AseguradoDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_UPDATE_ASEGURADO);
                oSqlComm.CommandType = CommandType.StoredProcedure;
                // The photo goes as an Image parameter; the same 30 parameters, in the same order,
                // are built in INSERT_ASEGURADO, so a new DTO field has to be added to both lists.
                oSqlComm.Parameters.Add(NewInputParameter("@p_pFoto", SqlDbType.Image, dto.btFoto));
                oSqlComm.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.SmallInt, dto.siCveEstatus));
                oSqlComm.Parameters.Add(NewInputParameter("@p_iCveMovimiento", SqlDbType.SmallInt, dto.siCveMovimiento));
                oSqlComm.Parameters.Add(NewInputParameter("@p_iCveMunicipio", SqlDbType.SmallInt, dto.siCveMunicipio));
                oSqlComm.Parameters.Add(NewInputParameter("@p_iCveEntidadFederativa", SqlDbType.SmallInt, dto.siCveEntidadFederativa));
                // SINDO status is sent as Int while the four codes above it go as SmallInt; each
                // SqlDbType here matches how the read methods fetch the same field.
                oSqlComm.Parameters.Add(NewInputParameter("@p_iEstatusSINDO", SqlDbType.Int, dto.iEstatusSINDO));
                // Both dates go as DateTime parameters; the full value is sent, including any time
                // part, even though the log text below shows only the date.
                oSqlComm.Parameters.Add(NewInputParameter("@p_dFechaBajaSINDO", SqlDbType.DateTime, dto.dFechaBajaSINDO));
                oSqlComm.Parameters.Add(NewInputParameter("@p_dFechaUltimaVerificacion", SqlDbType.DateTime, dto.dFechaUltimaVerificacion));
                oSqlComm.Parameters.Add(NewInputParameter("@p_lPuedeDarBaja", SqlDbType.Bit, dto.bPuedeDarBaja));
                oSqlComm.Parameters.Add(NewInputParameter("@p_lVerificarDerecho", SqlDbType.Bit, dto.bVerificarDerecho));
                oSqlComm.Parameters.Add(NewInputParameter("@p_lAdaptacion", SqlDbType.Bit, dto.bAdaptacion));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                // The NSS sits among the other fields rather than first; parameters are matched by
                // name, so their order in the collection does not affect the call.
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCodigoPostal", SqlDbType.VarChar, dto.sCodigoPostal));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURP));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cGenero", SqlDbType.VarChar, dto.sGenero));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cAdscripcion", SqlDbType.VarChar, dto.sAdscripcion));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCorreoElectronico", SqlDbType.VarChar, dto.sCorreoElectronico));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCveEstadoCivil", SqlDbType.VarChar, dto.sCveEstadoCivil));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCveUnidadMedica", SqlDbType.VarChar, dto.sCveUnidadMedica));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCveParentesco", SqlDbType.VarChar, dto.sCveParentesco));
                // Tutor type is the last of the 30 parameters and is sent as SmallInt, matching
                // the GetInt16 used when it is read back.
                oSqlComm.Parameters.Add(NewInputParameter("@p_iIdCatTipoTutor", SqlDbType.SmallInt, dto.iIdCatTipoTutor));

                // Log-only text. Each nullable field prints as null when empty; btFoto.ToString
                // prints the array's type name, not the image bytes, so photos never reach the
                // log. Dates use ToShortDateString, which follows the current culture and drops
                // the time, and iIdCatTipoTutor is concatenated directly, so a null value shows as
                // nothing after the equals sign.
                sp = "usp_UpdateAsegurados @p_pFoto = " + (dto.btFoto == null ? "null" : dto.btFoto.ToString()) + ", @p_iCveEstatus = " + (dto.siCveEstatus == null ? "null" : dto.siCveEstatus.ToString()) + ", @p_iCveMovimiento = " + (dto.siCveMovimiento == null ? "null" : dto.siCveMovimiento.ToString()) + ", @p_iCveMunicipio = " + (dto.siCveMunicipio == null ? "null" : dto.siCveMunicipio.ToString()) + ", @p_iCveEntidadFederativa = " + (dto.siCveEntidadFederativa == null ? "null" : dto.siCveEntidadFederativa.ToString()) + ", @p_iEstatusSINDO = " + (dto.iEstatusSINDO == null ? "null" : dto.iEstatusSINDO.ToString()) + ", @p_dFechaBajaSINDO = " + (dto.dFechaBajaSINDO == null ? "null" : dto.dFechaBajaSINDO.Value.ToShortDateString()) + ", @p_dFechaUltimaVerificacion = " + (dto.dFechaUltimaVerificacion == null ? "null" : dto.dFechaUltimaVerificacion.Value.ToShortDateString()) + ", @p_lPuedeDarBaja = " + (dto.bPuedeDarBaja == null ? "null" : dto.bPuedeDarBaja.ToString()) + ", @p_lVerificarDerecho = " + (dto.bVerificarDerecho == null ? "null" : dto.bVerificarDerecho.ToString()) + ", @p_lAdaptacion = " + (dto.bAdaptacion == null ? "null" : dto.bAdaptacion.ToString()) + ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) + ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) + ", @p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) + ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) + ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) + ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) + ", @p_cCURP = " + (dto.sCURP == null ? "null" : dto.sCURP) + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cGenero = " + (dto.sGenero == null ? "null" : dto.sGenero) + ", @p_cAdscripcion = " + (dto.sAdscripcion == null ? "null" : dto.sAdscripcion) + ", @p_cCorreoElectronico = " + (dto.sCorreoElectronico == null ? "null" : dto.sCorreoElectronico) + ", @p_cCveEstadoCivil = " + (dto.sCveEstadoCivil == null ? "null" : dto.sCveEstadoCivil) + ", @p_cCveUnidadMedica = " + (dto.sCveUnidadMedica == null ? "null" : dto.sCveUnidadMedica) + ", @p_cCveParentesco = " + (dto.sCveParentesco == null ? "null" : dto.sCveParentesco) + ", @p_iIdCatTipoTutor = " + dto.iIdCatTipoTutor;

                // The result only says that no exception occurred: ExecuteNonQuery's row count is
                // stored in numRows but not consulted, so an update that matched no row still
                // returns true.
                bool resultado = false;
                int numRows = oSqlComm.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                // On a SqlException the full call text, including personal fields, is written to
                // the log before the exception is thrown again.
                CommonLogger.EscribeLog("AseguradoDao - UPDATE_ASEGURADO : " + sp + " | Error: " + sqle.Message);
                throw sqle;


            }
        }

        /// <summary>
        /// Changes only the status of the record identified by dto.sNSS; the other DTO fields are
        /// not sent.
        /// </summary>
        public bool UPDATE_ASEGURADO_ESTATUS(AseguradoDto dto)
        {
            string sp = "";
            try
            {

                SqlCommand oSqlComm = GetNewCommand(SP_UPDATE_ASEGURADO_ESTATUS);
                oSqlComm.CommandType = CommandType.StoredProcedure;
                // Status goes as SmallInt, the same type UPDATE_ASEGURADO uses for this field.
                oSqlComm.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.SmallInt, dto.siCveEstatus));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                // Log-only text; a null status or NSS prints as the word null.
                sp = "usp_UpdateAsegurados @p_iCveEstatus = " + (dto.siCveEstatus == null ? "null" : dto.siCveEstatus.ToString()) + ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) + ", ";

                bool resultado = false;
                // As in UPDATE_ASEGURADO, true comes back whether or not a row was affected; only
                // an exception signals failure.
                int numRows = oSqlComm.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - UPDATE_ASEGURADO_ESTATUS : " + sp + " | Error: " + sqle.Message);
                throw sqle;


            }
        }

        /// <summary>
        /// Sends only the NSS; whatever date the procedure stores is chosen on the server, since no
        /// date parameter is passed from here.
        /// </summary>
        public bool UPDATE_ASEGURADO_FECHA_SINDO(AseguradoDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_UPDATE_ASEGURADO_FECHA_SINDO);
                oSqlComm.CommandType = CommandType.StoredProcedure;
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                // Log-only text for the catch block.
                sp = "usp_UpdateAseguradosFechaSindo @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);
                bool resultado = false;
                // The returned flag is true whenever this call completes, regardless of how many
                // rows it touched.
                int numRows = oSqlComm.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - UPDATE_ASEGURADO_FECHA_SINDO : " + sp + " | Error: " + sqle.Message);
                throw sqle;

            }
        }

        /// <summary>
        /// Creates a record from every field in dto using the same 30 parameters as
        /// UPDATE_ASEGURADO, and returns true if no exception is raised. Duplicate keys or other
        /// constraint failures arrive as a SqlException, which is logged and rethrown.
        /// </summary>
        public bool INSERT_ASEGURADO(AseguradoDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_INSERT_ASEGURADO);
                oSqlComm.CommandType = CommandType.StoredProcedure;
                // Parameter names and SqlDbTypes mirror UPDATE_ASEGURADO one for one; keeping both
                // lists in step keeps insert and update symmetric.
                oSqlComm.Parameters.Add(NewInputParameter("@p_pFoto", SqlDbType.Image, dto.btFoto));
                oSqlComm.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.SmallInt, dto.siCveEstatus));
                oSqlComm.Parameters.Add(NewInputParameter("@p_iCveMovimiento", SqlDbType.SmallInt, dto.siCveMovimiento));
                oSqlComm.Parameters.Add(NewInputParameter("@p_iCveMunicipio", SqlDbType.SmallInt, dto.siCveMunicipio));
                oSqlComm.Parameters.Add(NewInputParameter("@p_iCveEntidadFederativa", SqlDbType.SmallInt, dto.siCveEntidadFederativa));
                oSqlComm.Parameters.Add(NewInputParameter("@p_iEstatusSINDO", SqlDbType.Int, dto.iEstatusSINDO));
                oSqlComm.Parameters.Add(NewInputParameter("@p_dFechaBajaSINDO", SqlDbType.DateTime, dto.dFechaBajaSINDO));
                oSqlComm.Parameters.Add(NewInputParameter("@p_dFechaUltimaVerificacion", SqlDbType.DateTime, dto.dFechaUltimaVerificacion));
                oSqlComm.Parameters.Add(NewInputParameter("@p_lPuedeDarBaja", SqlDbType.Bit, dto.bPuedeDarBaja));
                oSqlComm.Parameters.Add(NewInputParameter("@p_lVerificarDerecho", SqlDbType.Bit, dto.bVerificarDerecho));
                oSqlComm.Parameters.Add(NewInputParameter("@p_lAdaptacion", SqlDbType.Bit, dto.bAdaptacion));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCodigoPostal", SqlDbType.VarChar, dto.sCodigoPostal));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURP));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cGenero", SqlDbType.VarChar, dto.sGenero));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cAdscripcion", SqlDbType.VarChar, dto.sAdscripcion));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCorreoElectronico", SqlDbType.VarChar, dto.sCorreoElectronico));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCveEstadoCivil", SqlDbType.VarChar, dto.sCveEstadoCivil));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCveUnidadMedica", SqlDbType.VarChar, dto.sCveUnidadMedica));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCveParentesco", SqlDbType.VarChar, dto.sCveParentesco));
                oSqlComm.Parameters.Add(NewInputParameter("@p_iIdCatTipoTutor", SqlDbType.SmallInt, dto.iIdCatTipoTutor));

                // Log-only text built the same way as in UPDATE_ASEGURADO: nulls print as null,
                // the photo prints as a type name and dates in short culture format.
                sp = "usp_CreateAsegurados @p_pFoto = " + (dto.btFoto == null ? "null" : dto.btFoto.ToString()) + ", @p_iCveEstatus = " + (dto.siCveEstatus == null ? "null" : dto.siCveEstatus.ToString()) + ", @p_iCveMovimiento = " + (dto.siCveMovimiento == null ? "null" : dto.siCveMovimiento.ToString()) + ", @p_iCveMunicipio = " + (dto.siCveMunicipio == null ? "null" : dto.siCveMunicipio.ToString()) + ", @p_iCveEntidadFederativa = " + (dto.siCveEntidadFederativa == null ? "null" : dto.siCveEntidadFederativa.ToString()) + ", @p_iEstatusSINDO = " + (dto.iEstatusSINDO == null ? "null" : dto.iEstatusSINDO.ToString()) + ", @p_dFechaBajaSINDO = " + (dto.dFechaBajaSINDO == null ? "null" : dto.dFechaBajaSINDO.Value.ToShortDateString()) + ", @p_dFechaUltimaVerificacion = " + (dto.dFechaUltimaVerificacion == null ? "null" : dto.dFechaUltimaVerificacion.Value.ToShortDateString()) + ", @p_lPuedeDarBaja = " + (dto.bPuedeDarBaja == null ? "null" : dto.bPuedeDarBaja.ToString()) + ", @p_lVerificarDerecho = " + (dto.bVerificarDerecho == null ? "null" : dto.bVerificarDerecho.ToString()) + ", @p_lAdaptacion = " + (dto.bAdaptacion == null ? "null" : dto.bAdaptacion.ToString()) + ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) + ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) + ", @p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) + ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) + ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) + ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) + ", @p_cCURP = " + (dto.sCURP == null ? "null" : dto.sCURP) + ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) + ", @p_cGenero = " + (dto.sGenero == null ? "null" : dto.sGenero) + ", @p_cAdscripcion = " + (dto.sAdscripcion == null ? "null" : dto.sAdscripcion) + ", @p_cCorreoElectronico = " + (dto.sCorreoElectronico == null ? "null" : dto.sCorreoElectronico) + ", @p_cCveEstadoCivil = " + (dto.sCveEstadoCivil == null ? "null" : dto.sCveEstadoCivil) + ", @p_cCveUnidadMedica = " + (dto.sCveUnidadMedica == null ? "null" : dto.sCveUnidadMedica) + ", @p_cCveParentesco = " + (dto.sCveParentesco == null ? "null" : dto.sCveParentesco) + ", @p_iIdCatTipoTutor = " + dto.iIdCatTipoTutor;

                bool resultado = false;
                // The row count from ExecuteNonQuery is discarded, so success is judged only by
                // the absence of an exception.
                oSqlComm.ExecuteNonQuery();
                resultado = true;
                return resultado;


            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                // This log line starts with Dao - INSERT rather than the AseguradoDao prefix the
                // other methods use, so a search on the class name in the log will not find insert
                // failures.
                CommonLogger.EscribeLog("Dao - INSERT : " + sp + " | Error: " + sqle.Message);
                throw sqle;


            }
        }

        /// <summary>
        /// Removes the record identified by dto.sNSS and returns true when the call completes; a
        /// number that matches nothing still returns true, since the affected-row count in numRow
        /// is not checked.
        /// </summary>
        public bool DELETE_ASEGURADO(AseguradoDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_DELETE_ASEGURADO);
                oSqlComm.CommandType = CommandType.StoredProcedure;
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                sp = "usp_DeleteAsegurados @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);
                bool resultado = false;
                int numRow = oSqlComm.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - DELETE_ASEGURADO : " + sp + " | Error: " + sqle.Message);
                throw sqle;


            }
        }

        /// <summary>
        /// Runs the NSS change procedure: the current number comes from dto.sNSS and the new number
        /// is taken from dto.sCURP, so callers have to place the new NSS in sCURP before calling.
        /// CAMBIAR_NSS offers a second path with two string arguments, another procedure, and
        /// returns the row count instead of a flag.
        /// </summary>
        public bool UPDATE_NSS_ASEGURADO(AseguradoDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_UPDATE_NSS_ASEGURADO);
                oSqlComm.CommandType = CommandType.StoredProcedure;
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNSSAnterior", SqlDbType.VarChar, dto.sNSS));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNSSNueva", SqlDbType.VarChar, dto.sCURP));
                // Log-only text showing both numbers, with null printed for either one that is
                // missing.
                sp = "usp_ReadCambiaNSS @p_cNSSAnterior = " + (dto.sNSS == null ? "null" : dto.sNSS) + ", @p_cNSSNueva = " + (dto.sCURP == null ? "null" : dto.sCURP);
                bool resultado = false;
                // As with the other writes, the row count is not used, and the method returns true
                // whenever no exception occurs.
                int numRows = oSqlComm.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - UPDATE_NSS_ASEGURADO : " + sp + " | Error: " + sqle.Message);
                throw sqle;


            }
        }

        /// <summary>
        /// Searches by name and NSS and returns one AseguradoExtendedDto per row, or an empty list
        /// when nothing matches. Both filters are always added as parameters, even when null; how
        /// an empty filter is treated is up to the procedure.
        /// </summary>
        public List<AseguradoExtendedDto> SEARCH_ASEGURADOS(AseguradoDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_SEARCH_ASEGURADOS);

                oSqlComm.CommandType = CommandType.StoredProcedure;

                oSqlComm.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                // Log-only text listing both filters, each shown as null when absent.
                sp = "usp_ReadAseguradosObtieneAsegurados @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                SqlDataReader datareader = oSqlComm.ExecuteReader();
                List<AseguradoExtendedDto> aseg = new List<AseguradoExtendedDto>();

                while (datareader.Read())
                {


                    // This procedure returns 12 columns, 0 through 11, starting with NSS and CURP;
                    // the read order below must match that layout.
                    int indice = 0;

                    AseguradoExtendedDto dtoResultado = new AseguradoExtendedDto();

                    dtoResultado.sNSS = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCURP = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sApellidoPaterno = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sApellidoMaterno = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNombre = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sTelefono = DBNullToNotNull.GetString(datareader, indice++);
                    // The address comes back as one text column into sDomicilio, not as the
                    // separate street, number and colonia fields that the base DTO reads
                    // elsewhere.
                    dtoResultado.sDomicilio = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCodigoPostal = DBNullToNotNull.GetString(datareader, indice++);
                    // Municipality and state each come as a code column followed by its
                    // description column, so code and text stay paired in the DTO.
                    dtoResultado.siCveMunicipio = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    dtoResultado.sDescMunicipio = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    dtoResultado.sDescEntidadFederativa = DBNullToNotNull.GetString(datareader, indice++);

                    aseg.Add(dtoResultado);


                }
                // Closing on the normal path frees the connection for later commands.
                datareader.Close();

                return aseg;


            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - SEARCH_ASEGURADOS : " + sp + " | Error: " + sqle.Message);
                throw sqle;

            }
        }
        /// <summary>
        /// Searches by NSS and the three name parts and returns extended DTOs; an empty list means
        /// no match. Its columns differ from SEARCH_ASEGURADOS, so the two mappings cannot be
        /// shared.
        /// </summary>
        public List<AseguradoExtendedDto> SEARCH_ASEGURADOS_NSS(AseguradoDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_SEARCH_ASEGURADOS_NSS);

                oSqlComm.CommandType = CommandType.StoredProcedure;

                oSqlComm.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                oSqlComm.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                // Log-only text with all four filters, each printed as null when absent.
                sp = "usp_ReadObtieneAsegurados @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre);

                SqlDataReader datareader = oSqlComm.ExecuteReader();
                List<AseguradoExtendedDto> aseg = new List<AseguradoExtendedDto>();

                while (datareader.Read())
                {


                    // Eleven columns, 0 through 10; there is no CURP column, so apellido paterno
                    // sits at column 1 here but at column 2 in SEARCH_ASEGURADOS.
                    int indice = 0;

                    AseguradoExtendedDto dtoResultado = new AseguradoExtendedDto();

                    dtoResultado.sNSS = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sApellidoPaterno = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sApellidoMaterno = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNombre = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sTelefono = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sDomicilio = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCodigoPostal = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.siCveMunicipio = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    dtoResultado.sDescMunicipio = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    dtoResultado.sDescEntidadFederativa = DBNullToNotNull.GetString(datareader, indice++);

                    // Each row becomes a separate DTO added in reader order.
                    aseg.Add(dtoResultado);


                }
                // Released before returning so the shared connection can run another command.
                datareader.Close();

                return aseg;


            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - SEARCH_ASEGURADOS_NSS : " + sp + " | Error: " + sqle.Message);
                throw sqle;

            }

        }

        /// <summary>
        /// Runs a report procedure with no parameters and maps seven columns per row into the
        /// ControlPoblacion form of AseguradoExtendedDto; an empty list means the report has no
        /// rows.
        /// </summary>
        public List<ControlPoblacion.AseguradoExtendedDto> SEARCH_ASEGURADOS_REPORTE_MADRE_DRARONO()
        {
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_SEARCH_ASEGURADOS_REPORTE_MADRE_DRARONO);
                oSqlComm.CommandType = CommandType.StoredProcedure;

                // With no parameters, the procedure name alone serves as the call text for the
                // log.
                sp = SP_SEARCH_ASEGURADOS_REPORTE_MADRE_DRARONO;

                SqlDataReader datareader = oSqlComm.ExecuteReader();
                List<ControlPoblacion.AseguradoExtendedDto> aseg = new List<ControlPoblacion.AseguradoExtendedDto>();

                while (datareader.Read())
                {


                    // Seven columns, 0 through 6: the three name parts, then adscripción, NSS,
                    // registro patronal and matrícula, in that order.
                    int indice = 0;

                    ControlPoblacion.AseguradoExtendedDto dtoResultado = new ControlPoblacion.AseguradoExtendedDto();

                    dtoResultado.sApellidoPaterno = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sApellidoMaterno = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNombre = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sAdscripcion = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNSS = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sRegistroPatronal = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sMatricula = DBNullToNotNull.GetString(datareader, indice++);

                    aseg.Add(dtoResultado);
                }
                // Closed before returning, on the normal path only.
                datareader.Close();

                return aseg;
            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - SEARCH_ASEGURADOS_REPORTE_MADRE_DRARONO : " + sp + " | Error: " + sqle.Message);
                throw sqle;

            }

        }

        /// <summary>
        /// Runs a parameterless report procedure and maps five text columns per row.
        /// SEARCH_REPORTE_NINO_ASEGURADOS_AUT uses the identical mapping with another procedure, so
        /// any change to one column layout has to be checked against the other.
        /// </summary>
        public List<ControlPoblacion.AseguradoExtendedDto> SEARCH_REPORTE_NINO_ASEGURADOS_ASE()
        {
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_SEARCH_REPORTE_NINO_ASEGURADOS_ASE);
                oSqlComm.CommandType = CommandType.StoredProcedure;

                sp = SP_SEARCH_REPORTE_NINO_ASEGURADOS_ASE;

                SqlDataReader datareader = oSqlComm.ExecuteReader();
                List<ControlPoblacion.AseguradoExtendedDto> aseg = new List<ControlPoblacion.AseguradoExtendedDto>();

                while (datareader.Read())
                {


                    // Columns 0 through 4: two CURP values, a name, then the child's CURP and
                    // name.
                    int indice = 0;

                    ControlPoblacion.AseguradoExtendedDto dtoResultado = new ControlPoblacion.AseguradoExtendedDto();

                    dtoResultado.sCURP1 = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCURP2 = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNombrePA = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCURPNino = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNombreNino = DBNullToNotNull.GetString(datareader, indice++);
                    

                    aseg.Add(dtoResultado);
                }
                // Closed so the next command on the connection can run.
                datareader.Close();

                return aseg;
            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - SEARCH_REPORTE_NINO_ASEGURADOS_ASE : " + sp + " | Error: " + sqle.Message);
                throw sqle;

            }

        }

        /// <summary>
        /// Same five-column mapping as SEARCH_REPORTE_NINO_ASEGURADOS_ASE, run against a separate
        /// procedure; both procedures must return their columns in the same order for these reads
        /// to line up.
        /// </summary>
        public List<ControlPoblacion.AseguradoExtendedDto> SEARCH_REPORTE_NINO_ASEGURADOS_AUT()
        {
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_SEARCH_REPORTE_NINO_ASEGURADOS_AUT);
                oSqlComm.CommandType = CommandType.StoredProcedure;

                sp = SP_SEARCH_REPORTE_NINO_ASEGURADOS_AUT;

                SqlDataReader datareader = oSqlComm.ExecuteReader();
                List<ControlPoblacion.AseguradoExtendedDto> aseg = new List<ControlPoblacion.AseguradoExtendedDto>();

                while (datareader.Read())
                {


                    // Columns 0 through 4 are read in the same order as in the ASE report.
                    int indice = 0;

                    ControlPoblacion.AseguradoExtendedDto dtoResultado = new ControlPoblacion.AseguradoExtendedDto();

                    dtoResultado.sCURP1 = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCURP2 = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNombrePA = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCURPNino = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNombreNino = DBNullToNotNull.GetString(datareader, indice++);

                    aseg.Add(dtoResultado);
                }
                // Closed before returning on the normal path.
                datareader.Close();

                return aseg;
            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - SEARCH_REPORTE_NINO_ASEGURADOS_AUT : " + sp + " | Error: " + sqle.Message);
                throw sqle;

            }

        }
        /// <summary>
        /// Runs the SINDO baja alarm procedure with no parameters and returns one ControlPoblacion
        /// DTO per row; an empty list means no alarms.
        /// </summary>
        public List<ControlPoblacion.AseguradoExtendedDto> SEARCH_ALARMA_BAJA_SINDO()
        {
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_SEARCH_ALARMA_BAJA_SINDO);
                oSqlComm.CommandType = CommandType.StoredProcedure;

                sp = SP_SEARCH_ALARMA_BAJA_SINDO;

                SqlDataReader datareader = oSqlComm.ExecuteReader();
                List<ControlPoblacion.AseguradoExtendedDto> aseg = new List<ControlPoblacion.AseguradoExtendedDto>();

                while (datareader.Read())
                {


                    // Seven columns, 0 through 6, mixing types: text at 0 to 2 and 4, dates at 3
                    // and 6, and an integer day count at 5. Each GetX call must match the column
                    // type at that position.
                    int indice = 0;

                    ControlPoblacion.AseguradoExtendedDto dtoResultado = new ControlPoblacion.AseguradoExtendedDto();

                    dtoResultado.sNSS = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCURP = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNombre = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(datareader, indice++);
                    // The last day of service comes back as text rather than a date, so no date
                    // arithmetic is done on it here.
                    dtoResultado.sUltimoDiaServicio = DBNullToNotNull.GetString(datareader, indice++);
                    // The remaining-days value is taken as the procedure computes it; this method
                    // does no date arithmetic of its own.
                    dtoResultado.iDiasRestantes = DBNullToNotNull.GetInt(datareader, indice++);
                    dtoResultado.dFechaUltimaVerificacion = DBNullToNotNull.GetDateTime(datareader, indice++);

                    aseg.Add(dtoResultado);
                }
                // Closed so the shared connection is free again.
                datareader.Close();

                return aseg;
            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - SEARCH_ALARMA_BAJA_SINDO : " + sp + " | Error: " + sqle.Message);
                throw sqle;

            }

        }

        /// <summary>
        /// Runs the validity alarm procedure with no parameters and returns plain AseguradoDto
        /// objects holding only four fields each; every other field in those objects is left unset.
        /// </summary>
        public List<AseguradoDto> SEARCH_ALARMA_VIGENCIAS()
        {
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_SEARCH_ALARMA_VIGENCIAS);
                oSqlComm.CommandType = CommandType.StoredProcedure;

                sp = SP_SEARCH_ALARMA_VIGENCIAS;

                SqlDataReader datareader = oSqlComm.ExecuteReader();
                List<AseguradoDto> aseg = new List<AseguradoDto>();

                while (datareader.Read())
                {


                    // Four columns, with the last verification date first at column 0, then NSS,
                    // CURP and name.
                    int indice = 0;

                    AseguradoDto dtoResultado = new AseguradoDto();

                    dtoResultado.dFechaUltimaVerificacion = DBNullToNotNull.GetDateTime(datareader, indice++);
                    dtoResultado.sNSS = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sCURP = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNombre = DBNullToNotNull.GetString(datareader, indice++);

                    aseg.Add(dtoResultado);
                }
                // Closed before returning on the normal path.
                datareader.Close();

                return aseg;
            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - SEARCH_ALARMA_VIGENCIAS : " + sp + " | Error: " + sqle.Message);
                throw sqle;

            }

        }
        /// <summary>
        /// Checks validity for one NSS and an intake month taken from the VigenciaDto, returning
        /// every matching row as an extended DTO, or an empty list.
        /// </summary>
        public List<AseguradoExtendedDto> SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA(VigenciaDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_SEARCH_VERIFICAR_VIGENCIA);
                oSqlComm.CommandType = CommandType.StoredProcedure;

                oSqlComm.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                // The month is converted to text and sent as VarChar under the name
                // @p_cMesIngreso, so the procedure receives a string rather than a number.
                oSqlComm.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.iMes.ToString()));

                // Log-only text showing the NSS and month.
                sp = "usp_ReadAseguradosVerificarVigencia @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) + ", @p_cMesIngreso = " + (dto.iMes == null ? "null" : dto.iMes.ToString());

                int count = 0;

                SqlDataReader datareader = oSqlComm.ExecuteReader();
                List<AseguradoExtendedDto> aseg = new List<AseguradoExtendedDto>();
                while (datareader.Read())
                {


                    // Twelve columns, 0 through 11, from status through matrícula; the same layout
                    // is read positionally by SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA_SALA.
                    int indice = 0;
                    AseguradoExtendedDto asegurado = new AseguradoExtendedDto();

                    asegurado.siCveEstatus = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    asegurado.sMesIngreso = DBNullToNotNull.GetString(datareader, indice++);
                    asegurado.sNSS = DBNullToNotNull.GetString(datareader, indice++);
                    asegurado.sNombre = DBNullToNotNull.GetString(datareader, indice++);
                    asegurado.sNombreNino = DBNullToNotNull.GetString(datareader, indice++);
                    asegurado.sCveTurnoNino = DBNullToNotNull.GetString(datareader, indice++);
                    asegurado.sCurpNino = DBNullToNotNull.GetString(datareader, indice++);
                    asegurado.sCURP = DBNullToNotNull.GetString(datareader, indice++);
                    asegurado.sCveNumeroSalaNino = DBNullToNotNull.GetString(datareader, indice++);
                    asegurado.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(datareader, indice++);
                    // Tutor type is read with GetInt16, matching the SmallInt used when it is
                    // written.
                    asegurado.iIdCatTipoTutor = DBNullToNotNull.GetInt16(datareader, indice++);
                    asegurado.sMatricula = DBNullToNotNull.GetString(datareader, indice++);
                    
                    aseg.Add(asegurado);
                    count++;
                }

                // Closed so later commands can run on the connection.
                datareader.Close();

                return aseg;
            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA : " + sp + " | Error: " + sqle.Message);
                throw sqle;


            }
        }

        /// <summary>
        /// Runs the validity procedure with seven filters taken from the VigenciaDto. There is no
        /// try block, so a SqlException reaches the caller directly and nothing is written to the
        /// log.
        /// </summary>
        public List<AseguradoExtendedDto> SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA_SALA(VigenciaDto dto)
        {
            SqlCommand oSqlComm = GetNewCommand(SP_SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA_SALA);
            oSqlComm.CommandType = CommandType.StoredProcedure;
            // The option value goes as Int; what each option selects is defined by the procedure,
            // not here.
            oSqlComm.Parameters.Add(NewInputParameter("@p_iOpcion", SqlDbType.Int, dto.iOpcion));
            oSqlComm.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
            oSqlComm.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumUnidad));
            oSqlComm.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
            // As in the single-NSS validity check, the month is sent as text under @p_cMesReporte.
            oSqlComm.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.iMes.ToString()));
            oSqlComm.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
            oSqlComm.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
            int count = 0;

            SqlDataReader datareader = oSqlComm.ExecuteReader();
            List<AseguradoExtendedDto> aseg = new List<AseguradoExtendedDto>();
            while (datareader.Read())
            {

                // Columns 0 through 11 use the same positional layout as
                // SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA; the two continuity columns after them are
                // read by name instead.
                int indice = 0;
                AseguradoExtendedDto asegurado = new AseguradoExtendedDto();

                asegurado.siCveEstatus = DBNullToNotNull.GetSmallInt(datareader, indice++);
                asegurado.sMesIngreso = DBNullToNotNull.GetString(datareader, indice++);
                asegurado.sNSS = DBNullToNotNull.GetString(datareader, indice++);
                asegurado.sNombre = DBNullToNotNull.GetString(datareader, indice++);
                asegurado.sNombreNino = DBNullToNotNull.GetString(datareader, indice++);
                asegurado.sCveTurnoNino = DBNullToNotNull.GetString(datareader, indice++);
                asegurado.sCurpNino = DBNullToNotNull.GetString(datareader, indice++);
                asegurado.sCURP = DBNullToNotNull.GetString(datareader, indice++);
                asegurado.sCveNumeroSalaNino = DBNullToNotNull.GetString(datareader, indice++);
                asegurado.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(datareader, indice++);
                asegurado.iIdCatTipoTutor = DBNullToNotNull.GetInt16(datareader, indice++);
                asegurado.sMatricula = DBNullToNotNull.GetString(datareader, indice++);
                
                // Reading by name means the procedure must return a column with exactly this name,
                // or SqlDataReader's indexer throws IndexOutOfRangeException. A DBNull value gives
                // null; anything else goes through Convert.ToInt32, so 2023 stored as a smallint
                // or bigint still becomes 2023.
                if (!DBNull.Value.Equals(datareader["iAnioReferenciaContinuidad"]))
                    asegurado.iAnioReferenciaContinuidad = Convert.ToInt32(datareader["iAnioReferenciaContinuidad"]);
                else
                    asegurado.iAnioReferenciaContinuidad = null;

                // Same null-or-convert rule as the year above, applied to the folio column.
                if (!DBNull.Value.Equals(datareader["iFolioReferenciaContinuidad"]))
                    asegurado.iFolioReferenciaContinuidad = Convert.ToInt32(datareader["iFolioReferenciaContinuidad"]);
                else
                    asegurado.iFolioReferenciaContinuidad = null;

                aseg.Add(asegurado);
                count++;
            }

            // Closed on the normal path before the list is returned.
            datareader.Close();

            return aseg;
        }
        /// <summary>
        /// Looks up one record by the CURP in dto.sCURP and returns it only when exactly one row
        /// comes back, the same single-match rule as GET_ASEGURADO_BY_NSS.
        /// </summary>
        public AseguradoDto GET_ASEGURADO_BY_CURP_HUELLA(AseguradoDto dto)
        {
            string sp = "";
            try
            {
                AseguradoDto resultado = null;

                SqlCommand oSqlComm = GetNewCommand(SP_GET_ASEGURADO_BY_CURP_HUELLA);

                oSqlComm.CommandType = CommandType.StoredProcedure;
                oSqlComm.Parameters.Add(NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURP));

                int count = 0;

                SqlDataReader datareader = oSqlComm.ExecuteReader();
                // Built once before the loop, so a second row overwrites the first; the count
                // check after the loop then discards it.
                AseguradoDto dtoResultado = new AseguradoDto();

                while (datareader.Read())
                {
                    // Four columns, 0 through 3: CURP, name, NSS and photo.
                    int indice = 0;

                    dtoResultado.sCURP = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNombre = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.sNSS = DBNullToNotNull.GetString(datareader, indice++);
                    dtoResultado.btFoto = DBNullToNotNull.GetByte(datareader, indice++);


                    count++;
                }

                datareader.Close();

                // 0 rows or 2 or more rows both return null, so a caller cannot distinguish "not
                // found" from "ambiguous".
                if (count == 1)
                    resultado = dtoResultado;
                else
                    resultado = null;

                return resultado;
            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - GET_ASEGURADO_BY_CURP_HUELLA : " + sp + " | Error: " + sqle.Message);
                throw sqle;


            }
        }
        /// <summary>
        /// Changes an NSS from anteriorNss to nuevoNss through its own procedure and returns the
        /// affected-row count from ExecuteNonQuery, instead of the true-or-false flag
        /// UPDATE_NSS_ASEGURADO gives.
        /// </summary>
        public int CAMBIAR_NSS(string anteriorNss, string nuevoNss)
        {
            string sp = "";
            try
            {


                SqlCommand oSqlComm = GetNewCommand(SP_CAMBIAR_NSS);

                oSqlComm.CommandType = CommandType.StoredProcedure;

                // Both numbers go as VarChar parameters under names without the @p_ prefix, which
                // this procedure expects.
                oSqlComm.Parameters.Add(NewInputParameter("@NSSAnterior", SqlDbType.VarChar, anteriorNss));
                oSqlComm.Parameters.Add(NewInputParameter("@NSSNueva", SqlDbType.VarChar, nuevoNss));

                // Log-only text; because these are plain string arguments, a null value
                // concatenates as empty text and does not print as the word null, unlike the
                // DTO-based methods.
                sp = "conCambiaNSS @NSSAnterior = " + anteriorNss + ",  @NSSNueva = " + nuevoNss;

                // This returns the affected-row count from ExecuteNonQuery, not a reader. It is -1
                // when the procedure sets NOCOUNT ON, and 0 can mean that no record carried the
                // old number.
                return oSqlComm.ExecuteNonQuery();


            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - CAMBIAR_NSS : " + sp + " | Error: " + sqle.Message);
                throw sqle;


            }
        }
        /// <summary>
        /// Returns the records the sync procedure selects, one full AseguradoDto per row including
        /// the photo and the bEnviar flag. The command is created outside the try, so a failure
        /// while building it is not logged.
        /// </summary>
        public List<AseguradoDto> SEARCH_ASEGURADOS_SYNC()
        {
            String sp = "";
            SqlCommand oSqlComm = GetNewCommand(SP_SEARCH_ASEGURADOS_SYNC);
            oSqlComm.CommandType = CommandType.StoredProcedure;
            sp = SP_SEARCH_ASEGURADOS_SYNC;
            // Declared before the try and set to null, so the finally block can tell whether a
            // reader was ever opened.
            SqlDataReader datareader = null;

            try
            {
                datareader = oSqlComm.ExecuteReader();
                List<AseguradoDto> aseg = new List<AseguradoDto>();

                while (datareader.Read())
                {
                    // The first 24 columns, 0 through 23, follow the same order as
                    // GET_ASEGURADO_BY_NSS; column 24 is bEnviar, and the last two are then read
                    // by name.
                    int indice = 0;

                    AseguradoDto dto = new AseguradoDto();

                    dto.sApellidoPaterno = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sNSS = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sApellidoMaterno = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sNombre = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCalle = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sNumeroExterior = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sNumeroInterior = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sColonia = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCodigoPostal = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCURP = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sTelefono = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sGenero = DBNullToNotNull.GetString(datareader, indice++);
                    dto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(datareader, indice++);
                    dto.bPuedeDarBaja = DBNullToNotNull.GetBool(datareader, indice++);
                    dto.sAdscripcion = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCorreoElectronico = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCveEstadoCivil = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCveUnidadMedica = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCveParentesco = DBNullToNotNull.GetString(datareader, indice++);
                    dto.sCveDelegacion = DBNullToNotNull.GetString(datareader, indice++);
                    dto.siCveEstatus = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    dto.siCveMovimiento = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    dto.siCveMunicipio = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    dto.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(datareader, indice++);
                    // Column 24 fills bEnviar, a flag that no other read in this class sets.
                    dto.bEnviar = DBNullToNotNull.GetBool(datareader, indice++);
                    // Read by name: DBNull gives a null short, otherwise Convert.ToInt16 turns,
                    // for example, a stored 2 into 2. A missing column name throws
                    // IndexOutOfRangeException.
                    dto.iIdCatTipoTutor = !DBNull.Value.Equals(datareader["iIdCatTipoTutor"]) ? Convert.ToInt16(datareader["iIdCatTipoTutor"]) : (short?)null;
                    // DBNull.ToString returns an empty string, so a null photo becomes null; any
                    // other value is cast to byte[], which throws InvalidCastException if the
                    // column is not binary. An empty binary value still takes the cast path,
                    // because a byte array's ToString is its type name.
                    dto.btFoto = String.IsNullOrEmpty(datareader["Foto"].ToString()) ? null : (byte[])datareader["Foto"];

                    
                    
                    aseg.Add(dto);                    
                }
                // Returning from inside the try still runs the finally block, so the reader is
                // closed before the caller gets the list.
                return aseg;
            }
            catch (System.Data.SqlClient.SqlException sqle)
            {
                CommonLogger.EscribeLog("AseguradoDao - SEARCH_ASEGURADOS_SYNC : " + sp + " | Error: " + sqle.Message);
                throw sqle;
            }
            finally {
                // Closes the reader on both the normal and the exception path, unless it was never
                // opened or is already closed.
                if (datareader != null && !datareader.IsClosed)
                {
                    datareader.Close();
                }
            }
        }

        /// <summary>
        /// Runs the sync update for dto.sNSS and returns true when the call completes, regardless
        /// of how many rows changed.
        /// </summary>
        public bool UPDATE_ASEGURADO_SYNC(AseguradoDto dto)
        {
            string sp = "";
            try
            {
                SqlCommand oSqlComm = GetNewCommand(SP_UPDATE_ASEGURADO_SYNC);
                oSqlComm.CommandType = CommandType.StoredProcedure;
                oSqlComm.Parameters.Add(NewInputParameter("@pNSS", SqlDbType.VarChar, dto.sNSS));
                // Log-only text; this procedure's parameter is named @pNSS, with no underscore.
                sp = "usp_UpdateSyncAsegurados @pNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);
                bool resultado = false;
                int numRows = oSqlComm.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (System.Data.SqlClient.SqlException sqle)
            {

                CommonLogger.EscribeLog("AseguradoDao - UPDATE_ASEGURADO_SYNC : " + sp + " | Error: " + sqle.Message);
                // A new plain Exception carrying only the text is thrown instead of the
                // SqlException, with no inner exception attached, so callers catching SqlException
                // will not catch failures from this method and the SQL error number is not passed
                // on.
                throw new Exception("AseguradoDao - UPDATE_ASEGURADO_SYNC : " + sp + " | Error: " + sqle.Message);

            }
        }

    }
}
