/*
 * Fetches indicator report rows for the filter DTO from ReporteDao and exposes the list unchanged
 * through GetReporteIndicadores. The operation reports success whenever the DAO call returns, even
 * with no rows.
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
    public class CtrlPobGeneraReporteIndicadoresCmd : AbstractCmd
    {
        private ReporteIndicadoresDto reporteindicadoresDto = new ReporteIndicadoresDto();
        /// <summary>
        /// Starts empty, so the getter returns an empty list before the command runs. Each run
        /// replaces it with the DAO's list.
        /// </summary>
        private List<ReporteIndicadoresDto> listReporteIndicadoresDto = new List<ReporteIndicadoresDto>();

        public CtrlPobGeneraReporteIndicadoresCmd(ReporteIndicadoresDto dto)
        {
            this.reporteindicadoresDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobGeneraReporteIndicadoresCmd";
        }

        protected override string GetArgumentString()
        {
            return reporteindicadoresDto.ToString();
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
            if (DatosReporteIndicadores())
            {
                bRes = true;
            }
            return bRes;
        }

        private Boolean DatosReporteIndicadores()
        {
            Boolean bRes = false;
            ReporteDao ReporteDao = new ReporteDao(sqlConnection, sqlTransaction);
            listReporteIndicadoresDto = ReporteDao.SEARCH_REPORTE_INDICADORES(reporteindicadoresDto);
            bRes = true;
            return bRes;
        }

        public List<ReporteIndicadoresDto> GetReporteIndicadores()
        {
            return listReporteIndicadoresDto;
        }
    }
}
