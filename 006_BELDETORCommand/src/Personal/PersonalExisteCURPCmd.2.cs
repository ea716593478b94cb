/*
 * Asks the DAO whether a CURP or NSS already exists and keeps the string it returns for GetResult.
 */
using BELDETOR.Dto;
using BELDETOR.Dao.Personal;

namespace BELDETOR.Command.Personal
{
    public class PersonalExisteCURPCmd  : AbstractCmd
    {		        
        private PersonalDto personalDto;
        /// <summary>
        /// The text returned by GET_EXISTECURPNSS; null until PerformOperation runs.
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
            bool bEsCorrecto = false;
            PersonalDao _dao = new PersonalDao(sqlConnection ,sqlTransaction);
            // The DAO result is only stored; the method's return value is set independently of it.
            errorExiste = _dao.GET_EXISTECURPNSS(personalDto);
            
            return bEsCorrecto;
        }

        /// <summary>
        /// Returns the stored DAO string as is, and interpretation is left to the caller.
        /// </summary>
        public string GetResult()
        {
            return errorExiste;
        }
    }
}
