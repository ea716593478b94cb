/*
 * Runs one update through DataVersionUnidadDao inside a transaction that Execute owns, with the
 * encryption key open. The DAO's boolean result decides whether Execute commits or rolls back.
 */
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao.RecuperacionGuarderia;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaActualizaDataVersionUnidadCmd : AbstractCmd
    {
        private DataVersionUnidadDto dtoVersionUnidad;
        
        public RecuperaGuarderiaActualizaDataVersionUnidadCmd()
        {
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "RecuperaGuarderiaActualizaDataVersionUnidadCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoVersionUnidad == null ? string.Empty : dtoVersionUnidad.ToString();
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
            bool operationResult = false;

            DataVersionUnidadDao oDao = new DataVersionUnidadDao(sqlConnection, sqlTransaction);
            // True commits; false, or any exception, rolls the update back. The key is closed
            // before either step.
            operationResult = oDao.UPDATE_DATAVERSONUNIDAD();

            return operationResult;
        }
       
    }
}
