/*
 * Reads the current date and time from the database through PlacaUtilDao and exposes it through
 * GetResultOperation. It takes no inputs and runs without a transaction.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Dao.Placa;
using BELDETOR.Dto.Placa;

namespace BELDETOR.Command.Placa.Util
{
    public class PlacaUtilCmd : AbstractCmd
    {
        /// <summary>
        /// Holds default(DateTime), that is DateTime.MinValue, until PerformOperation has run.
        /// </summary>
        private DateTime dtmReturn;
     

        public PlacaUtilCmd()
        {
            
        }

        #region AbstractCmd
        protected override bool PerformOperation()
        {
            bool flagResult = false;

            PlacaUtilDao dao = new PlacaUtilDao(sqlConnection, sqlTransaction);
            dtmReturn = dao.GET_DATENOW_SQL_SERVER();

            // True whenever the DAO call returns without throwing.
            flagResult = true;

            return flagResult;
        }

        public DateTime GetResultOperation()
        {
            return dtmReturn;
        }

        protected override string GetName()
        {
            return "PlacaUtilCms";
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            bool resultado = true;


            return resultado;
        }

        protected override string GetArgumentString()
        {
            // Empty because the command takes no arguments.
            return "";
        }
        #endregion
    }
}
