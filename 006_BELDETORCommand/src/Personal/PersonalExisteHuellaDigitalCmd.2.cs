/*
 * Checks whether a fingerprint already exists for the given DTO through EXISTE_HUELLA. The lookup
 * is read-only and non-transactional. The answer is stored separately from the command's own
 * success flag.
 */
using System;
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;

namespace BELDETOR.Command.Personal
{
    public class PersonalExisteHuellaDigitalCmd : AbstractCmd
    {
        private PersonalHuellaDigitalExtendedDto personalHuellaDigitalExtendedDto;
        /// <summary>
        /// Defaults to false until PerformOperation runs.
        /// </summary>
        private Boolean existeHuella;

        public PersonalExisteHuellaDigitalCmd(PersonalHuellaDigitalExtendedDto dto)
        {
            personalHuellaDigitalExtendedDto = dto;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "PersonalExisteHuellaDigitalCmd";
        }
        protected override string GetArgumentString()
        {
            return personalHuellaDigitalExtendedDto.ToString();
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
            // Success is always true once the DAO returns, so a missing fingerprint is reported
            // only through existeHuella, not as a failed command.
            bool bEsCorrecto = true;
            PersonalHuellaDigitalDao _dao = new PersonalHuellaDigitalDao(sqlConnection, sqlTransaction);
            existeHuella = _dao.EXISTE_HUELLA(personalHuellaDigitalExtendedDto);
            return bEsCorrecto;
        }

        /// <summary>
        /// Returns the stored existence flag from the last run.
        /// </summary>
        public Boolean GetResultPersonalExisteHuella()
        {
            return existeHuella;
        }

 

    }
}
