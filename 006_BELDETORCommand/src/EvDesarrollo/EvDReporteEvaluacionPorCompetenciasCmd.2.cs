/*
 * Runs CapturaEvaluacionMenorDao.SEARCH_REPORTE_COMPETENCIAS for a CargaCapturaEvaluacionDto
 * filter and keeps the returned rows for GetResult. The command is non-transactional, and
 * PerformOperation is true only when at least one row comes back.
 */
using BELDETOR.ServiceLayer;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dao;
using System.Collections.Generic;
using BELDETOR.Dao.EvDesarrollo;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteEvaluacionPorCompetenciasCmd : AbstractCmd
    {
        private CargaCapturaEvaluacionDto dtoCargaCapturaEvaluacion;        
        private List<ReporteCapturaEvaluacionDto> listReporteCapturaEvaluacionDto;        

        public EvDReporteEvaluacionPorCompetenciasCmd(CargaCapturaEvaluacionDto dto)
        {
            this.dtoCargaCapturaEvaluacion = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDReporteEvaluacionPorCompetenciasCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoCargaCapturaEvaluacion.ToString();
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
            CapturaEvaluacionMenorDao oDao = new CapturaEvaluacionMenorDao(sqlConnection, sqlTransaction);
            listReporteCapturaEvaluacionDto = oDao.SEARCH_REPORTE_COMPETENCIAS(dtoCargaCapturaEvaluacion);


            // Zero rows give false, while the empty list stays available through GetResult. A null
            // list would throw NullReferenceException on Count.
            if (listReporteCapturaEvaluacionDto.Count > 0)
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
        /// Returns the list exactly as the DAO produced it. Null before PerformOperation runs.
        /// </summary>
        public List<ReporteCapturaEvaluacionDto> GetResult()
        {
            return listReporteCapturaEvaluacionDto;
        }
        
    }
}
