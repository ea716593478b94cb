/*
 * Updates a unit's client-server sync version record through DataVersionUnidadDao. The DAO's
 * boolean becomes the command's result. No validation is done beyond what the DAO itself performs.
 */
using System;
using BELDETOR.Dao.DataSync;
using BELDETOR.Dto.DataSync;
using BELDETOR.Framework.Util;
using BELDETOR.Command;

namespace BELDETOR.Command.DataSync {
    public class DataSyncActualizaDataVersionUnidadCmd : AbstractCmd {

        private DataVersionUnidadExtendedDto dtoDataVersionUnidad;

        public DataSyncActualizaDataVersionUnidadCmd(DataVersionUnidadExtendedDto dto) {
            this.dtoDataVersionUnidad = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName() {
            return "DataSyncActualizaDataVersionUnidadCmd";
        }

        protected override string GetArgumentString() {
            return dtoDataVersionUnidad.ToString();
        }

        protected override Boolean IsTransactional() {
            return false;
        }

        protected override Boolean IsValidInput() {
            return true;
        }

        protected override Boolean PerformOperation() {
            Boolean bResult = false;          

            // DataSync DAOs receive the connection and transaction as plain arguments, unlike the
            // ref parameters used by the ControlPoblacion DAOs.
            DataVersionUnidadDao dataVersionUnidadDao = new DataVersionUnidadDao(sqlConnection, sqlTransaction);
            // The command succeeds or fails exactly as the DAO update reports.
            bResult = dataVersionUnidadDao.UPDATE_CLIENTESERVERSYNC(dtoDataVersionUnidad);

            return bResult;
        }
    }
}
