/*
 * Inserts, deletes or updates a fingerprint record, with the action chosen by the DTO's
 * iAccionRegistro. The command is transactional, and the chosen DAO call runs on the shared
 * sqlTransaction.
 */
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalGestionHuellaDigitalCmd : AbstractCmd
    {
        private PersonalHuellaDigitalExtendedDto personalHuellaDto;
        

        public PersonalGestionHuellaDigitalCmd(PersonalHuellaDigitalExtendedDto dto)
        {
            personalHuellaDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "PersonalGestionHuellaDigitalCmd";
        }
        protected override string GetArgumentString()
        {
            return personalHuellaDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return true;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override bool PerformOperation()
        {
            bool bEsCorrecto = false;
            PersonalHuellaDigitalDao _dao = new PersonalHuellaDigitalDao(sqlConnection, sqlTransaction);
            // Action codes: 1 inserts, 2 deletes and 3 updates. Any other value, such as 0 or 4,
            // calls no DAO and returns false.
            if (personalHuellaDto.iAccionRegistro == 1)
            {
                bEsCorrecto = _dao.INSERT_PERSONAL_HUELLA(personalHuellaDto);
            }
            else if (personalHuellaDto.iAccionRegistro == 2)
            {
                bEsCorrecto = _dao.DELETE_PERSONAL_HUELLA(personalHuellaDto);

            }
            else if (personalHuellaDto.iAccionRegistro == 3)
            {
                bEsCorrecto = _dao.UPDATE_PERSONAL_HUELLA(personalHuellaDto);

            }
            // The result is the boolean returned by whichever DAO call ran.
            return bEsCorrecto;
        }

        

 

    }
}
