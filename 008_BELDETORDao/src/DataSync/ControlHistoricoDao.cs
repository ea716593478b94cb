/*
 * Reads synchronisation history control data through two parameterless stored procedures.
 * GET_CUARTETO_CONTROL_HISTORICO expects a single-row result and returns null otherwise.
 * SEARCH_RECUPERA_HISTORICO turns every row into a DTO that carries only a message. Neither method
 * catches exceptions, and each closes its reader only after its read loop finishes.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.DataSync;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.DataSync
{
    public class ControlHistoricoDao : AbstractDao
    {
        private const string SP_GET_CUARTETO_CONTROL_HISTORICO = "usp_ReadControlHistorico";
        private const string SP_SEARCH_RECUPERA_HISTORICO = "usp_ReadRecuperaHistorico";
        #region Constructor
        public ControlHistoricoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }
        #endregion



        /// <summary>
        /// Each row overwrites iCuarteto on the same object, so only the row count decides the
        /// outcome. One row returns that value; zero or several rows return null. Example: two rows
        /// give count 2 and a null result.
        /// </summary>
        public ControlHistoricoDto GET_CUARTETO_CONTROL_HISTORICO()
        {
            ControlHistoricoDto dto=null;
            SqlCommand command = GetNewCommand(SP_GET_CUARTETO_CONTROL_HISTORICO);
            command.CommandType = CommandType.StoredProcedure;
            int count = 0;
            SqlDataReader reader = command.ExecuteReader();
            ControlHistoricoDto mydto = new ControlHistoricoDto();
            while (reader.Read())
            {
                int i = 0;
                mydto.iCuarteto = DBNullToNotNull.GetInt(reader, i++);
                count++;
            }
            reader.Close();
            if (count == 1)
                dto = mydto;
            else dto = null;
            return dto;
        }

        /// <summary>
        /// Reads only the first column of each row. An empty result gives an empty list, not null.
        /// </summary>
        public List<ControlHistoricoExtendedDto> SEARCH_RECUPERA_HISTORICO()
        {
            SqlCommand command = GetNewCommand(SP_SEARCH_RECUPERA_HISTORICO);
            command.CommandType = CommandType.StoredProcedure;

            List<ControlHistoricoExtendedDto> result = new List<ControlHistoricoExtendedDto>();
            SqlDataReader reader = command.ExecuteReader();
            while (reader.Read())
            {
                ControlHistoricoExtendedDto tmp;
                int i = 0;
                tmp = new ControlHistoricoExtendedDto();
                tmp.sMensaje = DBNullToNotNull.GetString(reader, i++);
                result.Add(tmp);
            }
            reader.Close();
            return result;
        }
    }
}
