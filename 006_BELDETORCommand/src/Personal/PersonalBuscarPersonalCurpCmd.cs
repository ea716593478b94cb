/*
 * Fetches staff by the CURP in the given PersonalDto and keeps the list for GetResultPersonal.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarPersonalCurpCmd : AbstractCmd
    {
        private PersonalDto personalDto;
        private List<PersonalExtendedDto> listPersonalDto;

        public PersonalBuscarPersonalCurpCmd(PersonalDto dto)
        {
            personalDto = dto;
            bIsEncrypted = true;
        }


        protected override string GetName()
        {
            return "PersonalBuscarPersonalCurpCmd";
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
            // The flag is true whatever the search returns, so an empty list is how a missing CURP
            // shows up.
            bool result = true;
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            listPersonalDto = personalDao.SEARCH_PERSONAL_CURP(personalDto);
            return result;

        }

        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        public List<PersonalExtendedDto> GetResultPersonal()
        {
            return listPersonalDto;
        }

    }
}
