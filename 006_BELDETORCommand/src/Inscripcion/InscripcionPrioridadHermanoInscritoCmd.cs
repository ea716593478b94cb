/*
 * Decides one kind of application priority for the given child by asking
 * UnidadConvenioDao.SEARCH_TIPO_HERMANOENGUARDERIA for a count. A count above zero sets the flag
 * and makes PerformOperation return true. Otherwise it returns false, so a false result here means
 * the priority does not apply rather than that the query failed. The flag is read with
 * GetPrioridadSolicitud.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Util;
namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionPrioridadHermanoInscritoCmd : AbstractCmd
    {
        private NinoDto ninoDto = new NinoDto();
        private bool prioridadHermanoInscrito = false;
        public InscripcionPrioridadHermanoInscritoCmd(NinoDto ninDto)
        {
            ninoDto = ninDto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionPrioridadHermanoInscritoCmd";
        }
        protected override string GetArgumentString()
        {
            return "";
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
            bool result = false;
           

            UnidadConvenioDao unidadConvenioDao = new UnidadConvenioDao(sqlConnection, sqlTransaction);
            // Cleared before the query, so a second execution of the same command cannot keep a
            // true value from an earlier run.
            prioridadHermanoInscrito = false;
            if (unidadConvenioDao.SEARCH_TIPO_HERMANOENGUARDERIA(ninoDto) > 0)
            {
                prioridadHermanoInscrito = true;
                result = true;
                return result;
            }
            // Reached when the count is zero or below; both the flag and the return value stay
            // false.
            return result;
        }

        public bool GetPrioridadSolicitud()
        {
            return this.prioridadHermanoInscrito;
        }
        public delegate void Alert(string sMensaje);
        
    }
}
