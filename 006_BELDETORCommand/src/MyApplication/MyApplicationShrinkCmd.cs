/*
 * Runs ShrinkDao.SHRINKFILE outside a transaction and reports its result as the command's result.
 * There is no input, so the argument string is empty and validation accepts every call.
 */
using System;
using BELDETOR.Dao;
using System.Data.SqlClient;
using BELDETOR.Framework.Logger;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.MyApplication
{
    public class MyApplicationShrinkCmd : AbstractCmd
    {
        protected override string GetName()
        {
            return "MyApplicationShrinkCmd";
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
            Boolean exito = false;
            ShrinkDao shrinkDao = new ShrinkDao(sqlConnection, sqlTransaction);            
            // A false from the DAO makes the whole command report failure.
            exito = shrinkDao.SHRINKFILE();            
            return exito;
        }                   
    }
}
