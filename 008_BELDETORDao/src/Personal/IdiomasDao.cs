/*
 * Reads the Idiomas catalogue by running one stored procedure with no parameters. Each row is
 * mapped into an IdiomasDto with an Int16 code and a description. The connection and transaction
 * come from the constructor and are forwarded to AbstractDao.
 */
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.Personal
{
    /// <summary>
    /// Description: Acciones relacionadas con el acceso a datos para el objeto Idiomas
    /// </summary>
    public class IdiomasDao : AbstractDao
    {
        #region CONSTANTES
        private const string SP_SEARCH_IDIOMAS = "usp_IpeReadIdiomas"; //redmine # 708587 personal operativo
        #endregion

        #region METODOS
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="sqlConnection"></param>
        /// <param name="sqlTransaction"></param>
        public IdiomasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion
        #region Read
        /// <summary>
        /// Rows keep the order the procedure returns them, and an empty result yields an empty
        /// list. Only a SqlException is logged, with the procedure name, before being rethrown.
        /// </summary>
        public List<IdiomasDto> SEARCH_IDIOMAS()
        {
            string _debugCommandText = "";
            try
            {
                SqlCommand mySqlCommand = GetNewCommand(SP_SEARCH_IDIOMAS);
                mySqlCommand.CommandType = CommandType.StoredProcedure;

                _debugCommandText = SP_SEARCH_IDIOMAS;

                SqlDataReader read = mySqlCommand.ExecuteReader();
                List<IdiomasDto> _list = new List<IdiomasDto>();

                while (read.Read())
                {
                    // Reset for each row so that column 0 always feeds siCveIdioma and column 1
                    // feeds sDescripcion. Adding a column to the procedure ahead of these would
                    // shift both.
                    int _index = 0;
                    IdiomasDto _dto = new IdiomasDto();
                    _dto.siCveIdioma = DBNullToNotNull.GetInt16(read, _index++);
                    _dto.sDescripcion = DBNullToNotNull.GetString(read, _index++);
                    _list.Add(_dto);
                }
                read.Close();
                return _list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("IdiomasDao - SEARCH_IDIOMAS : " + _debugCommandText + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion

    }
}
