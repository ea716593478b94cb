/*
 * Builds the report of indicators for contracted staff, together with a count of days worked.
 * PerformOperation runs two helpers in order. The first copies every row from
 * SEARCH_PERSONAL_RPT_INDPERCONT into the result list, and the second stores the count from
 * COUNT_INDICADOR_PERSONAL_CONTRATADO. Both helpers end by returning true, and the count is
 * fetched only after the rows.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalGeneraReporteIndPersContratadoCmd : AbstractCmd
    {
        private ReporteIndicadoresPersonalContratadoDto reporteIndicadoresPersonalContratadoDto;
        private List<ReporteIndicadoresPersonalContratadoDto> listRptIndPersonalContratadoDto;
        /// <summary>
        /// Zero until PerformOperation runs; the count query takes nothing from the input DTO.
        /// </summary>
        private long iDiasLaboradosPersonalContratado;


        /// <summary>
        /// Created together with the command and only appended to, so a second run on the same
        /// instance adds its rows after the first.
        /// </summary>
        List<ReporteIndicadoresPersonalContratadoDto> listResultRptIndPersonalContratado = new List<ReporteIndicadoresPersonalContratadoDto>();


        public PersonalGeneraReporteIndPersContratadoCmd(ReporteIndicadoresPersonalContratadoDto dto)
        {
            reporteIndicadoresPersonalContratadoDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PersonalGeneraReporteIndPersContratadoCmd";
        }

        protected override string GetArgumentString()
        {
            return reporteIndicadoresPersonalContratadoDto.ToString();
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
            bool result = false;

            if (DatosReporteIndicadorPersonalContratado())
            {
                // The day count runs only after the report rows were loaded.
                if (ConteoDiasLaboradosPersonalContratado())
                {
                    result = true;
                }                 
            }
            
            return result;
        }

        private bool DatosReporteIndicadorPersonalContratado()
        {
            bool result = false;
            IndicadorPersonalContratadoDao indicadorPersonalContratadoDao = new IndicadorPersonalContratadoDao(sqlConnection, sqlTransaction);

            listRptIndPersonalContratadoDto = indicadorPersonalContratadoDao.SEARCH_PERSONAL_RPT_INDPERCONT(reporteIndicadoresPersonalContratadoDto);
            if (listRptIndPersonalContratadoDto.Count > 0)
            {
                // Unlike the staff indicator report, no row is filtered out here.
                foreach (ReporteIndicadoresPersonalContratadoDto fila in listRptIndPersonalContratadoDto)
                {
                    listResultRptIndPersonalContratado.Add(fila);
                }
            }

            result = true;
            return result;
        }


        private bool ConteoDiasLaboradosPersonalContratado()
        {
            bool result = false;            
            IndicadorPersonalContratadoDao indicadorPersonalContratadoDao = new IndicadorPersonalContratadoDao(sqlConnection, sqlTransaction);
            iDiasLaboradosPersonalContratado = indicadorPersonalContratadoDao.COUNT_INDICADOR_PERSONAL_CONTRATADO();
            result = true;
            return result;    
        }
        /// <summary>
        /// Empty rather than null when no rows matched.
        /// </summary>
        public List<ReporteIndicadoresPersonalContratadoDto> GetReporteIndicadoresPersonalContratado()
        {
            return listResultRptIndPersonalContratado;
        }

        /// <summary>
        /// Holds the count from the last run, so read it after PerformOperation.
        /// </summary>
        public long GetDiasLaboradosPersonalContratado()
        {
            return iDiasLaboradosPersonalContratado;
        }


    }
}
