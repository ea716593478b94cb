/*
 * Tells whether a given date is registered as a non-working day. PerformOperation counts matching
 * rows with DiaNoLaborableDao.COUNT_DIA and turns a positive count into a flag, which the caller
 * reads through GetResultDiaNoLaborable after execution.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto;
using System.Data.SqlClient;
using BELDETOR.Dao.WebServices;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobDiaNoLaborableCmd : AbstractCmd
    {
        DiaNoLaborableDto diaNoLaborableDto;
        /// <summary>
        /// Defaults to false, so a count of zero, or a command that never ran, reports a working
        /// day.
        /// </summary>
        Boolean bDiaNoLaborable = false;

        public CtrlPobDiaNoLaborableCmd(DiaNoLaborableDto dto)
        {
            this.diaNoLaborableDto = dto;

            this.bIsEncrypted = true;
            
        }


        protected override String GetName()
        {
            return "CtrlPobDiaNoLaborableCmd";
        }

        protected override String GetArgumentString()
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
            bool result = true;
            DiaNoLaborableDao diaNoLaborableDao = new DiaNoLaborableDao(sqlConnection, sqlTransaction);

            long countDia = 0;

            countDia = diaNoLaborableDao.COUNT_DIA(diaNoLaborableDto);

            // Any count of 1 or more counts as non-working. Duplicate rows for the same date give
            // the same answer.
            if (countDia > 0)
            {
                bDiaNoLaborable = true;
            }

            return result;
        }

        public Boolean GetResultDiaNoLaborable()
        {

            return bDiaNoLaborable;

        }


    }
}
