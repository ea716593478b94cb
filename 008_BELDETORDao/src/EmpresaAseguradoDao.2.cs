/*
 * Reads and writes the company and workplace data of an insured person, keyed by the NSS value,
 * through SQL Server stored procedures run on the connection and transaction handed to the
 * constructor. Each method gets a command from GetNewCommand, adds input parameters by name and
 * builds a readable copy of the call in a local string. That string is written to CommonLogger
 * only when a SqlException occurs, and the error is then rethrown. Reads map result columns by
 * position into EmpresaAseguradoDto, so each procedure's column order must match the reader code.
 * SEARCH_EMPRESAASEGURADO_SYNC lists records together with a bEnviar flag, and
 * UPDATE_EMPRESAASEGURADO_SYNC sends a single NSS to its own procedure.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;
using System;
using System.Data;
using System.Data.SqlClient;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Holds no state of its own beyond what AbstractDao keeps, so every method depends on the
    /// connection and transaction given at construction still being usable.
    /// </summary>
    public class EmpresaAseguradoDao : AbstractDao
    {
        /// <summary>
        /// The connection and transaction pass straight to AbstractDao, and every command in this
        /// class comes from the base class's GetNewCommand.
        /// </summary>
        public EmpresaAseguradoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Each procedure name serves twice: as the command text and as the first word of the call
        /// string that is logged on failure.
        /// </summary>
        private const string SP_GET_EPRESA_ASEGURADO_BY_NSS = "usp_ReadEmpresaAseguradoNss";
        private const string SP_INSERT_EMPRESA_ASEGURADO = "usp_CreateEmpresaAsegurado";
        private const string SP_UPDATE_EMPRESA_ASEGURADO = "usp_UpdateEmpresaAsegurado";
        private const string SP_DELETE_EMPRESA_ASEGURADO = "usp_DeleteEmpresaAsegurado";
        private const string SP_GET_NSS_BY_MATRICULA = "usp_ReadEmpresaAseguradoByMatricula";
        private const string SP_SEARCH_EMPRESAASEGURADO_SYNC = "usp_ReadSyncEmpresaAsegurado";
        private const string SP_UPDATE_EMPRESAASEGURADO_SYNC = "usp_UpdateSyncEmpresaAsegurado";
        private const string SP_GET_NSS_BY_MATRICULA_CAMBIO_TIPO_TUTOR = "usp_ReadEmpresaAseguradoCambioTipoTutor";

        /// <summary>
        /// Reads only dto.sNSS from the argument. Returns a filled EmpresaAseguradoDto only when
        /// the procedure yields exactly one row, and returns null for zero rows or for two or more.
        /// </summary>
        public EmpresaAseguradoDto GET_EMPRESA_ASEGURADO_BY_NSS(EmpresaAseguradoDto dto)
        {
            // Starts empty, so a failure before the call text is built logs an empty query part.
            string vsQuery = "";
            try
            {
                EmpresaAseguradoDto dtoRet;
                SqlCommand SelectAseguradoCmd = GetNewCommand(SP_GET_EPRESA_ASEGURADO_BY_NSS);
                SelectAseguradoCmd.CommandType = CommandType.StoredProcedure;

                SelectAseguradoCmd.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                // The log text shows a null NSS as the word null and puts values in without
                // quotes. It is used only in the error log and never sent to the server.
                vsQuery = SP_GET_EPRESA_ASEGURADO_BY_NSS + " @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                int viNumRows = 0;
                SqlDataReader SelectAseguradoReader = SelectAseguradoCmd.ExecuteReader();
                // A single dto is reused for every row. With several rows it ends up holding the
                // last one, but the row count check below throws it away anyway.
                EmpresaAseguradoDto tempDto = new EmpresaAseguradoDto();
                while (SelectAseguradoReader.Read())
                {
                    // The ordinal restarts at 0 for each row. The 18 reads below consume columns 0
                    // to 17 in this fixed order, so adding or reordering columns in the procedure
                    // shifts every field after that point.
                    int i = 0;

                    tempDto.sNSS = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    tempDto.sRegistroPatronal = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    tempDto.sPuesto = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    tempDto.sRazonSocial = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    tempDto.sCalle = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    tempDto.sNumeroExterior = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    tempDto.sNumeroInterior = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    tempDto.sColonia = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    tempDto.sCodigoPostal = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    tempDto.sHorarioTrabajoInicio = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    tempDto.sHorarioTrabajoFin = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    tempDto.sTelefono = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    tempDto.sExts = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    tempDto.sMatricula = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    tempDto.sCveModalidad = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    // The municipality and federal entity keys sit at ordinals 15 and 16 and are
                    // read as smallint, unlike the surrounding string columns.
                    tempDto.siCveMunicipio = DBNullToNotNull.GetSmallInt(SelectAseguradoReader, i++);
                    tempDto.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(SelectAseguradoReader, i++);
                    tempDto.sHorarioObservaciones = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                    viNumRows++;
                }
                // The reader is closed before returning. On a connection without MARS, no other
                // command can run while a reader is still open.
                SelectAseguradoReader.Close();

                // For example, one matching row returns the dto, while zero rows or a duplicated
                // NSS giving two rows both return null. Callers cannot tell "not found" from
                // "ambiguous".
                if (viNumRows == 1)
                    dtoRet = tempDto;
                else
                {
                    dtoRet = null;
                }
                return dtoRet;
            }
            catch (System.Data.SqlClient.SqlException oException)
            {
                // Only SqlException is caught here. Other exception types propagate without being
                // logged.
                CommonLogger.EscribeLog("EmpresaAseguradoDao - GET_EMPRESA_ASEGURADO_BY_NSS : " + vsQuery + " | Error: " + oException.Message);
                throw oException;
            }
        }

        /// <summary>
        /// Reads only dto.sMatricula. Always returns a new AseguradoDto, never null. When no row
        /// comes back, sNSS stays as AseguradoDto's constructor leaves it, and with several rows
        /// the first column of the last row wins.
        /// </summary>
        public AseguradoDto GET_NSS_BY_MATRICULA(EmpresaAseguradoDto dto)
        {
            string vsQuery = "";
            try
            {
                AseguradoDto dtoRet = new AseguradoDto();
                SqlCommand SelectAseguradoCmd = GetNewCommand(SP_GET_NSS_BY_MATRICULA);
                SelectAseguradoCmd.CommandType = CommandType.StoredProcedure;

                SelectAseguradoCmd.Parameters.Add(NewInputParameter("@p_cMatricula", SqlDbType.VarChar, dto.sMatricula));

                vsQuery = SP_GET_NSS_BY_MATRICULA + " @p_cMatricula = " + (dto.sMatricula == null ? "null" : dto.sMatricula);

                SqlDataReader SelectAseguradoReader = SelectAseguradoCmd.ExecuteReader();
                while (SelectAseguradoReader.Read())
                {
                    int i = 0;

                    // Only column 0 is read, and any further columns returned by the procedure are
                    // ignored.
                    dtoRet.sNSS = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                }
                SelectAseguradoReader.Close();
                return dtoRet;
            }
            catch (System.Data.SqlClient.SqlException oException)
            {
                CommonLogger.EscribeLog("EmpresaAseguradoDao - GET_NSS_BY_MATRICULA : " + vsQuery + " | Error: " + oException.Message);
                throw oException;
            }
        }

        /// <summary>
        /// Works like GET_NSS_BY_MATRICULA but calls a different procedure and takes the matricula
        /// as a plain string. It also returns a non-null AseguradoDto whose sNSS comes from the
        /// last row read, if any.
        /// </summary>
        public AseguradoDto GET_NSS_BY_MATRICULA_CAMBIO_TIPO_TUTOR(string sMatricula)
        {
            string vsQuery = "";
            try
            {
                AseguradoDto dtoRet = new AseguradoDto();
                SqlCommand SelectAseguradoCmd = GetNewCommand(SP_GET_NSS_BY_MATRICULA_CAMBIO_TIPO_TUTOR);
                SelectAseguradoCmd.CommandType = CommandType.StoredProcedure;

                SelectAseguradoCmd.Parameters.Add(NewInputParameter("@p_cMatricula", SqlDbType.VarChar, sMatricula));

                vsQuery = SP_GET_NSS_BY_MATRICULA_CAMBIO_TIPO_TUTOR + " @p_cMatricula = " + (sMatricula == null ? "null" : sMatricula);

                SqlDataReader SelectAseguradoReader = SelectAseguradoCmd.ExecuteReader();
                while (SelectAseguradoReader.Read())
                {
                    int i = 0;

                    dtoRet.sNSS = DBNullToNotNull.GetString(SelectAseguradoReader, i++);
                }
                SelectAseguradoReader.Close();
                return dtoRet;
            }
            catch (System.Data.SqlClient.SqlException oException)
            {
                CommonLogger.EscribeLog("EmpresaAseguradoDao - GET_NSS_BY_MATRICULA_CAMBIO_TIPO_TUTOR : " + vsQuery + " | Error: " + oException.Message);
                throw oException;
            }
        }

        /// <summary>
        /// Sends all 18 EmpresaAseguradoDto fields to the insert procedure. The result is true as
        /// soon as ExecuteNonQuery returns, whatever the affected-row count. A failure surfaces as
        /// an exception, so this method never returns false.
        /// </summary>
        public bool INSERT_EMPRESA_ASEGURADO(EmpresaAseguradoDto dto)
        {
            string vsQuery = "";
            try
            {
                SqlCommand maintenanceCmd = GetNewCommand(SP_INSERT_EMPRESA_ASEGURADO);
                maintenanceCmd.CommandType = CommandType.StoredProcedure;

                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cRegistroPatronal", SqlDbType.VarChar, dto.sRegistroPatronal));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cPuesto", SqlDbType.VarChar, dto.sPuesto));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cRazonSocial", SqlDbType.VarChar, dto.sRazonSocial));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cCodigoPostal", SqlDbType.VarChar, dto.sCodigoPostal));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cHorarioTrabajoInicio", SqlDbType.VarChar, dto.sHorarioTrabajoInicio));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cHorarioTrabajoFin", SqlDbType.VarChar, dto.sHorarioTrabajoFin));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cExts", SqlDbType.VarChar, dto.sExts));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cMatricula", SqlDbType.VarChar, dto.sMatricula));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cCveModalidad", SqlDbType.VarChar, dto.sCveModalidad));
                // Both key values go out as SmallInt, matching the smallint reads in the two
                // select methods.
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_iCveMunicipio", SqlDbType.SmallInt, dto.siCveMunicipio));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_iCveEntidadFederativa", SqlDbType.SmallInt, dto.siCveEntidadFederativa));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cHorarioObservaciones", SqlDbType.VarChar, dto.sHorarioObservaciones));

                // Mirrors the parameter order above for the log. Here sMatricula is appended as
                // is, so a null shows as nothing after the equals sign instead of the word null.
                vsQuery = SP_INSERT_EMPRESA_ASEGURADO +
                    " @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) +
                    ", @p_cRegistroPatronal = " + (dto.sRegistroPatronal == null ? "null" : dto.sRegistroPatronal) +
                    ", @p_cPuesto = " + (dto.sPuesto == null ? "null" : dto.sPuesto) +
                    ", @p_cRazonSocial = " + (dto.sRazonSocial == null ? "null" : dto.sRazonSocial) +
                    ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) +
                    ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) +
                    ", @p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) +
                    ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) +
                    ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) +
                    ", @p_cHorarioTrabajoInicio = " + (dto.sHorarioTrabajoInicio == null ? "null" : dto.sHorarioTrabajoInicio) +
                    ", @p_cHorarioTrabajoFin = " + (dto.sHorarioTrabajoFin == null ? "null" : dto.sHorarioTrabajoFin) +
                    ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) +
                    ", @p_cExts = " + (dto.sExts == null ? "null" : dto.sExts) +
                    ", @p_cMatricula = " + dto.sMatricula +
                    ", @p_cCveModalidad = " + (dto.sCveModalidad == null ? "null" : dto.sCveModalidad) +
                    ", @p_iCveMunicipio = " + (dto.siCveMunicipio == null ? "null" : dto.siCveMunicipio.ToString()) +
                    ", @p_iCveEntidadFederativa = " + (dto.siCveEntidadFederativa == null ? "null" : dto.siCveEntidadFederativa.ToString()) +
                    ", @p_cHorarioObservaciones = " + (dto.sHorarioObservaciones == null ? "null" : dto.sHorarioObservaciones);

                bool isSuccess = false;
                maintenanceCmd.ExecuteNonQuery();
                isSuccess = true;

                return isSuccess;
            }
            catch (System.Data.SqlClient.SqlException oException)
            {
                CommonLogger.EscribeLog("EmpresaAseguradoDao - INSERT_EMPRESA_ASEGURADO : " + vsQuery + " | Error: " + oException.Message);
                throw oException;
            }
        }

        /// <summary>
        /// Sends the same 18 fields as the insert but in a different order. Parameters of a stored
        /// procedure command are bound by name in SqlClient, so the order in which they are added
        /// does not matter.
        /// </summary>
        public bool UPDATE_EMPRESA_ASEGURADO(EmpresaAseguradoDto dto)
        {
            string vsQuery = "";
            try
            {
                SqlCommand maintenanceCmd = GetNewCommand(SP_UPDATE_EMPRESA_ASEGURADO);
                maintenanceCmd.CommandType = CommandType.StoredProcedure;

                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_iCveMunicipio", SqlDbType.SmallInt, dto.siCveMunicipio));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_iCveEntidadFederativa", SqlDbType.SmallInt, dto.siCveEntidadFederativa));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cRazonSocial", SqlDbType.VarChar, dto.sRazonSocial));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cCalle", SqlDbType.VarChar, dto.sCalle));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cNumeroExterior", SqlDbType.VarChar, dto.sNumeroExterior));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cNumeroInterior", SqlDbType.VarChar, dto.sNumeroInterior));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cColonia", SqlDbType.VarChar, dto.sColonia));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cHorarioObservaciones", SqlDbType.VarChar, dto.sHorarioObservaciones));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cRegistroPatronal", SqlDbType.VarChar, dto.sRegistroPatronal));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cPuesto", SqlDbType.VarChar, dto.sPuesto));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cCodigoPostal", SqlDbType.VarChar, dto.sCodigoPostal));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cHorarioTrabajoInicio", SqlDbType.VarChar, dto.sHorarioTrabajoInicio));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cHorarioTrabajoFin", SqlDbType.VarChar, dto.sHorarioTrabajoFin));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cExts", SqlDbType.VarChar, dto.sExts));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cMatricula", SqlDbType.VarChar, dto.sMatricula));
                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cCveModalidad", SqlDbType.VarChar, dto.sCveModalidad));

                vsQuery = SP_UPDATE_EMPRESA_ASEGURADO +
                    " @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) +
                    ", @p_iCveMunicipio = " + (dto.siCveMunicipio == null ? "null" : dto.siCveMunicipio.ToString()) +
                    ", @p_iCveEntidadFederativa = " + (dto.siCveEntidadFederativa == null ? "null" : dto.siCveEntidadFederativa.ToString()) +
                    ", @p_cRazonSocial = " + (dto.sRazonSocial == null ? "null" : dto.sRazonSocial) +
                    ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) +
                    ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) +
                    ", @p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) +
                    ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) +
                    ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) +
                    ", @p_cHorarioObservaciones = " + (dto.sHorarioObservaciones == null ? "null" : dto.sHorarioObservaciones) +
                    ", @p_cRegistroPatronal = " + (dto.sRegistroPatronal == null ? "null" : dto.sRegistroPatronal) +
                    ", @p_cPuesto = " + (dto.sPuesto == null ? "null" : dto.sPuesto) +
                    ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) +
                    ", @p_cHorarioTrabajoInicio = " + (dto.sHorarioTrabajoInicio == null ? "null" : dto.sHorarioTrabajoInicio) +
                    ", @p_cHorarioTrabajoFin = " + (dto.sHorarioTrabajoFin == null ? "null" : dto.sHorarioTrabajoFin) +
                    ", @p_cExts = " + (dto.sExts == null ? "null" : dto.sExts) +
                    ", @p_cMatricula = " + (dto.sMatricula == null ? "null" : dto.sMatricula) +
                    ", @p_cCveModalidad = " + (dto.sCveModalidad == null ? "null" : dto.sCveModalidad);

                bool isSuccess = false;
                // iReg receives the affected-row count, but the result does not depend on it. An
                // update that matches no NSS still returns true.
                int iReg = maintenanceCmd.ExecuteNonQuery();
                isSuccess = true;

                return isSuccess;
            }
            catch (System.Data.SqlClient.SqlException oException)
            {
                CommonLogger.EscribeLog("EmpresaAseguradoDao - UPDATE_EMPRESA_ASEGURADO : " + vsQuery + " | Error: " + oException.Message);
                throw oException;
            }
        }

        /// <summary>
        /// Deletes by dto.sNSS only and returns true after execution, including when no row
        /// matched.
        /// </summary>
        public bool DELETE_EMPRESA_ASEGURADO(EmpresaAseguradoDto dto)
        {
            string vsQuery = "";
            try
            {
                SqlCommand maintenanceCmd = GetNewCommand(SP_DELETE_EMPRESA_ASEGURADO);
                maintenanceCmd.CommandType = CommandType.StoredProcedure;

                maintenanceCmd.Parameters.Add(NewInputParameter("@p_cNSS", SqlDbType.VarChar, dto.sNSS));

                vsQuery = SP_DELETE_EMPRESA_ASEGURADO + " @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                bool isSuccess = false;
                maintenanceCmd.ExecuteNonQuery();
                isSuccess = true;

                return isSuccess;
            }
            catch (System.Data.SqlClient.SqlException oException)
            {
                CommonLogger.EscribeLog("EmpresaAseguradoDao - DELETE_EMPRESA_ASEGURADO : " + vsQuery + " | Error: " + oException.Message);
                throw oException;
            }
        }

        /// <summary>
        /// Takes no parameters and builds a fresh dto for every row, unlike the single-record read.
        /// An empty result gives an empty list, never null. The reader is closed in the finally
        /// block on every path.
        /// </summary>
        public System.Collections.Generic.List<EmpresaAseguradoDto> SEARCH_EMPRESAASEGURADO_SYNC()
        {
            // Holds only the procedure name, because the call has no parameters to show.
            string strForLogDebug = "";
            // The command is created outside the try block, so an exception raised here is not
            // logged by the catch below.
            SqlCommand maintenanceCmd = GetNewCommand(SP_SEARCH_EMPRESAASEGURADO_SYNC);
            maintenanceCmd.CommandType = CommandType.StoredProcedure;

            strForLogDebug = SP_SEARCH_EMPRESAASEGURADO_SYNC;
            int viNumRows = 0;
            SqlDataReader maintenanceReader = null;
            try
            {
                maintenanceReader = maintenanceCmd.ExecuteReader();
                System.Collections.Generic.List<EmpresaAseguradoDto> olEmpresaAseguradoDto = new System.Collections.Generic.List<EmpresaAseguradoDto>();

                while (maintenanceReader.Read())
                {
                    EmpresaAseguradoDto oEmpresaAseguradoDto = null;
                    // Reads 19 columns per row: the same 18 as the single-record read at ordinals
                    // 0 to 17, plus the send flag at ordinal 18.
                    int i = 0;

                    oEmpresaAseguradoDto = new EmpresaAseguradoDto();
                    oEmpresaAseguradoDto.sNSS = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sRegistroPatronal = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sPuesto = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sRazonSocial = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sCalle = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sNumeroExterior = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sNumeroInterior = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sColonia = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sCodigoPostal = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sHorarioTrabajoInicio = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sHorarioTrabajoFin = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sTelefono = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sExts = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sMatricula = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sCveModalidad = DBNullToNotNull.GetString(maintenanceReader, i++);
                    oEmpresaAseguradoDto.siCveMunicipio = DBNullToNotNull.GetSmallInt(maintenanceReader, i++);
                    oEmpresaAseguradoDto.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(maintenanceReader, i++);
                    oEmpresaAseguradoDto.sHorarioObservaciones = DBNullToNotNull.GetString(maintenanceReader, i++);
                    // bEnviar is filled only by this method. Dtos from the other reads leave it at
                    // its default.
                    oEmpresaAseguradoDto.bEnviar = DBNullToNotNull.GetBool(maintenanceReader, i++);
                    olEmpresaAseguradoDto.Add(oEmpresaAseguradoDto);
                    viNumRows++;
                }

                return olEmpresaAseguradoDto;
            }
            catch (System.Data.SqlClient.SqlException oException)
            {
                CommonLogger.EscribeLog("EmpresaAseguradoDao - SEARCH_EMPRESAASEGURADO_SYNC : " + strForLogDebug + " | Error: " + oException.Message);
                throw oException;
            }
            finally
            {

                // Runs after both the return and a rethrow. The null check covers ExecuteReader
                // itself failing before a reader exists.
                if (maintenanceReader != null && !maintenanceReader.IsClosed)
                {
                    maintenanceReader.Close();
                }
            }
        }

        public bool UPDATE_EMPRESAASEGURADO_SYNC(EmpresaAseguradoDto dto)
        {
            string strForLogDebug = "";
            try
            {
                SqlCommand maintenanceCmd = GetNewCommand(SP_UPDATE_EMPRESAASEGURADO_SYNC);
                maintenanceCmd.CommandType = CommandType.StoredProcedure;

                maintenanceCmd.Parameters.Add(NewInputParameter("@pNSS", SqlDbType.VarChar, dto.sNSS));

                strForLogDebug = SP_UPDATE_EMPRESAASEGURADO_SYNC + " @pNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                bool isSuccess = false;
                int iReg = maintenanceCmd.ExecuteNonQuery();
                isSuccess = true;

                return isSuccess;
            }
            catch (System.Data.SqlClient.SqlException oException)
            {
                CommonLogger.EscribeLog("EmpresaAseguradoDao - UPDATE_EMPRESAASEGURADO_SYNC : " + strForLogDebug + " | Error: " + oException.Message);
                // Unlike the other methods, this one replaces the SqlException with a plain
                // System.Exception carrying the same text and no inner exception. Callers that
                // catch SqlException will not catch this, and the original error number and stack
                // trace are not kept.
                throw new Exception("EmpresaAseguradoDao - UPDATE_EMPRESAASEGURADO_SYNC : " + strForLogDebug + " | Error: " + oException.Message);
            }
        }
    }
}
