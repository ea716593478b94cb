/*
 * Runs three privilege stored procedures: inserting a link of profile, group and permission
 * identifiers, listing privileges with descriptions, and counting links that match a key. Each
 * method gets a command for its procedure from the base class, binds DTO fields as input
 * parameters and builds a readable call text kept only for the error log. A SqlException is logged
 * with that text and thrown again.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;

namespace BELDETOR.Dao.AccesoComun
{
    public class PrivilegioDao : AbstractDao
    {

        #region Propiedades
       

        #region Stores Procedures

        private const string SP_INSERT_PRIVILEGIO = "usp_CreatePrivilegios";
        private const string SP_SEARCH_PRIVILEGIO = "usp_ReadPrivilegiosDV";        
        private const string SP_COUNT_PRIVILEGIO = "usp_ReadPrivilegiosCountByLlave"; 

        #endregion

        #endregion
        
        #region Constructors

        /// <summary>
        /// Passes the connection and transaction unchanged to the base constructor; nothing here
        /// commits or rolls back.
        /// </summary>
        public PrivilegioDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }

        #endregion

        #region Metodos
        /// <summary>
        /// Inserts the three identifiers; true only means the procedure ran without throwing,
        /// because the affected-row count is discarded.
        /// </summary>
        public bool INSERT_PRIVILEGIO(PrivilegioDto dto)
        {
            System.String traceDB = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_INSERT_PRIVILEGIO);
                cmd.CommandType = CommandType.StoredProcedure;

                cmd.Parameters.Add(NewInputParameter("@p_cOIDPerfil", SqlDbType.VarChar, dto.sOIDPerfil));
                cmd.Parameters.Add(NewInputParameter("@p_cOIDGrupo", SqlDbType.VarChar, dto.sOIDGrupo));
                cmd.Parameters.Add(NewInputParameter("@p_cOIDPermiso", SqlDbType.VarChar, dto.sOIDPermiso));


                // Null identifiers print as the word null in this log text.
                traceDB = "usp_CreatePrivilegios @p_cOIDPerfil = " + ((dto.sOIDPerfil == null)  ? "null" : dto.sOIDPerfil) +
                ", @p_cOIDGrupo = " + ((dto.sOIDGrupo == null)  ? "null" : dto.sOIDGrupo) +
                ", @p_cOIDPermiso = " + ((dto.sOIDPermiso == null)  ? "null" : dto.sOIDPermiso);


                bool resultado = false;
                cmd.ExecuteNonQuery();
                resultado = true;
                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PrivilegioDao - INSERT_PRIVILEGIO : " + traceDB + " | Error: " + ex.Message);
                throw ex;
            }
        }

        /// <summary>
        /// Each row fills the permission and profile identifiers and their two descriptions;
        /// sOIDGrupo is not read, so it keeps whatever a new PrivilegioExtendedDto holds.
        /// </summary>
        public List<PrivilegioExtendedDto> SEARCH_PRIVILEGIO()
        {
            System.String traceDB = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_SEARCH_PRIVILEGIO);
                cmd.CommandType = CommandType.StoredProcedure;
                traceDB = SP_SEARCH_PRIVILEGIO;

                SqlDataReader reader = cmd.ExecuteReader();
                List<PrivilegioExtendedDto> dtos = new List<PrivilegioExtendedDto>();

                while (reader.Read())
                {
                    PrivilegioExtendedDto dtoR;
                    // Columns are read by position 0 to 3, so the procedure's column order must
                    // match the order of the assignments below.
                    int i = 0;
                    dtoR = new PrivilegioExtendedDto();
                    dtoR.sOIDPermiso = DBNullToNotNull.GetString(reader, i++);
                    dtoR.sOIDPerfil = DBNullToNotNull.GetString(reader, i++);
                    dtoR.sDescripcionPermiso = DBNullToNotNull.GetString(reader, i++);
                    dtoR.sDescripcionPerfil = DBNullToNotNull.GetString(reader, i++);
                    

                    dtos.Add(dtoR);
                }
                reader.Close();
                return dtos;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PrivilegioDao - SEARCH_PRIVILEGIO : " + traceDB + " | Error: " + ex.Message);
                throw ex;
            }
        }


        /// <summary>
        /// Sends all three identifiers as the key and returns the procedure's scalar as a long.
        /// </summary>
        public long COUNT_PRIVILEGIO(PrivilegioDto dto)
        {
            String traceDB = "";
            try
            {
                SqlCommand cmd = this.GetNewCommand(SP_COUNT_PRIVILEGIO);
                cmd.CommandType = CommandType.StoredProcedure;
                
                cmd.Parameters.Add(NewInputParameter("@p_cOIDPerfil", SqlDbType.VarChar, dto.sOIDPerfil));
                cmd.Parameters.Add(NewInputParameter("@p_cOIDGrupo", SqlDbType.VarChar, dto.sOIDGrupo));
                cmd.Parameters.Add(NewInputParameter("@p_cOIDPermiso", SqlDbType.VarChar, dto.sOIDPermiso));

                traceDB = "usp_ReadPrivilegiosCountByLlave @p_cOIDPerfil = " + ((dto.sOIDPerfil == null) ? "null" : dto.sOIDPerfil) +
                ", @p_cOIDGrupo = " + ((dto.sOIDGrupo == null) ? "null" : dto.sOIDGrupo) +
                ", @p_cOIDPermiso = " + ((dto.sOIDPermiso == null) ? "null" : dto.sOIDPermiso);
    
                long resultado = 0;
                // A null scalar becomes 0 through Convert.ToInt64, while DBNull throws
                // InvalidCastException, which is not logged here.
                resultado = System.Convert.ToInt64(cmd.ExecuteScalar());
                return resultado;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("PrivilegioDao - COUNT_PRIVILEGIO : " + traceDB + " | Error: " + ex.Message);
                throw ex;
            }
        }        
        #endregion
    }
}
