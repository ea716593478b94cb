/*
 * Looks up pending enrollment requests that match the given extended request DTO, without a
 * transaction, and keeps the list for GetResult after PerformOperation has run.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto.Inscripcion;
using System.Collections.Generic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarSolicitudPendienteCmd : AbstractCmd
    {
        #region Dto
        private SolicitudExtendedDto solicitudExtendedDto;
        private List<SolicitudPendienteDto> listSolicitudPendienteDto;
        #endregion

        #region Constructor
        public InscripcionBuscarSolicitudPendienteCmd(SolicitudExtendedDto dto)
        {
            this.solicitudExtendedDto = dto;
            this.bIsEncrypted = true;
        }
        #endregion

        #region Methods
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
            // Returns false because the command only reads.
            return false;
        }
        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            Boolean continueNext = false;
            SolicitudDao dao = new SolicitudDao(sqlConnection, sqlTransaction);
            this.listSolicitudPendienteDto = dao.SEARCH_SOLICITUD_PENDIENTE(solicitudExtendedDto);
            // True only when at least one pending request is found; an empty list gives false, and
            // a null list throws NullReferenceException.
            if (this.listSolicitudPendienteDto.Count > 0)
            {
                continueNext = true;
            }
            else
            {
                continueNext = false;
            }
            return continueNext;
        }

        /// <summary>
        /// Returns null until PerformOperation has run, and afterwards the same list object that
        /// the DAO returned.
        /// </summary>
        public List<SolicitudPendienteDto> GetResult()
        {
            return this.listSolicitudPendienteDto;
        }
        #endregion
    }
}
