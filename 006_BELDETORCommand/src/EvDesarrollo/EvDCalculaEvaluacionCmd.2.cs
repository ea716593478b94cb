/*
 * Reads a report list for the constructor's CargaCapturaEvaluacionDto through
 * CapturaEvaluacionMenorDao.SEARCH_REPORTE_MENORES_EVALUADOS_X_CURP, with no transaction and no
 * calculation of its own. PerformOperation keeps the returned list in a field and succeeds only
 * when it has rows. GetResultCalculaEvaluacion returns that field, which is null before
 * PerformOperation has run.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.EvDesarrollo;


namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDCalculaEvaluacionCmd : AbstractCmd
    {
        CargaCapturaEvaluacionDto dtoReporteMenoresEvaluadosDto = null;
        /// <summary>
        /// Filled by PerformOperation. An empty list is kept as it is rather than replaced with
        /// null.
        /// </summary>
        List<CargaCapturaEvaluacionDto> listReporteMenoresEvaluadosDto;

        public EvDCalculaEvaluacionCmd(BELDETOR.Dto.EvDesarrollo.CargaCapturaEvaluacionDto dto)
        {
            this.dtoReporteMenoresEvaluadosDto = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDCalculaEvaluacionCmd";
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
            bool bResult = false;
            BELDETOR.Dao.EvDesarrollo.CapturaEvaluacionMenorDao programaEvaMenorDao = new BELDETOR.Dao.EvDesarrollo.CapturaEvaluacionMenorDao(this.sqlConnection, this.sqlTransaction);
            listReporteMenoresEvaluadosDto = programaEvaMenorDao.SEARCH_REPORTE_MENORES_EVALUADOS_X_CURP(dtoReporteMenoresEvaluadosDto);
            // Example: a query returning one row gives true and one returning none gives false. In
            // the second case GetResultCalculaEvaluacion still returns the empty list.
            if (listReporteMenoresEvaluadosDto.Count > 0)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }
            return bResult;

        }

        public List<BELDETOR.Dto.EvDesarrollo.CargaCapturaEvaluacionDto> GetResultCalculaEvaluacion()
        {
            return listReporteMenoresEvaluadosDto;
        }
    }
}
