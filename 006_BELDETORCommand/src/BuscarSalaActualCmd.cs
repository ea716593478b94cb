/*
 * Looks up a SalaNinoDto through SalaNinoDao.GET_SALA_BY_CURP_MESING with the encryption key open
 * and no transaction, and keeps the result for GET_SALA to return after Execute.
 */
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Command
{
    public class BuscarSalaActualCmd : AbstractCmd
    {
        protected override string GetName()
        {
            return "BuscarSalaActualCmd";
        }

        protected override string GetArgumentString()
        {
            return salaninoRDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        private SalaNinoDto salaninoRDto;
        private SalaNinoDto salaninoDto;

        public BuscarSalaActualCmd(SalaNinoDto dto)
        {
            salaninoDto = dto;
            // Makes Execute open the key before the query and close it afterwards.
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool operationResult = false;
            SalaNinoDao oDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            
            salaninoRDto = oDao.GET_SALA_BY_CURP_MESING(salaninoDto);

            // The result is always false, which Execute ignores for a non-transactional command.
            return operationResult;
        }
       
        /// <summary>
        /// Returns null until Execute has run the lookup.
        /// </summary>
        public SalaNinoDto GET_SALA()
        {
            return salaninoRDto;
        }
    }
}
