/*
 * Runs EvDProgramacionNinoExamenDao.SEARCH_REPORTE_EVALUACIONES_ELIMINADAS for the filter in an
 * EvDProgramacionNinoExamenExtendedDto, outside a transaction. The returned rows are kept for
 * GetResult, and PerformOperation reports success only when the list is non-empty.
 */
using BELDETOR.ServiceLayer;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dao;
using System.Collections.Generic;
using BELDETOR.Dto.Alarmas;


namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteEvaluacionesEliminadasCmd : AbstractCmd
    {
        private EvDProgramacionNinoExamenExtendedDto dtoReporteEvaluaElimDto;
        private List<EvDProgramacionNinoExamenExtendedDto> listReporteEvaluaElimDto;

        public EvDReporteEvaluacionesEliminadasCmd(EvDProgramacionNinoExamenExtendedDto dto)
        {
            this.dtoReporteEvaluaElimDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDReporteEvaluacionesEliminadasCmd";

        }
        protected override string GetArgumentString()
        {
            return dtoReporteEvaluaElimDto.ToString();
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
            EvDProgramacionNinoExamenDao oDao = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);
            listReporteEvaluaElimDto = oDao.SEARCH_REPORTE_EVALUACIONES_ELIMINADAS(dtoReporteEvaluaElimDto);
            

            // Zero rows give false, but the empty list is still stored, so GetResult returns an
            // empty list rather than null. A null list would throw NullReferenceException here.
            if ( listReporteEvaluaElimDto.Count > 0)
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
        /// Null before PerformOperation runs.
        /// </summary>
        public List<EvDProgramacionNinoExamenExtendedDto> GetResult()
        {
            return listReporteEvaluaElimDto;
        }


    }
}
