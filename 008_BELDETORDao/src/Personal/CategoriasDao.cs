/*
 * Loads the Categorias list by running one stored procedure with no parameters. Each result row is
 * mapped by column position into a CategoriasExtendedDto, which holds both the category and its
 * clasificación code and description. The connection and transaction given to the constructor are
 * passed to AbstractDao, and the command comes from the base class's GetNewCommand.
 */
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
    /// Description: Acciones relacionadas con el acceso a datos para el objeto Categorias
    /// </summary>
    public class CategoriasDao : AbstractDao
    {
        #region CONSTANTES
        private const string SP_SEARCH_CATEGORIAS = "usp_IpeReadCategorias"; //redmine # 708587 personal operativo
        #endregion

        #region METODOS
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="sqlConnection"></param>
        /// <param name="sqlTransaction"></param>
        public CategoriasDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion
        #region Read
        /// <summary>
        /// Returns one DTO per row, in the order the procedure returns them. With no rows it
        /// returns an empty list, never null. A SqlException is logged here and rethrown; other
        /// exceptions pass through unlogged.
        /// </summary>
        public List<CategoriasExtendedDto> SEARCH_CATEGORIAS()
        {
            string _debugCommandText = "";
            try
            {
                SqlCommand mySqlCommand = GetNewCommand(SP_SEARCH_CATEGORIAS);
                mySqlCommand.CommandType = CommandType.StoredProcedure;

                _debugCommandText = SP_SEARCH_CATEGORIAS;

                SqlDataReader read = mySqlCommand.ExecuteReader();
                List<CategoriasExtendedDto> _list = new List<CategoriasExtendedDto>();

                while (read.Read())
                {
                    // The ordinal restarts at 0 for each row. The four reads assume the columns
                    // come as category code, category description, classification code and
                    // classification description, so reordering either side shifts every later
                    // field.
                    int _index = 0;
                    CategoriasExtendedDto _dto = new CategoriasExtendedDto();
                    _dto.siCveCategoria = DBNullToNotNull.GetInt16(read, _index++);
                    _dto.sDescCategoria = DBNullToNotNull.GetString(read, _index++);
                    _dto.siCveClasificacion = DBNullToNotNull.GetInt16(read, _index++);
                    _dto.sDescClasificacion = DBNullToNotNull.GetString(read, _index++);
                    _list.Add(_dto);
                }
                read.Close();
                return _list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("CategoriasDao - SEARCH_CATEGORIAS : " + _debugCommandText + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion

    }
}
