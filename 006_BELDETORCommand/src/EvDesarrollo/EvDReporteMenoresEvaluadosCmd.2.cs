/*
 * Runs CapturaEvaluacionMenorDao.SEARCH_REPORTE_MENORES_EVALUADOS for a CargaCapturaEvaluacionDto
 * filter, outside a transaction. The rows come back as the same DTO type as the filter and are
 * kept for GetResult. PerformOperation is true only when the list has rows.
 */
using BELDETOR.ServiceLayer;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dao;
using System.Collections.Generic;
using BELDETOR.Dto.Alarmas;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dao.EvDesarrollo;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteMenoresEvaluadosCmd : AbstractCmd
    {
        private CargaCapturaEvaluacionDto dtoReporteMenoresEvaluadosDto;
        /// <summary>
        /// Result rows share the filter's type, CargaCapturaEvaluacionDto.
        /// </summary>
        private List<CargaCapturaEvaluacionDto> listReporteMenoresEvaluadosDto;
        public EvDReporteMenoresEvaluadosCmd(CargaCapturaEvaluacionDto dto)
        {
            this.dtoReporteMenoresEvaluadosDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDReporteMenoresEvaluadosCmd";

        }
        protected override string GetArgumentString()
        {
            return dtoReporteMenoresEvaluadosDto.ToString();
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
            listReporteMenoresEvaluadosDto = oDao.SEARCH_REPORTE_MENORES_EVALUADOS(dtoReporteMenoresEvaluadosDto);
            

            // Zero rows give false, while the empty list stays available through GetResult. A null
            // list would throw NullReferenceException on Count.
            if (listReporteMenoresEvaluadosDto.Count > 0)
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
        public List<CargaCapturaEvaluacionDto> GetResult()
        {
            return listReporteMenoresEvaluadosDto;
        }


    }
}
