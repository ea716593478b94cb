/*
 * Looks up requests by the CURP string given to the constructor and keeps the matches. The string
 * is passed unchanged to SEARCH_SOLICITUD_POR_CURP. PerformOperation returns true when at least
 * one SolicitudDto comes back, and GetResult returns that list, which is null before
 * PerformOperation runs.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarSolicitudNinoPorCurpCmd : AbstractCmd
    {
        private String _curpNino;
        private List<SolicitudDto> listSolicitudDto;

        public InscripcionBuscarSolicitudNinoPorCurpCmd(String curpNino)
        {
            this._curpNino = curpNino;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionBuscarSolicitudNinoPorCurpCmd";
        }

        protected override string GetArgumentString()
        {
            // Calling ToString on the stored string throws NullReferenceException when the
            // constructor received null.
            return _curpNino.ToString();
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
            SolicitudDao solicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            listSolicitudDto = solicitudDao.SEARCH_SOLICITUD_POR_CURP(_curpNino);
            // A zero count gives false, while the empty list stays available through GetResult.
            if (listSolicitudDto.Count > 0)
                resultado = true;
            else
                resultado = false;

            return resultado;
        }
        public List<SolicitudDto> GetResult()
        {
            return listSolicitudDto;
        }
    }
}
