/*
 * Inserts one server data-version record through DataVersionServerDao, as a transactional command.
 * The DAO's boolean becomes the command's result.
 */
using System;
using BELDETOR.Dao.DataSync;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Command;

namespace BELDETOR.Command.DataSync {
    public class DataSyncInsertarDataVersionServerCmd : AbstractCmd {

        private DataVersionServerDto dtoDataVersionServer;

        /// <summary>
        /// Only stores the DTO; bIsEncrypted is left at AbstractCmd's default.
        /// </summary>
        public DataSyncInsertarDataVersionServerCmd(DataVersionServerDto dto) {
            this.dtoDataVersionServer = dto;
        }

        protected override string GetName() {
            return "DataSyncInsertarDataVersionServerCmd";
        }

        protected override string GetArgumentString() {
            return dtoDataVersionServer.ToString();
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
            // The command succeeds or fails as the DAO insert reports.
            bResult = dataVersionServerDao.INSERT_DATA_VERSION_SERVER(dtoDataVersionServer);

            return bResult;
        }
    }
}
