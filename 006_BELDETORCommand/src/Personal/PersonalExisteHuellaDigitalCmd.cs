/*
 * Asks PersonalHuellaDigitalDao.EXISTE_HUELLA about the fingerprint described by the given DTO,
 * and makes the answer available through GetResultPersonalExisteHuella.
 */
using BELDETOR.Dto.Personal;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Personal
{
    public class PersonalExisteHuellaDigitalCmd : AbstractCmd
    {
        private PersonalHuellaDigitalExtendedDto personalHuellaDigitalExtendedDto;
        /// <summary>
        /// False until PerformOperation runs, so reading it earlier looks the same as a negative
        /// answer.
        /// </summary>
        private bool existeHuella;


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
            // The operation reports true in every case; the existence answer is kept apart from
            // the success flag.
            bool result = true;
            PersonalHuellaDigitalDao personalHuellaDigitalDao = new PersonalHuellaDigitalDao(sqlConnection, sqlTransaction);
            existeHuella = personalHuellaDigitalDao.EXISTE_HUELLA(personalHuellaDigitalExtendedDto);
            return result;

        }

        /// <summary>
        /// Read after PerformOperation; returns the value EXISTE_HUELLA gave on the last run.
        /// </summary>
        public bool GetResultPersonalExisteHuella()
        {
            return existeHuella;
        }

    }
}
