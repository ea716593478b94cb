/*
 * Counts preschool rooms through SalaDao and exposes the count through GetResult once the command
 * has run. The SalaDto passed in is used only for the argument string.
 */
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobExisteSalaPreescolarCmd : AbstractCmd
    {
        SalaDto salaDto;
        long resultCountSala;
        
        public CtrlPobExisteSalaPreescolarCmd(SalaDto dto)
        {
            this.salaDto = dto;
        }

        protected override string GetName()
        {
            return "CtrlPobExisteSalaPreescolarCmd";
        }

        protected override string GetArgumentString()
        {
            return salaDto.ToString();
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
            bool bRespuesta = true;
            SalaDao SalasDao = new SalaDao(sqlConnection, sqlTransaction);            
            // The count query takes no arguments, so the result does not depend on salaDto.
            resultCountSala = SalasDao.COUNT_EXISTE_PREESCOLAR();
            return bRespuesta;
        }

        /// <summary>
        /// Returns 0 until PerformOperation has run.
        /// </summary>
        public long GetResult()
        {
            return resultCountSala;
        }

    }
}
