/*
 * Finds requests with status code 2 and keeps them as SolicitudExtendedDto items. The constructor
 * creates a blank filter DTO. PerformOperation replaces it with a new one whose only set field is
 * iCveEstatus = 2 before calling SEARCH_SOLICITUD_POR_ESTATUS, so no caller input affects the
 * search. The result is true when at least one row is returned, and GetResult gives the list.
 */
using System.Collections.Generic;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarSolicitudTramiteCmd : AbstractCmd
    {
        private SolicitudExtendedDto solicitudExtendedDto;
        private List<SolicitudExtendedDto> listSolicitudExtendedDto;

        public InscripcionBuscarSolicitudTramiteCmd()
        {
            solicitudExtendedDto = new SolicitudExtendedDto();
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarSolicitudTramiteCmd";
        }

        protected override string GetArgumentString()
        {
            // Before PerformOperation this reports the blank DTO from the constructor; afterwards
            // it reports the filter carrying status 2.
            return solicitudExtendedDto.ToString();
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
            solicitudExtendedDto = new SolicitudExtendedDto();
            solicitudExtendedDto.iCveEstatus = 2;
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            listSolicitudExtendedDto = solicitudDao.SEARCH_SOLICITUD_POR_ESTATUS(solicitudExtendedDto);

            // GetResult returns null before the first run; after a run with no matches it returns
            // the empty list.
            if (listSolicitudExtendedDto.Count > 0)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }

            return resultado;
        }
        public List<SolicitudExtendedDto> GetResult()
        {
            return listSolicitudExtendedDto;
        }
    }
}
