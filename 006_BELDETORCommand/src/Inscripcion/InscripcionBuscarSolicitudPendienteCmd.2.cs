/*
 * Fetches the pending enrollment requests that match a SolicitudExtendedDto through
 * SolicitudDao.SEARCH_SOLICITUD_PENDIENTE, without a transaction. PerformOperation reports success
 * only when at least one row comes back. Callers then read the rows through GetResult.
 */
using System;
using BELDETOR.Framework.Controller.Cmd;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using System.Collections.Generic;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarSolicitudPendienteCmd : AbstractCmd
    {
        private SolicitudExtendedDto solicitudExtendedDto;
        /// <summary>
        /// Stays null until PerformOperation assigns the DAO's list. An empty list makes
        /// PerformOperation return false.
        /// </summary>
        private List<SolicitudPendienteDto> listSolicitudPendienteDto;

        public InscripcionBuscarSolicitudPendienteCmd(SolicitudExtendedDto dto)
        {

            solicitudExtendedDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarSolicitudPendienteCmd";
        }

        protected override string GetArgumentString()
        {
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
            Boolean bSuccess = false;

            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            listSolicitudPendienteDto = solicitudDao.SEARCH_SOLICITUD_PENDIENTE(solicitudExtendedDto);
            if (listSolicitudPendienteDto.Count > 0)
            {
                bSuccess = true;
            }
            else
            {
                bSuccess = false;
            }


            return bSuccess;

        }

        /// <summary>
        /// Returns the list object itself. It is empty after a search that found nothing and null
        /// if PerformOperation has not run.
        /// </summary>
        public List<SolicitudPendienteDto> GetResult()
        {
            return listSolicitudPendienteDto;
        }


    }

}
