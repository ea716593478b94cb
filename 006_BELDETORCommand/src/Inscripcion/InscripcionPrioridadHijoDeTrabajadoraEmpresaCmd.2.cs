/*
 * Runs the SEARCH_TIPO_UNIDADCONVENIO count for an EmpresaAseguradoDto and exposes the outcome
 * through GetPrioridadSolicitud. After a run, the return value of PerformOperation and the flag
 * agree: true for a count of 1 or more, false for 0 or a negative count. IsTransactional returns
 * true for this command.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Framework.Command;
using System;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionPrioridadHijoDeTrabajadoraEmpresaCmd : AbstractCmd
    {

        public delegate void Alert(string sMensaje);

        public event Alert Alerta;


        private Boolean prioridadHijoDeTrabajadoraEmpresa;

        private EmpresaAseguradoDto empAsegDto = new EmpresaAseguradoDto();
        

        public InscripcionPrioridadHijoDeTrabajadoraEmpresaCmd(EmpresaAseguradoDto empAseguradoDto)
        {
            this.empAsegDto = empAseguradoDto;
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
            bool resultado = false;


            UnidadConvenioDao unidadConvenioDao = new UnidadConvenioDao(sqlConnection, sqlTransaction);


            // Cleared first so the flag reflects only this run's count.
            prioridadHijoDeTrabajadoraEmpresa = false;
            if (unidadConvenioDao.SEARCH_TIPO_UNIDADCONVENIO(empAsegDto) > 0)
            {
                prioridadHijoDeTrabajadoraEmpresa = true;
                resultado = true;
                return resultado;
            }
            else return resultado;

            
        }
        public Boolean GetPrioridadSolicitud()
        {
            return prioridadHijoDeTrabajadoraEmpresa;
        }
    }
}
