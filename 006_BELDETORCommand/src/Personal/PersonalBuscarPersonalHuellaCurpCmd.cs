/*
 * Looks up staff fingerprint data by the CURP in the given PersonalDto and keeps the list for
 * GetResultPersonal.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarPersonalHuellaCurpCmd : AbstractCmd
    {
        private PersonalDto personalDto;
        /// <summary>
        /// Replaced on every run by the list the DAO returns.
        /// </summary>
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
            
            bool result = false;
            PersonalDao personalDao=new PersonalDao(sqlConnection, sqlTransaction);
           
            
            listPersonalDto = personalDao.SEARCH_PERSONAL_HUELLA_POR_CURP(personalDto);
            // At least one row means success; an empty list reports false, but it is still kept
            // for GetResultPersonal.
            if (listPersonalDto.Count > 0)
            {
                result = true;
            }
            else
            {
                result = false;
            }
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
