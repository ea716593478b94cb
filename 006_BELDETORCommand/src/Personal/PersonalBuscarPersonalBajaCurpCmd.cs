/*
 * Looks up staff with a baja by the CURP in the given PersonalDto, and keeps the rows for
 * GetResultPersonalBajaCurp.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarPersonalBajaCurpCmd : AbstractCmd
    {
        private PersonalDto personalDto;
        private List<PersonalExtendedDto> listPersonalDto;

        public PersonalBuscarPersonalBajaCurpCmd(PersonalDto dto)
        {
            personalDto = dto;
            bIsEncrypted = true;
        }


        protected override string GetName()
        {
            return "PersonalBuscarPersonalBajaCurpCmd";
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
            // Unlike the plain baja search, this reports success even when no row matches, so
            // callers must check the list rather than the flag.
            bool result = true;
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            listPersonalDto = personalDao.SEARCH_PERSONAL_BAJA_CURP(personalDto);
            return result;

        }

        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        public List<PersonalExtendedDto> GetResultPersonalBajaCurp()
        {
            return listPersonalDto;
        }

    }
}
