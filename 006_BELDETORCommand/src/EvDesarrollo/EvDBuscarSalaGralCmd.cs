/*
 * Loads the SalaExtendedDto list from SalaDao.SEARCH_SALA_MENOR, which takes no filter argument,
 * and keeps it for GetResultSalasGral. The SalaDto passed to the constructor is stored and shown
 * through GetArgumentString. The command is declared non-transactional.
 */
using System.Collections.Generic;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto;

namespace BELDETOR.Command.EvDesarrollo
{
    public class EvDBuscarSalaGralCmd : AbstractCmd
    {
        private SalaDto salaDto;

        private List<SalaExtendedDto> resultSalasDto;

        public EvDBuscarSalaGralCmd(SalaDto dto)
        {
            salaDto = dto;
        }

        protected override bool PerformOperation()
        {
            bool bResult = false;

            SalaDao dao = new SalaDao(sqlConnection, sqlTransaction);
            resultSalasDto = dao.SEARCH_SALA_MENOR();

            // Only a null list yields false. An empty list counts as success, so callers decide
            // from Count what to show.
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

        protected override string GetName()
        {
            return ("EvDBuscarSalaCmd");
        }

        protected override string GetArgumentString()
        {
            // Needs a non-null salaDto, since ToString is called on it.
            return (salaDto.ToString());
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

        public List<SalaExtendedDto> GetResultSalasGral()     
        {
            return resultSalasDto;       
        }
    }
}
