/*
 * Runs three stored procedures over privilege records keyed by profile, group and permission:
 * inserting one, reading all of them with their descriptions, and counting those that match a key
 * set. Each method gets a command from the base class's GetNewCommand, adds its parameters and
 * keeps a text copy of the call for the log. On SqlException it writes that text and the error
 * message through CommonLogger, then rethrows. The connection and transaction passed to the
 * constructor go to the base class, and this class never commits, rolls back or closes them.
 */
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.AccesoComun;

namespace BELDETOR.Dao.AccesoComun
{
    public class PrivilegioDao : AbstractDao
    {
        private const string SP_INSERT_PRIVILEGIO = "usp_CreatePrivilegios";
        private const string SP_SEARCH_PRIVILEGIO = "usp_ReadPrivilegiosDV";
        private const string SP_COUNT_PRIVILEGIO = "usp_ReadPrivilegiosCountByLlave";

        public PrivilegioDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        public bool INSERT_PRIVILEGIO(PrivilegioDto dto)
        {
            string stmtLog = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_INSERT_PRIVILEGIO);
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add(NewInputParameter("@p_cOIDPerfil", SqlDbType.VarChar, dto.sOIDPerfil));
                cmd.Parameters.Add(NewInputParameter("@p_cOIDGrupo", SqlDbType.VarChar, dto.sOIDGrupo));
                cmd.Parameters.Add(NewInputParameter("@p_cOIDPermiso", SqlDbType.VarChar, dto.sOIDPermiso));

                // Null keys are written as the literal text null, so the log tells a missing key
                // apart from an empty one.
                stmtLog = SP_INSERT_PRIVILEGIO
                    + " @p_cOIDPerfil = " + (dto.sOIDPerfil == null ? "null" : dto.sOIDPerfil)
                    + ", @p_cOIDGrupo = " + (dto.sOIDGrupo == null ? "null" : dto.sOIDGrupo)
                    + ", @p_cOIDPermiso = " + (dto.sOIDPermiso == null ? "null" : dto.sOIDPermiso);
                bool retorno = false;
                cmd.ExecuteNonQuery();
                // The result is true whenever ExecuteNonQuery returns without throwing; the
                // affected row count is not checked, so a call that changes zero rows still yields
                // true.
                retorno = true;
                return retorno;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("PrivilegioDao - INSERT_PRIVILEGIO : " + stmtLog + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        /// <summary>
        /// Takes no filter and returns every row the procedure yields; no rows gives an empty list,
        /// not null.
        /// </summary>
        public List<PrivilegioExtendedDto> SEARCH_PRIVILEGIO()
        {
            string stmtLog = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_SEARCH_PRIVILEGIO);
                cmd.CommandType = CommandType.StoredProcedure;
                stmtLog = SP_SEARCH_PRIVILEGIO ;
                SqlDataReader rd = cmd.ExecuteReader();
                List<PrivilegioExtendedDto> arlPrivilegioExtendedDto = new List<PrivilegioExtendedDto>();
                while (rd.Read())
                {
                    int item;
                    PrivilegioExtendedDto dto;
                    // The ordinal restarts at 0 for each row, so columns are read by position:
                    // permission key, profile key, permission description, profile description.
                    // The procedure's column order must match this sequence.
                    item = 0;
                    dto = new PrivilegioExtendedDto();
                    dto.sOIDPermiso = DBNullToNotNull.GetString(rd, item++);
                    dto.sOIDPerfil = DBNullToNotNull.GetString(rd, item++);
                    dto.sDescripcionPermiso = DBNullToNotNull.GetString(rd, item++);
                    dto.sDescripcionPerfil = DBNullToNotNull.GetString(rd, item++);
                    arlPrivilegioExtendedDto.Add(dto);
                }
                // The reader is closed before returning so the same connection can run its next
                // command.
                rd.Close();
                return arlPrivilegioExtendedDto;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("PrivilegioDao - SEARCH_PRIVILEGIO : " + stmtLog + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }

        public long COUNT_PRIVILEGIO(PrivilegioDto dto)
        {
            string stmtLog = "";
            try
            {
                SqlCommand cmd = GetNewCommand(SP_COUNT_PRIVILEGIO);
                cmd.CommandType = CommandType.StoredProcedure;
                // Sends the same three keys as INSERT_PRIVILEGIO, so a caller can count existing
                // matches before inserting.
                cmd.Parameters.Add(NewInputParameter("@p_cOIDPerfil", SqlDbType.VarChar, dto.sOIDPerfil));
                cmd.Parameters.Add(NewInputParameter("@p_cOIDGrupo", SqlDbType.VarChar, dto.sOIDGrupo));
                cmd.Parameters.Add(NewInputParameter("@p_cOIDPermiso", SqlDbType.VarChar, dto.sOIDPermiso));

                stmtLog = SP_COUNT_PRIVILEGIO
                    + " @p_cOIDPerfil = " + (dto.sOIDPerfil == null ? "null" : dto.sOIDPerfil)
                    + ", @p_cOIDGrupo = " + (dto.sOIDGrupo == null ? "null" : dto.sOIDGrupo)
                    + ", @p_cOIDPermiso = " + (dto.sOIDPermiso == null ? "null" : dto.sOIDPermiso);
                long retorno = 0;
                // ExecuteScalar takes the first column of the first row. With no rows it returns
                // null, which Convert.ToInt64 turns into 0. A DBNull value would throw
                // InvalidCastException, which the SqlException handler does not log.
                retorno = Convert.ToInt64(cmd.ExecuteScalar());
                return retorno;
            }
            catch (SqlException sqlEx)
            {
                CommonLogger.EscribeLog("PrivilegioDao - COUNT_PRIVILEGIO : " + stmtLog + " | Error: " + sqlEx.Message);
                throw sqlEx;
            }
        }
    }
}
