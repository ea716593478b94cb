/*
 * Reads EvDEstatusExamenDto rows for the constructor's dto through
 * EvDEstatusExamenDao.SEARCH_EVD_ESTATUS_EXAMEN, without a transaction. PerformOperation keeps the
 * list and succeeds only when it has rows, and GetResult returns the list afterwards.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDEstatusExamenCmd : AbstractCmd
    {
        BELDETOR.Dto.EvDEstatusExamenDto dtoEvDEstatusExamen = null;
        /// <summary>
        /// Null until PerformOperation runs; then it holds the DAO's list, possibly empty.
        /// </summary>
        List<EvDEstatusExamenDto> listEvDEstatusExamenDto;

        public EvDEstatusExamenCmd(BELDETOR.Dto.EvDEstatusExamenDto dto)
        {
            this.dtoEvDEstatusExamen = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDEstatusExamenCmd";
        }
        protected override string GetArgumentString()
        {
            // The constructor's dto must not be null, or ToString throws here.
            return dtoEvDEstatusExamen.ToString();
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
            BELDETOR.Dao.EvDEstatusExamenDao programaEvaMenorDao = new BELDETOR.Dao.EvDEstatusExamenDao(this.sqlConnection, this.sqlTransaction);
            listEvDEstatusExamenDto = programaEvaMenorDao.SEARCH_EVD_ESTATUS_EXAMEN(dtoEvDEstatusExamen);
            // Zero rows yield false and any other count yields true. The stored list is the same
            // in both cases.
            if (listEvDEstatusExamenDto.Count > 0)
                bResult = true;
            else
                bResult = false;
            return bResult;
        }

        public List<BELDETOR.Dto.EvDEstatusExamenDto> GetResult()
        {
            return listEvDEstatusExamenDto;
        }
    }
}
