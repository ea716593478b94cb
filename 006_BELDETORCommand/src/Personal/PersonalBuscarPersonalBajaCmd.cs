/*
 * Searches for staff with a registered baja using the filters in the given DTO, and keeps the
 * matches for GetResultPersonalBaja.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarPersonalBajaCmd : AbstractCmd
    {
        private PersonalExtendedDto personalDto;
        /// <summary>
        /// Replaced on every run by the list the DAO returns.
        /// </summary>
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

        protected override bool PerformOperation()
        {
            bool result = false;
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            listPersonalDto = personalDao.SEARCH_PERSONAL_BAJA(personalDto);
            // Success needs at least one row; an empty list still replaces listPersonalDto, but
            // the operation reports false.
            if (listPersonalDto.Count > 0)
                result = true;
            else
                result = false;
            return result;

        }

        /// <summary>
        /// Null until PerformOperation has run.
        /// </summary>
        public List<PersonalExtendedDto> GetResultPersonalBaja()
        {
            return listPersonalDto;
        }

    }
}
