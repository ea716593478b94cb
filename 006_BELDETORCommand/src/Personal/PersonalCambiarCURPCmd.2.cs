/*
 * Updates a person's CURP through UPDATE_CURP_PERSONAL, with the whole DTO passed to the DAO. The
 * command is transactional, so the update runs on sqlTransaction. Its success is exactly the
 * boolean the DAO returns.
 */
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;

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
            bool bEsCorrecto = false;
            PersonalDao _dao = new PersonalDao(sqlConnection, sqlTransaction);
            // The DAO result is passed through unchanged; no checks are made here before the
            // update.
            bEsCorrecto = _dao.UPDATE_CURP_PERSONAL(personalDto);

            return bEsCorrecto;
        }

        

 

    }
}
