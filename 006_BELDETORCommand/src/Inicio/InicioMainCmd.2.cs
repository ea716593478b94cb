/*
 * Counts the stored versions through VersionDao and keeps the number for GetVersionCount. The dto
 * passed in is stored and echoed by GetArgumentString but is not used by the query.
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
    public class InicioMainCmd : AbstractCmd
    {
        /// <summary>
        /// An int field, so it reads 0 until VersionCount has run; that value alone cannot be told
        /// apart from a real count of zero.
        /// </summary>
        int returnCountVersion;
        DataVersionDto dataVersiondto = new DataVersionDto();
        List<DataVersionDto> listDataVersionDto = new List<DataVersionDto>();
        
        public InicioMainCmd(DataVersionDto dto)
        {
            this.dataVersiondto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InicioMainCmd";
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

            if (VersionCount())
            {
                result = true;
            }

            return result;
        }

        private Boolean VersionCount()
        {
            // True regardless of the count, so PerformOperation succeeds whenever the query
            // returns.
            Boolean result = true;

            VersionDao versionDao = new VersionDao(sqlConnection, sqlTransaction);

            returnCountVersion = versionDao.GET_COUNT_VERSIONES();

            return result;
        }

        public int GetVersionCount()
        {
            return this.returnCountVersion;
        }
    }
}
