/*
 * Updates an evaluation record. The constructor keeps the EvDProgramacionNinoExamenDto, and
 * PerformOperation passes it to EvDProgramacionNinoExamenDao.UPDATE_EVALAUCION_MENOR and returns
 * that call's boolean. IsTransactional returns true and IsValidInput accepts any input, so no
 * checks run before the update.
 */
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;


namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDActualizaEvalaucionCmd : AbstractCmd
    {
        BELDETOR.Dto.EvDProgramacionNinoExamenDto dtoEvDProNinoExamen = null;

        public EvDActualizaEvalaucionCmd(BELDETOR.Dto.EvDProgramacionNinoExamenDto dto)
        {
            this.dtoEvDProNinoExamen = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDActualizaEvalaucionCmd";
        }
        protected override string GetArgumentString()
        {
            return dtoEvDProNinoExamen.ToString();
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

            bool bResult = false;
            // The DAO is built on this command's sqlConnection and sqlTransaction fields instead
            // of opening its own, so it writes inside the command's transaction.
            BELDETOR.Dao.EvDProgramacionNinoExamenDao evDProgNinoExamenDao = new EvDProgramacionNinoExamenDao(this.sqlConnection, this.sqlTransaction);
                bResult = evDProgNinoExamenDao.UPDATE_EVALAUCION_MENOR(dtoEvDProNinoExamen);

            return bResult;


        }
    }
}
