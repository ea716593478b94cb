/*
 * Runs a parameterless query through MotivoBajaDao.SEARCH_MOTIVOS_BAJA on the command's inherited
 * connection and transaction, keeps the returned list in a field and hands it back through
 * GetResult. The operation succeeds only when that list holds at least one entry.
 */
using System.Collections.Generic;

using BELDETOR.Common.Security.Cryptography;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.Bajas
{
    public class BajasBuscarMotivosBajaCmd : AbstractCmd
    {
        /// <summary>
        /// Null until PerformOperation assigns the DAO's list; GetResult returns this same
        /// reference.
        /// </summary>
        List<MotivoBajaDto> listMotivosBajaDto;
        
        public BajasBuscarMotivosBajaCmd()
        {
        }

        protected override string GetName()
        {
            return "BajasBuscarMotivosBajaCmd";
        }

        protected override string GetArgumentString()
        {
            return listMotivosBajaDto.ToString();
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
            bool result = false;

          MotivoBajaDao mtvDao = new MotivoBajaDao(this.sqlConnection, this.sqlTransaction);
          listMotivosBajaDto = mtvDao.SEARCH_MOTIVOS_BAJA();
          // An empty list gives false even though the query ran, and the empty list is still kept
          // for GetResult.
          if (listMotivosBajaDto.Count > 0) result = true; else result = false;

            return result;
        }

        public List<MotivoBajaDto> GetResult() { return listMotivosBajaDto; }
    }
}
