/*
 * Fetches unit details through UnidadDao.GET_VARIABLES_INFO with the encryption key open and no
 * transaction. It replaces the input DTO with the DAO's result and reports a validation error when
 * nothing comes back.
 */
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesBuscarUnidadCmd : AbstractCmd
    {
        protected override string GetName()
        {
            return "WebServicesBuscarUnidadCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoUnidad.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        private UnidadDto dtoUnidad;

        public WebServicesBuscarUnidadCmd(UnidadDto dto)
        {
            dtoUnidad = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool operationResult = false;

            UnidadDao oDao = new UnidadDao(sqlConnection, sqlTransaction);
            // The input DTO is replaced, so after a null result GetResult also returns null.
            dtoUnidad = oDao.GET_VARIABLES_INFO(dtoUnidad);

            if (dtoUnidad != null)
                operationResult = true;
            else
            {
                // This error is the only way the list returned by Execute shows that the lookup
                // found nothing.
                AddValidationError("Inconcistencia al cargar los datos de la unidad");
                operationResult = false;
            }

            return operationResult;
        }

        public UnidadDto GetResult()
        {
            return dtoUnidad;
        }
    }
}
