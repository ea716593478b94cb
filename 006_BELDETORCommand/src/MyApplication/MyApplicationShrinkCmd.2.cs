/*
 * Shrinks a database file. PerformOperation builds a ShrinkDao on the inherited connection and
 * transaction, calls SHRINKFILE and returns its result. There are no arguments, no transaction is
 * requested and there are no input checks.
 */
using System.Data.SqlClient;
using BELDETOR.Dao.Administracion;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;

using BELDETOR.Dto.Administracion;
using BELDETOR.Dto;

using BELDETOR.Framework.Exceptions;

namespace BELDETOR.Command.MyApplication
{
    public class MyApplicationShrinkCmd : AbstractCmd
    {
        public MyApplicationShrinkCmd() { }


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
            bool bResultado = false;
            ShrinkDao shDao = new ShrinkDao(this.sqlConnection, this.sqlTransaction);
            // The command's outcome is exactly what SHRINKFILE returns; there is no other step.
            bResultado = shDao.SHRINKFILE();

            return bResultado;
        }

    }
}
