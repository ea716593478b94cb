/*
 * Runs the SEARCH_TIPO_MISMOCENTROTRABAJO count for an EmpresaAseguradoDto and exposes the outcome
 * through GetPrioridadSolicitud. PerformOperation sets the flag and its own return value together,
 * so a false return means the count was not positive rather than that the query failed.
 * IsTransactional returns true for this command.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Framework.Command;
using System;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionPrioridadHijoDeTrabajadoraGuarderiaCmd : AbstractCmd
    {

        public delegate void Alert(string sMensaje);
        public event Alert Alerta;

        private Boolean prioridadHijoDeTrabajadoraGuarderia;
        
        private EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();

        public InscripcionPrioridadHijoDeTrabajadoraGuarderiaCmd(EmpresaAseguradoDto empAseguradoDto)
        {
            this.empAsegDto = empAseguradoDto;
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
            bool resultado = false;
            UnidadConvenioDao unidadConvenioDao = new UnidadConvenioDao(sqlConnection, sqlTransaction);


            // Cleared before the query. A count of 0 leaves it false and PerformOperation returns
            // false; a count of 2 sets both to true.
            prioridadHijoDeTrabajadoraGuarderia = false;
            if (unidadConvenioDao.SEARCH_TIPO_MISMOCENTROTRABAJO(empAsegDto) > 0)
            {
                prioridadHijoDeTrabajadoraGuarderia = true;
                resultado = true;
                return resultado;
            }
            else return resultado;

        }

        public Boolean GetPrioridadSolicitud()
        {
            return prioridadHijoDeTrabajadoraGuarderia;
        }
    }
}
