/*
 * Searches personnel fingerprint data by CURP through SEARCH_PERSONAL_HUELLA_POR_CURP and keeps
 * the resulting list. The command succeeds only when the list is non-empty, and callers read it
 * through GetResultPersonal.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto;
using BELDETOR.Dao.Personal;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarPersonalHuellaCurpCmd: AbstractCmd
    {
        private PersonalDto personalDto;
        private List<PersonalExtendedDto> listPersonalDto;

        public PersonalBuscarPersonalHuellaCurpCmd(PersonalDto dto)
        {
            personalDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "PersonalBuscarPersonalHuellaCurpCmd";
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
            PersonalDao _dao = new PersonalDao(sqlConnection ,sqlTransaction);
            // The list is stored before the check, so an empty result can still be read from the
            // getter after a false return.
            listPersonalDto = _dao.SEARCH_PERSONAL_HUELLA_POR_CURP(personalDto);
            // At least one record gives true; none gives false.
            if (listPersonalDto.Count > 0)
            {
                bEsCorrecto = true;
            }
            else
            {
                bEsCorrecto = false;
            }
            return bEsCorrecto;
        }

        /// <summary>
        /// Null before execution.
        /// </summary>
        public List<PersonalExtendedDto> GetResultPersonal()
        {
            return listPersonalDto;
        }

 

    }
}
