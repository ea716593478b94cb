/*
 * Fetches the data-version rows that SEARCH_OBTEN_VERSION_COUNT returns for the given
 * DataVersionDto, outside a transaction, and keeps them for GetDataVersionCount. PerformOperation
 * relays the result of its single private step.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework;
using BELDETOR.Framework.Database;

namespace BELDETOR.Command.Inicio
{
    public class InicioCompatibleBDCmd : AbstractCmd
    {
        int returnCountVersion;
        DataVersionDto dataVersiondto = new DataVersionDto();
        List<DataVersionDto> listDataVersionDto = new List<DataVersionDto>();

        public InicioCompatibleBDCmd(DataVersionDto dto)
        {
            this.dataVersiondto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InicioCompatibleBDCmd";
        }

        protected override String GetArgumentString()
        {
            return this.dataVersiondto.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean result = false;

            if (DataVersion())
            {
                result = true;
            }

            return result;
        }

        /// <summary>
        /// Reports true once the query returns; the outcome of the search, including an empty list,
        /// does not affect the result.
        /// </summary>
        private Boolean DataVersion()
        {
            Boolean result = true;

            DataVersionDao dataVersionDao = new DataVersionDao(sqlConnection, sqlTransaction);

            listDataVersionDto = dataVersionDao.SEARCH_OBTEN_VERSION_COUNT(dataVersiondto);

            return result;
        }

        /// <summary>
        /// Returns the list from the last run, or the empty initial list if the command has not
        /// run.
        /// </summary>
        public List<DataVersionDto> GetDataVersionCount()
        {
            return this.listDataVersionDto;
        }
    }
}
