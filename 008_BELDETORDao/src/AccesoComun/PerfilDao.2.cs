/*
 * Wraps the profile stored procedures behind PerfilDao, and every method follows one pattern. It
 * gets a command from the AbstractDao base for a procedure name, switches it to stored-procedure
 * mode, adds typed input parameters from a DTO, builds a readable text copy of the call for the
 * error log, and then runs it. Reads copy each result row into a new DTO by column position,
 * writes return true once the statement completes, and the count returns the scalar as a long. Any
 * SqlException is logged with that text copy and rethrown. The constructor only hands its
 * connection and transaction to the base class, and this class never opens, commits or rolls back.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.AccesoComun
{
    /// <summary>
    /// Responsabilidad : Permite la operacion de los perfiles, asi como sus validaciones y consultas correspondientes.
    /// </summary>    
    public class PerfilDao : AbstractDao
    {
        /// <summary>
        /// Procedure behind SEARCH_PERFILES_BY_PERSONA; its result columns must come in the order
        /// that method reads them.
        /// </summary>
        private const string SP_SEARCH_PERFILES_BY_PERSONA = "usp_ReadPerfilesGetPerfilesDV";

        /// <summary>
        /// Procedure called by INSERT_PERFIL with the profile id, description and permanence flag.
        /// </summary>
        private const string SP_INSERT_PERFILES = "usp_CreatePerfiles";

        /// <summary>
        /// Procedure called by EXISTS_PERFIL_BY_DESC; its rows come back as a list and are not
        /// turned into a boolean here.
        /// </summary>
        private const string SP_EXISTS_PERFIL_BY_DESC = "usp_ReadPerfilesExiste";

        private const string SP_SEARCH_PERFILES = "usp_ReadPerfilesGetDV";

        /// <summary>
        /// Procedure called by COUNT_IDENTIDAD_LOGIN, which takes an IdentidadDto rather than a
        /// profile DTO.
        /// </summary>
        private const string SP_COUNT_IDENTIDAD_LOGIN = "usp_ReadIdentidadCountByLogin";

        /// <summary>
        /// Procedure called by UPDATE_PERFIL with the same three values as the insert.
        /// </summary>
        private const string SP_UPDATE_PERFIL = "usp_UpdatePerfiles";
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="sqlConnection">Objeto de acceso a la base de datos</param>
        /// <param name="sqlTransaction">Objeto transaccion de base de datos</param>      
        /// <returns>ninguno</returns>
        public PerfilDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
        : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Consulta los perfiles asignados a persona
        /// </summary>
        /// <param name="dto">PerfilExtendedDto</param>  
        /// <returns>Lista de PerfilExtendedDto</returns>
        public List<PerfilExtendedDto> SEARCH_PERFILES_BY_PERSONA(PerfilExtendedDto dto)
        {
            // Starts empty so the catch block always has something to log; a SqlException raised
            // before the call text is built is logged with an empty call text.
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_SEARCH_PERFILES_BY_PERSONA);
                // Must be StoredProcedure, otherwise SqlClient would run the name as a plain text
                // batch and the parameters added below would not be passed to the procedure.
                cmdCommand.CommandType = CommandType.StoredProcedure;
                // All four filters go in as VarChar straight from the DTO; what a null field
                // becomes is up to NewInputParameter, and how null filters match is up to the
                // procedure.
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrAp_pat", SqlDbType.VarChar, dto.sApellidoPaterno));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrAp_mat", SqlDbType.VarChar, dto.sApellidoMaterno));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrNombre", SqlDbType.VarChar, dto.sNombre));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrLogin", SqlDbType.VarChar, dto.sLogin));
                // Text copy of the call, used only in the log and never executed; values are
                // pasted unquoted and a null field shows as the word null, e.g. sApellidoPaterno
                // "abc" with the rest null gives "usp_ReadPerfilesGetPerfilesDV @p_cstrAp_pat =
                // abc, @p_cstrAp_mat = null, @p_cstrNombre = null, @p_cstrLogin = null".
                strSQL = "usp_ReadPerfilesGetPerfilesDV @p_cstrAp_pat = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno)
                                                + ", @p_cstrAp_mat = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno)
                                                + ", @p_cstrNombre = " + (dto.sNombre == null ? "null" : dto.sNombre)
                                                + ", @p_cstrLogin = " + (dto.sLogin == null ? "null" : dto.sLogin);
                // The reader holds the connection until it is closed, so no other command can run
                // on it in between unless the connection allows multiple active result sets.
                SqlDataReader rdrReader = cmdCommand.ExecuteReader();
                // Stays empty when no row matches, so the caller gets an empty list, never null.
                List<PerfilExtendedDto> lstDtos = new List<PerfilExtendedDto>();
                while (rdrReader.Read())
                {
                    PerfilExtendedDto perfilDto;
                    // The index restarts at 0 for each row and advances after every read, so the
                    // assignments below must follow the procedure's column order: sDescripcion 0,
                    // sNombre 1, sApellidoPaterno 2, sApellidoMaterno 3, sLogin 4, sPwd 5,
                    // dTiempoVida 6.
                    int iColumn = 0;
                    perfilDto = new PerfilExtendedDto();
                    perfilDto.sDescripcion = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    perfilDto.sNombre = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    perfilDto.sApellidoPaterno = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    perfilDto.sApellidoMaterno = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    perfilDto.sLogin = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    perfilDto.sPwd = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    perfilDto.dTiempoVida = DBNullToNotNull.GetDateTime(rdrReader, iColumn++);
                    lstDtos.Add(perfilDto);
                }
                // Closed before returning so the connection is free for the next command.
                rdrReader.Close();
                return lstDtos;
            }
            catch (SqlException err)
            {
                // Only SqlException is logged here; any other exception passes to the caller
                // without a log line.
                CommonLogger.EscribeLog("PerfilDao - SP_SEARCH_PERFILES_BY_PERSONA : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

        /// <summary>
        /// Consulta los perfiles 
        /// </summary>           
        /// <returns>Lista de PerfilDto</returns>
        public List<PerfilDto> SEARCH_PERFILES()
        {
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_SEARCH_PERFILES);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                // No parameters, so the log text is just the procedure name.
                strSQL = SP_SEARCH_PERFILES;
                SqlDataReader rdrReader = cmdCommand.ExecuteReader();
                List<PerfilDto> lstDtos = new List<PerfilDto>();
                while (rdrReader.Read())
                {
                    PerfilDto perfilDto;
                    int iColumn = 0;
                    perfilDto = new PerfilDto();
                    // Reads sOIDPerfil from column 0, sDescripcion from 1 and siIsPermanente from
                    // 2 as a small integer, the same layout EXISTS_PERFIL_BY_DESC expects.
                    perfilDto.sOIDPerfil = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    perfilDto.sDescripcion = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    perfilDto.siIsPermanente = DBNullToNotNull.GetSmallInt(rdrReader, iColumn++);
                    lstDtos.Add(perfilDto);
                }
                rdrReader.Close();
                return lstDtos;
            }
            catch (SqlException err)
            {
                CommonLogger.EscribeLog("PerfilDao - SEARCH_PERFILES : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

        /// <summary>
        /// Inserta un perfil
        /// </summary>
        /// <param name="dto">PerfilDto</param>  
        /// <returns>Booleano</returns>
        public bool INSERT_PERFIL(PerfilDto dto)
        {
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_INSERT_PERFILES);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                cmdCommand.Parameters.Add(NewInputParameter("@p_cOIDPerfil", SqlDbType.VarChar, dto.sOIDPerfil));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrDescripcion", SqlDbType.VarChar, dto.sDescripcion));
                // The permanence flag goes in as SmallInt; in the log text it is written through
                // ToString with no null check, e.g. 1 shows as 1.
                cmdCommand.Parameters.Add(NewInputParameter("@p_iblnIsPermanente", SqlDbType.SmallInt, dto.siIsPermanente));
                strSQL = "usp_CreatePerfiles @p_cOIDPerfil = " + (dto.sOIDPerfil == null ? "null" : dto.sOIDPerfil)
                                                + ", @p_cstrDescripcion = " + (dto.sDescripcion == null ? "null" : dto.sDescripcion)
                                                + ", @p_iblnIsPermanente = " + dto.siIsPermanente.ToString();
                // Set to true only after ExecuteNonQuery returns, and any failure leaves as a
                // rethrown SqlException, so this method never returns false and ignores the
                // affected row count.
                bool blnOk = false;
                cmdCommand.ExecuteNonQuery();
                blnOk = true;
                return blnOk;
            }
            catch (SqlException err)
            {
                CommonLogger.EscribeLog("PerfilDao - INSERT_PERFIL : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

        /// <summary>
        /// Consulta si existe un perfil por su descripcion
        /// </summary>
        /// <param name="dto">PerfilDto</param>
        /// <returns>Lista de PerfilDto</returns>
        public List<PerfilDto> EXISTS_PERFIL_BY_DESC(PerfilDto dto)
        {
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_EXISTS_PERFIL_BY_DESC);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrDescripcion", SqlDbType.VarChar, dto.sDescripcion));
                strSQL = "usp_ReadPerfilesExiste @p_cstrDescripcion = " + (dto.sDescripcion == null ? "null" : dto.sDescripcion);
                // The answer is the list itself: an empty list means the procedure returned no
                // profile for that description, and several rows are all kept.
                SqlDataReader rdrReader = cmdCommand.ExecuteReader();
                List<PerfilDto> lstDtos = new List<PerfilDto>();
                while (rdrReader.Read())
                {
                    PerfilDto perfilDto;
                    int iColumn = 0;
                    perfilDto = new PerfilDto();
                    perfilDto.sOIDPerfil = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    perfilDto.sDescripcion = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    perfilDto.siIsPermanente = DBNullToNotNull.GetSmallInt(rdrReader, iColumn++);
                    lstDtos.Add(perfilDto);
                }
                rdrReader.Close();
                return lstDtos;
            }
            catch (SqlException err)
            {
                CommonLogger.EscribeLog("PerfilDao - EXISTS_PERFIL_X_DESC : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

        /// <summary>
        /// Cuenta la identidad al login
        /// </summary>
        /// <param name="dto">IdentidadDto</param>
        /// <returns>num</returns>
        public long COUNT_IDENTIDAD_LOGIN(IdentidadDto dto)
        {
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_COUNT_IDENTIDAD_LOGIN);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                // Only sLogin of the IdentidadDto is sent.
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrLogin", SqlDbType.VarChar, dto.sLogin));
                strSQL = "usp_ReadIdentidadCountByLogin @p_cstrLogin = " + (dto.sLogin == null ? "null" : dto.sLogin);
                long lngRows = 0;
                // ExecuteScalar yields the first column of the first row, or null when there are
                // no rows, and Convert.ToInt64 turns null into 0, so an empty result counts as 0.
                lngRows = Convert.ToInt64(cmdCommand.ExecuteScalar());
                return lngRows;
            }
            catch (SqlException err)
            {
                CommonLogger.EscribeLog("PerfilDao - COUNT_IDENTIDAD_LOGIN : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

        /// <summary>
        /// Actualiza un perfil
        /// </summary>
        /// <param name="dto">PerfilDto</param>
        /// <returns>Booleano</returns>
        public bool UPDATE_PERFIL(PerfilDto dto)
        {
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_UPDATE_PERFIL);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                // Parameters are added in a different order than in INSERT_PERFIL; SqlClient
                // passes stored-procedure parameters by name, so only the names must match the
                // procedure.
                cmdCommand.Parameters.Add(NewInputParameter("@p_iblnIsPermanente", SqlDbType.SmallInt, dto.siIsPermanente));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cOIDPerfil", SqlDbType.VarChar, dto.sOIDPerfil));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrDescripcion", SqlDbType.VarChar, dto.sDescripcion));
                // The log text lists the values in the same order as the parameters above.
                strSQL = "usp_UpdatePerfiles @p_iblnIsPermanente = " + dto.siIsPermanente.ToString()
                                                + ", @p_cOIDPerfil = " + (dto.sOIDPerfil == null ? "null" : dto.sOIDPerfil)
                                                + ", @p_cstrDescripcion = " + (dto.sDescripcion == null ? "null" : dto.sDescripcion);
                bool blnOk = false;
                // The affected row count is not read. Success is reported regardless of how many rows
                // were updated.
                cmdCommand.ExecuteNonQuery();
                blnOk = true;
                return blnOk;
            }
            catch (SqlException err)
            {
                // Logs the call text with the error message, then rethrows so the caller still
                // sees the failure.
                CommonLogger.EscribeLog("PerfilDao - UPDATE_PERFIL : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

    }
}
