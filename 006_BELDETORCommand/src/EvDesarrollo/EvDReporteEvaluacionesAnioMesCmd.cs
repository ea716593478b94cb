/*
 * Lists evaluated children through the schedule DAO's year-month search, using an extended
 * schedule DTO as the criteria, without a transaction. PerformOperation makes one read and returns
 * true only when the list has at least one entry. GetResultMenores returns the list whether or not
 * it is empty.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Alarmas;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteEvaluacionesAnioMesCmd : AbstractCmd
    {
        private EvDProgramacionNinoExamenExtendedDto evdProgramacionNinoExamenDto;

        private List<EvDProgramacionNinoExamenExtendedDto> listEvdProgramacionNinoExamen;

        public EvDReporteEvaluacionesAnioMesCmd(EvDProgramacionNinoExamenExtendedDto dto)
        {
            evdProgramacionNinoExamenDto = dto;

            bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "EvDReporteEvaluacionesAnioMesCmd";
        }

        protected override String GetArgumentString()
        {
            return evdProgramacionNinoExamenDto.ToString();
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
            EvDProgramacionNinoExamenDao daoMenoresEvaluados = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);
            // The DAO must return a non-null list, because Count is read next. Zero rows makes the
            // command return false.
            listEvdProgramacionNinoExamen = daoMenoresEvaluados.SEARCH_MENORES_EVALUADOS_ANIO_MES(evdProgramacionNinoExamenDto);
            

            if (listEvdProgramacionNinoExamen.Count > 0)
            {
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }


        public List<EvDProgramacionNinoExamenExtendedDto> GetResultMenores()
        {
            // Stays null until PerformOperation has run.
            return listEvdProgramacionNinoExamen;
        }
        
    }
}
