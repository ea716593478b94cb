/*
 * Sends one EvDProgramacionNinoExamenDto to
 * EvDProgramacionNinoExamenDao.UPDATE_EVALAUCION_MENOR_NO_CAPTURADA. The DAO runs on the base
 * class's sqlConnection and sqlTransaction. The DAO's success flag is the command's result. The
 * command is encrypted and transactional, and IsValidInput lets every DTO through.
 */
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDActualizaEvaluacionNoCapturadaCmd : AbstractCmd
    {

        private EvDProgramacionNinoExamenDto dtoEvDProNinoExamen;

        public EvDActualizaEvaluacionNoCapturadaCmd(EvDProgramacionNinoExamenDto dto)
        {
            dtoEvDProNinoExamen = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            // The DAO is created per call and bound to the connection and transaction that the
            // base class holds at that moment.
            EvDProgramacionNinoExamenDao dao = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);
            // Whatever boolean the DAO returns is passed straight back as the command result.
            bResult = dao.UPDATE_EVALAUCION_MENOR_NO_CAPTURADA(dtoEvDProNinoExamen);


            return bResult;
        }

        protected override string GetName()
        {
            return ("EvDActualizaEvaluacionNoCapturadaCmd");
        }

        protected override string GetArgumentString()
        {
            return (dtoEvDProNinoExamen.ToString());
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            bool bResult = true;

            return bResult;
        }
    }
}
