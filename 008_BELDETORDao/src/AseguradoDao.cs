/*
 * Reads and writes asegurado records by calling SQL Server stored procedures over a connection and
 * transaction that the caller passes in. Every method follows one pattern. It builds a
 * stored-procedure command through the base class and adds input parameters taken from a DTO. It
 * keeps a text copy of the call in a local log string, then either reads the result set by column
 * position into new DTOs or runs a non-query. Readers assign columns with a running ordinal, so
 * each mapping depends on the exact column order its procedure returns. All methods but one catch
 * SqlException, log it with the call text, and rethrow or wrap it; the class declares no fields
 * beyond the procedure-name constants.
 */
using System;
using System.Text;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.WebServices;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Each public method builds, runs and finishes its own command, and no method needs another to
    /// have run first. All of them go through the connection and transaction given to the
    /// constructor, and no method here commits or rolls back. Commands and parameters come only
    /// from GetNewCommand and NewInputParameter of AbstractDao.
    /// </summary>
    public class AseguradoDao : AbstractDao
    {
        /// <summary>
        /// Procedure names; each method passes exactly one of these to GetNewCommand. Many log
        /// strings repeat the name as a separate literal, so renaming a constant does not change
        /// those log texts.
        /// </summary>
        private const string SP_GET_ASEGURADO_BY_NSS = "usp_ReadAsegurados";
        private const string SP_SEARCH_ASEGURADOS_ESTATUS_SOLICITUD = "usp_ReadAseguradosEstatusSolicitud";        
        private const string SP_UPDATE_ASEGURADO = "usp_UpdateAsegurados";
        private const string SP_UPDATE_ASEGURADO_FECHA_SINDO = "usp_UpdateAseguradosFechaSindo";
        private const string SP_INSERT_ASEGURADO = "usp_CreateAsegurados";
        private const string SP_DELETE_ASEGURADO = "usp_DeleteAsegurados";
        /// <summary>
        /// Used by UPDATE_NSS_ASEGURADO, which runs it through ExecuteNonQuery, so any rows the
        /// procedure might return are discarded.
        /// </summary>
        private const string SP_UPDATE_NSS_ASEGURADO = "usp_ReadCambiaNSS";
        private const string SP_SEARCH_ASEGURADOS = "usp_ReadAseguradosObtieneAsegurados";
        private const string SP_SEARCH_ASEGURADOS_REPORTE_MADRE_DRARONO = "usp_ReadDatosReporteMadresDRARONO";
        private const string SP_SEARCH_REPORTE_NINO_ASEGURADOS_ASE = "usp_ReadRecogenNinoAse";
        private const string SP_SEARCH_REPORTE_NINO_ASEGURADOS_AUT = "usp_ReadRecogenNinoAut";
        private const string SP_SEARCH_ALARMA_BAJA_SINDO = "usp_ReadAseguradoFechabaja";
        private const string SP_SEARCH_ALARMA_VIGENCIAS = "usp_ReadAlarmaVigencia";
        private const string SP_SEARCH_VERIFICAR_VIGENCIA = "usp_ReadAseguradosVerificarVigencia";
        /// <summary>
        /// Drives SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA_SALA, which takes seven filters, while
        /// SP_SEARCH_VERIFICAR_VIGENCIA takes only NSS and month; both fill the same twelve-column
        /// mapping.
        /// </summary>
        private const string SP_SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA_SALA = "usp_ReadVigencias";
        private const string SP_SEARCH_ASEGURADOS_NSS = "usp_ReadObtieneAsegurados";
        private const string SP_GET_ASEGURADO_BY_CURP_HUELLA = "usp_ReadAseguradoHuella";
        /// <summary>
        /// These two constants back the pair of methods whose SqlException is wrapped in a plain
        /// Exception instead of being rethrown, so their callers catch differently from the rest.
        /// </summary>
        private const string SP_SEARCH_ASEGURADOS_SYNC = "usp_ReadSyncAsegurados";
        private const string SP_UPDATE_ASEGURADO_SYNC = "usp_UpdateSyncAsegurados";
        private const string SP_UPDATE_ASEGURADO_ESTATUS = "usp_UpdateAseguradoEstatus";

        #region SP Settings
        /// <summary>
        /// Hands the connection and transaction straight to AbstractDao; this class stores neither
        /// itself, and every later command is obtained through the base class's GetNewCommand.
        /// </summary>
        public AseguradoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) :
            base(sqlConnection, sqlTransaction)
        { }       
        #endregion

        #region Methods

        /// <summary>
        /// Returns every row the procedure yields for one status key, each mapped into a new
        /// AseguradoDto in result order. An empty result gives an empty list, never null. The 26
        /// columns are read starting at sNSS, whereas GET_ASEGURADO_BY_NSS expects the paternal
        /// surname first, so the two mappings cannot be swapped.
        /// </summary>
        public System.Collections.Generic.List<AseguradoDto> SEARCH_ASEGURADOS_ESTATUS_SOLICITUD(int estatus)
        {
            String log = "";
            try
            {
                // The command is prepared in full before anything runs: type, then parameters,
                // then the log text, then execution.
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ASEGURADOS_ESTATUS_SOLICITUD);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The status travels as an Int parameter named @p_iCveEstatus, which has to match
                // the procedure's declared name because SqlClient binds stored-procedure
                // parameters by name.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.Int, estatus));

                // The call text is set before execution so that, if ExecuteReader or a read fails,
                // the catch block can log which status was requested.
                log = "usp_ReadAseguradosEstatusSolicitud @p_iCveEstatus = " + estatus.ToString();

                // While this reader is open, the same connection cannot run another command unless
                // multiple active result sets are enabled, which is why the reader is closed
                // before the list is returned.
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                System.Collections.Generic.List<AseguradoDto> lista = new System.Collections.Generic.List<AseguradoDto>();

                while (sqlDataReader.Read())
                {
                    AseguradoDto aseguradoDto;
				    // i restarts at 0 for each row and is incremented after every read. Column 0
				    // therefore feeds sNSS, column 1 sApellidoPaterno, and so on; inserting or
				    // removing a line shifts every later field onto the wrong column.
				    Int32 i = 0;
                    aseguradoDto = new AseguradoDto();
					aseguradoDto.sNSS = DBNullToNotNull.GetString(sqlDataReader, i++);					
					aseguradoDto.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, i++);
					aseguradoDto.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, i++);
					aseguradoDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, i++);
					aseguradoDto.sCalle = DBNullToNotNull.GetString(sqlDataReader, i++);
					aseguradoDto.sNumeroExterior = DBNullToNotNull.GetString(sqlDataReader, i++);
					aseguradoDto.sNumeroInterior = DBNullToNotNull.GetString(sqlDataReader, i++);
					aseguradoDto.sColonia = DBNullToNotNull.GetString(sqlDataReader, i++);
					aseguradoDto.sCodigoPostal = DBNullToNotNull.GetString(sqlDataReader, i++);
					aseguradoDto.sCURP = DBNullToNotNull.GetString(sqlDataReader, i++);
					aseguradoDto.sTelefono = DBNullToNotNull.GetString(sqlDataReader, i++);
					aseguradoDto.sGenero = DBNullToNotNull.GetString(sqlDataReader, i++);
					// Column 12 is read as a date and column 13 as a bool; the DBNullToNotNull
					// helper chosen for each position has to agree with that column's type in the
					// procedure's result.
					aseguradoDto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(sqlDataReader, i++);
                    aseguradoDto.bPuedeDarBaja = DBNullToNotNull.GetBool(sqlDataReader, i++);
					aseguradoDto.sAdscripcion = DBNullToNotNull.GetString(sqlDataReader, i++);
					aseguradoDto.sCorreoElectronico = DBNullToNotNull.GetString(sqlDataReader, i++);
					aseguradoDto.sCveEstadoCivil = DBNullToNotNull.GetString(sqlDataReader, i++);
					aseguradoDto.sCveUnidadMedica = DBNullToNotNull.GetString(sqlDataReader, i++);
					aseguradoDto.sCveParentesco = DBNullToNotNull.GetString(sqlDataReader, i++);					
					aseguradoDto.sCveDelegacion = DBNullToNotNull.GetString(sqlDataReader, i++);
					// Four small-int keys follow, in the order status, movement, municipality and
					// federal entity, then the two flags that close the row.
					aseguradoDto.siCveEstatus = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
					aseguradoDto.siCveMovimiento = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
					aseguradoDto.siCveMunicipio = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
					aseguradoDto.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
					aseguradoDto.bVerificarDerecho = DBNullToNotNull.GetBool(sqlDataReader, i++);
					aseguradoDto.bAdaptacion = DBNullToNotNull.GetBool(sqlDataReader, i++);
                    lista.Add(aseguradoDto);
                }
                // The reader is closed only on the normal path, before the list is handed back.
                sqlDataReader.Close();
                return lista;

            }
            catch (SqlException sqlException)
            {
                // Only SqlException is caught. The log line joins the method name, the call text
                // and the server message, and then the same exception object is thrown again to
                // the caller.
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - SEARCH_ASEGURADOS_ESTATUS_SOLICITUD : " + log + " | Error: " + sqlException.Message);
                throw sqlException;

            }
        }

        /// <summary>
        /// Looks up one asegurado by dto.sNSS and returns a new AseguradoDto only when the
        /// procedure returns exactly one row. With zero rows or with two or more, the result is
        /// null, so callers cannot tell an absent NSS from a duplicated one. Of the input DTO only
        /// sNSS is read.
        /// </summary>
        public AseguradoDto GET_ASEGURADO_BY_NSS(AseguradoDto dto)
        {
            String log = "";
            try
            {
                AseguradoDto aseguradoDto = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_ASEGURADO_BY_NSS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                // A null NSS is written as the word null so that the log line still shows the call
                // shape.
                log = "usp_ReadAsegurados @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);
                Int32 aseguradosEncontrados = 0;
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                // A single almacenDto is refilled on every row, so after several rows its fields
                // hold the last row's values. It is handed out only after the count check below.
                AseguradoDto almacenDto = new AseguradoDto();
                while (sqlDataReader.Read())
                {
                    Int32 i = 0;
                    // This procedure returns the paternal surname before the NSS and 30 columns in
                    // all. The final four, from dFechaUltimaVerificacion through bBecario, are
                    // fields that SEARCH_ASEGURADOS_ESTATUS_SOLICITUD does not read.
                    almacenDto.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sNSS = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sCalle = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sNumeroExterior = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sNumeroInterior = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sColonia = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sCodigoPostal = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sCURP = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sTelefono = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sGenero = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(sqlDataReader, i++);
                    almacenDto.bPuedeDarBaja = DBNullToNotNull.GetBool(sqlDataReader, i++);
                    almacenDto.sAdscripcion = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sCorreoElectronico = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sCveEstadoCivil = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sCveUnidadMedica = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sCveParentesco = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sCveDelegacion = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.siCveEstatus = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    almacenDto.siCveMovimiento = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    almacenDto.siCveMunicipio = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    almacenDto.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    almacenDto.bVerificarDerecho = DBNullToNotNull.GetBool(sqlDataReader, i++);
                    almacenDto.bAdaptacion = DBNullToNotNull.GetBool(sqlDataReader, i++);
                    almacenDto.dFechaUltimaVerificacion = DBNullToNotNull.GetDateTime(sqlDataReader, i++);
                    almacenDto.iEstatusSINDO = DBNullToNotNull.GetInt(sqlDataReader, i++);
                    // The photo column sits at position 28 and is read through
                    // DBNullToNotNull.GetByte into btFoto.
                    almacenDto.btFoto = DBNullToNotNull.GetByte(sqlDataReader, i++);
                    almacenDto.bBecario = DBNullToNotNull.GetBool(sqlDataReader, i++);
                    // Counts rows so that the decision below can reject both an empty result and
                    // an ambiguous one.
                    aseguradosEncontrados++;
                }
                sqlDataReader.Close();

                // Example: one matching row gives aseguradosEncontrados = 1 and the filled DTO is
                // returned. Two rows give 2, and null is returned even though almacenDto holds the
                // second row.
                if (aseguradosEncontrados == 1)
                    aseguradoDto = almacenDto;
                else
                {
                    aseguradoDto = null;
                }
                return aseguradoDto;

            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - GET_ASEGURADO_BY_NSS : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Sends every stored field of dto, including photo, dates, flags and becario, to
        /// usp_UpdateAsegurados, which decides on the server what is changed. The method returns
        /// true whenever ExecuteNonQuery completes, whatever number of rows was affected, and has
        /// no path that returns false: a database failure arrives as an exception.
        /// </summary>
        public Boolean UPDATE_ASEGURADO(AseguradoDto dto)
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_ASEGURADO);				
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // These 30 parameter names must match the procedure's declarations. Their order in
                // the collection does not matter, because stored-procedure parameters are bound by
                // name.
                sqlCommand.Parameters.Add(NewInputParameter("@p_pFoto", SqlDbType.Image, dto.btFoto));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.SmallInt, dto.siCveEstatus));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMovimiento", SqlDbType.SmallInt, dto.siCveMovimiento));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMunicipio", SqlDbType.SmallInt, dto.siCveMunicipio));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEntidadFederativa", SqlDbType.SmallInt, dto.siCveEntidadFederativa));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iEstatusSINDO", SqlDbType.Int, dto.iEstatusSINDO));
				// Nullable values are passed to NewInputParameter as they are; how a missing value
				// becomes a database null is decided inside that base method.
				sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaBajaSINDO", SqlDbType.DateTime, dto.dFechaBajaSINDO));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaUltimaVerificacion", SqlDbType.DateTime, dto.dFechaUltimaVerificacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_lPuedeDarBaja", SqlDbType.Bit, dto.bPuedeDarBaja));
                sqlCommand.Parameters.Add(NewInputParameter("@p_lVerificarDerecho", SqlDbType.Bit, dto.bVerificarDerecho));
                sqlCommand.Parameters.Add(NewInputParameter("@p_lAdaptacion", SqlDbType.Bit, dto.bAdaptacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCalle", SqlDbType.VarChar,dto.sCalle));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar,dto.sNumeroInterior));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar,dto.sTelefono));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCodigoPostal", SqlDbType.VarChar,dto.sCodigoPostal));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURP));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cGenero", SqlDbType.VarChar, dto.sGenero));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cAdscripcion", SqlDbType.VarChar,dto.sAdscripcion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCorreoElectronico", SqlDbType.VarChar,dto.sCorreoElectronico));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveEstadoCivil", SqlDbType.VarChar,dto.sCveEstadoCivil));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveUnidadMedica", SqlDbType.VarChar, dto.sCveUnidadMedica));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveParentesco", SqlDbType.VarChar,dto.sCveParentesco));	
                sqlCommand.Parameters.Add(NewInputParameter("@p_bBecario", SqlDbType.Bit, dto.bBecario));

                string parametersToDisplay = "";				
                // The log renders each value with no content as the word null. Dates go through
                // ToShortDateString, so they follow the current culture and drop the time of day.
                // The log can therefore show less precision than what was sent.
                log = "usp_UpdateAsegurados @p_pFoto = " + (dto.btFoto == null ? "null" : dto.btFoto.ToString()) +
                    ", @p_iCveEstatus = " + (dto.siCveEstatus == null ? "null" : dto.siCveEstatus.ToString()) +
                    ", @p_iCveMovimiento = " + (dto.siCveMovimiento == null ? "null" : dto.siCveMovimiento.ToString()) +
                    ", @p_iCveMunicipio = " + (dto.siCveMunicipio == null ? "null" : dto.siCveMunicipio.ToString()) +
                    ", @p_iCveEntidadFederativa = " + (dto.siCveEntidadFederativa == null ? "null" : dto.siCveEntidadFederativa.ToString()) +
                    ", @p_iEstatusSINDO = " + (dto.iEstatusSINDO == null ? "null" : dto.iEstatusSINDO.ToString()) +
                    ", @p_dFechaBajaSINDO = " + (dto.dFechaBajaSINDO == null ? "null" : dto.dFechaBajaSINDO.Value.ToShortDateString()) +
                    ", @p_dFechaUltimaVerificacion = " + (dto.dFechaUltimaVerificacion == null ? "null" : dto.dFechaUltimaVerificacion.Value.ToShortDateString()) +
                    ", @p_lPuedeDarBaja = " + (dto.bPuedeDarBaja == null ? "null" : dto.bPuedeDarBaja.ToString()) +
                    ", @p_lVerificarDerecho = " + (dto.bVerificarDerecho == null ? "null" : dto.bVerificarDerecho.ToString()) +
                    ", @p_lAdaptacion = " + (dto.bAdaptacion == null ? "null" : dto.bAdaptacion.ToString()) +
                    ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) +
                    ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) +
                    ", @p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) +
                    ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) +
                    ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) +
                    ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) +
                    ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS)+ 
                    ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) +
                    ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) +
                    ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) +
                    ", @p_cCURP = " + (dto.sCURP == null ? "null" : dto.sCURP) +
                    ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                    ", @p_cGenero = " + (dto.sGenero == null ? "null" : dto.sGenero) +
                    ", @p_cAdscripcion = " + (dto.sAdscripcion == null ? "null" : dto.sAdscripcion) +
                    ", @p_cCorreoElectronico = " + (dto.sCorreoElectronico == null ? "null" : dto.sCorreoElectronico) +
                    ", @p_cCveEstadoCivil = " + (dto.sCveEstadoCivil == null ? "null" : dto.sCveEstadoCivil) +
                    ", @p_cCveUnidadMedica = " + (dto.sCveUnidadMedica == null ? "null" : dto.sCveUnidadMedica) +
                    ", @p_cCveParentesco = " + (dto.sCveParentesco == null ? "null" : dto.sCveParentesco) +
                    ", @p_bBecario = " + (dto.bBecario == null ? "null" : dto.bBecario.ToString());
                
                // valorRetorno becomes true only once ExecuteNonQuery returns. The count it
                // returns is kept in retorno but not consulted, so an update that matched no row
                // still reports true.
                Boolean valorRetorno = false;
				Int32 retorno = sqlCommand.ExecuteNonQuery();
				valorRetorno = true;
                return valorRetorno;

            }
            catch (SqlException sqlException)
            {
                // Same handling as the readers: log with the full parameter text built above, then
                // rethrow the original exception.
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - UPDATE_ASEGURADO : "  + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Changes only the status key for the asegurado named by dto.sNSS, through
        /// usp_UpdateAseguradoEstatus; every other DTO field is ignored. It follows the same
        /// contract as UPDATE_ASEGURADO: true on completion, an exception on a SqlException.
        /// </summary>
        public Boolean UPDATE_ASEGURADO_ESTATUS(AseguradoDto dto)
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_ASEGURADO_ESTATUS);
                sqlCommand.CommandType = CommandType.StoredProcedure;                
                // siCveEstatus goes out as SmallInt, the same SQL type the readers use when they
                // load it with GetSmallInt.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.SmallInt, dto.siCveEstatus));                
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                string parametersToDisplay = "";
                log = "usp_UpdateAsegurados @p_iCveEstatus = " + (dto.siCveEstatus == null ? "null" : dto.siCveEstatus.ToString()) +
                    ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) +
                    ", ";

                Boolean valorRetorno = false;
                Int32 retorno = sqlCommand.ExecuteNonQuery();
                valorRetorno = true;
                return valorRetorno;

            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - UPDATE_ASEGURADO_ESTATUS : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Passes only dto.sNSS. Whatever date the procedure records is chosen on the server, since
        /// no date value is sent from here.
        /// </summary>
        public Boolean UPDATE_ASEGURADO_FECHA_SINDO(AseguradoDto dto)
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_ASEGURADO_FECHA_SINDO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                // The log holds just the NSS because it is the only input this call has.
                log = "usp_UpdateAseguradosFechaSindo @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                Boolean valorRetorno = false;
                Int32 retorno = sqlCommand.ExecuteNonQuery();
                valorRetorno = true;
                return valorRetorno;

            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - UPDATE_ASEGURADO_FECHA_SINDO : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Creates a record from the same 30 parameters, under the same names, that
        /// UPDATE_ASEGURADO sends. The two lists are kept identical here, so a new column normally
        /// means editing both methods. It returns true on completion, never false.
        /// </summary>
        public Boolean INSERT_ASEGURADO(AseguradoDto dto)
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_INSERT_ASEGURADO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // The photo is sent as SqlDbType.Image, the same type UPDATE_ASEGURADO uses for
                // @p_pFoto.
                sqlCommand.Parameters.Add(NewInputParameter("@p_pFoto", SqlDbType.Image, dto.btFoto));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEstatus", SqlDbType.SmallInt, dto.siCveEstatus));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMovimiento", SqlDbType.SmallInt, dto.siCveMovimiento));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMunicipio", SqlDbType.SmallInt, dto.siCveMunicipio));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEntidadFederativa", SqlDbType.SmallInt, dto.siCveEntidadFederativa));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iEstatusSINDO", SqlDbType.Int, dto.iEstatusSINDO));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaBajaSINDO", SqlDbType.DateTime, dto.dFechaBajaSINDO));
                sqlCommand.Parameters.Add(NewInputParameter("@p_dFechaUltimaVerificacion", SqlDbType.DateTime, dto.dFechaUltimaVerificacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_lPuedeDarBaja", SqlDbType.Bit, dto.bPuedeDarBaja));
                sqlCommand.Parameters.Add(NewInputParameter("@p_lVerificarDerecho", SqlDbType.Bit, dto.bVerificarDerecho));
                sqlCommand.Parameters.Add(NewInputParameter("@p_lAdaptacion", SqlDbType.Bit, dto.bAdaptacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCodigoPostal", SqlDbType.VarChar, dto.sCodigoPostal));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURP));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cGenero", SqlDbType.VarChar, dto.sGenero));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cAdscripcion", SqlDbType.VarChar, dto.sAdscripcion));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCorreoElectronico", SqlDbType.VarChar, dto.sCorreoElectronico));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveEstadoCivil", SqlDbType.VarChar, dto.sCveEstadoCivil));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveUnidadMedica", SqlDbType.VarChar, dto.sCveUnidadMedica));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveParentesco", SqlDbType.VarChar, dto.sCveParentesco));
                sqlCommand.Parameters.Add(NewInputParameter("@p_bBecario", SqlDbType.Bit, dto.bBecario));

                // The call text mirrors the parameters above, in the same order, so that a logged
                // failure shows every value sent.
                log = "usp_CreateAsegurados @p_pFoto = " + (dto.btFoto == null ? "null" : dto.btFoto.ToString()) +
                    ", @p_iCveEstatus = " + (dto.siCveEstatus == null ? "null" : dto.siCveEstatus.ToString()) +
                    ", @p_iCveMovimiento = " + (dto.siCveMovimiento == null ? "null" : dto.siCveMovimiento.ToString()) +
                    ", @p_iCveMunicipio = " + (dto.siCveMunicipio == null ? "null" : dto.siCveMunicipio.ToString()) +
                    ", @p_iCveEntidadFederativa = " + (dto.siCveEntidadFederativa == null ? "null" : dto.siCveEntidadFederativa.ToString()) +
                    ", @p_iEstatusSINDO = " + (dto.iEstatusSINDO == null ? "null" : dto.iEstatusSINDO.ToString()) +
                    ", @p_dFechaBajaSINDO = " + (dto.dFechaBajaSINDO == null ? "null" : dto.dFechaBajaSINDO.Value.ToShortDateString()) +
                    ", @p_dFechaUltimaVerificacion = " + (dto.dFechaUltimaVerificacion == null ? "null" : dto.dFechaUltimaVerificacion.Value.ToShortDateString()) +
                    ", @p_lPuedeDarBaja = " + (dto.bPuedeDarBaja == null ? "null" : dto.bPuedeDarBaja.ToString()) +
                    ", @p_lVerificarDerecho = " + (dto.bVerificarDerecho == null ? "null" : dto.bVerificarDerecho.ToString()) +
                    ", @p_lAdaptacion = " + (dto.bAdaptacion == null ? "null" : dto.bAdaptacion.ToString()) +
                    ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) +
                    ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) +
                    ", @p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) +
                    ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) +
                    ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) +
                    ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) +
                    ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) +
                    ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) +
                    ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) +
                    ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) +
                    ", @p_cCURP = " + (dto.sCURP == null ? "null" : dto.sCURP) +
                    ", @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion) +
                    ", @p_cGenero = " + (dto.sGenero == null ? "null" : dto.sGenero) +
                    ", @p_cAdscripcion = " + (dto.sAdscripcion == null ? "null" : dto.sAdscripcion) +
                    ", @p_cCorreoElectronico = " + (dto.sCorreoElectronico == null ? "null" : dto.sCorreoElectronico) +
                    ", @p_cCveEstadoCivil = " + (dto.sCveEstadoCivil == null ? "null" : dto.sCveEstadoCivil) +
                    ", @p_cCveUnidadMedica = " + (dto.sCveUnidadMedica == null ? "null" : dto.sCveUnidadMedica) +
                    ", @p_cCveParentesco = " + (dto.sCveParentesco == null ? "null" : dto.sCveParentesco) +
                    ", @p_bBecario = " + (dto.bBecario == null ? "null" : dto.bBecario.ToString());
				
                Boolean valorRetorno = false;
				Int32 retorno = sqlCommand.ExecuteNonQuery();
				valorRetorno = true;
                return valorRetorno;

            }
            catch (SqlException sqlException)
            {
                // Log lines from this method start with Dao - INSERT rather than AseguradoDao, so
                // searching logs for the class name does not find them.
                Framework.Logger.CommonLogger.EscribeLog("Dao - INSERT : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Removes by dto.sNSS alone. The count from ExecuteNonQuery is not even captured, so
        /// deleting an NSS that does not exist still returns true.
        /// </summary>
        public Boolean DELETE_ASEGURADO(AseguradoDto dto)
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_DELETE_ASEGURADO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Only sNSS is read from the DTO; any other populated fields have no effect on
                // what is deleted.
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                log = "usp_DeleteAsegurados @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);
                Boolean valorRetorno = false;

                sqlCommand.ExecuteNonQuery();
                valorRetorno = true;
                return valorRetorno;

            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - DELETE_ASEGURADO : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        public Boolean UPDATE_NSS_ASEGURADO(AseguradoDto dto)
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_NSS_ASEGURADO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSSAnterior", SqlDbType.VarChar, dto.sNSS));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSSNueva", SqlDbType.VarChar, dto.sCURP));
                // The log uses the procedure's parameter names, so it shows old and new values
                // under their real roles, not under the DTO field names.
                log = "usp_ReadCambiaNSS @p_cNSSAnterior = " + (dto.sNSS == null ? "null" : dto.sNSS) + ", @p_cNSSNueva = " + (dto.sCURP == null ? "null" : dto.sCURP);
                Boolean valorRetorno = false;

                Int32 retorno = sqlCommand.ExecuteNonQuery();
                valorRetorno = true;
                return valorRetorno;

            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - UPDATE_NSS_ASEGURADO : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Searches by dto.sNombre and dto.sNSS, either of which may be null; how a null filter is
        /// treated is decided by usp_ReadAseguradosObtieneAsegurados. Each row becomes an
        /// AseguradoExtendedDto with one sDomicilio column in place of the separate address parts,
        /// plus the text descriptions of municipality and state next to their keys.
        /// </summary>
        public System.Collections.Generic.List<AseguradoExtendedDto> SEARCH_ASEGURADOS(AseguradoDto dto)
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ASEGURADOS);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                log = "usp_ReadAseguradosObtieneAsegurados @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) + ", @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);
                                 
                // Results are streamed row by row into the list; an empty result yields an empty
                // list, not null.
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                System.Collections.Generic.List<AseguradoExtendedDto> lista = new System.Collections.Generic.List<AseguradoExtendedDto>();

                while (sqlDataReader.Read())
                {
                    AseguradoExtendedDto aseguradoDto;
                    Int32 i = 0;
                    aseguradoDto = new AseguradoExtendedDto();
                    // Twelve columns in this order: NSS, CURP, the three name parts, phone,
                    // address, postal code, municipality key and text, state key and text.
                    aseguradoDto.sNSS = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCURP = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sTelefono = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sDomicilio = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCodigoPostal = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.siCveMunicipio = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    aseguradoDto.sDescMunicipio = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    aseguradoDto.sDescEntidadFederativa = DBNullToNotNull.GetString(sqlDataReader, i++);
                    
                    lista.Add(aseguradoDto);
                }
                sqlDataReader.Close();
                return lista;

            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - SEARCH_ASEGURADOS : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        
        /// <summary>
        /// Same output type as SEARCH_ASEGURADOS but a different procedure. It filters on NSS and
        /// on the three name parts separately, and its result has no CURP column, so sCURP is never
        /// assigned here.
        /// </summary>
        public System.Collections.Generic.List<AseguradoExtendedDto> SEARCH_ASEGURADOS_NSS(AseguradoDto dto)
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ASEGURADOS_NSS);
                sqlCommand.CommandType = CommandType.StoredProcedure;                
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoPaterno", SqlDbType.VarChar, dto.sApellidoPaterno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cApellidoMaterno", SqlDbType.VarChar, dto.sApellidoMaterno));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNombre", SqlDbType.VarChar, dto.sNombre));
                // All four filters are logged on one line, each printed as null when absent, so
                // the exact combination that failed can be seen.
                log = "usp_ReadObtieneAsegurados @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) + ", @p_cApellidoPaterno = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) + ", @p_cApellidoMaterno = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) + ", @p_cNombre = " + (dto.sNombre == null ? "null" : dto.sNombre);
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                System.Collections.Generic.List<AseguradoExtendedDto> lista = new System.Collections.Generic.List<AseguradoExtendedDto>();
                while (sqlDataReader.Read())
                {
                    AseguradoExtendedDto aseguradoDto;
                    Int32 i = 0;
                    aseguradoDto = new AseguradoExtendedDto();
                    // Eleven columns. Compared with SEARCH_ASEGURADOS, position 1 here is the
                    // paternal surname and not the CURP, so the two loops cannot share one
                    // mapping.
                    aseguradoDto.sNSS = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sTelefono = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sDomicilio = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCodigoPostal = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.siCveMunicipio = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    aseguradoDto.sDescMunicipio = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    aseguradoDto.sDescEntidadFederativa = DBNullToNotNull.GetString(sqlDataReader, i++);
                    lista.Add(aseguradoDto);
                }
                sqlDataReader.Close();
                return lista;

            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - SEARCH_ASEGURADOS_NSS : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Runs usp_ReadDatosReporteMadresDRARONO with no parameters and maps its seven columns
        /// into Dto.ControlPoblacion.AseguradoExtendedDto. That is a type distinct from the
        /// AseguradoExtendedDto in BELDETOR.Dto returned by the search methods above.
        /// </summary>
        public System.Collections.Generic.List<Dto.ControlPoblacion.AseguradoExtendedDto> SEARCH_ASEGURADOS_REPORTE_MADRE_DRARONO()
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ASEGURADOS_REPORTE_MADRE_DRARONO);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                
                // With no parameters, the log text is just the procedure name taken from the
                // constant.
                log = SP_SEARCH_ASEGURADOS_REPORTE_MADRE_DRARONO;

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                System.Collections.Generic.List<Dto.ControlPoblacion.AseguradoExtendedDto> lista = new System.Collections.Generic.List<Dto.ControlPoblacion.AseguradoExtendedDto>();
                while (sqlDataReader.Read())
                {
                    Dto.ControlPoblacion.AseguradoExtendedDto aseguradoDto;
                    Int32 i = 0;
                    aseguradoDto = new Dto.ControlPoblacion.AseguradoExtendedDto();
                    // Name parts come first here, then adscription, NSS, the employer registration
                    // and sMatricula; the NSS sits at position 4, not 0.
                    aseguradoDto.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sAdscripcion = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sNSS = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sRegistroPatronal = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sMatricula = DBNullToNotNull.GetString(sqlDataReader, i++);
                    
                    lista.Add(aseguradoDto);
                }
                sqlDataReader.Close();
                return lista;

            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - SEARCH_ASEGURADOS_REPORTE_MADRE_DRARONO : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Runs usp_ReadRecogenNinoAse with no parameters. Each row gives five string columns:
        /// sCURP1, sCURP2, sNombrePA, sCURPNino and sNombreNino, in that order.
        /// </summary>
        public System.Collections.Generic.List<Dto.ControlPoblacion.AseguradoExtendedDto> SEARCH_REPORTE_NINO_ASEGURADOS_ASE()
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_REPORTE_NINO_ASEGURADOS_ASE);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                log = SP_SEARCH_REPORTE_NINO_ASEGURADOS_ASE;

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                System.Collections.Generic.List<Dto.ControlPoblacion.AseguradoExtendedDto> lista = new System.Collections.Generic.List<Dto.ControlPoblacion.AseguradoExtendedDto>();
                while (sqlDataReader.Read())
                {
                    Dto.ControlPoblacion.AseguradoExtendedDto aseguradoDto;
                    Int32 i = 0;
                    aseguradoDto = new Dto.ControlPoblacion.AseguradoExtendedDto();
                    // Every column here is read with GetString, so the row carries no keys or
                    // dates.
                    aseguradoDto.sCURP1 = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCURP2 = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sNombrePA = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCURPNino = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sNombreNino = DBNullToNotNull.GetString(sqlDataReader, i++);

                    lista.Add(aseguradoDto);
                }
                sqlDataReader.Close();
                return lista;

            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - SEARCH_REPORTE_NINO_ASEGURADOS_ASE : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Same shape as SEARCH_REPORTE_NINO_ASEGURADOS_ASE; only the procedure differs. Both
        /// procedures must return the same five columns in the same order for this shared mapping
        /// to hold.
        /// </summary>
        public System.Collections.Generic.List<Dto.ControlPoblacion.AseguradoExtendedDto> SEARCH_REPORTE_NINO_ASEGURADOS_AUT()
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_REPORTE_NINO_ASEGURADOS_AUT);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                log = SP_SEARCH_REPORTE_NINO_ASEGURADOS_AUT;

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                System.Collections.Generic.List<Dto.ControlPoblacion.AseguradoExtendedDto> lista = new System.Collections.Generic.List<Dto.ControlPoblacion.AseguradoExtendedDto>();
                while (sqlDataReader.Read())
                {
                    Dto.ControlPoblacion.AseguradoExtendedDto aseguradoDto;
                    Int32 i = 0;
                    aseguradoDto = new Dto.ControlPoblacion.AseguradoExtendedDto();
                    aseguradoDto.sCURP1 = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCURP2 = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sNombrePA = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCURPNino = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sNombreNino = DBNullToNotNull.GetString(sqlDataReader, i++);

                    lista.Add(aseguradoDto);
                }
                sqlDataReader.Close();
                return lista;

            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - SEARCH_REPORTE_NINO_ASEGURADOS_AUT : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Runs usp_ReadAseguradoFechabaja with no input and returns seven columns per row: NSS,
        /// CURP, name, SINDO leave date, sUltimoDiaServicio, iDiasRestantes and the last
        /// verification date.
        /// </summary>
        public System.Collections.Generic.List<Dto.ControlPoblacion.AseguradoExtendedDto> SEARCH_ALARMA_BAJA_SINDO()
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ALARMA_BAJA_SINDO);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                log = SP_SEARCH_ALARMA_BAJA_SINDO;

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                System.Collections.Generic.List<Dto.ControlPoblacion.AseguradoExtendedDto> lista = new System.Collections.Generic.List<Dto.ControlPoblacion.AseguradoExtendedDto>();
                while (sqlDataReader.Read())
                {
                    Dto.ControlPoblacion.AseguradoExtendedDto aseguradoDto;
                    Int32 i = 0;
                    aseguradoDto = new Dto.ControlPoblacion.AseguradoExtendedDto();
                    aseguradoDto.sNSS = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCURP = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, i++);
                    // Column 3 arrives as a date while column 4, sUltimoDiaServicio, is read as a
                    // string, so any formatting of that field is done by the procedure.
                    aseguradoDto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(sqlDataReader, i++);
                    aseguradoDto.sUltimoDiaServicio = DBNullToNotNull.GetString(sqlDataReader, i++);
                    // iDiasRestantes is read as an int exactly as the procedure delivers it; no
                    // arithmetic on dates happens in this method.
                    aseguradoDto.iDiasRestantes = DBNullToNotNull.GetInt(sqlDataReader, i++);
                    aseguradoDto.dFechaUltimaVerificacion = DBNullToNotNull.GetDateTime(sqlDataReader, i++);

                    lista.Add(aseguradoDto);
                }
                sqlDataReader.Close();
                return lista;
            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - SEARCH_ALARMA_BAJA_SINDO : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Runs usp_ReadAlarmaVigencia with no input and fills plain AseguradoDto objects with four
        /// columns only. All other fields of each DTO stay unassigned.
        /// </summary>
        public System.Collections.Generic.List<AseguradoDto> SEARCH_ALARMA_VIGENCIAS()
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ALARMA_VIGENCIAS);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                log = SP_SEARCH_ALARMA_VIGENCIAS;

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                System.Collections.Generic.List<AseguradoDto> lista = new System.Collections.Generic.List<AseguradoDto>();
                while (sqlDataReader.Read())
                {
                    AseguradoDto aseguradoDto;
                    Int32 i = 0;
                    aseguradoDto = new AseguradoDto();
                    // The verification date is column 0 here, ahead of NSS, CURP and name, unlike
                    // any other mapping in the class.
                    aseguradoDto.dFechaUltimaVerificacion = DBNullToNotNull.GetDateTime(sqlDataReader, i++);
                    aseguradoDto.sNSS = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCURP = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, i++);

                    lista.Add(aseguradoDto);
                }
                sqlDataReader.Close();
                return lista;
            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - SEARCH_ALARMA_VIGENCIAS : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Checks one NSS against a month. dto.iMes is turned into text with ToString and sent as
        /// VarChar, so a month of 3 travels as "3" with no leading zero. Every row returned becomes
        /// its own DTO; unlike GET_ASEGURADO_BY_NSS, several rows are all kept.
        /// </summary>
        public System.Collections.Generic.List<AseguradoExtendedDto> SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA(VigenciaDto dto)
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_VERIFICAR_VIGENCIA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMesIngreso", SqlDbType.VarChar, dto.iMes.ToString()));

                // The month is logged with the same ToString conversion used for the parameter, so
                // the log shows the text actually sent when a month is present.
                log = "usp_ReadAseguradosVerificarVigencia @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) + ", @p_cMesIngreso = " + (dto.iMes == null ? "null" : dto.iMes.ToString());

                Int32 aseguradosEncontrados = 0;
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                AseguradoExtendedDto ExtendedDto;
                System.Collections.Generic.List<AseguradoExtendedDto> lista = new System.Collections.Generic.List<AseguradoExtendedDto>();
                while (sqlDataReader.Read())
                {
                    Int32 i = 0;
                    ExtendedDto = new AseguradoExtendedDto();
                    // Twelve columns: status, sMesIngreso, NSS, name, sNombreNino, sCveTurnoNino,
                    // sCurpNino, CURP, sCveNumeroSalaNino, SINDO leave date, becario flag and
                    // sMatricula.
                    ExtendedDto.siCveEstatus = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    ExtendedDto.sMesIngreso = DBNullToNotNull.GetString(sqlDataReader, i++);
                    ExtendedDto.sNSS = DBNullToNotNull.GetString(sqlDataReader, i++);
                    ExtendedDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, i++);
                    ExtendedDto.sNombreNino = DBNullToNotNull.GetString(sqlDataReader, i++);
                    ExtendedDto.sCveTurnoNino = DBNullToNotNull.GetString(sqlDataReader, i++);
                    ExtendedDto.sCurpNino = DBNullToNotNull.GetString(sqlDataReader, i++);
                    ExtendedDto.sCURP = DBNullToNotNull.GetString(sqlDataReader, i++);
                    ExtendedDto.sCveNumeroSalaNino = DBNullToNotNull.GetString(sqlDataReader, i++);
                    ExtendedDto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(sqlDataReader, i++);
                    ExtendedDto.bBecario = DBNullToNotNull.GetBool(sqlDataReader, i++);
                    ExtendedDto.sMatricula = DBNullToNotNull.GetString(sqlDataReader, i++);
                    lista.Add(ExtendedDto);
                    aseguradosEncontrados++;
                }
                sqlDataReader.Close();

                return lista;
            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Uses the same twelve-column mapping as SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA but calls
        /// usp_ReadVigencias with seven filters: option, delegation, unit, room, month as text,
        /// period and NSS. This method has no try/catch and builds no call text, so a SqlException
        /// reaches the caller without a log line.
        /// </summary>
        public System.Collections.Generic.List<AseguradoExtendedDto> SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA_SALA(VigenciaDto dto)
        {
            SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA_SALA);

            sqlCommand.CommandType = CommandType.StoredProcedure;
            // iOpcion and iPeriodo go out as Int, while the month is converted to text, matching
            // the VarChar type given to @p_cMesReporte.
            sqlCommand.Parameters.Add(NewInputParameter("@p_iOpcion", SqlDbType.Int, dto.iOpcion));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroUnidad", SqlDbType.VarChar, dto.sCveNumUnidad));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cCveNumeroSala", SqlDbType.VarChar, dto.sSala));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cMesReporte", SqlDbType.VarChar, dto.iMes.ToString()));
            sqlCommand.Parameters.Add(NewInputParameter("@p_iPeriodo", SqlDbType.Int, dto.iPeriodo));
            sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

            int aseguradosEncontrados = 0;
            SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
            AseguradoExtendedDto ExtendedDto;
            System.Collections.Generic.List<AseguradoExtendedDto> lista = new System.Collections.Generic.List<AseguradoExtendedDto>();
            while (sqlDataReader.Read())
            {
                int i = 0;
                ExtendedDto = new AseguradoExtendedDto();
                // This column order is a copy of the one in SEARCH_ASEGURADOS_VERIFICAR_VIGENCIA;
                // if usp_ReadVigencias changes its result, this copy has to change with it.
                ExtendedDto.siCveEstatus = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                ExtendedDto.sMesIngreso = DBNullToNotNull.GetString(sqlDataReader, i++);
                ExtendedDto.sNSS = DBNullToNotNull.GetString(sqlDataReader, i++);
                ExtendedDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, i++);
                ExtendedDto.sNombreNino = DBNullToNotNull.GetString(sqlDataReader, i++);
                ExtendedDto.sCveTurnoNino = DBNullToNotNull.GetString(sqlDataReader, i++);
                ExtendedDto.sCurpNino = DBNullToNotNull.GetString(sqlDataReader, i++);
                ExtendedDto.sCURP = DBNullToNotNull.GetString(sqlDataReader, i++);
                ExtendedDto.sCveNumeroSalaNino = DBNullToNotNull.GetString(sqlDataReader, i++);
                ExtendedDto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(sqlDataReader, i++);
                ExtendedDto.bBecario = DBNullToNotNull.GetBool(sqlDataReader, i++);
                ExtendedDto.sMatricula = DBNullToNotNull.GetString(sqlDataReader, i++);
                lista.Add(ExtendedDto);
                aseguradosEncontrados++;
            }
            // Nothing guards this close, so on an exception during reading the reader is left to
            // the caller's handling of the connection.
            sqlDataReader.Close();

            return lista;
        }

        /// <summary>
        /// Finds one asegurado by dto.sCURP. Like GET_ASEGURADO_BY_NSS, it returns a DTO only when
        /// exactly one row comes back, and null when there are none or several. The returned DTO
        /// carries only CURP, name, NSS and photo.
        /// </summary>
        public AseguradoDto GET_ASEGURADO_BY_CURP_HUELLA(AseguradoDto dto)
        {
            String log = "";
            try
            {
                AseguradoDto aseguradoDto = null;
                SqlCommand sqlCommand = GetNewCommand(SP_GET_ASEGURADO_BY_CURP_HUELLA);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCURP", SqlDbType.VarChar, dto.sCURP));

                Int32 aseguradosEncontrados = 0;
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                // One almacenDto is reused across rows, so with two rows it ends up holding the
                // second, but the count check below returns null in that case.
                AseguradoDto almacenDto = new AseguradoDto();
                while (sqlDataReader.Read())
                {
                    Int32 i = 0;
                    // Four columns, starting with the CURP that was searched for, then name, NSS
                    // and the photo read through GetByte.
                    almacenDto.sCURP = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.sNSS = DBNullToNotNull.GetString(sqlDataReader, i++);
                    almacenDto.btFoto = DBNullToNotNull.GetByte(sqlDataReader, i++);
                    aseguradosEncontrados++;
                }
                sqlDataReader.Close();

                if (aseguradosEncontrados == 1)
                    aseguradoDto = almacenDto;
                else
                {
                    aseguradoDto = null;
                }

                return aseguradoDto;
            }
            catch (SqlException sqlException)
            {
                // No call text is assigned in this method, so its log line carries only the method
                // name and the server message.
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - GET_ASEGURADO_BY_CURP_HUELLA : " + log + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        /// <summary>
        /// Reads the rows of usp_ReadSyncAsegurados into AseguradoDto objects. There are 26
        /// columns, the paternal surname first as in GET_ASEGURADO_BY_NSS, but the tail ends in
        /// bEnviar and bBecario instead of the verification, SINDO status and photo fields.
        /// </summary>
        public System.Collections.Generic.List<AseguradoDto> SEARCH_ASEGURADOS_SYNC()
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_ASEGURADOS_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                log = SP_SEARCH_ASEGURADOS_SYNC;

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                System.Collections.Generic.List<AseguradoDto> lista = new System.Collections.Generic.List<AseguradoDto>();

                while (sqlDataReader.Read())
                {
                    AseguradoDto aseguradoDto;
                    Int32 i = 0;
                    aseguradoDto = new AseguradoDto();
                    aseguradoDto.sApellidoPaterno = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sNSS = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sApellidoMaterno = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sNombre = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCalle = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sNumeroExterior = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sNumeroInterior = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sColonia = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCodigoPostal = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCURP = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sTelefono = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sGenero = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.dFechaBajaSINDO = DBNullToNotNull.GetDateTime(sqlDataReader, i++);
                    aseguradoDto.bPuedeDarBaja = DBNullToNotNull.GetBool(sqlDataReader, i++);
                    aseguradoDto.sAdscripcion = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCorreoElectronico = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCveEstadoCivil = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCveUnidadMedica = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.sCveParentesco = DBNullToNotNull.GetString(sqlDataReader, i++); 
                    aseguradoDto.sCveDelegacion = DBNullToNotNull.GetString(sqlDataReader, i++);
                    aseguradoDto.siCveEstatus = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    aseguradoDto.siCveMovimiento = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    aseguradoDto.siCveMunicipio = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    aseguradoDto.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(sqlDataReader, i++);
                    // bEnviar is filled only by this mapping; no other reader in the class sets
                    // it.
                    aseguradoDto.bEnviar = DBNullToNotNull.GetBool(sqlDataReader, i++);
                    aseguradoDto.bBecario = DBNullToNotNull.GetBool(sqlDataReader, i++);
                    lista.Add(aseguradoDto);

                }
                sqlDataReader.Close();
                return lista;

            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - SEARCH_ASEGURADOS_SYNC : " + log + " | Error: " + sqlException.Message);
                // Instead of rethrowing, this method throws a new Exception with the same text as
                // the log line. The SqlException is not attached as an inner exception, so a
                // caller catching SqlException will not catch this, and only its message travels
                // on.
                throw new Exception("AseguradoDao - SEARCH_ASEGURADOS_SYNC : " + log + " | Error: " + sqlException.Message);
            }
        }

        /// <summary>
        /// Sends only dto.sNSS to usp_UpdateSyncAsegurados and reports true once ExecuteNonQuery
        /// returns, without checking how many rows changed.
        /// </summary>
        public Boolean UPDATE_ASEGURADO_SYNC(AseguradoDto dto)
        {
            String log = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_ASEGURADO_SYNC);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // This parameter is named @pNSS, without the p_c prefix used by the other
                // procedures; the name must match the procedure's declaration exactly.
                sqlCommand.Parameters.Add(NewInputParameter("@pNSS", SqlDbType.VarChar, dto.sNSS));
                log = "usp_UpdateSyncAsegurados @pNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                Boolean valorRetorno = false;
                Int32 retorno = sqlCommand.ExecuteNonQuery();

                valorRetorno = true;
                return valorRetorno;

            }
            catch (SqlException sqlException)
            {
                Framework.Logger.CommonLogger.EscribeLog("AseguradoDao - UPDATE_ASEGURADO_SYNC : " + log + " | Error: " + sqlException.Message);
                // Wraps the failure in a plain Exception carrying the log text, the same way
                // SEARCH_ASEGURADOS_SYNC does, so both sync calls fail with one exception type.
                throw new Exception("AseguradoDao - UPDATE_ASEGURADO_SYNC : " + log + " | Error: " + sqlException.Message);
            }
        }

        #endregion

    }
}
