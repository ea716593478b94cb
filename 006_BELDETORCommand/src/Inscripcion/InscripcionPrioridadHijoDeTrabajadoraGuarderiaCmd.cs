/*
 * Decides one kind of application priority from the given EmpresaAseguradoDto by asking
 * UnidadConvenioDao.SEARCH_TIPO_MISMOCENTROTRABAJO for a count. A count above zero sets the flag
 * and PerformOperation returns true. Otherwise both stay false, so a false return means the
 * priority does not apply rather than that the query failed. GetPrioridadSolicitud exposes the
 * flag after execution.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Util;
namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionPrioridadHijoDeTrabajadoraGuarderiaCmd : AbstractCmd
    {
        private EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        private bool prioridadHijoDeTrabajadoraGuarderia = false;
       public InscripcionPrioridadHijoDeTrabajadoraGuarderiaCmd(EmpresaAseguradoDto empAseguradoDto)
        {
            empAsegDto = empAseguradoDto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionTipoPrioridadSolicitudCmd";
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
            

            UnidadConvenioDao unidadConvenioDao = new UnidadConvenioDao(sqlConnection,sqlTransaction);
            // Reset before each query, so a second execution cannot keep the true value from an
            // earlier one.
            prioridadHijoDeTrabajadoraGuarderia = false;
            if (unidadConvenioDao.SEARCH_TIPO_MISMOCENTROTRABAJO(empAsegDto) > 0)
            {
                prioridadHijoDeTrabajadoraGuarderia = true;
                result = true;
                return result;
            }
            return result; 
        }

        public bool GetPrioridadSolicitud()
        {
            // False both before PerformOperation runs and when the count was zero.
            return this.prioridadHijoDeTrabajadoraGuarderia;
        }
        public delegate void Alert(string sMensaje);
        public event Alert Alerta;
    }
}
