/*
 * Reads the EstadoContrato catalogue by running one stored procedure with no parameters on the
 * command from AbstractDao's GetNewCommand. Each row becomes an EstadoContratoDto with a short
 * code and its description. The constructor only forwards the connection and transaction to the
 * base class.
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
    /// Description: Acciones relacionadas con el acceso a datos para el objeto EstadoContrato
    /// </summary>
    public class EstadoContratoDao : AbstractDao
    {
        #region CONSTANTES
        private const string SP_SEARCH_ESTADO_CONTRATO = "usp_IpeReadEstadoContrato"; //redmine # 708587 personal operativo
        #endregion

        #region METODOS
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="sqlConnection"></param>
        /// <param name="sqlTransaction"></param>
        public EstadoContratoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction)
            : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion
        #region Read
        /// <summary>
        /// Builds the list in the order the procedure returns rows, or returns an empty list when
        /// there are none. A SqlException is logged with the procedure name and rethrown; other
        /// exceptions are not caught.
        /// </summary>
        public List<EstadoContratoDto> SEARCH_ESTADO_CONTRATO()
        {
            string _debugCommandText = "";
            try
            {
                SqlCommand mySqlCommand = GetNewCommand(SP_SEARCH_ESTADO_CONTRATO);
                mySqlCommand.CommandType = CommandType.StoredProcedure;

                _debugCommandText = SP_SEARCH_ESTADO_CONTRATO;

                SqlDataReader read = mySqlCommand.ExecuteReader();
                List<EstadoContratoDto> _list = new List<EstadoContratoDto>();

                while (read.Read())
                {
                    // Column positions are fixed: 0 is the code, read as Int16, and 1 is the
                    // description. The procedure's select list must keep that order.
                    int _index = 0;
                    EstadoContratoDto _dto = new EstadoContratoDto();
                    _dto.siCveEstadoContrato = DBNullToNotNull.GetInt16(read, _index++);
                    _dto.sDescripcion = DBNullToNotNull.GetString(read, _index++);
                    _list.Add(_dto);
                }
                read.Close();
                return _list;
            }
            catch (SqlException ex)
            {
                CommonLogger.EscribeLog("EstadoContratoDao - SEARCH_ESTADO_CONTRATO : " + _debugCommandText + " | Error: " + ex.Message);
                throw ex;
            }
        }
        #endregion

    }
}
