/*
 * Produces the rows of the competencies evaluation report for the criteria held in a
 * capture-evaluation DTO, without a transaction. PerformOperation runs a single search through the
 * capture DAO and succeeds only when at least one row comes back. GetResult returns that list.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dao.EvDesarrollo;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteEvaluacionPorCompetenciasCmd : AbstractCmd
    {
        private CargaCapturaEvaluacionDto dtoCargaCapturaEvaluacion;

        private List<ReporteCapturaEvaluacionDto> listReporteCapturaEvaluacionDto;

        public EvDReporteEvaluacionPorCompetenciasCmd(CargaCapturaEvaluacionDto dto)
        {
            dtoCargaCapturaEvaluacion = dto;

            bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "EvDReporteEvaluacionPorCompetenciasCmd";
        }

        protected override String GetArgumentString()
        {
            return dtoCargaCapturaEvaluacion.ToString();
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

            CapturaEvaluacionMenorDao daoCapturaEvaluacionMenor = new CapturaEvaluacionMenorDao(sqlConnection, sqlTransaction);

            // The list must not be null, because Count is read right after. An empty list makes
            // the command return false, while GetResult still returns that empty list.
            listReporteCapturaEvaluacionDto = daoCapturaEvaluacionMenor.SEARCH_REPORTE_COMPETENCIAS(dtoCargaCapturaEvaluacion);
            if (listReporteCapturaEvaluacionDto.Count > 0)
            {
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }

        public List<ReporteCapturaEvaluacionDto> GetResult()
        {
            // Returns null if PerformOperation has not run.
            return listReporteCapturaEvaluacionDto;
        }
    }
}
