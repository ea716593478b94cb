/*
 * Runs a query for the prioritized requests of one room and keeps the list for the caller.
 * PerformOperation builds a SolicitudDao on the inherited connection and transaction and stores
 * its result, and GetResult returns that list afterward.
 */
using System.Collections.Generic;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;

namespace BELDETOR.Command.Inicio
{
    public class InicioBuscarSolicitudesPriorizadas : AbstractCmd
    {
        private SalaDto salaDto = new SalaDto();
        /// <summary>
        /// Starts as an empty list, so calling GetResult before PerformOperation returns an empty
        /// list rather than null.
        /// </summary>
        private List<SolicitudDto> lstSolicitud = new List<SolicitudDto>();

        public InicioBuscarSolicitudesPriorizadas(SalaDto dto)
        {
            salaDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InicioBuscarSolicitudesPriorizadas";
        }

        protected override string GetArgumentString()
        {
            // The room DTO passed to the constructor must be non-null, because its ToString is
            // called here.
            return salaDto.ToString();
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
            bool bReturn = false;
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            lstSolicitud = solicitudDao.SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA(salaDto);
            // Success does not depend on how many requests came back, so an empty list still
            // counts as success.
            bReturn = true;
            return bReturn;
        }

        public List<SolicitudDto> GetResult()
        {
            return lstSolicitud;
        }
    }
}
