/*
 * Reads a list of SalaExtendedDto through SalaDao.SEARCH_SALA_MENOR with no transaction or
 * encryption key, and keeps it for GetResult.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Command.WebServices
{
    public class WebServicesCargaSalasCmd : AbstractCmd
    {

        private List<SalaExtendedDto> listSalaDto;

        public WebServicesCargaSalasCmd()
        {
        }
        protected override string GetName()
        {
            return "WebServicesCargaSalasCmd";
        }

        protected override string GetArgumentString()
        {
            return "";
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

            SalaDao oDao = new SalaDao(sqlConnection, sqlTransaction);
            listSalaDto = oDao.SEARCH_SALA_MENOR();
            
            // An empty result adds no error, and Execute ignores the flag because the command is
            // not transactional.
            if (listSalaDto.Count > 0)
                operationResult = true;
            else
                operationResult = false;

            return operationResult;
        }

        /// <summary>
        /// Returns null until Execute has run the query.
        /// </summary>
        public List<SalaExtendedDto> GetResult()
        {
            return listSalaDto;
        }


    }
}
