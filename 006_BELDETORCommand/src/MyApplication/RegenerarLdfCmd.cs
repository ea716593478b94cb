/*
 * Regenerates a log file from the data path given to the constructor. It calls
 * ShrinkDao.REGENERAR_LDF on a ShrinkDao built with a null connection and transaction, and does
 * not derive from AbstractCmd.
 */
using System.Data.SqlClient;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;



namespace BELDETOR.Command.MyApplication
{
    public class RegenerarLdfCmd
    {
        private string _pathData;

        public RegenerarLdfCmd(string pathData) {
            _pathData = pathData;
        }

        public bool PerformOperation()
        {
            bool bResultado = false;
            ShrinkDao shDao = new ShrinkDao(null, null);
            bResultado = shDao.REGENERAR_LDF(_pathData);

            return bResultado;
        }
    }
}
