/*
 * Tells whether a given day is non-working by counting matching rows through
 * DiaNoLaborableDao.COUNT_DIA. PerformOperation sets bDiaNoLaborable when the count is greater
 * than zero and reports success whatever the count; GetResultDiaNoLaborable returns the flag.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework;
using System;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobDiaNoLaborableCmd : AbstractCmd
    {
        private DiaNoLaborableDto diaNoLaborableDto;
        private bool bDiaNoLaborable = false;

        public CtrlPobDiaNoLaborableCmd(DiaNoLaborableDto dto)
        {
            this.diaNoLaborableDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobDiaNoLaborableCmd";
        }

        protected override string GetArgumentString()
        {
            return diaNoLaborableDto.ToString();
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
            bool bResult = true;
            DiaNoLaborableDao diaNoLaborableDao = new DiaNoLaborableDao(this.sqlConnection, this.sqlTransaction);
            Int64 iResult = 0;
            iResult = diaNoLaborableDao.COUNT_DIA(this.diaNoLaborableDto);
            // A count of 1 or more sets the flag; a count of zero leaves it at its initial false,
            // and nothing here resets it.
            if (iResult > 0)
            {
                this.bDiaNoLaborable = true;
            }
            return bResult;
        }

        public bool GetResultDiaNoLaborable()
        {
            return this.bDiaNoLaborable;
        }
    }
}
