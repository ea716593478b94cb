/*
 * Fetches the list of MotivoBajaDto rows from MotivoBajaDao.SEARCH_MOTIVOS_BAJA and hands it to
 * the caller through GetResult; the command reports success only when that list has at least one
 * entry.
 */
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Collections.Generic;

namespace BELDETOR.Command.Bajas
{
    public class BajasBuscarMotivosBajaCmd : AbstractCmd
    {
        #region Private
        /// <summary>
        /// Null until PerformOperation runs; GetResult returns whatever was last stored here.
        /// </summary>
        List<MotivoBajaDto> listMotivosBajaDto;
        #endregion
        #region Public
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
            bool x = false;
            MotivoBajaDao mbDao = new MotivoBajaDao(sqlConnection, sqlTransaction);
            listMotivosBajaDto = mbDao.SEARCH_MOTIVOS_BAJA();
            // An empty list counts as failure even though no validation error is added, so a false
            // result here can simply mean there are no reasons to show.
            if (listMotivosBajaDto.Count > 0)
                x = true;
            else
                x = false;
            return x;
        }
        public List<MotivoBajaDto> GetResult()
        {
            return listMotivosBajaDto;
        }
        #endregion
    }
}
