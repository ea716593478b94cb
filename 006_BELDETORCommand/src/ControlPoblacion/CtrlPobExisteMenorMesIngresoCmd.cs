/*
 * Looks up a child's SalaNino record for the month after the one held in the shared
 * Constants.dtoVariableMes. For a December month, the query uses January of the next year and the
 * result goes to the field read by GetSalasNino13. Otherwise the shared month is advanced in place
 * for the query and then moved back, and the result goes to the field read by GetSalasNino.
 * Whichever field was not filled keeps returning an empty DTO.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobExisteMenorMesIngresoCmd : AbstractCmd
    {
        SalaNinoDto dtoSalasNino;
        SalaNinoDto returnSalasNinoDto13 = new SalaNinoDto();
        SalaNinoDto returnSalasNinoDto = new SalaNinoDto();

        public CtrlPobExisteMenorMesIngresoCmd(SalaNinoDto dtoSalaNinoDto)
        {
            this.dtoSalasNino = dtoSalaNinoDto;
            this.bIsEncrypted = true;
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
            Boolean bRespuesta = false;
            SalaNinoDao SalaninoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            // sMes must parse as an unsigned number; December gives 13 here.
            if (Convert.ToUInt32(Constants.dtoVariableMes.sMes) + 1 == 13)
            {
                dtoSalasNino.sMesIngreso = Convert.ToString(Constants.dtoVariableMes.iAno + 1) + "01";
                returnSalasNinoDto13 = SalaninoDao.GET_SALAS_NINO_MES_INGRESO(dtoSalasNino);
                bRespuesta = true;
            }
            else
            {                
                // Advances the shared month in place: "03" becomes "4", and then "04" below, which
                // gives sMesIngreso "200704" for the year 2007.
                Constants.dtoVariableMes.sMes = Convert.ToString(Convert.ToUInt32(Constants.dtoVariableMes.sMes) + 1);
                if (Convert.ToInt32(Constants.dtoVariableMes.sMes).ToString().Length == 1)
                {
                    Constants.dtoVariableMes.sMes = "0" + Constants.dtoVariableMes.sMes;
                }
                dtoSalasNino.sMesIngreso = Convert.ToString(Constants.dtoVariableMes.iAno) + "" + Constants.dtoVariableMes.sMes;
                returnSalasNinoDto = SalaninoDao.GET_SALAS_NINO_MES_INGRESO(dtoSalasNino);
                bRespuesta = true;
                // Moves the shared month back, now without a leading zero: "04" becomes "3".
                Constants.dtoVariableMes.sMes = Convert.ToString(Convert.ToUInt32(Constants.dtoVariableMes.sMes) - 1);                
            }
            // True whenever no exception is thrown; an empty lookup does not count as failure.
            return bRespuesta;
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
