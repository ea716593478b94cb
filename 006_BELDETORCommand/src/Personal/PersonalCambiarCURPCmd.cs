/*
 * Changes a staff member's CURP through PersonalDao.UPDATE_CURP_PERSONAL, using the values in the
 * given extended DTO, inside a transaction.
 */
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalCambiarCURPCmd : AbstractCmd
    {
        
        private PersonalExtendedDto personalDto;

        
        public PersonalCambiarCURPCmd(PersonalExtendedDto dto)
        {
            personalDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PersonalCambiarCURPCmd";
        }

        protected override string GetArgumentString()
        {
            return personalDto.ToString();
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
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            // The DAO's return value becomes the command's result, so a false from the update is
            // passed straight back to the caller.
            result = personalDao.UPDATE_CURP_PERSONAL(personalDto);
           
            return result;
        }

    }
}
