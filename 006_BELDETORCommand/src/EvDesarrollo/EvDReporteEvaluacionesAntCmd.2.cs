/*
 * Loads the SEARCH_REPORTE_EVALUACIONES_ANTERIORES rows and, only when rows exist, also reads the
 * related SalaNino record. PerformOperation builds a SalaNinoDto key from the input's sCURPNino
 * and sCveNumeroSala, runs the report query, and calls GET_REGISTRO_SALA_NINO only on a non-empty
 * result. IsTransactional returns true. The rows and the SalaNino record come back through
 * separate getters.
 */
using BELDETOR.ServiceLayer;
using BELDETOR.ServiceLayer.Exceptions;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dao;
using System.Collections.Generic;
using BELDETOR.Dao.EvDesarrollo;
using BELDETOR.Dto;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteEvaluacionesAntCmd : AbstractCmd
    {
        private CargaCapturaEvaluacionDto cargaCaprturaEvaluacionDto;
        private List<ReporteCapturaEvaluacionDto> listReporteEvaluacionesAnt;
        /// <summary>
        /// Filled only when the report has rows. Otherwise it stays null.
        /// </summary>
        private BELDETOR.Dto.SalaNinoDto salaninoRDto;

        public EvDReporteEvaluacionesAntCmd(CargaCapturaEvaluacionDto dto)
        {
            this.cargaCaprturaEvaluacionDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDReporteEvaluacionesAntCmd";
        }

        protected override string GetArgumentString()
        {
            return cargaCaprturaEvaluacionDto.ToString();
        }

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
            SalaNinoDao oDaoSN = new SalaNinoDao(sqlConnection, sqlTransaction);
            // Key for the SalaNino lookup, taken from the same input as the report query so both
            // use the same CURP and sala number.
            BELDETOR.Dto.SalaNinoDto salanino = new Dto.SalaNinoDto();
            salanino.sCURPNino = cargaCaprturaEvaluacionDto.sCURPNino;
            salanino.sCveNumeroSala = cargaCaprturaEvaluacionDto.sCveNumeroSala;
            CapturaEvaluacionMenorDao oDao = new CapturaEvaluacionMenorDao(sqlConnection, sqlTransaction);
            listReporteEvaluacionesAnt = oDao.SEARCH_REPORTE_EVALUACIONES_ANTERIORES(cargaCaprturaEvaluacionDto);


            // With zero rows the SalaNino lookup is skipped and false is returned, leaving
            // GetResultSalaNino null. A null list would throw NullReferenceException on Count.
            if (listReporteEvaluacionesAnt.Count > 0)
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

        public List<ReporteCapturaEvaluacionDto> GetResultReporteEvaluacionesAnt()
        {
            return listReporteEvaluacionesAnt;
        }
        /// <summary>
        /// Returns the SalaNino record only if the report had rows; otherwise null.
        /// </summary>
        public BELDETOR.Dto.SalaNinoDto GetResultSalaNino()
        {
            return salaninoRDto;
        }
    }
}
