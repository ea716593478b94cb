/*
 * Decides one kind of application priority from the given EmpresaAseguradoDto by asking
 * UnidadConvenioDao.SEARCH_TIPO_UNIDADCONVENIO for a count. When the count is above zero, the flag
 * is set and PerformOperation returns true. A count of zero leaves both false.
 * GetPrioridadSolicitud therefore always matches the operation's return value, and a false result
 * means "no priority" rather than a failure.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Util;
namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionPrioridadHijoDeTrabajadoraEmpresaCmd : AbstractCmd
    {
        private EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        private bool prioridadHijoDeTrabajadoraEmpresa = false;
       public InscripcionPrioridadHijoDeTrabajadoraEmpresaCmd(EmpresaAseguradoDto empAseguradoDto)
        {
            empAsegDto = empAseguradoDto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionPrioridadHijoDeTrabajadoraEmpresaCmd";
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
            // Reset before the query, so a repeated execution starts from false and only the
            // current count decides the flag.
            prioridadHijoDeTrabajadoraEmpresa = false;
            if(unidadConvenioDao.SEARCH_TIPO_UNIDADCONVENIO(empAsegDto) > 0)
            {
                prioridadHijoDeTrabajadoraEmpresa = true;
                result = true;
                return result;
            }
            // Reached when the count is zero or below, for example 0, so the priority does not
            // apply.
            return result; 
        }

        public bool GetPrioridadSolicitud()
        {
            return this.prioridadHijoDeTrabajadoraEmpresa;
        }
        public delegate void Alert(string sMensaje);
        public event Alert Alerta;
    }
}
