/*
 * Reads and inserts permission records through stored procedures, following the profile DAO's
 * pattern: bind parameters, record a readable call text, execute, and on a SqlException log that
 * text with the message and rethrow. The three read methods map rows by column position but fill
 * different fields. The full list takes OID, description and merge index, the second list takes
 * only OID and description, and the per-profile query takes only the merge index.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data.SqlClient;
using System.Data;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Bean;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.AccesoComun
{
    public class PermisoDao : AbstractDao
    {
        /// <summary>
        /// Procedure names; each is also used as the first part of the logged call text.
        /// </summary>
        private const String SP_SEARCH_PERMISOS = "usp_ReadPermisos";
        private const String SP_SEARCH_PERMISOS_BY_OIDPERMISO = "usp_ReadPermisosgetAll";
        private const String SP_SEARCH_PERMISOS_BY_PERFIL = "usp_ReadPermisosByPerfil";
        private const String SP_INSERT_PERMISO = "usp_CreatePermisos";        

        public PermisoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection,sqlTransaction) 
		{
		}

        /// <summary>
        /// Returns every row of the permission procedure; ordinal 0 is the OID, 1 the description
        /// and 2 the merge index, which is read as a small integer.
        /// </summary>
        public List<PermisoDto> SEARCH_PERMISOS()
        {
            String sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERMISOS);
                cmd.CommandType = CommandType.StoredProcedure;

                sQuery = SP_SEARCH_PERMISOS;
                SqlDataReader dr = cmd.ExecuteReader();
                List<PermisoDto> list = new List<PermisoDto>();

                int col = 0;
                while (dr.Read())
                {
                    // col is reset for each row so that every row maps from ordinal 0.
                    col = 0;
                    PermisoDto entity = new PermisoDto();
                    entity.sOIDPermiso = DBNullToNotNull.GetString(dr, col++);
                    entity.sDescripcion = DBNullToNotNull.GetString(dr, col++);
                    entity.siMergeIndex = DBNullToNotNull.GetSmallInt(dr, col++);
                    list.Add(entity);
                }
                dr.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PermisoDao - SP_SEARCH_PERMISOS : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Takes no filter and reads only the first two columns of each row, so siMergeIndex keeps
        /// the default value of a new PermisoDto.
        /// </summary>
        public List<PermisoDto> SEARCH_PERMISOS_BY_OIDPERMISO()
        {
            String sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERMISOS_BY_OIDPERMISO);
                cmd.CommandType = CommandType.StoredProcedure;

                sQuery = SP_SEARCH_PERMISOS_BY_OIDPERMISO;
                SqlDataReader dr = cmd.ExecuteReader();
                List<PermisoDto> list = new List<PermisoDto>();

                int col = 0;
                while (dr.Read())
                {
                    col = 0;
                    PermisoDto entity = new PermisoDto();
                    entity.sOIDPermiso = DBNullToNotNull.GetString(dr, col++);
                    entity.sDescripcion = DBNullToNotNull.GetString(dr, col++);
                    
                    list.Add(entity);
                }
                dr.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PermisoDao - SP_SEARCH_PERMISOS_BY_OIDPERMISO : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
        
        /// <summary>
        /// Uses only sOIDPerfil from the extended DTO. Each returned PermisoDto carries just the
        /// merge index from ordinal 0; its OID and description stay at the defaults of a new
        /// object, so callers must not rely on them.
        /// </summary>
        public List<PermisoDto> SEARCH_PERMISOS_BY_PERFIL(PermisoExtendedDto dto)
        {
            String sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERMISOS_BY_PERFIL);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cOIDPerfil", SqlDbType.VarChar, dto.sOIDPerfil));

                sQuery = SP_SEARCH_PERMISOS_BY_PERFIL + " @p_cOIDPerfil = " + (dto.sOIDPerfil == null ? "null" : dto.sOIDPerfil);

                SqlDataReader dr = cmd.ExecuteReader();
                List<PermisoDto> list = new List<PermisoDto>();

                int col = 0;
                while (dr.Read())
                {
                    col = 0;
                    PermisoDto entity = new PermisoDto();
                    entity.siMergeIndex = DBNullToNotNull.GetSmallInt(dr, col++);

                    list.Add(entity);
                }
                dr.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PermisoDao - SP_SEARCH_PERMISOS_BY_PERFIL : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Inserts a permission with the OID and description as given; siMergeIndex on dto is not
        /// sent to the procedure.
        /// </summary>
        public bool INSERT_PERMISO(PermisoDto dto)
        {
            String sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_PERMISO);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cOIDPermiso", SqlDbType.VarChar, dto.sOIDPermiso));
                cmd.Parameters.Add(NewInputParameter("@p_cstrDescripcion", SqlDbType.VarChar, dto.sDescripcion));

                sQuery = SP_INSERT_PERMISO + " @p_cOIDPermiso = " + (dto.sOIDPermiso == null ? "null" : dto.sOIDPermiso) +
                    ", @p_cstrDescripcion = " + (dto.sDescripcion == null ? "null" : dto.sDescripcion);

                // Returns true after ExecuteNonQuery completes; a failing insert surfaces as the
                // rethrown SqlException and never as false.
                Boolean i = false;

                cmd.ExecuteNonQuery();
                i = true;

                return i;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PermisoDao - INSERT_PERMISO : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }


    }
}
