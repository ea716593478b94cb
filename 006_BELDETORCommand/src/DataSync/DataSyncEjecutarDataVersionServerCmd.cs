/*
 * Runs a caller-supplied query through DataVersionServerDao.EXEC_SYNC inside a transaction and
 * keeps whatever rows come back. Success is defined as an empty result, and GetResultList exposes
 * the rows for the caller to inspect.
 */
using System;
using System.Collections;
using BELDETOR.Dao.DataSync;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Command;

namespace BELDETOR.Command.DataSync {
    public class DataSyncEjecutarDataVersionServerCmd : AbstractCmd {

        private ArrayList listArrDataVersionServer;

        /// <summary>
        /// Passed to EXEC_SYNC unchanged, and also used as the argument string.
        /// </summary>
        private String sQuery = "";

        public DataSyncEjecutarDataVersionServerCmd(string query) {
            this.sQuery = query;
            this.bIsEncrypted = true;
        }

        protected override string GetName() {
            return "DataSyncInsertarDataVersionServerCmd";
        }

        protected override string GetArgumentString() {
            return sQuery.ToString();
        }

        protected override Boolean IsTransactional() {
            return true;
        }

        protected override Boolean IsValidInput() {
            return true;
        }

        protected override Boolean PerformOperation() {
            Boolean bResult = false;            

            DataVersionServerDao dataVersionServerDao = new DataVersionServerDao(sqlConnection, sqlTransaction);
            this.listArrDataVersionServer = dataVersionServerDao.EXEC_SYNC(this.sQuery);

            // Any returned row turns the result to false, so a list of 3 entries fails while an
            // empty list succeeds.
            if (listArrDataVersionServer.Count > 0) {
                bResult = false;
            }
            else {
                bResult = true;
            }

            return bResult;
        }

        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        public ArrayList GetResultList() {
            return this.listArrDataVersionServer;
        }

    }
}
