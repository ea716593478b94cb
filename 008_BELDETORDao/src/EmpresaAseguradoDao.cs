/*
 * Reads and writes EmpresaAsegurado records through stored procedures, keyed by NSS or, for one
 * lookup, by matricula. Single-record writes bind DTO fields as named input parameters. The
 * readers map result columns by ordinal into DTOs, so each procedure's column order must match the
 * index sequence used here. The sync pair first lists rows with an extra trailing flag, then
 * passes one NSS at a time to a separate update procedure. Every method keeps a text rendering of
 * its call only for the error log, and writes report success as true or by exception.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    /// <summary>
    /// Holds only procedure-name constants; each method creates its own command per call, so an
    /// instance carries no per-call state between methods.
    /// </summary>
    public class EmpresaAseguradoDao : AbstractDao
    {
        /// <summary>
        /// These names are used as command text with CommandType.StoredProcedure, so each must
        /// match a procedure in the database, and the parameter names bound below must match that
        /// procedure's declaration.
        /// </summary>
        private const String SP_GET_EPRESA_ASEGURADO_BY_NSS = "usp_ReadEmpresaAseguradoNss";
        private const String SP_INSERT_EMPRESA_ASEGURADO = "usp_CreateEmpresaAsegurado";
        private const String SP_UPDATE_EMPRESA_ASEGURADO = "usp_UpdateEmpresaAsegurado";
        private const String SP_DELETE_EMPRESA_ASEGURADO = "usp_DeleteEmpresaAsegurado";
        private const String SP_GET_NSS_BY_MATRICULA = "usp_ReadEmpresaAseguradoByMatricula";

        /// <summary>
        /// The sync read returns the same 18 columns as the single-record read plus a trailing
        /// flag; the sync update takes only an NSS.
        /// </summary>
        private const String SP_SEARCH_EMPRESAASEGURADO_SYNC = "usp_ReadSyncEmpresaAsegurado";
        private const String SP_UPDATE_EMPRESAASEGURADO_SYNC = "usp_UpdateSyncEmpresaAsegurado";
        /// <summary>
        /// Constructor Transaccional
        /// </summary>
        public EmpresaAseguradoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }
        /// <summary>
        /// Returns the single record for an NSS, or null when the procedure yields zero rows or
        /// more than one.
        /// </summary>
        public EmpresaAseguradoDto GET_EMPRESA_ASEGURADO_BY_NSS(EmpresaAseguradoDto dto)
        {
            String query = "";
            try
            {
                EmpresaAseguradoDto empresaAseguradoDto = null;

                SqlCommand sqlCommand = GetNewCommand(SP_GET_EPRESA_ASEGURADO_BY_NSS);

                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", System.Data.SqlDbType.VarChar, dto.sNSS));

                // Rendering for the log only; values are unquoted and a null NSS prints as the
                // word null.
                query = "usp_ReadEmpresaAseguradoNss @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                int numRegistros = 0;
                SqlDataReader reader = sqlCommand.ExecuteReader();
                // One DTO is allocated before the loop, and every row overwrites it, so only the
                // row count decides whether it is returned.
                EmpresaAseguradoDto retorno = new EmpresaAseguradoDto();
                while (reader.Read())
                {
                    // Columns are read by ordinal 0 to 17: NSS, registro patronal, puesto, razon
                    // social, calle, exterior and interior numbers, colonia, codigo postal, work
                    // start and end, telefono, exts, matricula, modalidad, municipio, entidad
                    // federativa, observaciones. Inserting or reordering a column in the procedure
                    // output shifts every later field.
                    int index = 0;
                    retorno.sNSS = DBNullToNotNull.GetString(reader, index++);
                    retorno.sRegistroPatronal = DBNullToNotNull.GetString(reader, index++);
                    retorno.sPuesto = DBNullToNotNull.GetString(reader, index++);
                    retorno.sRazonSocial = DBNullToNotNull.GetString(reader, index++);
                    retorno.sCalle = DBNullToNotNull.GetString(reader, index++);
                    retorno.sNumeroExterior = DBNullToNotNull.GetString(reader, index++);
                    retorno.sNumeroInterior = DBNullToNotNull.GetString(reader, index++);
                    retorno.sColonia = DBNullToNotNull.GetString(reader, index++);
                    retorno.sCodigoPostal = DBNullToNotNull.GetString(reader, index++);
                    retorno.sHorarioTrabajoInicio = DBNullToNotNull.GetString(reader, index++);
                    retorno.sHorarioTrabajoFin = DBNullToNotNull.GetString(reader, index++);
                    retorno.sTelefono = DBNullToNotNull.GetString(reader, index++);
                    retorno.sExts = DBNullToNotNull.GetString(reader, index++);
                    retorno.sMatricula = DBNullToNotNull.GetString(reader, index++);
                    retorno.sCveModalidad = DBNullToNotNull.GetString(reader, index++);
                    // Ordinals 15 and 16 are read as small integers, matching the SmallInt type
                    // they are written with by the insert and update.
                    retorno.siCveMunicipio = DBNullToNotNull.GetSmallInt(reader, index++);
                    retorno.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(reader, index++);
                    retorno.sHorarioObservaciones = DBNullToNotNull.GetString(reader, index++);
                    numRegistros++;
                }
                // Closed before returning because an open SqlDataReader keeps its connection busy
                // for other commands.
                reader.Close();
                // Example: one row gives numRegistros 1 and the filled DTO is returned. Zero rows,
                // or two rows where the second overwrote the first, give null.
                if (numRegistros == 1)
                    empresaAseguradoDto = retorno;
                else
                    empresaAseguradoDto = null;
                return empresaAseguradoDto;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EmpresaAseguradoDao - GET_EMPRESA_ASEGURADO_BY_NSS : " + query + " | Error: " + ex.Message);
                throw ex;
            }

        }

        /// <summary>
        /// Looks up an NSS by matricula. The AseguradoDto is created before the query, so the
        /// result is never null. With no row, its sNSS keeps whatever the DTO's constructor set;
        /// with several rows, the last row's value wins.
        /// </summary>
        public AseguradoDto GET_NSS_BY_MATRICULA(EmpresaAseguradoDto dto)
        {
            String query = "";
            try
            {
                AseguradoDto aseguradoDto = null;
                aseguradoDto = new AseguradoDto();
                SqlCommand sqlCommand = GetNewCommand(SP_GET_NSS_BY_MATRICULA);

                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cMatricula", System.Data.SqlDbType.VarChar, dto.sMatricula));

                query = "usp_ReadEmpresaAseguradoByMatricula @p_cMatricula = " + (dto.sMatricula == null ? "null" : dto.sMatricula);


                SqlDataReader reader = sqlCommand.ExecuteReader();
            
                while (reader.Read())
                {
                    int index = 0;
                    // Only ordinal 0 is read; any further columns the procedure returns are
                    // ignored.
                    aseguradoDto.sNSS = DBNullToNotNull.GetString(reader, index++);
                }
                reader.Close();
               
                // Callers cannot tell a missing matricula from a found one by nullness; they must
                // inspect sNSS.
                return aseguradoDto;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EmpresaAseguradoDao - GET_NSS_BY_MATRICULA : " + query + " | Error: " + ex.Message);
                throw ex;
            }

        }
        /// <summary>
        /// Inserts the full record with 18 named parameters and returns true when the procedure
        /// completes; otherwise the SqlException propagates after logging.
        /// </summary>
        public Boolean INSERT_EMPRESA_ASEGURADO(EmpresaAseguradoDto dto)
        {
            String query = "";
            try
            {

                SqlCommand sqlCommand = GetNewCommand(SP_INSERT_EMPRESA_ASEGURADO);

                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", System.Data.SqlDbType.VarChar, dto.sNSS));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cRegistroPatronal", System.Data.SqlDbType.VarChar, dto.sRegistroPatronal));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cPuesto", System.Data.SqlDbType.VarChar, dto.sPuesto));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cRazonSocial", System.Data.SqlDbType.VarChar, dto.sRazonSocial));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCalle", System.Data.SqlDbType.VarChar, dto.sCalle));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNumeroExterior", System.Data.SqlDbType.VarChar, dto.sNumeroExterior));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNumeroInterior", System.Data.SqlDbType.VarChar, dto.sNumeroInterior));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cColonia", System.Data.SqlDbType.VarChar, dto.sColonia));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCodigoPostal", System.Data.SqlDbType.VarChar, dto.sCodigoPostal));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cHorarioTrabajoInicio", System.Data.SqlDbType.VarChar, dto.sHorarioTrabajoInicio));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cHorarioTrabajoFin", System.Data.SqlDbType.VarChar, dto.sHorarioTrabajoFin));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cTelefono", System.Data.SqlDbType.VarChar, dto.sTelefono));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cExts", System.Data.SqlDbType.VarChar, dto.sExts));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMatricula", System.Data.SqlDbType.VarChar, dto.sMatricula));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveModalidad", System.Data.SqlDbType.VarChar, dto.sCveModalidad));
                // Municipio and entidad federativa keys are sent as SmallInt, limiting them to
                // -32768..32767.
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMunicipio", System.Data.SqlDbType.SmallInt, dto.siCveMunicipio));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEntidadFederativa", System.Data.SqlDbType.SmallInt, dto.siCveEntidadFederativa));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cHorarioObservaciones", System.Data.SqlDbType.VarChar, dto.sHorarioObservaciones));
                // Matricula is appended without the null test used for the other fields, so a null
                // matricula shows as an empty value after its equals sign rather than the word
                // null.
                query = "usp_CreateEmpresaAsegurado @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) + ", @p_cRegistroPatronal = " + (dto.sRegistroPatronal == null ? "null" : dto.sRegistroPatronal) + ", @p_cPuesto = " + (dto.sPuesto == null ? "null" : dto.sPuesto) + ", @p_cRazonSocial = " + (dto.sRazonSocial == null ? "null" : dto.sRazonSocial) + ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) + ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) + ", @p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) + ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) + ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) + ", @p_cHorarioTrabajoInicio = " + (dto.sHorarioTrabajoInicio == null ? "null" : dto.sHorarioTrabajoInicio) + ", @p_cHorarioTrabajoFin = " + (dto.sHorarioTrabajoFin == null ? "null" : dto.sHorarioTrabajoFin) + ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) + ", @p_cExts = " + (dto.sExts == null ? "null" : dto.sExts) + ", @p_cMatricula = " + (dto.sMatricula) + ", @p_cCveModalidad = " + (dto.sCveModalidad == null ? "null" : dto.sCveModalidad) + ", @p_iCveMunicipio = " + (dto.siCveMunicipio == null ? "null" : dto.siCveMunicipio.ToString()) + ", @p_iCveEntidadFederativa = " + (dto.siCveEntidadFederativa == null ? "null" : dto.siCveEntidadFederativa.ToString()) + ", @p_cHorarioObservaciones = " + (dto.sHorarioObservaciones == null ? "null" : dto.sHorarioObservaciones) ;
                Boolean retorno = false;
                sqlCommand.ExecuteNonQuery();
                retorno = true;
                return retorno;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EmpresaAseguradoDao - INSERT_EMPRESA_ASEGURADO : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Updates the record identified by NSS. Parameters are added in a different order than in
        /// the insert, which does not matter because stored procedure parameters are matched by
        /// name, not by position.
        /// </summary>
        public Boolean UPDATE_EMPRESA_ASEGURADO(EmpresaAseguradoDto dto)
        {
            String query = "";
            try
            {

                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_EMPRESA_ASEGURADO);

                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", System.Data.SqlDbType.VarChar, dto.sNSS));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveMunicipio", System.Data.SqlDbType.SmallInt, dto.siCveMunicipio));
                sqlCommand.Parameters.Add(NewInputParameter("@p_iCveEntidadFederativa", System.Data.SqlDbType.SmallInt, dto.siCveEntidadFederativa));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cRazonSocial", System.Data.SqlDbType.VarChar, dto.sRazonSocial));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCalle", System.Data.SqlDbType.VarChar, dto.sCalle));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNumeroExterior", System.Data.SqlDbType.VarChar, dto.sNumeroExterior));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cNumeroInterior", System.Data.SqlDbType.VarChar, dto.sNumeroInterior));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cColonia", System.Data.SqlDbType.VarChar, dto.sColonia));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cTelefono", System.Data.SqlDbType.VarChar, dto.sTelefono));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cHorarioObservaciones", System.Data.SqlDbType.VarChar, dto.sHorarioObservaciones));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cRegistroPatronal", System.Data.SqlDbType.VarChar, dto.sRegistroPatronal));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cPuesto", System.Data.SqlDbType.VarChar, dto.sPuesto));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCodigoPostal", System.Data.SqlDbType.VarChar, dto.sCodigoPostal));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cHorarioTrabajoInicio", System.Data.SqlDbType.VarChar, dto.sHorarioTrabajoInicio));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cHorarioTrabajoFin", System.Data.SqlDbType.VarChar, dto.sHorarioTrabajoFin));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cExts", System.Data.SqlDbType.VarChar, dto.sExts));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cMatricula", System.Data.SqlDbType.VarChar, dto.sMatricula));
                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveModalidad", System.Data.SqlDbType.VarChar, dto.sCveModalidad));
                // The logged text follows the same order as the parameters above, so comparing it
                // with the procedure's declaration needs matching by name.
                query = "usp_UpdateEmpresaAsegurado @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS) + ", @p_iCveMunicipio = " + (dto.siCveMunicipio == null ? "null" : dto.siCveMunicipio.ToString()) + ", @p_iCveEntidadFederativa = " + (dto.siCveEntidadFederativa == null ? "null" : dto.siCveEntidadFederativa.ToString()) + ", @p_cRazonSocial = " + (dto.sRazonSocial == null ? "null" : dto.sRazonSocial) + ", @p_cCalle = " + (dto.sCalle == null ? "null" : dto.sCalle) + ", @p_cNumeroExterior = " + (dto.sNumeroExterior == null ? "null" : dto.sNumeroExterior) + ", @p_cNumeroInterior = " + (dto.sNumeroInterior == null ? "null" : dto.sNumeroInterior) + ", @p_cColonia = " + (dto.sColonia == null ? "null" : dto.sColonia) + ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono) + ", @p_cHorarioObservaciones = " + (dto.sHorarioObservaciones == null ? "null" : dto.sHorarioObservaciones) + ", @p_cRegistroPatronal = " + (dto.sRegistroPatronal == null ? "null" : dto.sRegistroPatronal) + ", @p_cPuesto = " + (dto.sPuesto == null ? "null" : dto.sPuesto) + ", @p_cCodigoPostal = " + (dto.sCodigoPostal == null ? "null" : dto.sCodigoPostal) + ", @p_cHorarioTrabajoInicio = " + (dto.sHorarioTrabajoInicio == null ? "null" : dto.sHorarioTrabajoInicio) + ", @p_cHorarioTrabajoFin = " + (dto.sHorarioTrabajoFin == null ? "null" : dto.sHorarioTrabajoFin) + ", @p_cExts = " + (dto.sExts == null ? "null" : dto.sExts) + ", @p_cMatricula = " + (dto.sMatricula == null ? "null" : dto.sMatricula) + ", @p_cCveModalidad = " + (dto.sCveModalidad == null ? "null" : dto.sCveModalidad);
                Boolean retorno = false;
                // The returned value does not depend on the row count ExecuteNonQuery reports; any
                // call that does not throw yields true.
                int sigue = sqlCommand.ExecuteNonQuery();
                retorno = true;
                return retorno;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EmpresaAseguradoDao - UPDATE_EMPRESA_ASEGURADO : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Deletes by NSS alone. Like the other writes, it returns true whenever the procedure does
        /// not throw.
        /// </summary>
        public Boolean DELETE_EMPRESA_ASEGURADO(EmpresaAseguradoDto dto)
        {
            String query = "";
            try
            {

                SqlCommand sqlCommand = GetNewCommand(SP_DELETE_EMPRESA_ASEGURADO);

                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cNSS", System.Data.SqlDbType.VarChar, dto.sNSS));
                query = "usp_DeleteEmpresaAsegurado @p_cNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);
                Boolean retorno = false;
                sqlCommand.ExecuteNonQuery();
                retorno = true;
                return retorno;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EmpresaAseguradoDao - DELETE_EMPRESA_ASEGURADO : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns every row of the sync read procedure, each as a new DTO, so list entries are
        /// independent objects. No rows give an empty list, never null.
        /// </summary>
        public List<EmpresaAseguradoDto> SEARCH_EMPRESAASEGURADO_SYNC()
        {
            String query = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_SEARCH_EMPRESAASEGURADO_SYNC);
                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                // The procedure takes no parameters, so its name alone is the log text.
                query = SP_SEARCH_EMPRESAASEGURADO_SYNC;
                int numRegistros = 0;
                SqlDataReader reader = sqlCommand.ExecuteReader();
            List<EmpresaAseguradoDto> listaRetorno = new List<EmpresaAseguradoDto>();
                while (reader.Read())
                {
                    EmpresaAseguradoDto retorno;
                    int index = 0;
                    retorno = new EmpresaAseguradoDto();
                    retorno.sNSS = DBNullToNotNull.GetString(reader, index++);
                    retorno.sRegistroPatronal = DBNullToNotNull.GetString(reader, index++);
                    retorno.sPuesto = DBNullToNotNull.GetString(reader, index++);
                    retorno.sRazonSocial = DBNullToNotNull.GetString(reader, index++);
                    retorno.sCalle = DBNullToNotNull.GetString(reader, index++);
                    retorno.sNumeroExterior = DBNullToNotNull.GetString(reader, index++);
                    retorno.sNumeroInterior = DBNullToNotNull.GetString(reader, index++);
                    retorno.sColonia = DBNullToNotNull.GetString(reader, index++);
                    retorno.sCodigoPostal = DBNullToNotNull.GetString(reader, index++);
                    retorno.sHorarioTrabajoInicio = DBNullToNotNull.GetString(reader, index++);
                    retorno.sHorarioTrabajoFin = DBNullToNotNull.GetString(reader, index++);
                    retorno.sTelefono = DBNullToNotNull.GetString(reader, index++);
                    retorno.sExts = DBNullToNotNull.GetString(reader, index++);
                    retorno.sMatricula = DBNullToNotNull.GetString(reader, index++);
                    retorno.sCveModalidad = DBNullToNotNull.GetString(reader, index++);
                    retorno.siCveMunicipio = DBNullToNotNull.GetSmallInt(reader, index++);
                    retorno.siCveEntidadFederativa = DBNullToNotNull.GetSmallInt(reader, index++);
                    retorno.sHorarioObservaciones = DBNullToNotNull.GetString(reader, index++);
                    // Ordinal 18, after the 18 columns shared with the single-record read, holds
                    // the bEnviar flag read as a bool.
                    retorno.bEnviar = DBNullToNotNull.GetBool(reader, index++);
                    listaRetorno.Add(retorno);
                    numRegistros++;
                }
                // The reader is closed only after every row is copied into the list, since the
                // DTOs are filled while reading.
                reader.Close();
                return listaRetorno;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EmpresaAseguradoDao - SEARCH_EMPRESAASEGURADO_SYNC : " + query + " | Error: " + ex.Message);
                throw ex;
            }
        }

        public Boolean UPDATE_EMPRESAASEGURADO_SYNC(EmpresaAseguradoDto dto)
        {
            String query = "";
            
            try
            {
                SqlCommand sqlCommand = GetNewCommand(SP_UPDATE_EMPRESAASEGURADO_SYNC);

                sqlCommand.CommandType = System.Data.CommandType.StoredProcedure;
                sqlCommand.Parameters.Add(NewInputParameter("@pNSS", System.Data.SqlDbType.VarChar, dto.sNSS));
                query = "usp_UpdateSyncEmpresaAsegurado @pNSS = " + (dto.sNSS == null ? "null" : dto.sNSS);

                Boolean retorno = false;
                int sigue = sqlCommand.ExecuteNonQuery();
                retorno = true;
                return retorno;
            }

            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EmpresaAseguradoDao - UPDATE_EMPRESAASEGURADO_SYNC : " + query + " | Error: " + ex.Message);
                // Unlike the other methods, the SqlException is replaced by a plain Exception
                // whose message repeats the log text. Callers that catch SqlException will not
                // catch this one, and the original exception is not attached to it.
                throw new Exception("EmpresaAseguradoDao - UPDATE_EMPRESAASEGURADO_SYNC : " + query + " | Error: " + ex.Message); 
            }
        }
    }
}
