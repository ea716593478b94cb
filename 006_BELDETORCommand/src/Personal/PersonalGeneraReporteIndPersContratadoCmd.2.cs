/*
 * Produces the report of contracted personnel indicators together with a separate count of days
 * worked. PerformOperation runs the report query and then the count, and it succeeds only when
 * both steps report success. The two results are read through their own getters.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;

namespace BELDETOR.Command.Personal
{
    public class PersonalGeneraReporteIndPersContratadoCmd : AbstractCmd
    {
        private ReporteIndicadoresPersonalContratadoDto reporteIndicadoresPersonalContratadoDto;
        private List<ReporteIndicadoresPersonalContratadoDto> listRptIndPersonalContratadoDto;
        /// <summary>
        /// Count from COUNT_INDICADOR_PERSONAL_CONTRATADO; zero until the second step runs.
        /// </summary>
        private Int64 iDiasLaboradosPersonalContratado;

        /// <summary>
        /// Starts empty and is replaced by the DAO list only when that list has rows, so the getter
        /// never returns null.
        /// </summary>
        private List<ReporteIndicadoresPersonalContratadoDto> listResultRptIndPersonalContratado = new List<ReporteIndicadoresPersonalContratadoDto>();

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
            bool bEsCorrecto = false;
            // The count runs only after the report step, and both private steps return true
            // whenever their DAO calls return.
            if (DatosReporteIndicadorPersonalContratado()) {
                if (ConteoDiasLaboradosPersonalContratado()) {
                    bEsCorrecto = true;
                }
            }
            
            return bEsCorrecto;
        }

        /// <summary>
        /// Runs SEARCH_PERSONAL_RPT_INDPERCONT with the input DTO. An empty result keeps the
        /// initial empty list rather than the DAO's list.
        /// </summary>
        private Boolean DatosReporteIndicadorPersonalContratado()
        {
            bool bEsCorrecto = false;
            IndicadorPersonalContratadoDao _dao = new IndicadorPersonalContratadoDao(sqlConnection, sqlTransaction); 
            listRptIndPersonalContratadoDto = _dao.SEARCH_PERSONAL_RPT_INDPERCONT(reporteIndicadoresPersonalContratadoDto);
            if (listRptIndPersonalContratadoDto.Count > 0)
            {
                // Reference assignment: the result field becomes the very list object the DAO
                // returned.
                listResultRptIndPersonalContratado = listRptIndPersonalContratadoDto;
            }
            bEsCorrecto = true;

            return bEsCorrecto;
        }

        /// <summary>
        /// The count call takes no arguments, so the days worked do not depend on the report's
        /// filter DTO.
        /// </summary>
        private Boolean ConteoDiasLaboradosPersonalContratado()
        {
            bool bEsCorrecto = false;
            IndicadorPersonalContratadoDao _dao = new IndicadorPersonalContratadoDao(sqlConnection, sqlTransaction);
            iDiasLaboradosPersonalContratado = _dao.COUNT_INDICADOR_PERSONAL_CONTRATADO();
            bEsCorrecto = true;

            return bEsCorrecto;
        }


        /// <summary>
        /// Rows of the report, or an empty list when the query found none.
        /// </summary>
        public List<ReporteIndicadoresPersonalContratadoDto> GetReporteIndicadoresPersonalContratado()
        {

            return listResultRptIndPersonalContratado;
        }

        /// <summary>
        /// Days worked as counted by the second step.
        /// </summary>
        public Int64 GetDiasLaboradosPersonalContratado()
        {
            return iDiasLaboradosPersonalContratado;
        }
 

    }
}
