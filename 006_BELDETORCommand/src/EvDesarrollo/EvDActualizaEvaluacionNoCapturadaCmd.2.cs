/*
 * Runs EvDProgramacionNinoExamenDao.UPDATE_EVALAUCION_MENOR_NO_CAPTURADA on the
 * EvDProgramacionNinoExamenDto given to the constructor. The command is transactional and accepts
 * any input, and the DAO's boolean becomes its result.
 */
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDActualizaEvaluacionNoCapturadaCmd : AbstractCmd
    {
        BELDETOR.Dto.EvDProgramacionNinoExamenDto dtoEvDProNinoExamen = null;


        public EvDActualizaEvaluacionNoCapturadaCmd(BELDETOR.Dto.EvDProgramacionNinoExamenDto dto)
        {
            this.dtoEvDProNinoExamen = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDActualizaEvaluacionNoCapturadaCmd";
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
            // The DAO is built on the inherited sqlConnection and sqlTransaction, so the update
            // joins the command's transaction rather than using a new connection.
            BELDETOR.Dao.EvDProgramacionNinoExamenDao evDProgNinoExamenDao = new EvDProgramacionNinoExamenDao(this.sqlConnection, this.sqlTransaction);


            // A false from the DAO becomes the command's result unchanged. Nothing here retries or
            // rolls back.
            bResult = evDProgNinoExamenDao.UPDATE_EVALAUCION_MENOR_NO_CAPTURADA(dtoEvDProNinoExamen);
            



            return bResult;


        }
    }
}
