/*
 * Reads and writes profile records through stored procedures, one method per procedure, each
 * getting its command from the inherited GetNewCommand. Every method binds its parameters, builds
 * a readable text of the call with the parameter values, and then executes. When a SqlException
 * occurs, that text is logged together with the message and the exception is rethrown. Read
 * methods turn each result row into a DTO by column position, so the order of assignments must
 * match the column order the procedure returns. Write methods return true once execution completes
 * without throwing.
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
    public class PerfilDao : AbstractDao
    {
        private const String SP_SEARCH_PERFILES_BY_PERSONA = "usp_ReadPerfilesGetPerfilesDV";
        private const String SP_INSERT_PERFILES = "usp_CreatePerfiles";
        private const String SP_EXISTS_PERFIL_BY_DESC = "usp_ReadPerfilesExiste";
        private const String SP_SEARCH_PERFILES = "usp_ReadPerfilesGetDV";
	    private const String SP_COUNT_IDENTIDAD_LOGIN = "usp_ReadIdentidadCountByLogin";
        private const String SP_UPDATE_PERFIL = "usp_UpdatePerfiles"; 


        public PerfilDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection,sqlTransaction) 
		{
		}

        /// <summary>
        /// Runs the person search procedure with the two surnames, name and login taken from dto,
        /// and returns one PerfilExtendedDto per row, holding the profile description and the
        /// person's login data.
        /// </summary>
        public List<PerfilExtendedDto> SEARCH_PERFILES_BY_PERSONA(PerfilExtendedDto dto)
        {
            String sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERFILES_BY_PERSONA);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cstrAp_pat", SqlDbType.VarChar, dto.sApellidoPaterno));
                cmd.Parameters.Add(NewInputParameter("@p_cstrAp_mat", SqlDbType.VarChar, dto.sApellidoMaterno));
                cmd.Parameters.Add(NewInputParameter("@p_cstrNombre", SqlDbType.VarChar, dto.sNombre));
                cmd.Parameters.Add(NewInputParameter("@p_cstrLogin", SqlDbType.VarChar, dto.sLogin));

                // The ternaries write the word null for missing values, whereas plain
                // concatenation would show a null as nothing and hide whether the value was null
                // or empty. Example: with sNombre null and sLogin "ana", the log reads ",
                // @p_cstrNombre = null, @p_cstrLogin = ana".
                sQuery = SP_SEARCH_PERFILES_BY_PERSONA + " @p_cstrAp_pat = " + (dto.sApellidoPaterno == null ? "null" : dto.sApellidoPaterno) +
                    ", @p_cstrAp_mat = " + (dto.sApellidoMaterno == null ? "null" : dto.sApellidoMaterno) +
                    ", @p_cstrNombre = " + (dto.sNombre == null ? "null" : dto.sNombre) +
                    ", @p_cstrLogin = " + (dto.sLogin == null ? "null" : dto.sLogin);

                SqlDataReader dr = cmd.ExecuteReader();
                List<PerfilExtendedDto> list = new List<PerfilExtendedDto>();

                int col = 0;
                while (dr.Read())
                {
                    // col restarts at 0 for each row, so every row is read from ordinal 0 upward:
                    // description 0, name 1, paternal surname 2, maternal surname 3, login 4,
                    // password 5, lifetime date 6.
                    col = 0;
                    // The next line casts to PerfilDto so that the description is assigned to the
                    // member as declared on the base type; if PerfilExtendedDto declares its own
                    // sDescripcion, that member is left unset.
                    PerfilExtendedDto entity = new PerfilExtendedDto();
                    ((PerfilDto)entity).sDescripcion = DBNullToNotNull.GetString(dr, col++);
                    entity.sNombre = DBNullToNotNull.GetString(dr, col++);
                    entity.sApellidoPaterno = DBNullToNotNull.GetString(dr, col++);
                    entity.sApellidoMaterno = DBNullToNotNull.GetString(dr, col++);
                    entity.sLogin = DBNullToNotNull.GetString(dr, col++);
                    entity.sPwd = DBNullToNotNull.GetString(dr, col++);
                    entity.dTiempoVida = DBNullToNotNull.GetDateTime(dr, col++);
                    
                    list.Add(entity);
                }
                // Closing the reader matters because, without MARS, a SqlConnection allows only
                // one open data reader at a time, so the next command on this connection would
                // fail.
                dr.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PerfilDao - SP_SEARCH_PERFILES_BY_PERSONA : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Lists profiles with no filter; each row maps ordinal 0 to the OID, 1 to the description
        /// and 2 to the permanence flag, which is read as a small integer.
        /// </summary>
        public List<PerfilDto> SEARCH_PERFILES()
        {
            String sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PERFILES);
                cmd.CommandType = CommandType.StoredProcedure;

                sQuery = SP_SEARCH_PERFILES;

                SqlDataReader dr = cmd.ExecuteReader();
                List<PerfilDto> list = new List<PerfilDto>();

                int col = 0;
                while (dr.Read())
                {
                    col = 0;
                    PerfilDto entity = new PerfilDto();
                    entity.sOIDPerfil = DBNullToNotNull.GetString(dr, col++);
                    entity.sDescripcion = DBNullToNotNull.GetString(dr, col++);
                    entity.siIsPermanente = DBNullToNotNull.GetSmallInt(dr, col++);
                    list.Add(entity);
                }
                dr.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PerfilDao - SEARCH_PERFILES : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Inserts one profile with the OID, description and permanence flag exactly as set on dto;
        /// no OID is generated here.
        /// </summary>
        public bool INSERT_PERFIL(PerfilDto dto)
        {
            String sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_PERFILES);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cOIDPerfil", SqlDbType.VarChar, dto.sOIDPerfil));
                cmd.Parameters.Add(NewInputParameter("@p_cstrDescripcion", SqlDbType.VarChar, dto.sDescripcion));
                cmd.Parameters.Add(NewInputParameter("@p_iblnIsPermanente", SqlDbType.SmallInt, dto.siIsPermanente));

                sQuery = SP_INSERT_PERFILES + " @p_cOIDPerfil = " + (dto.sOIDPerfil == null ? "null" : dto.sOIDPerfil) +
                    ", @p_cstrDescripcion = " + (dto.sDescripcion == null ? "null" : dto.sDescripcion) +
                    ", @p_iblnIsPermanente = " + dto.siIsPermanente;
                // The result becomes true only once ExecuteNonQuery returns; a SqlException skips
                // the assignment and is rethrown, so this method never returns false.
                Boolean i = false;

                cmd.ExecuteNonQuery();
                i = true;

                return i;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PerfilDao - INSERT_PERFIL : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the rows the existence procedure yields for the given description, mapped in the
        /// same column order as SEARCH_PERFILES; an empty list means the procedure returned no
        /// rows.
        /// </summary>
        public List<PerfilDto> EXISTS_PERFIL_BY_DESC(PerfilDto dto)
        {
            String sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_EXISTS_PERFIL_BY_DESC);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cstrDescripcion", SqlDbType.VarChar, dto.sDescripcion));

                sQuery = SP_EXISTS_PERFIL_BY_DESC + " @p_cstrDescripcion = " + (dto.sDescripcion == null ? "null" : dto.sDescripcion);

                SqlDataReader dr = cmd.ExecuteReader();
                List<PerfilDto> list = new List<PerfilDto>();

                int col = 0;
                while (dr.Read())
                {
                    col = 0;
                    PerfilDto entity = new PerfilDto();
                    entity.sOIDPerfil = DBNullToNotNull.GetString(dr, col++);
                    entity.sDescripcion = DBNullToNotNull.GetString(dr, col++);
                    entity.siIsPermanente = DBNullToNotNull.GetSmallInt(dr, col++);
                    list.Add(entity);
                }
                dr.Close();
                return list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PerfilDao - EXISTS_PERFIL_X_DESC : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }
		
		/// <summary>
		/// Reads the count as a scalar. Convert.ToInt64 turns a null scalar, as when no row comes
		/// back, into 0, while a DBNull value throws InvalidCastException, which the SqlException
		/// handler does not catch.
		/// </summary>
		public long COUNT_IDENTIDAD_LOGIN(IdentidadDto dto)
        {
            String sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_IDENTIDAD_LOGIN);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cstrLogin", SqlDbType.VarChar, dto.sLogin));

                sQuery = SP_COUNT_IDENTIDAD_LOGIN + " @p_cstrLogin = " + (dto.sLogin == null ? "null" : dto.sLogin);

                long count = 0;

                count = Convert.ToInt64(cmd.ExecuteScalar());
                return count;


            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PerfilDao - COUNT_IDENTIDAD_LOGIN : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }

        }
        
        /// <summary>
        /// Sends the permanence flag, OID and description to the update procedure. SqlClient binds
        /// stored procedure parameters by name, so adding the flag first does not shift the values.
        /// A true result means only that execution did not throw.
        /// </summary>
        public bool UPDATE_PERFIL(PerfilDto dto)
        {
            String sQuery = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_UPDATE_PERFIL);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_iblnIsPermanente", SqlDbType.SmallInt, dto.siIsPermanente));
                cmd.Parameters.Add(NewInputParameter("@p_cOIDPerfil", SqlDbType.VarChar, dto.sOIDPerfil));
                cmd.Parameters.Add(NewInputParameter("@p_cstrDescripcion", SqlDbType.VarChar, dto.sDescripcion));

                sQuery = SP_UPDATE_PERFIL + " @p_iblnIsPermanente = " + dto.siIsPermanente +
                    ", @p_cOIDPerfil = " + (dto.sOIDPerfil == null ? "null" : dto.sOIDPerfil) +
                    ", @p_cstrDescripcion = " + (dto.sDescripcion == null ? "null" : dto.sDescripcion);

                Boolean i = false;

                int result = cmd.ExecuteNonQuery();
                i = true;

                return i;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PerfilDao - UPDATE_PERFIL : " + sQuery + " | Error: " + ex.Message);
                throw ex;
            }
        }        

    }
}
