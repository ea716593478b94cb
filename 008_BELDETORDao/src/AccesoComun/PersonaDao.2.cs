/*
 * Creates, reads, counts, updates and deletes persona records through stored procedures, using the
 * connection and transaction handed to the constructor. Each method builds a stored-procedure
 * command with typed input parameters from a PersonaDto, keeps a readable text copy of the call
 * for the error log, and runs it. Reads map each row into a new PersonaDto by column position,
 * writes return true once the statement completes, and the count returns the scalar as a long. The
 * two full-row reads share one six-column layout, while SAERCH_PERSONA reads only id and name. A
 * SqlException is logged with the call text and rethrown, and no method returns false or null.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.AccesoComun
{
    /// <summary>
    /// Responsabilidad : Permite la operacion de las personas, asi como sus validaciones y consultas correspondientes.
    /// </summary>    
    public class PersonaDao : AbstractDao
    {
        /// <summary>
        /// Procedure for INSERT_PERSONA; takes id, name, both surnames, email and registration
        /// date.
        /// </summary>
        private const string SP_INSERT_PERSONA = "usp_CreatePersonas";

        /// <summary>
        /// Procedure for SEARCH_PERSONA_BY_DATOS_PERSONA, filtered by both surnames, name and id.
        /// </summary>
        private const string SP_SEARCH_PERSONA_BY_DATOS_PERSONA = "usp_ReadPersonasAll";

        /// <summary>
        /// Procedure for SEARCH_PERSONA_BY_OID; returns the same six columns as the search by data.
        /// </summary>
        private const string SP_SEARCH_PERSONA_BY_OID = "usp_ReadPersonasGetByOID";

        /// <summary>
        /// Procedure for SAERCH_PERSONA; read as id and name per row.
        /// </summary>
        private const string SP_SAERCH_PERSONA = "usp_ReadPersonasDV";

        /// <summary>
        /// Procedure for DELETE_PERSONA, keyed by id only.
        /// </summary>
        private const string SP_DELETE_PERSONA = "usp_DeletePersonas";

        /// <summary>
        /// Procedure for COUNT_OID_PERSONA; returns a single value read as a count.
        /// </summary>
        private const string SP_COUNT_OID_PERSONA = "usp_ReadPersonasCountOID";

        /// <summary>
        /// Procedure for UPDATE_PERSONA; its date parameter name differs from the insert's.
        /// </summary>
        private const string SP_UPDATE_PERSONA = "usp_UpdatePersonas";

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="sqlConnection">Objeto de acceso a la base de datos</param>
        /// <param name="sqlTransaction">Objeto transaccion de base de datos</param>      
        /// <returns>ninguno</returns>
        public PersonaDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
        : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Inserta un registro en la tabla de Persona.
        /// </summary>
        /// <param name="dto">PersonaDto</param>  
        /// <returns>Bool</returns>
        public bool INSERT_PERSONA(PersonaDto dto)
        {
            // Only feeds the log line; it stays empty if a SqlException is raised before the call
            // text is built.
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_INSERT_PERSONA);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                cmdCommand.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrNombre", SqlDbType.VarChar, dto.sNombre));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrAp_pat", SqlDbType.VarChar, dto.sAp_pat));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrAp_mat", SqlDbType.VarChar, dto.sAp_mat));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrEmail", SqlDbType.VarChar, dto.sEMail));
                // dFechaAlta is a nullable date and goes in as DateTime.
                cmdCommand.Parameters.Add(NewInputParameter("@p_dtFecAlta", SqlDbType.DateTime, dto.dFechaAlta));
                // Log copy only: the null check comes before .Value because reading .Value of a
                // null date would throw, and ToShortDateString writes the date in the current
                // culture without the time of day.
                strSQL = "usp_CreatePersonas @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona)
                                                + ", @p_cstrNombre = " + (dto.sNombre == null ? "null" : dto.sNombre)
                                                + ", @p_cstrAp_pat = " + (dto.sAp_pat == null ? "null" : dto.sAp_pat)
                                                + ", @p_cstrAp_mat = " + (dto.sAp_mat == null ? "null" : dto.sAp_mat)
                                                + ", @p_cstrEmail = " + (dto.sEMail == null ? "null" : dto.sEMail)
                                                + ", @p_dtFecAlta = " + (dto.dFechaAlta == null ? "null" : dto.dFechaAlta.Value.ToShortDateString());
                // Becomes true only once ExecuteNonQuery returns, and a failure leaves as a
                // rethrown SqlException, so this method never returns false.
                bool blnOk = false;
                cmdCommand.ExecuteNonQuery();
                blnOk = true;
                return blnOk;
            }
            catch (SqlException err)
            {
                // Logs the insert's call text with the error message, then rethrows to the caller.
                CommonLogger.EscribeLog("PersonaDao - INSERT_PERSONA : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

        /// <summary>
        /// Consulta las personas por sus datos.
        /// </summary>
        /// <param name="dto">PersonaDto</param>
        /// <returns>Lista de PersonaDto</returns>
        public List<PersonaDto> SEARCH_PERSONA_BY_DATOS_PERSONA(PersonaDto dto)
        {
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_SEARCH_PERSONA_BY_DATOS_PERSONA);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                // Four VarChar filters; how a null filter matches is decided by the procedure.
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrAp_pat", SqlDbType.VarChar, dto.sAp_pat));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrAp_mat", SqlDbType.VarChar, dto.sAp_mat));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrNombre", SqlDbType.VarChar, dto.sNombre));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                strSQL = "usp_ReadPersonasAll @p_cstrAp_pat = " + (dto.sAp_pat == null ? "null" : dto.sAp_pat)
                                                + ", @p_cstrAp_mat = " + (dto.sAp_mat == null ? "null" : dto.sAp_mat)
                                                + ", @p_cstrNombre = " + (dto.sNombre == null ? "null" : dto.sNombre)
                                                + ", @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona);
                // The reader must be closed before another command can use the connection, unless
                // it allows multiple active result sets.
                SqlDataReader rdrReader = cmdCommand.ExecuteReader();
                List<PersonaDto> lstDtos = new List<PersonaDto>();
                while (rdrReader.Read())
                {
                    PersonaDto personaDto;
                    // The index restarts at 0 per row: sOIDPersona 0, sNombre 1, sAp_pat 2,
                    // sAp_mat 3, sEMail 4, dFechaAlta 5; SEARCH_PERSONA_BY_OID relies on the same
                    // layout, so a column change must be matched in both mappings.
                    int iColumn = 0;
                    personaDto = new PersonaDto();
                    personaDto.sOIDPersona = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    personaDto.sNombre = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    personaDto.sAp_pat = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    personaDto.sAp_mat = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    personaDto.sEMail = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    personaDto.dFechaAlta = DBNullToNotNull.GetDateTime(rdrReader, iColumn++);
                    lstDtos.Add(personaDto);
                }
                rdrReader.Close();
                // Empty list when nothing matches, never null.
                return lstDtos;
            }
            catch (SqlException err)
            {
                CommonLogger.EscribeLog("PersonaDao - SEARCH_PERSONA_BY_DATOS_PERSONA : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

        /// <summary>
        /// Consulta la persona de la base de datos.
        /// </summary>
        /// <returns>Lista de PersonaDto</returns>
        public List<PersonaDto> SAERCH_PERSONA()
        {
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_SAERCH_PERSONA);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                // No parameters, so the log text is just the procedure name.
                strSQL = SP_SAERCH_PERSONA;
                SqlDataReader rdrReader = cmdCommand.ExecuteReader();
                List<PersonaDto> lstDtos = new List<PersonaDto>();
                while (rdrReader.Read())
                {
                    PersonaDto personaDto;
                    // Only id and name are mapped; this method sets no surnames, email or date.
                    int iColumn = 0;
                    personaDto = new PersonaDto();
                    personaDto.sOIDPersona = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    personaDto.sNombre = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    lstDtos.Add(personaDto);
                }
                rdrReader.Close();
                return lstDtos;
            }
            catch (SqlException err)
            {
                CommonLogger.EscribeLog("PersonaDao - SAERCH_PERSONA : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

        /// <summary>
        /// Cuenta el OID en el PersonaDto.
        /// </summary>
        /// <param name="dto">PersonaDto</param>
        /// <returns>num</returns>
        public long COUNT_OID_PERSONA(PersonaDto dto)
        {
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_COUNT_OID_PERSONA);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                // Only sOIDPersona of the DTO is sent.
                cmdCommand.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                strSQL = "usp_ReadPersonasCountOID @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona);
                long lngRows = 0;
                // ExecuteScalar gives the first column of the first row, or null when there are no
                // rows, and Convert.ToInt64 turns null into 0, so an empty result counts as 0.
                lngRows = Convert.ToInt64(cmdCommand.ExecuteScalar());
                return lngRows;
            }
            catch (SqlException err)
            {
                CommonLogger.EscribeLog("PersonaDao - COUNT_OID_PERSONA : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

        /// <summary>
        /// Elimna una persona de la base de datos.
        /// </summary>
        /// <param name="dto">PersonaDto</param>
        /// <returns>Bool</returns>
        public bool DELETE_PERSONA(PersonaDto dto)
        {
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_DELETE_PERSONA);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                // Only sOIDPersona is used; every other DTO field is ignored.
                cmdCommand.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                strSQL = "usp_DeletePersonas @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona);
                // True once the statement runs, whether or not a persona with that id existed,
                // since the affected row count is not read.
                bool blnOk = false;
                cmdCommand.ExecuteNonQuery();
                blnOk = true;
                return blnOk;
            }
            catch (SqlException err)
            {
                // Logs the delete's call text and message, then rethrows.
                CommonLogger.EscribeLog("PersonaDao - DELETE_PERSONA : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

        /// <summary>
        /// Consulta a una persona de la base de datos por su OID.
        /// </summary>
        /// <param name="dto">PersonaDto</param>
        /// <returns>Lista de PersonaDto</returns>
        public List<PersonaDto> SEARCH_PERSONA_BY_OID(PersonaDto dto)
        {
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_SEARCH_PERSONA_BY_OID);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                // The id is the only filter.
                cmdCommand.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                strSQL = "usp_ReadPersonasGetByOID @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona);
                SqlDataReader rdrReader = cmdCommand.ExecuteReader();
                // A list even for a lookup by id: empty when not found, and every row is kept if
                // the procedure returns more than one.
                List<PersonaDto> lstDtos = new List<PersonaDto>();
                while (rdrReader.Read())
                {
                    PersonaDto personaDto;
                    int iColumn = 0;
                    personaDto = new PersonaDto();
                    // Same six-column order as SEARCH_PERSONA_BY_DATOS_PERSONA, starting at column
                    // 0.
                    personaDto.sOIDPersona = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    personaDto.sNombre = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    personaDto.sAp_pat = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    personaDto.sAp_mat = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    personaDto.sEMail = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    personaDto.dFechaAlta = DBNullToNotNull.GetDateTime(rdrReader, iColumn++);
                    lstDtos.Add(personaDto);
                }
                rdrReader.Close();
                return lstDtos;
            }
            catch (SqlException err)
            {
                CommonLogger.EscribeLog("PersonaDao - SEARCH_PERSONA_BY_OID : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

        /// <summary>
        /// Actualiza los registros de Persona de la Base de Datos.
        /// </summary>
        /// <param name="dto">PersonaDto</param>
        /// <returns>Bool</returns>
        public bool UPDATE_PERSONA(PersonaDto dto)
        {
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_UPDATE_PERSONA);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                // The date parameter is named @p_ddtFecAlta here but @p_dtFecAlta in
                // INSERT_PERSONA, and each name has to match its own procedure because SqlClient
                // binds stored-procedure parameters by name.
                cmdCommand.Parameters.Add(NewInputParameter("@p_ddtFecAlta", SqlDbType.DateTime, dto.dFechaAlta));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cOIDPersona", SqlDbType.VarChar, dto.sOIDPersona));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrNombre", SqlDbType.VarChar, dto.sNombre));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrAp_pat", SqlDbType.VarChar, dto.sAp_pat));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrAp_mat", SqlDbType.VarChar, dto.sAp_mat));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrEmail", SqlDbType.VarChar, dto.sEMail));
                // Log copy in the same order as the parameters; a null date shows as null,
                // otherwise the culture's short date without time.
                strSQL = "usp_UpdatePersonas @p_ddtFecAlta = " + (dto.dFechaAlta == null ? "null" : dto.dFechaAlta.Value.ToShortDateString())
                                                + ", @p_cOIDPersona = " + (dto.sOIDPersona == null ? "null" : dto.sOIDPersona)
                                                + ", @p_cstrNombre = " + (dto.sNombre == null ? "null" : dto.sNombre)
                                                + ", @p_cstrAp_pat = " + (dto.sAp_pat == null ? "null" : dto.sAp_pat)
                                                + ", @p_cstrAp_mat = " + (dto.sAp_mat == null ? "null" : dto.sAp_mat)
                                                + ", @p_cstrEmail = " + (dto.sEMail == null ? "null" : dto.sEMail);
                bool blnOk = false;
                // The affected row count is not read. The method returns true even if no persona was
                // updated.
                cmdCommand.ExecuteNonQuery();
                blnOk = true;
                return blnOk;
            }
            catch (SqlException err)
            {
                // Logs the update's call text with the error message, then rethrows.
                CommonLogger.EscribeLog("PersonaDao - UPDATE_PERSONA : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }
    }
}
