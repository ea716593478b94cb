/*
 * Retrieves SalaExtendedDto rows from SalaDao.SEARCH_SALA_MENOR without a transaction and returns
 * them through GetResultSalasGral after PerformOperation. Unlike the other commands in this
 * folder, its constructor leaves bIsEncrypted unset.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDBuscarSalaGralCmd : AbstractCmd
    {
        /// <summary>
        /// Only GetArgumentString reads this dto. The query in PerformOperation takes no arguments,
        /// so the dto has no effect on the result.
        /// </summary>
        BELDETOR.Dto.SalaDto salaDto = null;
        /// <summary>
        /// Null until PerformOperation runs.
        /// </summary>
        List<BELDETOR.Dto.SalaExtendedDto> resultSalasDto = null;

        public EvDBuscarSalaGralCmd(BELDETOR.Dto.SalaDto dto)
        {
            this.salaDto = dto;
        }

        protected override string GetName()
        {
            return "EvDBuscarSalaCmd";
        }
        protected override string GetArgumentString()
        {
            return salaDto.ToString();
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

            bool bResult = false;
            BELDETOR.Dao.SalaDao salasNinosDao = new BELDETOR.Dao.SalaDao(this.sqlConnection, this.sqlTransaction);
            resultSalasDto = salasNinosDao.SEARCH_SALA_MENOR();
            // Any non-null list counts as success, even an empty one.
            if (resultSalasDto != null)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }
            return bResult;

        }

        public List<BELDETOR.Dto.SalaExtendedDto> GetResultSalasGral()
        {
            return resultSalasDto;

        }
    }
}
