/*
 * Lists requests tied to children through SEARCH_SOLICITUD_NINOS, filtered by the
 * SolicitudExtendedDto passed in. It returns whether any were found and keeps the list for
 * GetResult. It shares SolicitudDao with the pending-request search but calls a different query.
 */
using BELDETOR.Dao.Inscripcion;
using System.Collections.Generic;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarSolicitudNinoCmd:AbstractCmd
    {
        #region Variables
        #region CmdResults
        SolicitudExtendedDto solicitudExtendedDto;
        private List<SolicitudExtendedDto> listSolicitudExtendedDto;
        #endregion
        #endregion
        #region Construction
        public InscripcionBuscarSolicitudNinoCmd(SolicitudExtendedDto dto)
        {
            solicitudExtendedDto = dto;
            bIsEncrypted = true;
        }
        #endregion
        #region AbstractCommand implementation
        protected override string GetName()
        {
            return "InscripcionBuscarSolicitudNinoCmd";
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

        /// <summary>
        /// True only for a non-empty list. For example, three requests give true and none gives
        /// false. In both cases the list stays available to GetResult, and it must not be null for
        /// the Count check.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool isEncontrado = false;
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            listSolicitudExtendedDto = solicitudDao.SEARCH_SOLICITUD_NINOS(solicitudExtendedDto);
            if (listSolicitudExtendedDto.Count > 0)
                isEncontrado = true;
            else
                isEncontrado = false;
            return isEncontrado;
        }
        public List<SolicitudExtendedDto> GetResult()
        {
              return listSolicitudExtendedDto;
        }
        #endregion
    }
}
