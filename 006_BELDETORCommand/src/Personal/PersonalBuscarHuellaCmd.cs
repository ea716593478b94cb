/*
 * Searches stored fingerprint records that match the given filter DTO through
 * PersonalHuellaDigitalDao.SEARCH_PERSONAL_HUELLA, outside a transaction. The matches are kept for
 * GetResultHuella.
 */
using System.Collections.Generic;
using BELDETOR.Framework;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarHuellaCmd : AbstractCmd
    {
        /// <summary>
        /// Both fields start as empty objects. The constructor replaces the filter with the
        /// caller's DTO, and PerformOperation replaces the list with the DAO result.
        /// </summary>
        private PersonalHuellaDigitalExtendedDto personalHuellaDto = new PersonalHuellaDigitalExtendedDto();
        private List<PersonalHuellaDigitalExtendedDto> listPersonalHuellaDto = new List<PersonalHuellaDigitalExtendedDto>();

        public PersonalBuscarHuellaCmd(PersonalHuellaDigitalExtendedDto dto)
        {
            this.personalHuellaDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PersonalBuscarHuellaCmd";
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

        /// <summary>
        /// Always returns true. An empty list only means the search found no rows, so callers must
        /// check the list itself.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResultado = true;
            PersonalHuellaDigitalDao personalHuellaDigitalDao = new PersonalHuellaDigitalDao(sqlConnection, sqlTransaction);

            listPersonalHuellaDto = personalHuellaDigitalDao.SEARCH_PERSONAL_HUELLA(personalHuellaDto);
            
            return bResultado;
        }

        //Método para recibir resultados de la busqueda
        public List<PersonalHuellaDigitalExtendedDto> GetResultHuella()
        {
            // Before PerformOperation this returns the empty list created by the field
            // initialiser, not null.
            return listPersonalHuellaDto;
        }
    }
}
