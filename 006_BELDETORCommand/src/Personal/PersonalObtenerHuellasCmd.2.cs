/*
 * Loads every stored fingerprint record through SEARCH_PERSONAL_HUELLA_ALL_DB and keeps the list
 * for GetResultHuella. It takes no input, so its argument string is empty.
 */
using System.Collections.Generic;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;

namespace BELDETOR.Command.Personal
{
    public class PersonalObtenerHuellasCmd : AbstractCmd
    {
        /// <summary>
        /// Initialized empty so the getter has a list before execution; PerformOperation replaces
        /// it with the DAO result.
        /// </summary>
        private List<PersonalHuellaDigitalExtendedDto> listPersonalHuellaDto = new List<PersonalHuellaDigitalExtendedDto>();

        public PersonalObtenerHuellasCmd()
        {
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "PersonalObtenerHuellasCmd";
        }
        protected override string GetArgumentString()
        {
            return "";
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
            // Success is fixed at true; an empty database yields an empty or DAO-defined list
            // rather than a failure.
            bool bEsCorrecto = true;
            PersonalHuellaDigitalDao _dao = new PersonalHuellaDigitalDao(sqlConnection, sqlTransaction);
            listPersonalHuellaDto = _dao.SEARCH_PERSONAL_HUELLA_ALL_DB();

            return bEsCorrecto;
        }

        /// <summary>
        /// Returns whatever list the last run stored.
        /// </summary>
        public List<PersonalHuellaDigitalExtendedDto> GetResultHuella()
        {
            return listPersonalHuellaDto;
        }

 

    }
}
