/*
 * Looks up personnel by CURP through SEARCH_PERSONAL_CURP and keeps the list for
 * GetResultPersonal.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto;
using BELDETOR.Dao.Personal;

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
            // The result is fixed at true, so a CURP with no matches still succeeds and the caller
            // must check the list for emptiness.
            bool bEsCorrecto = true;
            PersonalDao _dao = new PersonalDao(sqlConnection ,sqlTransaction);
            listPersonalDto = _dao.SEARCH_PERSONAL_CURP(personalDto);
            return bEsCorrecto;
        }

        /// <summary>
        /// Null before execution; otherwise the DAO list as returned.
        /// </summary>
        public List<PersonalExtendedDto> GetResultPersonal()
        {
            return listPersonalDto;
        }

 

    }
}
