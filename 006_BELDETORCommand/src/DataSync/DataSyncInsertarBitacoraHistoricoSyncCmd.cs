/*
 * Inserts one entry into the historical sync log through BitacoraHistoricoSyncDao, as a
 * transactional command. The DAO's insert result is returned as the command result.
 */
using System;
using BELDETOR.Dao.DataSync;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Command;

namespace BELDETOR.Command.DataSync {
    public class DataSyncInsertarBitacoraHistoricoSyncCmd : AbstractCmd {

        private BitacoraHistoricoSyncDto dtoBitacoraHistoricoSync;

        /// <summary>
        /// The constructor leaves bIsEncrypted untouched, so this command keeps whatever
        /// AbstractCmd sets by default.
        /// </summary>
        public DataSyncInsertarBitacoraHistoricoSyncCmd(BitacoraHistoricoSyncDto dto) {
            this.dtoBitacoraHistoricoSync = dto;
        }

        protected override string GetName() {
            return "DataSyncInsertarBitacoraHistoricoSyncCmd";
        }

        protected override string GetArgumentString() {
            return dtoBitacoraHistoricoSync.ToString();
        }

        protected override Boolean IsTransactional() {
            return true;
        }

        protected override Boolean IsValidInput() {
            return true;
        }

        protected override Boolean PerformOperation() {
            Boolean bResult = false;            

            BitacoraHistoricoSyncDao bitacoraHistoricoSyncDao = new BitacoraHistoricoSyncDao(sqlConnection, sqlTransaction);
            // The command fails exactly when the DAO reports a failed insert.
            bResult = bitacoraHistoricoSyncDao.INSERT_BITACORAHISTORICOSYNC(dtoBitacoraHistoricoSync);

            return bResult;
        }

    }
}
