/*
 * Retrieves the deleted-evaluations report through the schedule DAO, without a transaction, using
 * an extended schedule DTO as the criteria. PerformOperation makes one search and succeeds only
 * when at least one row is returned. GetResult hands back the list either way.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dao.EvDesarrollo;
using BELDETOR.Dto;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dto.Alarmas;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteEvaluacionesEliminadasCmd : AbstractCmd
    {
        private EvDProgramacionNinoExamenExtendedDto dtoReporteEvaluaElimDto;

        private List<EvDProgramacionNinoExamenExtendedDto> listReporteEvaluaElimDto;

        public EvDReporteEvaluacionesEliminadasCmd(EvDProgramacionNinoExamenExtendedDto dto)
        {
            dtoReporteEvaluaElimDto = dto;

            bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "EvDReporteEvaluacionesEliminadasCmd";
        }

        protected override String GetArgumentString()
        {
            return dtoReporteEvaluaElimDto.ToString();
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
            EvDProgramacionNinoExamenDao daoEvaluaEliminadas = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);
            // The DAO must return a list rather than null, because Count is read without a check.
            // Zero rows makes the command return false.
            listReporteEvaluaElimDto = daoEvaluaEliminadas.SEARCH_REPORTE_EVALUACIONES_ELIMINADAS(dtoReporteEvaluaElimDto);


            if (listReporteEvaluaElimDto.Count > 0)
            {
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }

        public List<EvDProgramacionNinoExamenExtendedDto> GetResult()
        {
            // Stays null until PerformOperation has run, and holds an empty list when the search
            // found nothing.
            return listReporteEvaluaElimDto;
        }
    }
}
