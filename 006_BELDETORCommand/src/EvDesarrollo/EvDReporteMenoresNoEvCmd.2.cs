/*
 * Runs EvDProgramacionNinoExamenDao.SEARCH_REPORTE_MENORES_NO_EVALUADOS for the filter in an
 * EvDProgramacionNinoExamenExtendedDto and keeps the rows for GetResultReporteMenoresNoEvaluados.
 * PerformOperation reports success only when the list has rows.
 */
using BELDETOR.ServiceLayer;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dao;
using System.Collections.Generic;
using BELDETOR.Dto.Alarmas;


namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteMenoresNoEvCmd : AbstractCmd
    {
        private EvDProgramacionNinoExamenExtendedDto ProgramacionNinoExamenExtendedDto;
        private List<EvDProgramacionNinoExamenExtendedDto > listReporteMenoresNoEvaluados;
        public EvDReporteMenoresNoEvCmd(EvDProgramacionNinoExamenExtendedDto dto)
        {
            this.ProgramacionNinoExamenExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDReporteMenoresNoEvCmd";

        }
        protected override string GetArgumentString()
        {
            return ProgramacionNinoExamenExtendedDto.ToString();
        }

        /// <summary>
        /// Unlike most of the report commands here, this search command returns true.
        /// </summary>
        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool bPerformOp = false;
            EvDProgramacionNinoExamenDao oDao = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);
            listReporteMenoresNoEvaluados = oDao.SEARCH_REPORTE_MENORES_NO_EVALUADOS(ProgramacionNinoExamenExtendedDto);


            // Zero rows give false, but the empty list is still stored for the getter. A null list
            // would throw NullReferenceException on Count.
            if (listReporteMenoresNoEvaluados.Count > 0)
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
        public List<EvDProgramacionNinoExamenExtendedDto> GetResultReporteMenoresNoEvaluados()
        {
            return listReporteMenoresNoEvaluados;
        }


    }
}
