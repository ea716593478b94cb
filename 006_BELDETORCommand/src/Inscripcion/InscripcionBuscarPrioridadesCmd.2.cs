/*
 * Loads the list of request priorities through PrioridadSolicitudDao and keeps it for the caller.
 * PerformOperation returns true only when the list has at least one item. GetResult returns that
 * list, which is null until PerformOperation has run.
 */
using BELDETOR.Dao;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Command;
using System.Collections.Generic;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionBuscarPrioridadesCmd : AbstractCmd
    {
        private List<PrioridadSolicitudDto> listprioridadSolicitudDto;

        public InscripcionBuscarPrioridadesCmd()
        {
            bIsEncrypted = true;
        }


        protected override string GetName()
        {
            return "InscripcionBuscarPrioridadesCmd";
        }

        protected override string GetArgumentString()
        {
            // Returns null because the search takes no input to report.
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
            PrioridadSolicitudDao prioridadSolicitudDao = new PrioridadSolicitudDao(sqlConnection, sqlTransaction);
            listprioridadSolicitudDto = prioridadSolicitudDao.SEARCH_PRIORIDADES_SOLICITUD();
            // An empty list gives false, so false here means nothing was found rather than a
            // failed query; the empty list is still kept for GetResult.
            if (listprioridadSolicitudDto.Count > 0)
                resultado = true;
            else
                resultado = false;

            return resultado;
        }
        public List<PrioridadSolicitudDto> GetResult()
        {
            return listprioridadSolicitudDto;
        }
    }
}
