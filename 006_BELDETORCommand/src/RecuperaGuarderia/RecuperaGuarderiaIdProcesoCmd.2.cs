/*
 * Reads a process identifier through RCG_TablaEnviarDao.GET_IDPROCESO, outside a transaction, and
 * keeps it for the caller. The caller runs the command through AbstractCmd and then reads the
 * value with GetIdSolicitud. The boolean from PerformOperation does not reflect what the lookup
 * found.
 */
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dao.RecuperacionGuarderia;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaIdProcesoCmd : AbstractCmd
    {
        /// <summary>
        /// Filled by PerformOperation from GET_IDPROCESO; null until the command has run.
        /// </summary>
        private string idSolicitud;
        private RCG_TablaEnviaDto dtoEnviar;

        public RecuperaGuarderiaIdProcesoCmd() {}

        protected override string GetName()
        {
            return "RecuperaGuarderiaIdProcesoCmd";
        }

        protected override string GetArgumentString()
        {
            // The null check lets the argument string be built without throwing when no DTO is
            // held; in that case it is an empty string.
            return dtoEnviar == null ? string.Empty : dtoEnviar.ToString();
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
            // Result is not reassigned below, so the command returns false even after the
            // identifier was read; the outcome is read through GetIdSolicitud instead.
            bool Result = false;
            RCG_TablaEnviarDao recuperacionGuarderiaObtenerIdProcesoDao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);   
            idSolicitud = recuperacionGuarderiaObtenerIdProcesoDao.GET_IDPROCESO();

            return Result;
        }

        public string GetIdSolicitud()
        {
            return idSolicitud;
        }
    }
}
