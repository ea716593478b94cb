/*
 * Inserts, deletes or updates one fingerprint record inside a transaction; the action is chosen by
 * iAccionRegistro in the given DTO.
 */
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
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
            bool result = false;
            PersonalHuellaDigitalDao personalHuellaDigitalDao = new PersonalHuellaDigitalDao(sqlConnection, sqlTransaction);
            
            // 1 inserts, 2 deletes and 3 updates; any other value calls no DAO, and the command
            // reports false.
            if (personalHuellaDto.iAccionRegistro == 1)
            {                
               result= personalHuellaDigitalDao.INSERT_PERSONAL_HUELLA(personalHuellaDto );
            }
            else if (personalHuellaDto.iAccionRegistro == 2)
            {
                result= personalHuellaDigitalDao.DELETE_PERSONAL_HUELLA(personalHuellaDto);
            }
            else if (personalHuellaDto.iAccionRegistro == 3)
            {
               result= personalHuellaDigitalDao.UPDATE_PERSONAL_HUELLA(personalHuellaDto);
            }                  
            // The DAO's own flag becomes the result, so a failed write is reported as false.
            return result;

        }

    }
}
