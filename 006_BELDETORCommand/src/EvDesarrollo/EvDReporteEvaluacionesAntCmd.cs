/*
 * Loads a child's previous-evaluations report and, only when it has rows, the child's room record.
 * PerformOperation builds a room lookup key from the CURP and room number in the input, runs the
 * previous-evaluations search, and fetches the room record only if that search returned rows. The
 * command is declared transactional, although every call it makes is a read.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dao.EvDesarrollo;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDReporteEvaluacionesAntCmd : AbstractCmd
    {
        private CargaCapturaEvaluacionDto cargaCaprturaEvaluacionDto;

        private List<ReporteCapturaEvaluacionDto> listReporteEvaluacionesAnt;

        private SalaNinoDto salaninoRDto;

        public EvDReporteEvaluacionesAntCmd(CargaCapturaEvaluacionDto dto)
        {
            cargaCaprturaEvaluacionDto = dto;

            bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "EvDReporteEvaluacionesAntCmd";
        }

        protected override String GetArgumentString()
        {
            return cargaCaprturaEvaluacionDto.ToString();
        }

        protected override Boolean IsTransactional()
        {
            // Declared transactional even though both DAO calls below are searches and lookups.
            return true;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean result = false;

            // Data acces component    
            SalaNinoDao daoSalaNino = new SalaNinoDao(sqlConnection, sqlTransaction);
            // This lookup key copies the input's CURP and room number, and it is used only if the
            // search below returns rows.
            SalaNinoDto dtoSalaNino = new SalaNinoDto();
            dtoSalaNino.sCURPNino = cargaCaprturaEvaluacionDto.sCURPNino;
            dtoSalaNino.sCveNumeroSala = cargaCaprturaEvaluacionDto.sCveNumeroSala;
            
            CapturaEvaluacionMenorDao daoCapturaEvaluacionMenor = new CapturaEvaluacionMenorDao(sqlConnection, sqlTransaction);
            
            // The list must not be null, because Count is read right after. An empty list returns
            // false and skips the room lookup.
            listReporteEvaluacionesAnt = daoCapturaEvaluacionMenor.SEARCH_REPORTE_EVALUACIONES_ANTERIORES(cargaCaprturaEvaluacionDto);
            if (listReporteEvaluacionesAnt.Count > 0)
            {
                // Because this lookup runs only after a non-empty search, GetResultSalaNino
                // returns null whenever the report was empty.
                salaninoRDto = daoSalaNino.GET_REGISTRO_SALA_NINO(dtoSalaNino);
                result = true;
            }
            else
            {
                result = false;
            }
            return result;
        }

        public List<ReporteCapturaEvaluacionDto> GetResultReporteEvaluacionesAnt()
        {
            return listReporteEvaluacionesAnt;
        }

        public SalaNinoDto GetResultSalaNino()
        {
            return salaninoRDto;
        }

    }
}
