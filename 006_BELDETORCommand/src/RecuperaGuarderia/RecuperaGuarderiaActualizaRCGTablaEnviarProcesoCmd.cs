/*
 * Updates a send-table process record from the given RCG_TablaEnviaDto inside a transaction that
 * Execute opens, without the encryption key. The update's boolean result decides commit or
 * rollback.
 */
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao.RecuperacionGuarderia;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaActualizaRCGTablaEnviarProcesoCmd : AbstractCmd
    {
        private RCG_TablaEnviaDto dtoTablaEnvia;
        public RecuperaGuarderiaActualizaRCGTablaEnviarProcesoCmd(RCG_TablaEnviaDto dto)
        {
            dtoTablaEnvia = dto;
        }

        protected override string GetName()
        {
            return "RecuperaGuarderiaActualizaRCGTablaEnviarProcesoCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoTablaEnvia.ToString();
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

            RCG_TablaEnviarDao oDao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);
            // Returning false makes Execute roll back instead of committing, and it adds no error
            // to the list.
            operationResult = oDao.UPDATE_RCGTABLAENVIARPROCESO(dtoTablaEnvia);

            return operationResult;
        }
       
    }
}
