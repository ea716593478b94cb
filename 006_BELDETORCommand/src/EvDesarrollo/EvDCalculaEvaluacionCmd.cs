/*
 * Runs SEARCH_REPORTE_MENORES_EVALUADOS_X_CURP on CapturaEvaluacionMenorDao with a
 * CargaCapturaEvaluacionDto as the filter. The rows come back as CargaCapturaEvaluacionDto
 * objects, and the command keeps them for GetResultCalculaEvaluacion. PerformOperation reports
 * success only when at least one row was found. The query is declared non-transactional, and the
 * command is encrypted.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dao;
using BELDETOR.Dao.EvDesarrollo;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDCalculaEvaluacionCmd : AbstractCmd
    {

        /// <summary>
        /// The filter DTO. The same type is used for the input and for each result row.
        /// </summary>
        private CargaCapturaEvaluacionDto dtoReporteMenoresEvaluadosDto;

        /// <summary>
        /// Filled by PerformOperation and null before it runs.
        /// </summary>
        private List<CargaCapturaEvaluacionDto> listReporteMenoresEvaluadosDto;

        public EvDCalculaEvaluacionCmd(CargaCapturaEvaluacionDto dto)
        {
            dtoReporteMenoresEvaluadosDto = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            CapturaEvaluacionMenorDao dao = new CapturaEvaluacionMenorDao(sqlConnection, sqlTransaction);
            listReporteMenoresEvaluadosDto = dao.SEARCH_REPORTE_MENORES_EVALUADOS_X_CURP(dtoReporteMenoresEvaluadosDto);


            // Assumes a non-null list from the DAO. For example, two rows give true, and zero rows
            // give false while the empty list stays available through the getter.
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

        protected override string GetName()
        {
            return ("EvDCalculaEvaluacionCmd");
        }

        protected override string GetArgumentString()
        {
            return (dtoReporteMenoresEvaluadosDto.ToString());
        }
        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            bool bResult = true;

            return bResult;
        }

        public List<CargaCapturaEvaluacionDto> GetResultCalculaEvaluacion()     
        {
            return listReporteMenoresEvaluadosDto;       
        }
    }
}
