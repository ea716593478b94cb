/*
 * Asks BajasDao.ConsultaBajasPorPedidaDerechos for a count of records tied to the child's CURP
 * given to the constructor. PerformOperation always returns true, so success only means the query
 * completed. The yes/no answer travels separately through GetResult, and is true when the count is
 * above zero.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Util;
namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionConsultaBajasPorPedidaDerechosCmd : AbstractCmd
    {
        private string curpNino;
        /// <summary>
        /// Stays false until PerformOperation runs, so reading GetResult beforehand reports no
        /// records.
        /// </summary>
        private bool resultado = false;
        public InscripcionConsultaBajasPorPedidaDerechosCmd(string curpNino)
        {
            this.curpNino = curpNino;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "InscripcionConsultaBajasPorPedidaDerechosCmd";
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
            BajasDao bajasDao = new BajasDao(sqlConnection,sqlTransaction);
            int contadorBaja = bajasDao.ConsultaBajasPorPedidaDerechos(curpNino);
            // For example, a count of 2 sets resultado to true, while 0 sets it to false.
            if (contadorBaja > 0)
                resultado = true;
            else
                resultado = false;
            return true;
        }
        public bool GetResult()
        {
            return resultado;
        }

    }
}
