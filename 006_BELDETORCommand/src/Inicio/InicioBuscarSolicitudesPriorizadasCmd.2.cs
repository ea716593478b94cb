/*
 * Fetches the prioritized requests for a room by running one of two SolicitudDao searches, chosen
 * by the room code in the SalaDto, and keeps the list for GetResult. The operation reports true
 * whenever the search returns; errors surface only as exceptions.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework;
using BELDETOR.Framework.Excepciones;

namespace BELDETOR.Command.Inicio
{
    public class InicioBuscarSolicitudesPriorizadasCmd : AbstractCmd
    {
        private SalaDto salaDto = new SalaDto();
        /// <summary>
        /// Empty until PerformOperation replaces it with whichever search result applies.
        /// </summary>
        private List<SolicitudDto> lstSolicitud = new List<SolicitudDto>();

        public InicioBuscarSolicitudesPriorizadasCmd(SalaDto dto)
        {
            this.salaDto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InicioBuscarSolicitudesPriorizadas";
        }

        protected override String GetArgumentString()
        {
            return this.salaDto.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            
            Boolean result = false;

            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);

            // The four codes are compared as exact strings, so a code written differently, such as
            // "0112", falls through to the ordinary search.
            if (salaDto.sCveNumeroSala == "112" || salaDto.sCveNumeroSala == "113" || salaDto.sCveNumeroSala == "114" || salaDto.sCveNumeroSala == "115")
            {
                lstSolicitud = solicitudDao.SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA_ESPECIAL(salaDto);
            }
            else
            {
                lstSolicitud = solicitudDao.SEARCH_SOLICITUDES_PRIORIZADAS_POR_SALA(salaDto);
            }

            result = true;

            return result;
        }

        /// <summary>
        /// Returns the list from the last run; each run replaces the list rather than appending to
        /// it.
        /// </summary>
        public List<SolicitudDto> GetResult()
        {
            return this.lstSolicitud;
        }
    }
}
