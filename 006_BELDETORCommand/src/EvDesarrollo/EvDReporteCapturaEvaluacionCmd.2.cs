/*
 * Loads capture report rows and, only when rows exist, also reads the related SalaNino record.
 * PerformOperation builds a SalaNinoDto key from the input's sCURPNino and sCveNumeroSala, then
 * runs SEARCH_DATOS_REPORTE_CAPTURA. If that returns rows, it calls GET_REGISTRO_SALA_NINO with
 * the key. The command is non-transactional, and the two getters return the two results
 * separately.
 */
using BELDETOR.ServiceLayer;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dao;
using System.Collections.Generic;
using BELDETOR.Dao.EvDesarrollo;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteCapturaEvaluacionCmd : AbstractCmd
    {
        private CargaCapturaEvaluacionDto dtoCargaCapturaEvaluacion;        
        private List<ReporteCapturaEvaluacionDto> listReporteCapturaEvaluacionDto;
        /// <summary>
        /// Filled only when the report list has rows. Otherwise it stays null.
        /// </summary>
        private BELDETOR.Dto.SalaNinoDto salaninoRDto;

        public EvDReporteCapturaEvaluacionCmd(CargaCapturaEvaluacionDto dto)
        {
            this.dtoCargaCapturaEvaluacion = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDReporteCapturaEvaluacionCmd";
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
            SalaNinoDao oDaoSN = new SalaNinoDao(sqlConnection, sqlTransaction);
            // Key for the SalaNino lookup, taken from the same input as the report query so both
            // use the same CURP and sala number.
            BELDETOR.Dto.SalaNinoDto salanino = new Dto.SalaNinoDto();
            salanino.sCURPNino = dtoCargaCapturaEvaluacion.sCURPNino;
            salanino.sCveNumeroSala = dtoCargaCapturaEvaluacion.sCveNumeroSala;
            CapturaEvaluacionMenorDao oDao = new CapturaEvaluacionMenorDao(sqlConnection, sqlTransaction);
            listReporteCapturaEvaluacionDto = oDao.SEARCH_DATOS_REPORTE_CAPTURA(dtoCargaCapturaEvaluacion);


            // With zero rows the SalaNino lookup is skipped and false is returned, leaving
            // GetResultSalaNino null. A null list would throw NullReferenceException here.
            if (listReporteCapturaEvaluacionDto.Count > 0)
            {
                salaninoRDto = oDaoSN.GET_REGISTRO_SALA_NINO(salanino);
                bPerformOp = true;
            }
            else
            {
                bPerformOp = false;
            }
 


            return bPerformOp;
        }

        public List<ReporteCapturaEvaluacionDto> GetResult()
        {
            return listReporteCapturaEvaluacionDto;
        }
        public BELDETOR.Dto.SalaNinoDto GetResultSalaNino()
        {
            return salaninoRDto;
        }
    }
}
