/*
 * Loads the rows of a child's evaluation-capture report and, only when rows exist, also the
 * child's room record. PerformOperation builds a room lookup key from the CURP and room number in
 * the input, then runs the capture report search. It fetches the room record only if that search
 * returned a non-empty list. Two getters expose the report list and the room record separately.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dao;
using BELDETOR.Dao.EvDesarrollo;


namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteCapturaEvaluacionCmd : AbstractCmd
    {
        private CargaCapturaEvaluacionDto dtoCargaCapturaEvaluacion;

        private List<ReporteCapturaEvaluacionDto> listReporteCapturaEvaluacionDto;

        /// <summary>
        /// The child's room record, which is set only when the report search finds rows.
        /// </summary>
        private SalaNinoDto salaninoRDto;

        public EvDReporteCapturaEvaluacionCmd(CargaCapturaEvaluacionDto dto)
        {
            dtoCargaCapturaEvaluacion = dto;

            bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "EvDReporteCapturaEvaluacionCmd";
        }

        protected override String GetArgumentString()
        {
            return dtoCargaCapturaEvaluacion.ToString();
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
            SalaNinoDao daoSalaNino = new SalaNinoDao(sqlConnection, sqlTransaction);
            // This lookup key copies the input's CURP and room number, and it is used only if the
            // report search below returns rows.
            SalaNinoDto dtoSalaNino = new SalaNinoDto();
            dtoSalaNino.sCURPNino = dtoCargaCapturaEvaluacion.sCURPNino;
            dtoSalaNino.sCveNumeroSala = dtoCargaCapturaEvaluacion.sCveNumeroSala;
            CapturaEvaluacionMenorDao daoCapturaEvaluacionMenor = new CapturaEvaluacionMenorDao(sqlConnection, sqlTransaction);

            // The list must not be null, because Count is read right after. An empty list makes
            // the command return false, and the room lookup is then skipped.
            listReporteCapturaEvaluacionDto = daoCapturaEvaluacionMenor.SEARCH_DATOS_REPORTE_CAPTURA(dtoCargaCapturaEvaluacion);
            if (listReporteCapturaEvaluacionDto.Count > 0)
            {
                // This is fetched only after at least one report row is found, so
                // GetResultSalaNino stays null when the search is empty.
                salaninoRDto = daoSalaNino.GET_REGISTRO_SALA_NINO(dtoSalaNino);
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }

        public List<ReporteCapturaEvaluacionDto> GetResult()
        {
            return listReporteCapturaEvaluacionDto;
        }

        public SalaNinoDto GetResultSalaNino()
        {
            return salaninoRDto;
        }

    }
}
