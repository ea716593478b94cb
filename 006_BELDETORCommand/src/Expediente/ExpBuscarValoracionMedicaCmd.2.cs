/*
 * Fetches the medical assessment for a medical unit through UnidadMedicaDao.GET_VALORACION_MEDICA,
 * using the caller's UnidadMedicaExtendedDto as the query. PerformOperation's result reflects
 * whether the DAO returned a record. GetResult hands back that record, or null when none was found
 * or before the command has run.
 */
using System.Data.SqlClient;
using BELDETOR.Framework.Base.Command;
using BELDETOR.Framework.Base.Transaction;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Base.SqlDAAB;
using BELDETOR.Dao;
using BELDETOR.Dao.Expediente;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
    public class ExpBuscarValoracionMedicaCmd : AbstractCmd
    {
        private UnidadMedicaExtendedDto unidadMedicaDto;
        private UnidadMedicaExtendedDto resultDto;

        public ExpBuscarValoracionMedicaCmd(UnidadMedicaExtendedDto dto)
        {
            unidadMedicaDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "ExpBuscarValoracionMedicaCmd";
        }
        protected override string GetArgumentString()
        {
            return unidadMedicaDto.ToString();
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
            bool resultado = true;


            UnidadMedicaDao dao = new UnidadMedicaDao(sqlConnection, sqlTransaction);
            resultDto = dao.GET_VALORACION_MEDICA(unidadMedicaDto);    

            // A null answer makes the command report failure without adding a validation error, so
            // callers get only the false result.
            if (resultDto != null)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }
            return resultado;
        }     

        public UnidadMedicaExtendedDto GetResult()
        {
            return resultDto;
        }
    }
}
