/*
 * Searches personnel with the filter DTO through SEARCH_PERSONAL and keeps the matches. Success is
 * tied to finding at least one record, and the list is read through GetResult.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;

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
            bool bEsCorrecto = false;
            PersonalDao _dao = new PersonalDao(sqlConnection, sqlTransaction);
            // The DAO result is stored before the count check, so GetResult returns it even when
            // the command reports false.
            listPersonalDto = _dao.SEARCH_PERSONAL(personalDto);
            // One or more matches give true; zero matches give false.
            if (listPersonalDto.Count > 0)
                bEsCorrecto = true;
            else
                bEsCorrecto = false;

            return bEsCorrecto;
        }

        /// <summary>
        /// Null only if PerformOperation has not run.
        /// </summary>
        public List<PersonalExtendedDto> GetResult()
        {
            return listPersonalDto;
        }

 

    }
}
