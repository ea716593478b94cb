/*
 * Passes one boolean to DisableTriggerAllDao.EXECUTE_DISABLETRIGGER on a non-transactional
 * connection, without the encryption key. The DAO's result overwrites valor, so GetArgumentString
 * reports the constructor argument before Execute and the returned value after it.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Command
{
    public class DisableTriggerAllCmd : AbstractCmd
    {
        private bool valor;
       

        public DisableTriggerAllCmd(bool valorbit)
        {
            this.valor = valorbit;
        }

        protected override String GetName()
        {
            return "DisableTriggerAllCmd";
        }

        protected override String GetArgumentString()
        {
            return valor.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean bSuccess = false;
            DisableTriggerAllDao disableofftrigger_Dao = new DisableTriggerAllDao(sqlConnection,   sqlTransaction);
            valor = disableofftrigger_Dao.EXECUTE_DISABLETRIGGER(valor);
            // bSuccess is never set to true; with no transaction, this value has no effect in
            // Execute.
            return bSuccess;
        }
    }
}
