/*
 * Encrypted, read-only command that fetches one tutor-type change request by year and folio
 * through SolicitudDao.SEARCH_SOLICITUD_CAMBIO_TIPO_TUTOR. It keeps the result for GetResult.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Expediente.CambioTipoTutor
{
    public class ExpBuscarSolicitudCambioTipoTutorCmd : AbstractCmd
    {
        int _anio;
        int _folio;
        SolicitudExtendedDto solicitudExtendedDto;

        public ExpBuscarSolicitudCambioTipoTutorCmd(int anio, int folio)
        {
            this._anio = anio;
            this._folio = folio;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "ExpBuscarSolicitudCambioTipoTutor";
        }

        protected override string GetArgumentString()
        {
            // The arguments render as year and folio joined by a pipe; for example, anio 5 and
            // folio 145 give "5|145".
            return this._anio.ToString() + "|" + this._folio.ToString();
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
            BELDETOR.Dao.Inscripcion.SolicitudDao solicitudDao = new Dao.Inscripcion.SolicitudDao(sqlConnection, sqlTransaction);

            solicitudExtendedDto = solicitudDao.SEARCH_SOLICITUD_CAMBIO_TIPO_TUTOR(this._anio, this._folio);
            // This always reports success, so a request that is not found shows up only in what
            // GetResult holds.
            return true;
        }

        public SolicitudExtendedDto GetResult()
        {
            return this.solicitudExtendedDto;
        }
    }
}
