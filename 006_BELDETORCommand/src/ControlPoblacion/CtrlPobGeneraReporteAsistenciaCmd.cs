/*
 * Fetches attendance report rows for the filter DTO from ReporteDao, keeps the rows whose
 * sTipoAsistencia is not "0", and exposes them through GetReporteAsistencia. PerformOperation
 * delegates to DatosReporteAsistencia, which returns true whenever no exception occurs, even when
 * no rows come back.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dao.WebServices;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobGeneraReporteAsistenciaCmd : AbstractCmd
    {
        private ReporteAsistenciaDto reporteAsistenciaDto = new ReporteAsistenciaDto();
        private List<ReporteAsistenciaDto> listReporteAsistenciaDto;
        /// <summary>
        /// Created once per instance, so each run appends to the rows kept from earlier runs.
        /// </summary>
        private List<ReporteAsistenciaDto> listResultReporteAsistencia = new List<ReporteAsistenciaDto>();

        public CtrlPobGeneraReporteAsistenciaCmd(ReporteAsistenciaDto dto)
        {
            this.reporteAsistenciaDto = dto;
            this.bIsEncrypted = true;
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
            Boolean bRes = false;
            if (DatosReporteAsistencia())
            {
                bRes = true;
            }
            return bRes;
        }


        private Boolean DatosReporteAsistencia()
        {
            Boolean bRes = false;
            ReporteDao ReporteDao = new ReporteDao(sqlConnection, sqlTransaction);
            listReporteAsistenciaDto = ReporteDao.SEARCH_REPORTE_ASISTENCIA(reporteAsistenciaDto);
            if (listReporteAsistenciaDto.Count > 0)
            {
                foreach (ReporteAsistenciaDto reportesAsistDto in listReporteAsistenciaDto)
                {
                    // Rows typed "0" are dropped. A null type is kept, because it differs from
                    // "0".
                    if (reportesAsistDto.sTipoAsistencia != "0")
                        listResultReporteAsistencia.Add(reportesAsistDto);
                }
            }            
            bRes = true;
            return bRes;
        }

        /// <summary>
        /// Empty until the command has run.
        /// </summary>
        public List<ReporteAsistenciaDto> GetReporteAsistencia()
        {
            return listResultReporteAsistencia;
        }
    }
}
