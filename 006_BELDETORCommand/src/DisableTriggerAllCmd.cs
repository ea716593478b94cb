/*
 * Passes a boolean flag to DisableTriggerAllDao inside Execute, with no transaction or encryption
 * key, and stores the DAO's boolean reply back in the same field.
 */
using System.Data.SqlClient;
using System.Data.OleDb;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Command
{
    public class DisableTriggerAllCmd : AbstractCmd
    {
        protected override string GetName()
        {
            return "DisableTriggerAllCmd";
        }

        protected override string GetArgumentString()
        {
            return valor.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        private bool valor;

        public DisableTriggerAllCmd(bool valorbit)
        {
            valor = valorbit;
        }

        protected override bool PerformOperation()
        {
            bool operationResult = false;
            DisableTriggerAllDao oDao = new DisableTriggerAllDao(sqlConnection, sqlTransaction);
            
            // Overwrites the input flag with the DAO's reply. No getter exposes it, so callers
            // learn the outcome only through errors in the exception list.
            valor =oDao.EXECUTE_DISABLETRIGGER(valor);
            
            return operationResult;
        }
       
    }
}
