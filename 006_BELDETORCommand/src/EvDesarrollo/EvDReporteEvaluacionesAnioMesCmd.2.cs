/*
 * Runs EvDProgramacionNinoExamenDao.SEARCH_MENORES_EVALUADOS_ANIO_MES for the filter in an
 * EvDProgramacionNinoExamenExtendedDto, outside a transaction. The returned list is kept for
 * GetResultMenores, and PerformOperation is true only when it has rows.
 */
using BELDETOR.ServiceLayer;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dao;
using System.Collections.Generic;
using BELDETOR.Dto.Alarmas;


namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteEvaluacionesAnioMesCmd : AbstractCmd
    {
        private EvDProgramacionNinoExamenExtendedDto evdProgramacionNinoExamenDto;        
        private List<EvDProgramacionNinoExamenExtendedDto> listEvdProgramacionNinoExamen;
        public EvDReporteEvaluacionesAnioMesCmd(EvDProgramacionNinoExamenExtendedDto dto)
        {
            this.evdProgramacionNinoExamenDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDReporteEvaluacionesAnioMesCmd";

        }
        protected override string GetArgumentString()
        {
            return evdProgramacionNinoExamenDto.ToString();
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
            listEvdProgramacionNinoExamen = oDao.SEARCH_MENORES_EVALUADOS_ANIO_MES(evdProgramacionNinoExamenDto);

            // For example, a filter matching three records returns true with Count 3. A filter
            // matching none returns false, and GetResultMenores then gives the empty list. A null
            // list would throw NullReferenceException here.
            if (listEvdProgramacionNinoExamen.Count > 0)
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
        public List<EvDProgramacionNinoExamenExtendedDto> GetResultMenores()
        {
            return listEvdProgramacionNinoExamen;
        }


    }
}
