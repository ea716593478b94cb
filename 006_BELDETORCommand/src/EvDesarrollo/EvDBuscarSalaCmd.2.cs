/*
 * Fetches SalaNinoExtendedDto rows for a SalaNinoDto through SalaNinoDao.SEARCH_SALA_EVD, outside
 * any transaction. It stores the list and exposes it through GetResultSalas once PerformOperation
 * has run.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDBuscarSalaCmd : AbstractCmd
    {
        BELDETOR.Dto.SalaNinoDto salaNinoDto = null;
        /// <summary>
        /// Stays null until PerformOperation assigns the DAO's result.
        /// </summary>
        List<BELDETOR.Dto.Inscripcion.SalaNinoExtendedDto> resultSalasNinoDto = null;

        public EvDBuscarSalaCmd(BELDETOR.Dto.SalaNinoDto dto)
        {
            this.salaNinoDto = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EvDBuscarSalaCmd";
        }
        protected override string GetArgumentString()
        {
            // Throws if the constructor got null, because ToString is called on the stored dto.
            return salaNinoDto.ToString();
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
            BELDETOR.Dao.SalaNinoDao salasNinosDao = new BELDETOR.Dao.SalaNinoDao(this.sqlConnection, this.sqlTransaction);
            resultSalasNinoDto = salasNinosDao.SEARCH_SALA_EVD(salaNinoDto);
            // Success is judged by null, not by count. An empty list still returns true, so
            // callers must check its Count themselves.
            if (resultSalasNinoDto != null)
            {
                bResult = true;
            }
            else
            {
                bResult = false;
            }
            return bResult;

        }

        public List<SalaNinoExtendedDto> GetResultSalas()
        {
            return resultSalasNinoDto;

        }
    }
}
