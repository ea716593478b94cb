/*
 * Reads fingerprint records with no filter. PerformOperation fills the field from
 * HuellaDigitalDao.SEARCH_HUELLA_DIGITAL, and GetResultHuella returns that list. The getter
 * therefore holds query results only after PerformOperation has run. No transaction is requested,
 * and the argument string is empty.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Dao.Huella_Digital;
using BELDETOR.Dao;
using BELDETOR.Dto.HuellaDigital;

namespace BELDETOR.Command.Huella_Digital
{
    public class HDBuscaHuellaCmd : AbstractCmd
    {

        /// <summary>
        /// Starts as an empty list, so GetResultHuella returns an empty list rather than null
        /// before the query runs.
        /// </summary>
        private List <BELDETOR.Dto.HuellaDigital.HDDigitalHuellaDto> listHDDigitalHuellaDto = new List<HDDigitalHuellaDto>();

        public HDBuscaHuellaCmd()
        {
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "HDBuscaHuellaCmd";
        }

        protected override string GetArgumentString()
        {
            return "";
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
            bool bRes = true;
            HuellaDigitalDao huellaDigitalDao = new HuellaDigitalDao(this.sqlConnection, this.sqlTransaction);
            listHDDigitalHuellaDto = huellaDigitalDao.SEARCH_HUELLA_DIGITAL();

            return bRes;
        }

        public List<HDDigitalHuellaDto> GetResultHuella()
        {
            return this.listHDDigitalHuellaDto;
        }
    }
}
