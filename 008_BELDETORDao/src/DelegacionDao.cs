/*
 * Looks up delegations through stored procedures and maps each row to a DelegacionDto by column
 * position. SEARCH_DELEGACION lists all delegations, and SEARCH_DELEGACION_POR_CVE filters them by
 * key. GET_DELEGACION calls that same key procedure but returns a single object only when exactly
 * one row comes back. The two list methods log the call text and rethrow on a SqlException, while
 * GET_DELEGACION does not catch anything.
 */
using System.Collections.Generic;
using System.Text;
using System.Data.SqlClient;
using BELDETOR.Dto;
using System.Data;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao
{
    public class DelegacionDao : AbstractDao
    {
        #region Constantes
        private const string SP_SEARCH_DELEGACION = "usp_ReadDelegacion";
        private const string SP_SEARCH_DELEGACION_POR_CVE = "usp_ReadDelegacionesDes";
        /// <summary>
        /// Names the same procedure as SP_SEARCH_DELEGACION_POR_CVE, so both methods that use these
        /// constants read the same column layout.
        /// </summary>
        private const string SP_GET_DELEGACION = "usp_ReadDelegacionesDes";
        #endregion /Constantes

        #region Constructores
        public DelegacionDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {

        }
        #endregion /Constructores

        #region Metodos

        /// <summary>
        /// Obtienes las Delegaciones.
        /// </summary>
        public List<DelegacionDto> SEARCH_DELEGACION()
        {
            string cadenaLogEjec = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(DelegacionDao.SP_SEARCH_DELEGACION);
                sqlCommand.CommandType = CommandType.StoredProcedure;
                // Only the procedure name is logged because the procedure takes no parameters.
                cadenaLogEjec = DelegacionDao.SP_SEARCH_DELEGACION;
                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                List<DelegacionDto> delegacionDtos = new List<DelegacionDto>();

                while (sqlDataReader.Read())
                {
                    DelegacionDto delegacionDto;
                    int i = 0;

                    delegacionDto = new DelegacionDto();
                    // This procedure returns the key, the description and the short description in
                    // columns 0, 1 and 2.
                    delegacionDto.sCveDelegacion = DBNullToNotNull.GetString(sqlDataReader, i++);
                    delegacionDto.sDescripcion = DBNullToNotNull.GetString(sqlDataReader, i++);
                    delegacionDto.sDescripcionCorta = DBNullToNotNull.GetString(sqlDataReader, i++);

                    delegacionDtos.Add(delegacionDto);
                }
                // Closing before returning lets the same connection run its next command; an open
                // reader would block that unless multiple active result sets are enabled.
                sqlDataReader.Close();
                return delegacionDtos;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("DelegacionDao - SEARCH_DELEGACION : " + cadenaLogEjec + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }
        public List<DelegacionDto> SEARCH_DELEGACION_POR_CVE(DelegacionDto dto)
        {
            string cadenaLogEjec = "";
            try
            {
                SqlCommand sqlCommand = GetNewCommand(DelegacionDao.SP_SEARCH_DELEGACION_POR_CVE);
                sqlCommand.CommandType = CommandType.StoredProcedure;

                sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
                // Built before execution so that a failure logs the key that was searched; a null
                // key is written as null.
                cadenaLogEjec = DelegacionDao.SP_SEARCH_DELEGACION_POR_CVE
                    + " @p_cCveDelegacion = " + (dto.sCveDelegacion == null ? "null" : dto.sCveDelegacion);

                SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
                List<DelegacionDto> delegacionDtos = new List<DelegacionDto>();

                while (sqlDataReader.Read())
                {
                    DelegacionDto delegacionDto;
                    int i = 0;

                    delegacionDto = new DelegacionDto();
                    // Unlike SEARCH_DELEGACION, this procedure returns the description first, then
                    // the key, then the short description, so the ordinal mapping differs.
                    delegacionDto.sDescripcion = DBNullToNotNull.GetString(sqlDataReader, i++);
                    delegacionDto.sCveDelegacion = DBNullToNotNull.GetString(sqlDataReader, i++);
                    delegacionDto.sDescripcionCorta = DBNullToNotNull.GetString(sqlDataReader, i++);

                    delegacionDtos.Add(delegacionDto);
                }
                sqlDataReader.Close();
                return delegacionDtos;
            }
            catch (SqlException sqlException)
            {
                CommonLogger.EscribeLog("DelegacionDao - SEARCH_DELEGACION_POR_CVE : " + cadenaLogEjec + " | Error: " + sqlException.Message);
                throw sqlException;
            }
        }

        public DelegacionDto GET_DELEGACION(DelegacionDto dto)
        {
            DelegacionDto delegacionDto = null;
            SqlCommand sqlCommand = GetNewCommand(DelegacionDao.SP_GET_DELEGACION);
            sqlCommand.CommandType = CommandType.StoredProcedure;

            sqlCommand.Parameters.Add(NewInputParameter("@p_cCveDelegacion", SqlDbType.VarChar, dto.sCveDelegacion));
            int contador = 0;
            SqlDataReader sqlDataReader = sqlCommand.ExecuteReader();
            // One object is reused for every row, so after the loop it holds the last row read.
            DelegacionDto delegacionReturn = new DelegacionDto();
            while (sqlDataReader.Read())
            {
                int i = 0;

                delegacionReturn.sDescripcion = DBNullToNotNull.GetString(sqlDataReader, i++);
                delegacionReturn.sCveDelegacion = DBNullToNotNull.GetString(sqlDataReader, i++);
                delegacionReturn.sDescripcionCorta = DBNullToNotNull.GetString(sqlDataReader, i++);
                contador++;
            }
            sqlDataReader.Close();
            // Exactly one row yields the object, while zero rows or duplicates yield null; for
            // example, a key that matches two rows leaves contador at 2 and the method returns
            // null.
            if (contador == 1)
                delegacionDto = delegacionReturn;
            else
                delegacionDto = null;

            return delegacionDto;
        }
        #endregion /Metodos
    }
}
