/*
 * Builds the evaluated-children report from the criteria in a capture-evaluation DTO, without a
 * transaction. PerformOperation runs one search through the capture DAO, and its rows have the
 * same DTO type as the input. The command succeeds only when at least one row is returned.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dao.EvDesarrollo;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteMenoresEvaluadosCmd : AbstractCmd
    {
        private CargaCapturaEvaluacionDto dtoReporteMenoresEvaluadosDto;

        private List<CargaCapturaEvaluacionDto> listReporteMenoresEvaluadosDto;

        public EvDReporteMenoresEvaluadosCmd(CargaCapturaEvaluacionDto dto)
        {
            dtoReporteMenoresEvaluadosDto = dto;

            bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "EvDReporteMenoresEvaluadosCmd";
        }

        protected override String GetArgumentString()
        {
            return dtoReporteMenoresEvaluadosDto.ToString();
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
            // The DAO must return a non-null list, because Count is read next. An empty list makes
            // the command return false, while GetResult still returns it.
            listReporteMenoresEvaluadosDto = daoCapturaEvaluacionMenor.SEARCH_REPORTE_MENORES_EVALUADOS(dtoReporteMenoresEvaluadosDto);
            if (listReporteMenoresEvaluadosDto.Count > 0)
            {
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }

        public List<CargaCapturaEvaluacionDto> GetResult()
        {
            // Stays null until PerformOperation has run.
            return listReporteMenoresEvaluadosDto;
        }
    }
}
