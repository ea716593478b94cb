/*
 * Loads every fingerprint record through SEARCH_PERSONAL_HUELLA_ALL_DB and makes them available
 * through GetResultHuella.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalObtenerHuellasCmd : AbstractCmd
    {
        
        /// <summary>
        /// The initial object is replaced by the constructor argument, and this DTO only feeds
        /// GetArgumentString.
        /// </summary>
        private PersonalHuellaDigitalExtendedDto personalHuellaDto=new PersonalHuellaDigitalExtendedDto();

        /// <summary>
        /// Starts empty, so GetResultHuella returns an empty list rather than null before a run.
        /// </summary>
        private List<PersonalHuellaDigitalExtendedDto> listPersonalHuellaDto=new List<PersonalHuellaDigitalExtendedDto>();

        public PersonalObtenerHuellasCmd(PersonalHuellaDigitalExtendedDto dto)
        {
            personalHuellaDto = dto;
            bIsEncrypted = true;
        }


        protected override string GetName()
        {
            return "PersonalObtenerHuellasCmd";
        }

        protected override string GetArgumentString()
        {
            return personalHuellaDto.ToString();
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
            // Success is reported whatever number of records comes back.
            bool result = true;
            PersonalHuellaDigitalDao personalHuellaDigitalDao = new PersonalHuellaDigitalDao(sqlConnection, sqlTransaction);
            
           
             // The query takes nothing from personalHuellaDto, and its list replaces the initial
             // empty one.
             listPersonalHuellaDto=personalHuellaDigitalDao.SEARCH_PERSONAL_HUELLA_ALL_DB();
           
          
            return result;

        }

        

        public List<PersonalHuellaDigitalExtendedDto> GetResultHuella()
        {
            return listPersonalHuellaDto;
        }
        

    }
}
