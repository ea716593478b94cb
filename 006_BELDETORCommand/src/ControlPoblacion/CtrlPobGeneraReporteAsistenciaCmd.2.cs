/*
 * Runs the attendance report query through ReporteDao, built on the base connection and
 * transaction, and keeps the rows whose sTipoAsistencia is not "0". The filtered rows collect in
 * listResultReporteAsistencia, which callers read through GetReporteAsistencia after execution.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

//Dao
using BELDETOR.Dao.WebServices;

//BELDETOR.Framework
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Beans;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Exceptions;

//Dto
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGeneraReporteAsistenciaCmd : AbstractCmd
    {
        ReporteAsistenciaDto reporteAsistenciaDto = new ReporteAsistenciaDto();
        List<ReporteAsistenciaDto> listReporteAsistenciaDto;
        /// <summary>
        /// Created once per instance and only appended to, so running the same instance twice
        /// returns rows from both runs.
        /// </summary>
        List<ReporteAsistenciaDto> listResultReporteAsistencia = new List<ReporteAsistenciaDto>();

        public CtrlPobGeneraReporteAsistenciaCmd(ReporteAsistenciaDto dto)
        {
            this.reporteAsistenciaDto = dto;
            base.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobGeneraReporteAsistenciaCmd";
        }

        protected override string GetArgumentString()
        {
            return reporteAsistenciaDto.ToString();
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
            Boolean bResult = false;

            if (DatosReporteAsistencia() == true)
            {
                bResult = true;
            }
            return bResult;
        }

        private Boolean DatosReporteAsistencia()
        {
            Boolean bResult = false;

                BELDETOR.Dao.WebServices.ReporteDao reporteDao = new BELDETOR.Dao.WebServices.ReporteDao(sqlConnection, sqlTransaction);
                // Holds the unfiltered rows; only the filtered list is exposed.
                listReporteAsistenciaDto = reporteDao.SEARCH_REPORTE_ASISTENCIA(reporteAsistenciaDto);

                if (listReporteAsistenciaDto.Count > 0)
                {
                    foreach (ReporteAsistenciaDto rasistenciaDto in listReporteAsistenciaDto)
                    {
                        // Uses an exact comparison with "0", so a null or any other code is kept.
                        if (rasistenciaDto.sTipoAsistencia != "0")
                            listResultReporteAsistencia.Add(rasistenciaDto);
                    }
                }

                // Set whenever the query returns, even with no rows, so PerformOperation never
                // returns false.
                bResult = true;
            return bResult;
        }

        public List<ReporteAsistenciaDto> GetReporteAsistencia()
        {
            return listResultReporteAsistencia;
        }
    }
}
