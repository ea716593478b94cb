/*
 * Checks, without a transaction, whether the send table described by the supplied DTO exists and,
 * if it does, whether the request count from RCG_TablaEnviarDao is non-zero. PerformOperation
 * reports success only when both hold.
 */
using BELDETOR.Dto;
using BELDETOR.Dao.RecuperacionGuarderia;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaProcesoRecuperacionGuarderiaCmd : AbstractCmd
    {
        private RCG_TablaEnviaDto dtoRCG_TablaEnvio;
        /// <summary>
        /// Holds the value returned by COUNT_SOLICITUD; it is assigned only when the table exists.
        /// </summary>
        private long idProceso;

        public RecuperaGuarderiaProcesoRecuperacionGuarderiaCmd(RCG_TablaEnviaDto dto)
        {
            this.dtoRCG_TablaEnvio = dto;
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
            bool bres = false;
            bool retValue = true;

            RCG_TablaEnviarDao tablaEnviarDao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);
            
            // A missing table goes straight to false without querying the count; an existing table
            // whose count is zero also gives false.
            if (tablaEnviarDao.EXIST_TABLE(dtoRCG_TablaEnvio))
            {
                idProceso = tablaEnviarDao.COUNT_SOLICITUD();
                if (idProceso == 0)
                {
                    retValue = false;
                }
            }
            else
            {
                retValue = false;
            }
            
            return retValue;
        }
    }
}
