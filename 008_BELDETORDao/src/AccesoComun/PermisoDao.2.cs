/*
 * Reads and inserts permission records through stored procedures, with the same pattern as the
 * profile and persona classes on AbstractDao. Each method builds a stored-procedure command, adds
 * any input parameters, keeps a text copy of the call for the error log, runs it, and maps each
 * row to a new PermisoDto by column position. The three read methods copy different columns: all
 * three, only id and description, or only siMergeIndex. A SqlException is logged with the call
 * text and rethrown, and other exceptions pass through unlogged.
 */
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
    /// Responsabilidad : Permite la operacion de los permisos, asi como sus validaciones y consultas correspondientes.
    /// </summary>    
    public class PermisoDao : AbstractDao
    {
        /// <summary>
        /// Procedure for SEARCH_PERMISOS, read as id, description and merge index, in that order.
        /// </summary>
        private const string SP_SEARCH_PERMISOS = "usp_ReadPermisos";
       
        /// <summary>
        /// Procedure for SEARCH_PERMISOS_BY_OIDPERMISO, which sends it no parameters.
        /// </summary>
        private const string SP_SEARCH_PERMISOS_BY_OIDPERMISO = "usp_ReadPermisosgetAll";

        /// <summary>
        /// Procedure for SEARCH_PERMISOS_BY_PERFIL, filtered by one profile id.
        /// </summary>
        private const string SP_SEARCH_PERMISOS_BY_PERFIL = "usp_ReadPermisosByPerfil";

        /// <summary>
        /// Procedure for INSERT_PERMISO with id and description.
        /// </summary>
        private const string SP_INSERT_PERMISO = "usp_CreatePermisos";

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="sqlConnection">Objeto de acceso a la base de datos</param>
        /// <param name="sqlTransaction">Objeto transaccion de base de datos</param>      
        /// <returns>ninguno</returns>
        public PermisoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
        : base(sqlConnection, sqlTransaction) { }

        /// <summary>
        /// Consulta los permisos
        /// </summary>                   
        /// <returns>Lista de PermisoDto</returns>
        public List<PermisoDto> SEARCH_PERMISOS()
        {
            // Only feeds the log line; it stays empty if a SqlException is raised before the call
            // text is set.
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_SEARCH_PERMISOS);
                // Must be StoredProcedure so the name is run as a procedure call and not as a text
                // batch.
                cmdCommand.CommandType = CommandType.StoredProcedure;
                // No parameters, so the log text is just the procedure name.
                strSQL = SP_SEARCH_PERMISOS;
                SqlDataReader rdrReader = cmdCommand.ExecuteReader();
                List<PermisoDto> lstDtos = new List<PermisoDto>();
                while (rdrReader.Read())
                {
                    PermisoDto permisoDto;
                    // The index restarts at 0 for each row and advances after each read:
                    // sOIDPermiso 0, sDescripcion 1, siMergeIndex 2 as a small integer.
                    int iColumn = 0;
                    permisoDto = new PermisoDto();
                    permisoDto.sOIDPermiso = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    permisoDto.sDescripcion = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    permisoDto.siMergeIndex = DBNullToNotNull.GetSmallInt(rdrReader, iColumn++);
                    lstDtos.Add(permisoDto);
                }
                // Closed before returning so the connection can run the next command.
                rdrReader.Close();
                return lstDtos;
            }
            catch (SqlException err)
            {
                // Logs the call text and message, then rethrows so the failure reaches the caller.
                CommonLogger.EscribeLog("PermisoDao - SP_SEARCH_PERMISOS : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

        /// <summary>
        /// Consulta los permisos 
        /// </summary>                  
        /// <returns>Lista de PermisoDto</returns>
        public List<PermisoDto> SEARCH_PERMISOS_BY_OIDPERMISO()
        {
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_SEARCH_PERMISOS_BY_OIDPERMISO);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                // No parameters are added, so the log text is just the procedure name.
                strSQL = SP_SEARCH_PERMISOS_BY_OIDPERMISO;
                SqlDataReader rdrReader = cmdCommand.ExecuteReader();
                List<PermisoDto> lstDtos = new List<PermisoDto>();
                while (rdrReader.Read())
                {
                    PermisoDto permisoDto;
                    int iColumn = 0;
                    permisoDto = new PermisoDto();
                    // Only the first two columns are mapped; siMergeIndex is not read here and
                    // keeps whatever a new PermisoDto starts with.
                    permisoDto.sOIDPermiso = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    permisoDto.sDescripcion = DBNullToNotNull.GetString(rdrReader, iColumn++);
                    lstDtos.Add(permisoDto);
                }
                rdrReader.Close();
                return lstDtos;
            }
            catch (SqlException err)
            {
                CommonLogger.EscribeLog("PermisoDao - SP_SEARCH_PERMISOS_BY_OIDPERMISO : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

        /// <summary>
        /// Consulta los permisos del perfil
        /// </summary>
        /// <param name="dto">PermisoExtendedDto</param>       
        /// <returns>Lista de PermisoDto</returns>
        public List<PermisoDto> SEARCH_PERMISOS_BY_PERFIL(PermisoExtendedDto dto)
        {
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_SEARCH_PERMISOS_BY_PERFIL);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                // The profile id from the extended DTO is the only filter, while the list returned
                // holds plain PermisoDto.
                cmdCommand.Parameters.Add(NewInputParameter("@p_cOIDPerfil", SqlDbType.VarChar, dto.sOIDPerfil));
                // Log copy of the call; a null id shows as the word null.
                strSQL = "usp_ReadPermisosByPerfil @p_cOIDPerfil = " + (dto.sOIDPerfil == null ? "null" : dto.sOIDPerfil);
                SqlDataReader rdrReader = cmdCommand.ExecuteReader();
                List<PermisoDto> lstDtos = new List<PermisoDto>();
                while (rdrReader.Read())
                {
                    PermisoDto permisoDto;
                    int iColumn = 0;
                    permisoDto = new PermisoDto();
                    // Only siMergeIndex is copied, from column 0, so each entry carries one merge
                    // index per returned row and this method sets no id or description.
                    permisoDto.siMergeIndex = DBNullToNotNull.GetSmallInt(rdrReader, iColumn++);

                    lstDtos.Add(permisoDto);
                }
                rdrReader.Close();
                // Empty when the profile has no rows, never null.
                return lstDtos;
            }
            catch (SqlException err)
            {
                CommonLogger.EscribeLog("PermisoDao - SP_SEARCH_PERMISOS_BY_PERFIL : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

        /// <summary>
        /// Inserta un permiso
        /// </summary>
        /// <param name="dto">PermisoDto</param>  
        /// <returns>Booleano</returns>
        public bool INSERT_PERMISO(PermisoDto dto)
        {
            string strSQL = "";
            try
            {
                SqlCommand cmdCommand = GetNewCommand(SP_INSERT_PERMISO);
                cmdCommand.CommandType = CommandType.StoredProcedure;
                cmdCommand.Parameters.Add(NewInputParameter("@p_cOIDPermiso", SqlDbType.VarChar, dto.sOIDPermiso));
                cmdCommand.Parameters.Add(NewInputParameter("@p_cstrDescripcion", SqlDbType.VarChar, dto.sDescripcion));
                strSQL = "usp_CreatePermisos @p_cOIDPermiso = " + (dto.sOIDPermiso == null ? "null" : dto.sOIDPermiso)
                                                + ", @p_cstrDescripcion = " + (dto.sDescripcion == null ? "null" : dto.sDescripcion);
                // Set to true only after ExecuteNonQuery returns, and a failure leaves as a
                // rethrown SqlException, so the method never returns false; the affected row count
                // is not read.
                bool blnOk = false;
                cmdCommand.ExecuteNonQuery();
                blnOk = true;
                return blnOk;
            }
            catch (SqlException err)
            {
                // Logs the insert's call text with the error, then rethrows.
                CommonLogger.EscribeLog("PermisoDao - INSERT_PERMISO : " + strSQL + " | Error: " + err.Message);
                throw err;
            }
        }

    }
}
