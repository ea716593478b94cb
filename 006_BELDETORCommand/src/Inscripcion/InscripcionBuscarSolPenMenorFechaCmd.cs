/*
 * Looks up pending solicitudes through SolicitudDao.SEARCH_SOLICITUD_PENDIENTE_MENOR_FECHA, using
 * the caller's SolicitudDto unchanged as the filter, and keeps the returned list for the caller to
 * read afterwards through GetResultSolicitudPendiente.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dao.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarSolPenMenorFechaCmd : AbstractCmd
    {
        SolicitudDto solicitudDto;
        List<SolicitudDto> listSolicitudDto;

        public InscripcionBuscarSolPenMenorFechaCmd(SolicitudDto dto)
        {
            solicitudDto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InscripcionBuscarSolPenMenorFechaCmd";
        }

        protected override String GetArgumentString()
        {
            return solicitudDto.ToString();
        }

        protected override Boolean IsTransactional()
        {



            return false;
        }

        protected override Boolean IsValidInput()
        {



            return true;
        }

        /// <summary>
        /// Always reports success: an empty list from the DAO is passed on to the caller as it is,
        /// not treated as a failure.
        /// </summary>
        protected override Boolean PerformOperation()
        {

            bool bResult = true;

            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);

            listSolicitudDto = solicitudDao.SEARCH_SOLICITUD_PENDIENTE_MENOR_FECHA(solicitudDto);

            return bResult;
        }

        /// <summary>
        /// Returns null until PerformOperation has run.
        /// </summary>
        public List<SolicitudDto> GetResultSolicitudPendiente() 
        {
            return listSolicitudDto;
        }
    
    }
}
