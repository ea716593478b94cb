/*
 * Runs DataVersionUnidadDao.UPDATE_DATAVERSONUNIDAD with the encryption key open, inside a
 * transaction that Execute owns. The DAO's boolean decides the outcome: true commits, while false
 * or a thrown exception rolls back.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dao.RecuperacionGuarderia;
namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaActualizaDataVersionUnidadCmd : AbstractCmd
    {
        private DataVersionUnidadDto dtoVersionUnidad;

        public RecuperaGuarderiaActualizaDataVersionUnidadCmd()
        {
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "RecuperaGuarderiaActualizaDataVersionUnidadCmd";
        }

        protected override String GetArgumentString()
        {
            return dtoVersionUnidad == null ? String.Empty : dtoVersionUnidad.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return true;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Takes no input; dtoVersionUnidad is never set, so GetArgumentString returns an empty
        /// string.
        /// </summary>
        protected override Boolean PerformOperation()
        {
            Boolean bSuccess = false;
            DataVersionUnidadDao dataversion_dao = new DataVersionUnidadDao(sqlConnection, sqlTransaction);
            // No error is added when this returns false, so a rolled-back update leaves the
            // returned error list empty.
            bSuccess = dataversion_dao.UPDATE_DATAVERSONUNIDAD();
            return bSuccess;
        }
    }
}
