/*
 * Fetches the cancelled-request report for a date range given to the constructor and keeps the
 * rows for GetResult. PerformOperation passes both dates unchanged to
 * SEARCH_REPORTE_SOLICITUDES_CANCELADAS and returns true when at least one row comes back.
 */
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Command;
using System;
using System.Collections.Generic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionGeneraReporteSolicitudCanceladaCmd : AbstractCmd
    {
        /// <summary>
        /// The DateTime.Now initializers are overwritten by the only constructor, so the search
        /// uses the caller's dates.
        /// </summary>
        private DateTime dFechaInicio = DateTime.Now;
        private DateTime dFechaFin = DateTime.Now;
        
        /// <summary>
        /// Starts as an empty list, so GetResult before PerformOperation gives an empty list
        /// instead of null. After a run it holds the list the DAO returned.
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
            bool resultado = false;
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            listaSolicitudExtendedDto = solicitudDao.SEARCH_REPORTE_SOLICITUDES_CANCELADAS(dFechaInicio, dFechaFin);
            if (listaSolicitudExtendedDto.Count > 0)
                resultado = true;
            else
                resultado = false;

            return resultado;
        }
        public List<SolicitudExtendedDto> GetResult()
        {
            return listaSolicitudExtendedDto;
        }
    }
}
