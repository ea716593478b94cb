/*
 * Searches personnel records on leave by CURP through SEARCH_PERSONAL_BAJA_CURP and keeps the list
 * for GetResultPersonalBajaCurp.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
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

        /// <summary>
        /// Always returns true once the DAO call returns. Unlike the search without CURP, an empty
        /// result does not count as a failure, so callers must inspect the list.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bEsCorrecto = true;
            PersonalDao _dao = new PersonalDao(sqlConnection, sqlTransaction);
            listPersonalDto = _dao.SEARCH_PERSONAL_BAJA_CURP(personalDto);
            return bEsCorrecto;
        }

        /// <summary>
        /// Null before execution; otherwise the list returned by the DAO, possibly empty.
        /// </summary>
        public List<PersonalExtendedDto> GetResultPersonalBajaCurp()
        {
            return listPersonalDto;
        }

 

    }
}
