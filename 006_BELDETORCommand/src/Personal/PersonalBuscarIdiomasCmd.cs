/*
 * Loads the catalogue of languages through IdiomasDao and makes it available through GetResult;
 * the input DTO only feeds the argument string and is not passed to the query.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;      
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarIdiomasCmd : AbstractCmd
    {
        private IdiomasDto idiomasDto;
        private List<IdiomasDto> listIdiomasDto;
        
        public PersonalBuscarIdiomasCmd(IdiomasDto dto)
        {
            idiomasDto = dto;
        }

        protected override string GetName()
        {
            return "PersonalBuscarIdiomasCmd";
        }

        protected override string GetArgumentString()
        {
            return idiomasDto.ToString();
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
            IdiomasDao idiomasDao = new IdiomasDao(sqlConnection, sqlTransaction);
            // SEARCH_IDIOMAS takes no argument, so nothing from idiomasDto filters the list.
            listIdiomasDto = idiomasDao.SEARCH_IDIOMAS();
            // An empty catalogue makes the operation report false, but the empty list is still
            // kept for GetResult.
            if (listIdiomasDto.Count > 0)
                result = true;
            else
                result = false;
            return result;

        }

        public List<IdiomasDto> GetResult()
        {
            return listIdiomasDto;
        }
    }
}
