/*
 * Stores the number returned by SalaDao.COUNT_EXISTE_PREESCOLAR for GetResult to read after
 * execution. The query takes no argument, so the SalaDto given to the constructor appears only in
 * the argument text.
 */
using System;
using System.Data.SqlClient;


using BELDETOR.Framework.Common;
using BELDETOR.Framework.Beans;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobExisteSalaPreescolarCmd : AbstractCmd
    {
        private SalaDto salaDto;
        private long resultCountSala;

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
            return this.salaDto.ToString();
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
            Boolean bResult = true;
            
            SalaDao sDao = new SalaDao(sqlConnection, sqlTransaction);
            // PerformOperation returns true whenever this call does not throw.
            resultCountSala = sDao.COUNT_EXISTE_PREESCOLAR();
            

            return bResult;
        }

        /// <summary>
        /// Returns zero before the command has run.
        /// </summary>
        public long GetResult()
        {
            return resultCountSala;
        }
    }
}
