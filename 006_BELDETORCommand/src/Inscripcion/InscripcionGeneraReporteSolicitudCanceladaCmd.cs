/*
 * Builds a report of cancelled applications between two dates by passing the constructor's start
 * and end dates to SolicitudDao.SEARCH_REPORTE_SOLICITUDES_CANCELADAS. The returned list replaces
 * the empty one created at construction. PerformOperation returns true only when that list holds
 * rows, and GetResult exposes it to the caller after execution.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionGeneraReporteSolicitudCanceladaCmd : AbstractCmd
    {
        /// <summary>
        /// The DateTime.Now defaults are always replaced, because the only constructor assigns both
        /// dates.
        /// </summary>
        private DateTime dFechaInicio = DateTime.Now;
        private DateTime dFechaFin = DateTime.Now;
        /// <summary>
        /// Starts as an empty list, so GetResult returns an empty list rather than null when called
        /// before PerformOperation.
        /// </summary>
        private List<SolicitudExtendedDto> listaSolicitudExtendedDto = new List<SolicitudExtendedDto>();
        public InscripcionGeneraReporteSolicitudCanceladaCmd(DateTime dFechaInicio, DateTime dFechaFin)
        {
            this.dFechaInicio = dFechaInicio;
            this.dFechaFin = dFechaFin;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionGeneraReporteSolicitudCancelada";
        }
        protected override string GetArgumentString()
        {
            return "";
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
           
            SolicitudDao solDao = new SolicitudDao(sqlConnection, sqlTransaction);
            listaSolicitudExtendedDto = solDao.SEARCH_REPORTE_SOLICITUDES_CANCELADAS(dFechaInicio,dFechaFin);
            // Zero rows in the period yields false even though the query itself ran.
            if (listaSolicitudExtendedDto.Count>0)
                result = true;
            else
                result = false;
            return result;
        }
        public List<SolicitudExtendedDto> GetResult()
        {
            return listaSolicitudExtendedDto;

        }
    }
}
