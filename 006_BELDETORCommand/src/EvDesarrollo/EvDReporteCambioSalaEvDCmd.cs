/*
 * Runs a room-change report search, without a transaction, using a child's extended room record as
 * the criteria, and keeps the resulting list. PerformOperation succeeds only when the search
 * returns at least one row. GetResult hands back the list, which may be empty after a false
 * result.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteCambioSalaEvDCmd : AbstractCmd
    {
        private SalaNinoExtendedDto dtoSalaNinoExtended;

        private List<SalaNinoExtendedDto> listSalaNinoExtendedDto;

        public EvDReporteCambioSalaEvDCmd(SalaNinoExtendedDto dto)
        {
            dtoSalaNinoExtended = dto;

            bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "EvDReporteCambioSalaEvDCmd";
        }

        protected override String GetArgumentString()
        {
            return dtoSalaNinoExtended.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean result = false;
            SalaNinoDao daoSalaNino = new SalaNinoDao(sqlConnection, sqlTransaction);
            // The DAO must return a list, even an empty one, because Count is read next without a
            // null check.
            listSalaNinoExtendedDto = daoSalaNino.SEARCH_REPORTE_CAMBIO_SALA_EVD(dtoSalaNinoExtended);


            if (listSalaNinoExtendedDto.Count > 0)
            {
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }

        public List<SalaNinoExtendedDto> GetResult()
        {
            // Stays null until PerformOperation has run.
            return listSalaNinoExtendedDto;
        }

    }
}
