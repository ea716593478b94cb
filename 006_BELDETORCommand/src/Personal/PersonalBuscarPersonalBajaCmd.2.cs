/*
 * Searches personnel records on leave with the given filter DTO and keeps the matching list. The
 * command succeeds only when at least one record is found, and the list is read afterwards through
 * GetResultPersonalBaja.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarPersonalBajaCmd : AbstractCmd
    {
        private PersonalExtendedDto personalDto;
        private List<PersonalExtendedDto> listPersonalDto;

        public PersonalBuscarPersonalBajaCmd(PersonalExtendedDto dto)
        {
            personalDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "PersonalBuscarPersonalBajaCmd";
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
        /// The return value depends on the result count: an empty list gives false, while the empty
        /// list itself is still stored for the getter.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bEsCorrecto = false;
            PersonalDao _dao = new PersonalDao(sqlConnection, sqlTransaction);
            listPersonalDto = _dao.SEARCH_PERSONAL_BAJA(personalDto);
            if (listPersonalDto.Count > 0)
                bEsCorrecto = true;
            else
                bEsCorrecto = false;

            return bEsCorrecto;
        }

        /// <summary>
        /// Holds the list from the last PerformOperation; null before any run.
        /// </summary>
        public List<PersonalExtendedDto> GetResultPersonalBaja()
        {
            return listPersonalDto;
        }

 

    }
}
