/*
 * Looks up a child's SalaNino row for the month after the month held in Constants.dtoVariableMes,
 * writing that month into the caller's dto as sMesIngreso. When the month is 12, the query uses
 * month 01 of the next year and fills the first result. Otherwise it briefly advances the shared
 * sMes, queries, sets sMes back, and fills the second result. Callers must read GetSalasNino13 or
 * GetSalasNino to match the case.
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
    public class CtrlPobExisteMenorMesIngresoCmd : AbstractCmd
    {
        /// <summary>
        /// Filled only in the month-12 case; otherwise it stays the empty instance created here.
        /// </summary>
        private SalaNinoDto returnSalasNinoDto13 = new SalaNinoDto();
        /// <summary>
        /// Filled only when the month is not 12.
        /// </summary>
        private SalaNinoDto returnSalasNinoDto = new SalaNinoDto();
        private SalaNinoDto dtoSalasNino;

        public CtrlPobExisteMenorMesIngresoCmd(SalaNinoDto dtoSalaNinoDto)
        {
            this.dtoSalasNino = dtoSalaNinoDto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobExisteMenorMesIngresoCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoSalasNino.ToString();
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
            Boolean bResult = false;
            
            SalaNinoDao snDao = new SalaNinoDao(sqlConnection, sqlTransaction);

            // Converting sMes throws on text that is not a number.
            if (Convert.ToUInt32(Constants.dtoVariableMes.sMes) + 1 == 13)
            {
                dtoSalasNino.sMesIngreso = Convert.ToString(Constants.dtoVariableMes.iAno + 1) + "01";
                returnSalasNinoDto13 = snDao.GET_SALAS_NINO_MES_INGRESO(dtoSalasNino);
                bResult = true;
            }
            else
            {
                // A sMes of "03" becomes "4" and then "04" below, so the query month is the year
                // digits followed by "04".
                Constants.dtoVariableMes.sMes = Convert.ToString(Convert.ToUInt32(Constants.dtoVariableMes.sMes) + 1);
                if (Convert.ToInt32(Constants.dtoVariableMes.sMes).ToString().Length == 1)
                {
                    Constants.dtoVariableMes.sMes = "0" + Convert.ToString(Constants.dtoVariableMes.sMes);
                }
                dtoSalasNino.sMesIngreso = Convert.ToString(Constants.dtoVariableMes.iAno.ToString() + Constants.dtoVariableMes.sMes);
                returnSalasNinoDto = snDao.GET_SALAS_NINO_MES_INGRESO(dtoSalasNino);
                bResult = true;

                // Restores the number but not the zero padding: "04" goes back to "3", not "03".
                Constants.dtoVariableMes.sMes = Convert.ToString(Convert.ToUInt32(Constants.dtoVariableMes.sMes) - 1);
            }
            return bResult;
        }

        public SalaNinoDto GetSalasNino13()
        {
            return returnSalasNinoDto13;
        }

        public SalaNinoDto GetSalasNino()
        {
            return returnSalasNinoDto;
        }
    }
}
