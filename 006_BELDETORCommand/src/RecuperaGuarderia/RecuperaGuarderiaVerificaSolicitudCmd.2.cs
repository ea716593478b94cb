/*
 * Reads the request count from RCG_TablaEnviarDao.COUNT_SOLICITUD without a transaction and stores
 * it for GetEnvio. It does not check first that the table exists, unlike the process-recovery
 * command. Its PerformOperation result stays false, so callers read the count rather than the
 * return value.
 */
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dao.RecuperacionGuarderia;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaVerificaSolicitudCmd : AbstractCmd
    {
        /// <summary>
        /// Holds the COUNT_SOLICITUD result; 0 until PerformOperation runs.
        /// </summary>
        private long iEnvio;
        private RCG_TablaEnviaDto dtoRCG_TablaEnviar;

        public RecuperaGuarderiaVerificaSolicitudCmd() {}

        protected override string GetName()
        {
            return "RecuperaGuarderiaVerificaSolicitudCmd";
        }

        protected override string GetArgumentString()
        {
            // The null check lets the argument string be built without throwing when no DTO is
            // held.
            return dtoRCG_TablaEnviar == null ? string.Empty : dtoRCG_TablaEnviar.ToString();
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
            bool Result = false;

            RCG_TablaEnviarDao recuperacionGuarderiaVerificaCountDao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);
            // The count is stored before returning; Result is left false whatever the count is.
            iEnvio = recuperacionGuarderiaVerificaCountDao.COUNT_SOLICITUD();

            return Result;
        }

        public long GetEnvio()
        {
            return iEnvio;
        }      
        
    }
}
