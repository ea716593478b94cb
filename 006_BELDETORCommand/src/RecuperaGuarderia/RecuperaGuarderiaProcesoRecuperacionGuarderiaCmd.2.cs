/*
 * Decides whether there is pending work. It asks RCG_TablaEnviarDao whether the table described by
 * the DTO exists and, only if it does, counts requests with COUNT_SOLICITUD. The command succeeds
 * only when both checks pass, so callers can branch on the result of PerformOperation alone.
 */
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dao.RecuperacionGuarderia;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaProcesoRecuperacionGuarderiaCmd : AbstractCmd
    {
        private RCG_TablaEnviaDto dtoRCG_TablaEnvio;
        /// <summary>
        /// Holds the count from COUNT_SOLICITUD; it keeps its default of 0 when the table check
        /// fails.
        /// </summary>
        private long idProceso;

        public RecuperaGuarderiaProcesoRecuperacionGuarderiaCmd(RCG_TablaEnviaDto dto)
        {
            dtoRCG_TablaEnvio = dto;
        }

        protected override string GetName()
        {
            return "RecuperaGuarderiaProcesoRecuperacionGuarderiaCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoRCG_TablaEnvio.ToString();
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
            bool param = true;

            RCG_TablaEnviarDao recuperacionGuarderiaCountTablaEnviarDao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);

            // The count query runs only after this check passes, so COUNT_SOLICITUD is never
            // called when the table is missing.
            if (recuperacionGuarderiaCountTablaEnviarDao.EXIST_TABLE(dtoRCG_TablaEnvio))
            {
                idProceso = recuperacionGuarderiaCountTablaEnviarDao.COUNT_SOLICITUD();

                // Example: if the table exists and COUNT_SOLICITUD returns 0, the result is false;
                // if it returns 5, param stays true.
                if (idProceso == 0)
                {
                    param = false;
                }

            }
            else
            {
                param = false;
            }

            
            
            return param;
        }
    }
}
