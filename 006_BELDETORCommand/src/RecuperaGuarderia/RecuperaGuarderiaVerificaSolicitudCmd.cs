/*
 * Reads the request count from RCG_TablaEnviarDao without a transaction and keeps it in a field
 * that callers read through GetEnvio once the command has executed.
 */
using BELDETOR.Dto;
using BELDETOR.Dao.RecuperacionGuarderia;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaVerificaSolicitudCmd : AbstractCmd
    {
        private long   iEnvio;
        /// <summary>
        /// Never assigned in this class, so GetArgumentString takes its empty-string branch rather
        /// than dereferencing null.
        /// </summary>
        private RCG_TablaEnviaDto dtoRCG_TablaEnviar;

        public RecuperaGuarderiaVerificaSolicitudCmd()
        {
        }


        protected override string GetName()
        {
            return "RecuperaGuarderiaVerificaSolicitudCmd";
        }

        protected override string GetArgumentString()
        {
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
            bool bres = false;

            RCG_TablaEnviarDao tablaEnviarDao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);
            iEnvio = tablaEnviarDao.COUNT_SOLICITUD();

            return bres;
        }

        /// <summary>
        /// Returns zero if called before PerformOperation has run, because the field keeps its
        /// default value.
        /// </summary>
        public long GetEnvio()
        {
            return iEnvio;
        }
    }
}
