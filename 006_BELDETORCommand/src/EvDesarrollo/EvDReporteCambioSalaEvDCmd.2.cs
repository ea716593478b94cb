/*
 * Runs SalaNinoDao.SEARCH_REPORTE_CAMBIO_SALA_EVD for the filter in a SalaNinoExtendedDto, outside
 * a transaction. The returned rows are kept for GetResult, and PerformOperation reports success
 * only when at least one row comes back.
 */
using BELDETOR.ServiceLayer;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dao;
using System.Collections.Generic;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteCambioSalaEvDCmd : AbstractCmd
    {
        private SalaNinoExtendedDto dtoSalaNinoExtended;
        private List<SalaNinoExtendedDto> listSalaNinoExtendedDto;

        public EvDReporteCambioSalaEvDCmd(SalaNinoExtendedDto dto)
        {
            this.dtoSalaNinoExtended = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDReporteCambioSalaEvDCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoSalaNinoExtended.ToString();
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
            bool bPerformOp = false;
            SalaNinoDao oDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            listSalaNinoExtendedDto = oDao.SEARCH_REPORTE_CAMBIO_SALA_EVD(dtoSalaNinoExtended);

            // Zero rows give false, but the empty list is still stored and returned by GetResult.
            // A null list from the DAO would throw NullReferenceException on Count.
            if (listSalaNinoExtendedDto.Count > 0)
            {
                bPerformOp = true;
            }
            else
            {
                bPerformOp = false;
            }

            return bPerformOp;
        }

        /// <summary>
        /// Null before PerformOperation. Afterwards it holds the DAO's list, which may be empty.
        /// </summary>
        public List<SalaNinoExtendedDto> GetResult()
        {
            return listSalaNinoExtendedDto;
        }

    }
}
