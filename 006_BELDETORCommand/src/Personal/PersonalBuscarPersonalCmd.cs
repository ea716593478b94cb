/*
 * Searches for staff using the filters in the given extended DTO, and keeps the matches for
 * GetResult.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarPersonalCmd : AbstractCmd
    {
        private PersonalExtendedDto personalDto;
        private List<PersonalExtendedDto> listPersonalDto;

        public PersonalBuscarPersonalCmd(PersonalExtendedDto dto)
        {
            personalDto = dto;
            bIsEncrypted = true;
        }


        protected override string GetName()
        {
            return "PersonalBuscarPersonalCmd";
        }

        protected override string GetArgumentString()
        {
            return personalDto.ToString();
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
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            listPersonalDto = personalDao.SEARCH_PERSONAL(personalDto);
            // Success means at least one match; zero matches report false, while the empty list
            // can still be read through GetResult.
            if (listPersonalDto.Count > 0)
                result = true;
            else
                result = false;
            return result;

        }

        /// <summary>
        /// Returns the list from the last run, or null if PerformOperation never ran.
        /// </summary>
        public List<PersonalExtendedDto> GetResult()
        {
            return listPersonalDto;
        }

    }
}
