/*
 * Loads the full list of request priorities through PrioridadSolicitudDao, with no filter, using
 * the connection and transaction that the AbstractCmd base supplies. PerformOperation stores the
 * list in a field. It reports success only when the list holds at least one entry, and callers
 * read the list afterwards through GetResult.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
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
            bool result = false;
            PrioridadSolicitudDao prioridadDao = new PrioridadSolicitudDao(sqlConnection, sqlTransaction);
            // An empty list makes PerformOperation return false, yet GetResult still hands back
            // that same empty list, so callers can tell "no priorities" apart from "not run yet",
            // which leaves the field null.
            listprioridadSolicitudDto = prioridadDao.SEARCH_PRIORIDADES_SOLICITUD();

            if (listprioridadSolicitudDto.Count > 0)
                result = true;
            else
                result = false;
            return result;
        }
        public List<PrioridadSolicitudDto> GetResult()
        {
            return listprioridadSolicitudDto;
        }
    }
}
