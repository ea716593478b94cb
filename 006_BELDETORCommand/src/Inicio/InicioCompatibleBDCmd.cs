/*
 * Queries version counts for a DataVersionDto through DataVersionDao, outside a transaction, and
 * exposes the resulting list through GetDataVersionCount. PerformOperation calls the DataVersion
 * helper, which starts with exit set to true and never changes it. The command therefore succeeds
 * whenever the DAO call does not throw.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Inicio
{
    public class InicioCompatibleBDCmd : AbstractCmd
    {
        private int returnCountVersion;
        private DataVersionDto dataVersiondto = new DataVersionDto();
        /// <summary>
        /// Holds the DAO result and stays empty until PerformOperation runs.
        /// </summary>
        private List<DataVersionDto> listDataVersionDto = new List<DataVersionDto>();

        #region Constructores
        public InicioCompatibleBDCmd(DataVersionDto dto)
        {
            this.dataVersiondto = dto;
            bIsEncrypted = true;
        }
        #endregion Constructores

        #region Metodos
        protected override string GetName()
        {
            return "InicioCompatibleBDCmd";
        }

        protected override string GetArgumentString()
        {
            return dataVersiondto.ToString();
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
            bool exit = false;

            if (DataVersion())
            {
                exit = true;
            }

            return exit;
        }

        private bool DataVersion()
        {
            bool exit = true;

            DataVersionDao dataVersionDao = new DataVersionDao(sqlConnection, sqlTransaction);
            // The list is stored exactly as returned, and no count, comparison or compatibility
            // check is computed in this class.
            listDataVersionDto = dataVersionDao.SEARCH_OBTEN_VERSION_COUNT(dataVersiondto);

            return exit;
        }
        #endregion Metodos

        #region Resultados
        public List<DataVersionDto> GetDataVersionCount()
        {
            return listDataVersionDto;
        }
        #endregion Resultados
    }
}
