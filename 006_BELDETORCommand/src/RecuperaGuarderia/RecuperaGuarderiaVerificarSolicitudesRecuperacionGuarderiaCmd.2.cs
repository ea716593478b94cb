/*
 * Fetches a request identifier through RCG_TablaEnviarDao.GET_IDSOLICITUD and exposes it through
 * GetResultID. PerformOperation delegates to the private helper Get_IdSolicitud, which stores the
 * identifier in sidSolicitud and reports true. The command therefore succeeds whenever the DAO
 * call returns without an exception.
 */
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dao.RecuperacionGuarderia;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaVerificarSolicitudesRecuperacionGuarderiaCmd : AbstractCmd
    {
        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        private string sidSolicitud;

        public RecuperaGuarderiaVerificarSolicitudesRecuperacionGuarderiaCmd() {
            // Sets the base-class flag bIsEncrypted; how it is used is decided in AbstractCmd.
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "RecuperaGuarderiaVerificarSolicitudesRecuperacionGuarderiaCmd";
        }

        protected override string GetArgumentString()
        {
            return this.ToString();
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

            if(Get_IdSolicitud())
            {
                Result = true;
            }
            
            return Result;
        }

        private bool Get_IdSolicitud()
        {
            // Result starts true and is never changed, so an empty or null identifier still counts
            // as success. Callers must inspect GetResultID.
            bool Result = true;
            RCG_TablaEnviarDao recuperacionGuarderiaObtenerTablaEnviarDao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);

            sidSolicitud = recuperacionGuarderiaObtenerTablaEnviarDao.GET_IDSOLICITUD();
            
            return Result;
        }

        public string GetResultID()
        {
            return sidSolicitud;
        }

    }
    
}
