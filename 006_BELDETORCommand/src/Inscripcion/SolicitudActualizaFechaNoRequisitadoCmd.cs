/*
 * Sends one UPDATE_SOLICITUD_FECHA_EXAMEN_NO_REQUISITADO call for the SolicitudDto given to the
 * constructor. PerformOperation returns true once that call completes without throwing, so a
 * failure shows only as an exception. GetResult returns true unconditionally, even before a run.
 */
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using System;

namespace BELDETOR.Command.Inscripcion
{
    public class SolicitudActualizaFechaNoRequisitadoCmd : AbstractCmd
    {
        private SolicitudDto _solicitudDto = new SolicitudDto();

        public SolicitudActualizaFechaNoRequisitadoCmd(SolicitudDto solicitudDto)
        {
            this._solicitudDto = solicitudDto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "SolicitudActualizaFechaNoRequisitadoCmd";
        }

        protected override string GetArgumentString()
        {
            return _solicitudDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            solicitudDao.UPDATE_SOLICITUD_FECHA_EXAMEN_NO_REQUISITADO(_solicitudDto);

            return true;
        }

        public Boolean GetResult()
        {
            return true;
        }
    }
}
