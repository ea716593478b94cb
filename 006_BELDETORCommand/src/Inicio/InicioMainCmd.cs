/*
 * Counts the stored data versions through VersionDao and keeps the number for the caller.
 * PerformOperation runs the single VersionCount step, which reports success whenever the DAO call
 * returns, and GetVersionCount then returns the count, or 0 if the command has not run.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using System.Net.NetworkInformation;

namespace BELDETOR.Command.Inicio
{
    public class InicioMainCmd : AbstractCmd
    {
        /// <summary>
        /// Kept so GetArgumentString can render the constructor's argument; the count query does
        /// not read it.
        /// </summary>
        DataVersionDto dataVersiondto = new DataVersionDto();
        int returnCountVersion = 0;
        List<DataVersionDto> listDataVersionDto = new List<DataVersionDto>();



        public InicioMainCmd(DataVersionDto dto)
        {

            this.dataVersiondto = dto;
            this.bIsEncrypted = true;
        }


        protected override string GetName()
        {
            return "InicioMainCmd";
        }
        protected override string GetArgumentString()
        {
            return dataVersiondto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false; //conexion manejada a nivel local  
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool x = false;

            if (VersionCount())
            {

                x = true;

            }

            return x;

        }

        private bool VersionCount()
        {
            bool x = true;
            VersionDao versionDao = new VersionDao(this.sqlConnection, this.sqlTransaction);
            // Stores the count in the field rather than returning it, which is why callers must
            // read it through GetVersionCount.
            returnCountVersion = versionDao.GET_COUNT_VERSIONES();
 
            return x;
        }

        public int GetVersionCount()
        {
            return returnCountVersion;
        }

    }
}
