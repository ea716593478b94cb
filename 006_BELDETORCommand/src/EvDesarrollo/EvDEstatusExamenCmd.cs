/*
 * Runs EvDEstatusExamenDao.SEARCH_EVD_ESTATUS_EXAMEN with an EvDEstatusExamenDto as the filter. It
 * keeps the returned list for GetResult. The command is successful only when at least one status
 * entry was found. It is encrypted, non-transactional, and accepts every input without checks.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDEstatusExamenCmd : AbstractCmd
    {

        private EvDEstatusExamenDto dtoEvDEstatusExamen;

        /// <summary>
        /// Null until PerformOperation has run, then the DAO's list.
        /// </summary>
        private List<EvDEstatusExamenDto> listEvDEstatusExamenDto;

        public EvDEstatusExamenCmd(EvDEstatusExamenDto dto)
        {
            dtoEvDEstatusExamen = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            EvDEstatusExamenDao dao = new EvDEstatusExamenDao(sqlConnection, sqlTransaction);
            listEvDEstatusExamenDto = dao.SEARCH_EVD_ESTATUS_EXAMEN(dtoEvDEstatusExamen);

            // Assumes the DAO returns a list. For example, four statuses give true, and an empty
            // list gives false but remains readable through GetResult.
            if (listEvDEstatusExamenDto.Count > 0)
                bResult = true;
            else
                bResult = false;

            return bResult;
        }

        protected override string GetName()
        {
            return ("EvDEstatusExamenCmd");
        }

        protected override string GetArgumentString()
        {
            return (dtoEvDEstatusExamen.ToString());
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

        public List<EvDEstatusExamenDto> GetResult()     
        {
            return listEvDEstatusExamenDto;       
        }
    }
}
