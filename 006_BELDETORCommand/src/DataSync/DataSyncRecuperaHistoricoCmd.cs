/*
 * Query command that returns historical control records for sync, gated by a control row.
 * PerformOperation first reads that row with GET_CUARTETO_CONTROL_HISTORICO, replacing the DTO
 * passed to the constructor. Only after that does it run SEARCH_RECUPERA_HISTORICO. A missing
 * control row or a skipped history query leaves the result false.
 */
using BELDETOR.Dao.DataSync;
using BELDETOR.Dto;
using System.Collections.Generic;

namespace BELDETOR.Command.DataSync
{
    public class DataSyncRecuperaHistoricoCmd : AbstractCmd
    {
        private ControlHistoricoDto controlHistoricoDto;
        /// <summary>
        /// Initialized to an empty list, so the getter returns an empty list rather than null when
        /// the history query is skipped.
        /// </summary>
        List<BELDETOR.Dto.DataSync.ControlHistoricoExtendedDto> listControlHistoricoDto = new List<BELDETOR.Dto.DataSync.ControlHistoricoExtendedDto>();


        public DataSyncRecuperaHistoricoCmd(ControlHistoricoDto dto)
        {
            controlHistoricoDto = dto;
        }

        protected override string GetName()
        {
            return "DataSyncRecuperaHistoricoCmd";
        }

        protected override string GetArgumentString()
        {
            return controlHistoricoDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool resultado = false;

            ControlHistoricoDao controlHistoricoDaoo = new ControlHistoricoDao(sqlConnection, sqlTransaction);

            controlHistoricoDto = new ControlHistoricoDto();
            // The control row comes from the database, not from the constructor argument, which
            // this assignment replaces.
            controlHistoricoDto = controlHistoricoDaoo.GET_CUARTETO_CONTROL_HISTORICO();

            if (controlHistoricoDto != null)
            {
                // History is loaded only when iCuarteto is 1; any other value leaves the result
                // false and the list empty.
                if (controlHistoricoDto.iCuarteto == 1)//el cuarteto esta abierto
                {
                    listControlHistoricoDto = controlHistoricoDaoo.SEARCH_RECUPERA_HISTORICO();
                    // Example: iCuarteto 1 with three history rows gives true, and iCuarteto 1
                    // with no rows gives false and an empty list.
                    if (listControlHistoricoDto.Count > 0)
                    {
                        resultado = true;
                    }
                    else
                    {
                        resultado = false;
                    }
                }
            }
            else
            {
                resultado = false;
            }
            return resultado;
        }

        public List<BELDETOR.Dto.DataSync.ControlHistoricoExtendedDto> GetResultControlHistorico()
        {
            return listControlHistoricoDto;
        }
    }
}
