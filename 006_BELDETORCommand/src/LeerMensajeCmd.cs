/*
 * Fetches every MensajeDto through MensajeDao.SEARCH_MENSAJE in a plain non-transactional Execute
 * and keeps the list for GetResult.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Command
{
    public class LeerMensajeCmd : AbstractCmd
    {
        protected override string GetName()
        {
            return "LeerMensajeCmd";
        }
        
        protected override string GetArgumentString()
        {
            return dtoMensaje.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        private List<MensajeDto> listMensajeDto;
        private MensajeDto dtoMensaje;
        
        public LeerMensajeCmd()
        {            
        }

        protected override bool PerformOperation()
        {
            bool operationResult = false;
            MensajeDao oDao = new MensajeDao(sqlConnection, sqlTransaction);

            listMensajeDto = oDao.SEARCH_MENSAJE();
            // A null list from the DAO would throw here, and Execute would record it as a general
            // error. An empty list only yields false, which Execute ignores for this
            // non-transactional command.
            if (listMensajeDto.Count > 0)
                operationResult = true;
            else
                operationResult = false;
            return operationResult;
        }

        /// <summary>
        /// Returns null until Execute has completed the query.
        /// </summary>
        public List<MensajeDto> GetResult()
        {
            return listMensajeDto;
        }
        
    }
}
