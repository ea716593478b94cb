/*
 * Runs the indicators report query through ReporteDao, built on the base connection and
 * transaction, and exposes its rows unchanged through GetReporteIndicadores after execution.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

//Dao
using BELDETOR.Dao;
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
    public class CtrlPobGeneraReporteIndicadoresCmd : AbstractCmd
    {
        ReporteIndicadoresDto reporteindicadoresDto = new ReporteIndicadoresDto();
        /// <summary>
        /// This empty list is replaced by the query result, so before execution the getter returns
        /// an empty list.
        /// </summary>
        List<ReporteIndicadoresDto> listReporteIndicadoresDto = new List<ReporteIndicadoresDto>();

        public CtrlPobGeneraReporteIndicadoresCmd(ReporteIndicadoresDto dto)
        {
            this.reporteindicadoresDto = dto;
            base.bIsEncrypted = true;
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
            Boolean bResult = false;

            if (DatosReporteIndicadores() == true)
            {
                bResult = true;
            }
            return bResult;
        }

        private Boolean DatosReporteIndicadores()
        {
            Boolean bResult = false;

                BELDETOR.Dao.WebServices.ReporteDao reporteDao = new BELDETOR.Dao.WebServices.ReporteDao(sqlConnection, sqlTransaction);

                listReporteIndicadoresDto = reporteDao.SEARCH_REPORTE_INDICADORES(reporteindicadoresDto);

                // Set whenever the query returns, so PerformOperation never returns false, and a
                // failing query can only surface as an exception from this method.
                bResult = true;
            return bResult;
        }

        /// <summary>
        /// Returns the list object held by the command, not a copy.
        /// </summary>
        public List<ReporteIndicadoresDto> GetReporteIndicadores()
        {
            return listReporteIndicadoresDto;
        }
    }
}
