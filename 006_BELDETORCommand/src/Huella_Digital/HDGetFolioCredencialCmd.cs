/*
 * Fetches a credential folio by calling CredencialDao.GET_FOLIO_CREDENCIAL_HD with a
 * CredencialExtendedDto. It keeps the returned DTO for GetResult. PerformOperation reports true
 * whatever the DAO returns. The command is encrypted, non-transactional, and accepts every input.
 */
using BELDETOR.Dao.Huella_Digital;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao;

namespace BELDETOR.Command.Huella_Digital
{
    public class HDGetFolioCredencialCmd : AbstractCmd
    {

        private CredencialExtendedDto dtoCredencialExtended;
        /// <summary>
        /// Whatever the DAO returned. Null before PerformOperation runs.
        /// </summary>
        private CredencialExtendedDto resultCredencialExtended;

        public HDGetFolioCredencialCmd(CredencialExtendedDto dto)
        {
            dtoCredencialExtended = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            // bResult starts true and is never changed, so success here does not mean a folio was
            // found. Callers must inspect GetResult.
            bool bResult = true;
            
            CredencialDao dao = new CredencialDao(sqlConnection, sqlTransaction);
            resultCredencialExtended = dao.GET_FOLIO_CREDENCIAL_HD(dtoCredencialExtended);
 
            return bResult;
        }

        protected override string GetName()
        {
            return ("HDGetFolioCredencialCmd");
        }

        protected override string GetArgumentString()
        {
            return (dtoCredencialExtended.ToString());
        }
        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            bool bResult = true;

            return bResult;
        }

        public CredencialExtendedDto GetResult()     
        {
            return resultCredencialExtended;       
        }
    }
}
