/*
 * Reads and writes professional-experience entries tied to an sCurp value by calling stored
 * procedures, one per operation. Each method gets a command from GetNewCommand, adds typed input
 * parameters through NewInputParameter, and builds a text copy of the call for logging. It then
 * runs a reader or a non-query and maps reader columns to DTO fields by position through
 * DBNullToNotNull. On SqlException the text copy and the error message go to
 * CommonLogger.EscribeLog and the exception is rethrown; other exception types pass through
 * without logging. The methods share only the connection and transaction given to the constructor
 * and need no call order.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.Personal
{
    /// <summary>
    /// Passes the caller's connection and transaction to AbstractDao at construction and keeps no
    /// state of its own beyond the procedure names below.
    /// </summary>
    public class PersonalExperienciaProfesionalDao : AbstractDao
    {
        /// <summary>
        /// Procedure names, one per operation. The log strings in the read, search, update, insert
        /// and delete methods spell these names out literally, so renaming a procedure means
        /// changing that text too; only the sync method logs through its constant.
        /// </summary>
        private const string SP_GET_PERSONAL_EXPERIENCIA_PROFESIONAL = "usp_IpeReadPersonalExpProf";        
        private const string SP_SEARCH_PERSONAL_EXPERIENCIA_PROFESIONAL = "usp_IpeReadPersonalExpProfAll";
        private const string SP_UPDATE_PERSONAL_EXPERIENCIA_PROFESIONAL = "usp_IpeUpdatePersonalExpProf";
        private const string SP_INSERT_PERSONAL_EXPERIENCIA_PROFESIONAL = "usp_IpeCreatePersonalExpProf";
        private const string SP_DELETE_PERSONAL_EXPERIENCIA_PROFESIONAL = "usp_IpeDeletePersonalExpProf";
        private const string SP_GET_PERSONAL_EXPERIENCIA_PROFESIONAL_SYNC = "usp_ReadSyncPersonalExperienciaProf";
        public PersonalExperienciaProfesionalDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Looks up one entry by key and sCurp and returns it only when the procedure yields
        /// exactly one row; zero rows and several rows both give null, so a caller cannot tell the
        /// two apart. sPeriodo is not filled here, unlike in the search. dto must not be null,
        /// because its fields are read before any call to the database.
        /// </summary>
        public PersonalExperienciaProfesionalExtendedDto GET_PERSONAL_EXPERIENCIA_PROFESIONAL(PersonalExperienciaProfesionalExtendedDto dto)
        {
            // Declared outside the try so the catch can log it; an error raised before the string
            // is built is logged with an empty call text.
            string s = "";
            try
            {
                PersonalExperienciaProfesionalExtendedDto dto1 = null;
                SqlCommand oCmd = GetNewCommand(SP_GET_PERSONAL_EXPERIENCIA_PROFESIONAL);
                oCmd.CommandType = CommandType.StoredProcedure;
                oCmd.Parameters.Add(NewInputParameter("@p_iCveExperienciaProfesional", SqlDbType.Int, dto.iCveExperienciaProfesional));  
                oCmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                // Built before ExecuteReader so the catch has the exact call to log if the
                // procedure fails.
                s = "usp_IpeReadPersonalExpProf @p_iCveExperienciaProfesional = " + dto.iCveExperienciaProfesional.ToString() + " @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);
                int i = 0;
                SqlDataReader oData = oCmd.ExecuteReader();
                PersonalExperienciaProfesionalExtendedDto dtoR = new PersonalExperienciaProfesionalExtendedDto();
                // Every row writes into the same dtoR, so with several rows only the last
                // survives; i counts rows so the check below can reject anything but one.
                while (oData.Read())
                {
                    int j = 0;
                    // Columns are read by ordinal in this fixed order: key, sCurp, from, to,
                    // company, position, functions, reference, phone, status. A column added or
                    // moved in the procedure's result set shifts every later field, and the same
                    // order is repeated in the search and sync readers.
                    dtoR.iCveExperienciaProfesional = DBNullToNotNull.GetInt(oData, j++);
                    dtoR.sCurp = DBNullToNotNull.GetString(oData, j++);
                    dtoR.dPeriodoDesde = DBNullToNotNull.GetDateTime(oData, j++);
                    dtoR.dPeriodoHasta = DBNullToNotNull.GetDateTime(oData, j++);                    
                    dtoR.sCompania = DBNullToNotNull.GetString(oData, j++);
                    dtoR.sPuesto = DBNullToNotNull.GetString(oData, j++);
                    dtoR.sFunciones = DBNullToNotNull.GetString(oData, j++);
                    dtoR.sReferencia = DBNullToNotNull.GetString(oData, j++);
                    dtoR.sTelefono = DBNullToNotNull.GetString(oData, j++);
                    dtoR.siEstatus = DBNullToNotNull.GetInt16(oData, j++);
                    i = i + 1;
                }
                oData.Close();
                // Example: two rows for the same key and sCurp give i = 2, so null is returned
                // even though dtoR holds the second row.
                if (i == 1)
                {
                    dto1 = dtoR;
                }
                else
                {
                    dto1 = null;
                }
                return dto1;
            }
            catch (SqlException sqlExce)
            {
                CommonLogger.EscribeLog("PersonalExperienciaProfesionalDao - GET_PERSONAL_EXPERIENCIA_PROFESIONAL : " + s + " | Error: " + sqlExce.Message);
                throw sqlExce;
            }
        }

        /// <summary>
        /// Returns every entry for the given sCurp, in the order the procedure yields them, or an
        /// empty list when there are none. Only sCurp is sent; the other fields of dto are ignored.
        /// </summary>
        public List<PersonalExperienciaProfesionalExtendedDto> SEARCH_PERSONAL_EXPERIENCIA_PROFESIONAL(PersonalExperienciaProfesionalDto dto)
        {
            string sLog = "";
            try
            {
                SqlCommand oCmd = GetNewCommand(SP_SEARCH_PERSONAL_EXPERIENCIA_PROFESIONAL);
                oCmd.CommandType = CommandType.StoredProcedure;               
                oCmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                sLog = "usp_IpeReadPersonalExpProfAll @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);

                SqlDataReader oData = oCmd.ExecuteReader();
                List<PersonalExperienciaProfesionalExtendedDto> lstPersonalExpProf = new List<PersonalExperienciaProfesionalExtendedDto>();
                while (oData.Read())
                {
                    PersonalExperienciaProfesionalExtendedDto dtoR;
                    int j = 0;
                    dtoR = new PersonalExperienciaProfesionalExtendedDto();
                    dtoR.iCveExperienciaProfesional = DBNullToNotNull.GetInt(oData, j++);
                    dtoR.sCurp = DBNullToNotNull.GetString(oData, j++);
                    dtoR.dPeriodoDesde = DBNullToNotNull.GetDateTime(oData, j++);
                    dtoR.dPeriodoHasta = DBNullToNotNull.GetDateTime(oData, j++);
                    // Builds the display range from the two dates; for example, 5 March 2019 to 30
                    // November 2021 gives "05/03/2019 - 30/11/2021". The "/" in the format is the
                    // current culture's date separator, so another culture may show a different
                    // character.
                    dtoR.sPeriodo = String.Format("{0:dd/MM/yyyy}",dtoR.dPeriodoDesde) + " - " + String.Format("{0:dd/MM/yyyy}",dtoR.dPeriodoHasta);
                    dtoR.sCompania = DBNullToNotNull.GetString(oData, j++);
                    dtoR.sPuesto = DBNullToNotNull.GetString(oData, j++);
                    dtoR.sFunciones = DBNullToNotNull.GetString(oData, j++);
                    dtoR.sReferencia = DBNullToNotNull.GetString(oData, j++);
                    dtoR.sTelefono = DBNullToNotNull.GetString(oData, j++);
                    dtoR.siEstatus = DBNullToNotNull.GetInt16(oData, j++);

                    // A new dtoR is made per row, so each list element is independent, unlike the
                    // single read that reuses one object.
                    lstPersonalExpProf.Add(dtoR);
                }
                oData.Close();
                return lstPersonalExpProf;
            }
            catch (SqlException sqlExce)
            {
                CommonLogger.EscribeLog("PersonalExperienciaProfesionalDao - SEARCH_PERSONAL_EXPERIENCIA_PROFESIONAL : " + sLog + " | Error: " + sqlExce.Message);
                throw sqlExce;
            }
        }


        /// <summary>
        /// Edita un registro de experiencia profesional.
        /// </summary>
        /// <param name="dto"></param>
        /// <returns></returns>
        public bool UPDATE_PERSONAL_EXPERIENCIA_PROFESIONAL(PersonalExperienciaProfesionalDto dto)
        {
            // Stays empty until every parameter has been added, so an error while adding
            // parameters is logged without the call text.
            string sLog = "";
            try
            {
                SqlCommand oCmd = GetNewCommand(SP_UPDATE_PERSONAL_EXPERIENCIA_PROFESIONAL);
                oCmd.CommandType = CommandType.StoredProcedure;
                // The key goes out as Int here, in the delete and in the single-entry read.
                oCmd.Parameters.Add(NewInputParameter("@p_iCveExperienciaProfesional", SqlDbType.Int, dto.iCveExperienciaProfesional));
                oCmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                // Dates go out as DateTime, whose SQL Server range starts in the year 1753, so a
                // default DateTime value on dto would be rejected by the server.
                oCmd.Parameters.Add(NewInputParameter("@p_dPeriodoDesde", SqlDbType.DateTime, dto.dPeriodoDesde));
                oCmd.Parameters.Add(NewInputParameter("@p_dPeriodoHasta", SqlDbType.DateTime, dto.dPeriodoHasta));
                oCmd.Parameters.Add(NewInputParameter("@p_cCompania", SqlDbType.VarChar, dto.sCompania));
                oCmd.Parameters.Add(NewInputParameter("@p_cPuesto", SqlDbType.VarChar, dto.sPuesto));                
                oCmd.Parameters.Add(NewInputParameter("@p_cFunciones", SqlDbType.VarChar, dto.sFunciones));
                oCmd.Parameters.Add(NewInputParameter("@p_cReferencia", SqlDbType.VarChar, dto.sReferencia));
                oCmd.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                // siEstatus is sent as TinyInt, so only 0 to 255 fit, while the readers take the
                // status column back through GetInt16.
                oCmd.Parameters.Add(NewInputParameter("@p_iEstatus", SqlDbType.TinyInt, dto.siEstatus));
                // Dates in the log text use DateTime.ToString with the current culture, so their
                // layout in the log depends on the machine's settings.
                sLog = "usp_IpeUpdatePersonalExpProf @p_iCveExperienciaProfesional = " + dto.iCveExperienciaProfesional.ToString()
                     + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp)
                     + " @p_dPeriodoDesde = " + dto.dPeriodoDesde.ToString()
                     + ", @p_dPeriodoHasta = " + dto.dPeriodoHasta.ToString()
                     + ", @p_cCompania = " + (dto.sCompania == null ? "null" : dto.sCompania)
                     + ", @p_cPuesto = " + (dto.sPuesto == null ? "null" : dto.sPuesto)
                     + ", @p_cFunciones = " + (dto.sFunciones == null ? "null" : dto.sFunciones)
                     + ", @p_cReferencia = " + (dto.sReferencia == null ? "null" : dto.sReferencia)
                     + ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono)
                     + ", @p_iEstatus = " + dto.siEstatus.ToString(); 
                bool result = false;

                // Returns true whenever the call completes without throwing, whether or not a row
                // matched the key; failures reach the caller only as exceptions, never as false.
                int retorno = oCmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException sqlExce)
            {
                CommonLogger.EscribeLog("PersonalExperienciaProfesionalDto - UPDATE_PERSONAL_EXPERIENCIA_PROFESIONAL : " + sLog + " | Error: " + sqlExce.Message);
                throw sqlExce;
            }
        }


        /// <summary>
        /// Sends neither a key nor a status, so those fields on dto are not used here, and no key
        /// comes back to the caller; true only means the procedure ran without error.
        /// </summary>
        public bool INSERT_PERSONAL_EXPERIENCIA_PROFESIONAL(PersonalExperienciaProfesionalExtendedDto dto)
        {
            string sLog = "";
            try
            {
                SqlCommand oCmd = GetNewCommand(SP_INSERT_PERSONAL_EXPERIENCIA_PROFESIONAL);
                oCmd.CommandType = CommandType.StoredProcedure;
                oCmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                oCmd.Parameters.Add(NewInputParameter("@p_dPeriodoDesde", SqlDbType.DateTime, dto.dPeriodoDesde));
                oCmd.Parameters.Add(NewInputParameter("@p_dPeriodoHasta", SqlDbType.DateTime, dto.dPeriodoHasta));
                oCmd.Parameters.Add(NewInputParameter("@p_cCompania", SqlDbType.VarChar, dto.sCompania));
                oCmd.Parameters.Add(NewInputParameter("@p_cPuesto", SqlDbType.VarChar, dto.sPuesto));
                oCmd.Parameters.Add(NewInputParameter("@p_cFunciones", SqlDbType.VarChar, dto.sFunciones));
                oCmd.Parameters.Add(NewInputParameter("@p_cReferencia", SqlDbType.VarChar, dto.sReferencia));
                oCmd.Parameters.Add(NewInputParameter("@p_cTelefono", SqlDbType.VarChar, dto.sTelefono));
                sLog = "usp_IpeCreatePersonalExpProf @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp)
                    + " @p_dPeriodoDesde = " + dto.dPeriodoDesde.ToString()
                    + ", @p_dPeriodoHasta = " + dto.dPeriodoHasta.ToString()
                    + ", @p_cCompania = " + (dto.sCompania == null ? "null" : dto.sCompania)
                    + ", @p_cPuesto = " + (dto.sPuesto == null ? "null" : dto.sPuesto)
                    + ", @p_cFunciones = " + (dto.sFunciones == null ? "null" : dto.sFunciones)
                    + ", @p_cReferencia = " + (dto.sReferencia == null ? "null" : dto.sReferencia)
                    + ", @p_cTelefono = " + (dto.sTelefono == null ? "null" : dto.sTelefono);
                bool result = false;

                // As in the update, the rows-affected count is not used, so the result is true for
                // any call that does not throw.
                oCmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException sqlExce)
            {
                CommonLogger.EscribeLog("PersonalExperienciaProfesionalDto - INSERT_PERSONAL_EXPERIENCIA_PROFESIONAL : " + sLog + " | Error: " + sqlExce.Message);
                throw sqlExce;
            }
        }


        /// <summary>
        /// Identifies the entry by both key and sCurp. True is returned even if nothing matched,
        /// since the affected row count is not read.
        /// </summary>
        public bool DELETE_PERSONAL_EXPERIENCIA_PROFESIONAL(PersonalExperienciaProfesionalExtendedDto dto)
        {
            string sLog = "";
            try
            {
                SqlCommand oCmd = GetNewCommand(SP_DELETE_PERSONAL_EXPERIENCIA_PROFESIONAL);
                oCmd.CommandType = CommandType.StoredProcedure;
                oCmd.Parameters.Add(NewInputParameter("@p_iCveExperienciaProfesional", SqlDbType.Int, dto.iCveExperienciaProfesional));
                oCmd.Parameters.Add(NewInputParameter("@p_cCurp", SqlDbType.Char, dto.sCurp));
                sLog = "usp_IpeDeletePersonalExpProf @p_iCveExperienciaProfesional = " + dto.iCveExperienciaProfesional.ToString()
                     + ", @p_cCurp = " + (dto.sCurp == null ? "null" : dto.sCurp);
                bool result = false;

                oCmd.ExecuteNonQuery();
                result = true;
                return result;
            }
            catch (SqlException sqlExce)
            {
                CommonLogger.EscribeLog("PersonalExperienciaProfesionalDto - DELETE_PERSONAL_EXPERIENCIA_PROFESIONAL : " + sLog + " | Error: " + sqlExce.Message);
                throw sqlExce;
            }
        }

        /// <summary>
        /// Reads every row the sync procedure returns, with no parameters, into base DTOs without
        /// sPeriodo. Unlike the other readers it closes its reader in a finally block, so the
        /// reader is released on success, on mapping errors and on SQL errors alike.
        /// </summary>
        public List<PersonalExperienciaProfesionalDto> ObtenerPersonalExpProfesionalSync()
        {
            string log = "";
            
            // Created before the try, so any failure while building the command is not logged by
            // the catch below.
            var comando = GetNewCommand(SP_GET_PERSONAL_EXPERIENCIA_PROFESIONAL_SYNC);
            comando.CommandType = CommandType.StoredProcedure;
            // With no parameters, the procedure name alone is the whole call text for the log.
            log = SP_GET_PERSONAL_EXPERIENCIA_PROFESIONAL_SYNC;
            SqlDataReader lectura = null;
            try
            {
                // Assigned inside the try so the finally sees null when ExecuteReader itself
                // throws and skips the close.
                lectura = comando.ExecuteReader();
                var lstPersonalExp = new List<PersonalExperienciaProfesionalDto>();
                while (lectura.Read())
                {
                    var dtoR = new PersonalExperienciaProfesionalDto();
                    var i = 0;
                    dtoR.iCveExperienciaProfesional = DBNullToNotNull.GetInt(lectura, i++);
                    dtoR.sCurp = DBNullToNotNull.GetString(lectura, i++);
                    dtoR.dPeriodoDesde = DBNullToNotNull.GetDateTime(lectura, i++);
                    dtoR.dPeriodoHasta = DBNullToNotNull.GetDateTime(lectura, i++);
                    dtoR.sCompania = DBNullToNotNull.GetString(lectura, i++);
                    dtoR.sPuesto = DBNullToNotNull.GetString(lectura, i++);
                    dtoR.sFunciones = DBNullToNotNull.GetString(lectura, i++);
                    dtoR.sReferencia = DBNullToNotNull.GetString(lectura, i++);
                    dtoR.sTelefono = DBNullToNotNull.GetString(lectura, i++);
                    dtoR.siEstatus = DBNullToNotNull.GetInt16(lectura, i++);
                    lstPersonalExp.Add(dtoR);
                }
                return lstPersonalExp;
            }
            catch (SqlException sqlExc)
            {
                // Logs the constant's name as the method label, followed by the procedure name
                // held in log.
                CommonLogger.EscribeLog("PersonalExperienciaProfesionalDao - SP_GET_PERSONAL_EXPERIENCIA_PROFESIONAL_SYNC : " + log + " | Error: " + sqlExc.Message);
                throw sqlExc;
            }
            finally
            {
                // Closing here keeps an open reader from blocking later commands on the shared
                // connection; the IsClosed check avoids closing twice.
                if (lectura != null && !lectura.IsClosed)
                {
                    lectura.Close();
                }
            }
        }
    }
}
