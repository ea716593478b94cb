/*
 * Fetches a CredencialExtendedDto through CredencialDao.GET_FOLIO_CREDENCIAL_HD for the
 * constructor's dto, outside a transaction, and exposes it through GetResult.
 */
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;


namespace BELDETOR.Command.Huella_Digital
{
    public class HDGetFolioCredencialCmd : AbstractCmd
    {
        CredencialExtendedDto dtoCredencialExtended;
        /// <summary>
        /// Null until PerformOperation assigns the DAO's return value.
        /// </summary>
        CredencialExtendedDto resultCredencialExtended;
        public HDGetFolioCredencialCmd(BELDETOR.Dto.Expediente.CredencialExtendedDto dto)
        {
            this.dtoCredencialExtended = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "HDGetFolioCredencialCmd";
        }
        protected override string GetArgumentString()
        {
            // Throws if the constructor was given null, because ToString is called on the stored
            // dto.
            return dtoCredencialExtended.ToString();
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

            // Starts true and is never changed, so PerformOperation reports success whatever the
            // DAO returned. Callers must judge the outcome from GetResult.
            bool bResult = true;
            BELDETOR.Dao.CredencialDao credencialDao = new CredencialDao(this.sqlConnection, this.sqlTransaction);
            resultCredencialExtended = credencialDao.GET_FOLIO_CREDENCIAL_HD(dtoCredencialExtended);
            return bResult;

        }

        public BELDETOR.Dto.Expediente.CredencialExtendedDto GetResult()
        {
            return resultCredencialExtended;
        }
    }
}
