/*
 * Asks RCG_TablaEnviarDao whether the table described by the given DTO exists, outside any
 * transaction, and keeps the answer for GetExiste.
 */
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao.RecuperacionGuarderia;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.RecuperaGuarderia
{
    public class RecuperaGuarderiaExisteTablaCmd : AbstractCmd
    {
        private RCG_TablaEnviaDto dtoRCG_TablaEnviar;
        /// <summary>
        /// Defaults to false, so a failed query also reads as false. Check the list Execute returns
        /// to tell the two cases apart.
        /// </summary>
        private bool existe=false;

        public RecuperaGuarderiaExisteTablaCmd(RCG_TablaEnviaDto dto)
        {
            dtoRCG_TablaEnviar = dto;
        }

        protected override string GetName()
        {
            return "RecuperaGuarderiaExisteTablaCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoRCG_TablaEnviar.ToString();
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
            bool operationResult = false;

            RCG_TablaEnviarDao oDao = new RCG_TablaEnviarDao(sqlConnection, sqlTransaction);
            existe = oDao.EXIST_TABLE(dtoRCG_TablaEnviar);

            // Execute ignores this value for a non-transactional command, and the answer travels
            // only through existe.
            return operationResult;
        }

        public bool GetExiste()
        {
            return existe;
        }
    }
}
