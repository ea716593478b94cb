/*
 * Passes the given PersonalDto to PersonalDao.GET_EXISTECURPNSS and keeps the string it returns
 * for GetResult.
 */
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalExisteCURPCmd : AbstractCmd
    {
        private PersonalDto personalDto;
        /// <summary>
        /// Holds the DAO's string from the last run; null before PerformOperation.
        /// </summary>
        private string errorExiste;

        public PersonalExisteCURPCmd(PersonalDto dto)
        {
            personalDto = dto;
            bIsEncrypted = true;
        }


        protected override string GetName()
        {
            return "ExpBuscarNinoCmd";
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
            // The flag is not set from the lookup, so callers read the outcome only through
            // GetResult.
            bool result = false;
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            errorExiste = personalDao.GET_EXISTECURPNSS(personalDto);
            return result;

        
      
        }

        

        /// <summary>
        /// Meaningful only after PerformOperation has run.
        /// </summary>
        public string  GetResult()
        {
            return errorExiste;
        }

    }
}
