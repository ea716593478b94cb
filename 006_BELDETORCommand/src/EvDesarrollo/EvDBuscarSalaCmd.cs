/*
 * Looks up the SalaNinoExtendedDto rows for a SalaNinoDto through SalaNinoDao.SEARCH_SALA_EVD. It
 * keeps the list for GetResultSalas. The DAO shares the base class's sqlConnection and
 * sqlTransaction, and the command is declared non-transactional and encrypted.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDBuscarSalaCmd : AbstractCmd
    {
        private SalaNinoDto salaNinoDto;

        private List<SalaNinoExtendedDto> resultSalasNinoDto;

        public EvDBuscarSalaCmd(SalaNinoDto dto)
        {
            salaNinoDto = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            SalaNinoDao dao = new SalaNinoDao(sqlConnection, sqlTransaction);
            resultSalasNinoDto = dao.SEARCH_SALA_EVD(salaNinoDto);

            // Success here means only that the list is non-null, not that it has rows. An empty
            // list still makes the command report true, so callers must check Count on
            // GetResultSalas themselves.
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

        protected override string GetName()
        {
            return ("EvDBuscarSalaCmd");
        }

        protected override string GetArgumentString()
        {
            return (salaNinoDto.ToString());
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

        public List<SalaNinoExtendedDto> GetResultSalas()     
        {
            return resultSalasNinoDto;       
        }
    }
}
