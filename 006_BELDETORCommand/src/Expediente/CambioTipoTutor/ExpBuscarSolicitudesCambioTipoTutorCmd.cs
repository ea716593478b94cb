/*
 * Encrypted, non-transactional command that lists tutor-type change requests through
 * SEARCH_SOLICITUDES_CAMBIO_TIPO_TUTOR, which takes no filter arguments. The list is stored for
 * GetResult and is null until the command runs.
 */
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto.Inscripcion;
using System.Collections.Generic;

namespace BELDETOR.Command.Expediente.CambioTipoTutor
{
    public class ExpBuscarSolicitudesCambioTipoTutorCmd : AbstractCmd
    {
        List<SolicitudExtendedDto> listSolicitudExtendedDto;

        public ExpBuscarSolicitudesCambioTipoTutorCmd()
        {
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarSolicitudCambioTipoTutorCmd";
        }

        protected override string GetArgumentString()
        {
            return null;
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

            BELDETOR.Dao.Inscripcion.SolicitudDao solicitudDao = new Dao.Inscripcion.SolicitudDao(sqlConnection, sqlTransaction);

            listSolicitudExtendedDto = solicitudDao.SEARCH_SOLICITUDES_CAMBIO_TIPO_TUTOR();

            // An empty list makes the command report false, but GetResult still returns that empty
            // list. Any non-empty list, even with one request, gives true.
            if (listSolicitudExtendedDto.Count > 0)
                resultado = true;
            else
                resultado = false;

            return resultado;
        }

        public List<SolicitudExtendedDto> GetResult()
        {
            return this.listSolicitudExtendedDto;
        }
    }
}
