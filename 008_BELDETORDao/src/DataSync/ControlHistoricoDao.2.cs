/*
 * Reads history-control data through two parameterless stored procedures: one whose first column
 * is read as a single integer, and one whose rows become a list of messages. Both read columns by
 * position through DBNullToNotNull and close the reader after reading. Neither method catches
 * exceptions, so they reach the caller without being logged.
 */
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;

namespace BELDETOR.Dao.DataSync
{
    public class ControlHistoricoDao : AbstractDao
    {
        private const string SP_GET_CUARTETO_CONTROL_HISTORICO = "usp_ReadControlHistorico";
        private const string SP_SEARCH_RECUPERA_HISTORICO = "usp_ReadRecuperaHistorico";

        public ControlHistoricoDao(SqlConnection sqlConnection, SqlTransaction sqlTransaction) : base(sqlConnection, sqlTransaction)
        {
        }

        /// <summary>
        /// Returns a DTO whose iCuarteto is the first column of the result, but only when exactly
        /// one row comes back. Zero rows, or for example two rows, give null.
        /// </summary>
        public ControlHistoricoDto GET_CUARTETO_CONTROL_HISTORICO()
        {
            SqlCommand newCommand = base.GetNewCommand(SP_GET_CUARTETO_CONTROL_HISTORICO);
            newCommand.CommandType = CommandType.StoredProcedure;
            int count = 0;
            SqlDataReader sqlDataReader = newCommand.ExecuteReader();
            ControlHistoricoDto controlHistoricoDto = new ControlHistoricoDto();
            while (sqlDataReader.Read())
            {
                int i = 0;
                controlHistoricoDto.iCuarteto = DBNullToNotNull.GetInt(sqlDataReader, i++);
                count++;
            }
            sqlDataReader.Close();
            if (count != 1)
            {
                controlHistoricoDto = null;
            }
            return controlHistoricoDto;
        }
        /// <summary>
        /// Builds one DTO per row, with sMensaje taken from the first column. No rows give an empty
        /// list rather than null.
        /// </summary>
        public List<BELDETOR.Dto.DataSync.ControlHistoricoExtendedDto> SEARCH_RECUPERA_HISTORICO()
        {
            SqlCommand newCommand = base.GetNewCommand(SP_SEARCH_RECUPERA_HISTORICO);
            newCommand.CommandType = CommandType.StoredProcedure;
            List<BELDETOR.Dto.DataSync.ControlHistoricoExtendedDto> list = new List<BELDETOR.Dto.DataSync.ControlHistoricoExtendedDto>();
            SqlDataReader sqlDataReader = newCommand.ExecuteReader();
            while (sqlDataReader.Read())
            {
                int i = 0;
                BELDETOR.Dto.DataSync.ControlHistoricoExtendedDto items = new BELDETOR.Dto.DataSync.ControlHistoricoExtendedDto();
                items.sMensaje = DBNullToNotNull.GetString(sqlDataReader, i++);
                list.Add(items);
            }
            sqlDataReader.Close();
            return list;
        }
    }
}
