/*
 * Lists the children returned by the schedule DAO's not-evaluated report search, using an extended
 * schedule DTO as the criteria. PerformOperation makes a single read and returns true only when at
 * least one child comes back. GetResultReporteMenoresNoEvaluados returns the list.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Alarmas;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteMenoresNoEvCmd : AbstractCmd
    {
        private EvDProgramacionNinoExamenExtendedDto ProgramacionNinoExamenExtendedDto;

        private List<EvDProgramacionNinoExamenExtendedDto> listReporteMenoresNoEvaluados;

        public EvDReporteMenoresNoEvCmd(EvDProgramacionNinoExamenExtendedDto dto)
        {
            ProgramacionNinoExamenExtendedDto = dto;
            bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "EvDReporteMenoresNoEvCmd";
        }

        protected override String GetArgumentString()
        {
            return ProgramacionNinoExamenExtendedDto.ToString();
        }

        protected override Boolean IsTransactional()
        {
            // Declared transactional although the only call below is a search.
            return true;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean result = false;
            EvDProgramacionNinoExamenDao daoMenoresNoEvaluados = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);
            // The DAO must return a list rather than null, because Count is read next. An empty
            // result returns false.
            listReporteMenoresNoEvaluados = daoMenoresNoEvaluados.SEARCH_REPORTE_MENORES_NO_EVALUADOS(ProgramacionNinoExamenExtendedDto);


            if (listReporteMenoresNoEvaluados.Count > 0)
            {
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }


        public List<EvDProgramacionNinoExamenExtendedDto> GetResultReporteMenoresNoEvaluados()
        {
            // Stays null until PerformOperation has run.
            return listReporteMenoresNoEvaluados;
        }
        
    }
}
