/*
 * Prepares a unit's sync data in a fixed sequence on one connection and transaction. First it
 * checks whether a reload is flagged and, if so, deletes the flag row. It then loads the unit's
 * version rows into a DataView and sets the record count. Under a reload the count comes from a
 * separate DAO count; otherwise it is the number of rows in the view. Callers read the view, the
 * count and the reload flag through the three getters.
 */
using System;
using System.Data;
using BELDETOR.Dao.DataSync;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Command;

namespace BELDETOR.Command.DataSync {
    public class DataSyncSincronizaClienteCentralCmd : AbstractCmd {

        private DataVersionUnidadDto dataVersionUnidadDto;

        /// <summary>
        /// Filled by BuscarVersionUnidad. PerformOperation reads its Count when no reload is
        /// flagged, so the search must run first.
        /// </summary>
        private DataView resultDataVersionView = null;

        /// <summary>
        /// Holds the reload flag as detected at the start of PerformOperation. It stays true after
        /// the flag row is deleted, so the count step can still branch on it.
        /// </summary>
        private Boolean bDetectaProcesoReload = false;

        /// <summary>
        /// Example: with no reload and a view of 12 rows, this becomes 12. Under a reload it takes
        /// COUNT_NUMERO_REGISTROS's value instead.
        /// </summary>
        private long iNumRegistros = 0;

        public DataSyncSincronizaClienteCentralCmd(DataVersionUnidadDto dto) {
            this.dataVersionUnidadDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName() {
            return "DataSyncSincronizaClienteCentralCmd";
        }

        protected override string GetArgumentString() {
            return dataVersionUnidadDto.ToString();
        }

        protected override Boolean IsTransactional() {
            return true;
        }

        protected override Boolean IsValidInput() {
            return true;
        }

        protected override Boolean PerformOperation() {
            Boolean bResult = false;            

            // The flag is read before the delete, so this command keeps its value even though the
            // row itself is then removed.
            this.bDetectaProcesoReload = this.DetectaProcesoReload();

            if (this.bDetectaProcesoReload) {
                this.EliminaRegistroBanderaReload();
            }

            // The version rows are searched after the flag deletion in both branches; the result
            // here is not used to stop the sequence.
            this.BuscarVersionUnidad();

            // Only a reload uses the separate count query; a normal run counts the rows already
            // loaded.
            if (this.bDetectaProcesoReload) {
                this.BuscarNumeroRegistros();
            }
            else {
                this.iNumRegistros = this.resultDataVersionView.Count;
            }
            

            return bResult;
        }

        private bool DetectaProcesoReload() {
            bool bResult = false;

            DataVersionUnidadDao dataVersionUnidadDao = new DataVersionUnidadDao(sqlConnection, sqlTransaction);
            bResult = dataVersionUnidadDao.GET_DETECTA_PROCESO_RELOAD();

            return bResult;
        }

        private bool EliminaRegistroBanderaReload() {
            bool bResult = false;

            DataVersionUnidadDao dataVersionUnidadDao = new DataVersionUnidadDao(sqlConnection, sqlTransaction);
            bResult = dataVersionUnidadDao.DELETE_REGISTRO_BANDERA_RELOAD();

            return bResult;
        }

        private Boolean BuscarVersionUnidad() {
            Boolean bResult = false;

            DataVersionUnidadDao dataVersionUnidadDao = new DataVersionUnidadDao(sqlConnection, sqlTransaction);
            this.resultDataVersionView = dataVersionUnidadDao.SEARCH_VERSION_UNIDAD(dataVersionUnidadDto);

            // Dereferences the view, so a null result from SEARCH_VERSION_UNIDAD would throw here.
            if (resultDataVersionView.Count > 0) {
                bResult = true;
            }
            else {
                bResult = false;
            }

            return bResult;
        }

        private bool BuscarNumeroRegistros() {
            bool bResult = true;

            DataVersionUnidadDao dataVersionUnidadDao = new DataVersionUnidadDao(sqlConnection, sqlTransaction);
            // Sets the count field directly; this method's boolean is always true and is not read
            // by PerformOperation.
            this.iNumRegistros = dataVersionUnidadDao.COUNT_NUMERO_REGISTROS();

            return bResult;
        }

        public DataView GetResultDataVersion() {
            return resultDataVersionView;
        }

        public long GetResultNumeroRegistros() {
            return this.iNumRegistros;
        }

        public Boolean GetResultDetectaProcesoReload() {
            return this.bDetectaProcesoReload; 
        }
    }
}
