/*
 * Applies an evaluation update for one EvDProgramacionNinoExamenDto. The constructor stores the
 * DTO and sets the encrypted flag. PerformOperation builds an EvDProgramacionNinoExamenDao on the
 * base class's sqlConnection and sqlTransaction and passes the DTO to UPDATE_EVALAUCION_MENOR. The
 * command declares itself transactional and accepts every input.
 */
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDActualizaEvalaucionCmd : AbstractCmd
    {

        private EvDProgramacionNinoExamenDto dtoEvDProNinoExamen;

        public EvDActualizaEvalaucionCmd(EvDProgramacionNinoExamenDto dto)
        {
            dtoEvDProNinoExamen = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            EvDProgramacionNinoExamenDao dao = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);
            // The DAO's boolean becomes the command result unchanged, so a false from the update
            // is the command's failure.
            bResult = dao.UPDATE_EVALAUCION_MENOR(dtoEvDProNinoExamen);

            return bResult;
        }

        protected override string GetName()
        {
            return ("EvDActualizaEvalaucionCmd");
        }

        protected override string GetArgumentString()
        {
            // Needs a non-null DTO, because ToString is called on it directly.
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
