/*
 * Checks whether a CURP has records in the bajas query and exposes the answer through GetResult.
 * PerformOperation returns true whatever the count, and the answer lives in the resultado field:
 * true when ConsultaBajasPorPedidaDerechos returns a positive count. A count of 0 gives GetResult
 * false while PerformOperation still returns true.
 */
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Framework.Command;
using System;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionConsultaBajasPorPedidaDerechosCmd : AbstractCmd
    {
        String curpNino;
        /// <summary>
        /// Stays false until PerformOperation runs.
        /// </summary>
        Boolean resultado;

        public InscripcionConsultaBajasPorPedidaDerechosCmd(String curpNino)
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

            BajasDao bajasDao = new BajasDao(sqlConnection, sqlTransaction);
            int v=bajasDao.ConsultaBajasPorPedidaDerechos(curpNino);
            if( v > 0)
                resultado = true;
            else
                resultado = false;
            
            return true;
        }

        public Boolean GetResult()
        {
            return resultado;
        }

    }
}
