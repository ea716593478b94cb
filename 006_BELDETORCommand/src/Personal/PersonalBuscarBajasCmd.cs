/*
 * Runs the staff departures report search. PerformOperation passes the filter DTO to
 * PersonalDao.SEARCH_PERSONAL_REPORTE_BAJAS and keeps the returned list, which
 * GetResultBajasPersonal hands back afterwards. The command is not transactional.
 */
using System.Collections.Generic;
using BELDETOR.Framework;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;

namespace BELDETOR.Command.Personal
{
    public class PersonalBuscarBajasCmd : AbstractCmd
    {
        private PersonalExtendedDto personalExtendedDto;
        private List<PersonalExtendedDto> listPersonalExtendedDto;

        public PersonalBuscarBajasCmd(PersonalExtendedDto dto)
        {
            this.personalExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "PersonalBuscarBajasCmd";
        }

        protected override string GetArgumentString()
        {
            return personalExtendedDto.ToString();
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
        /// bResultado is never changed, so an empty result still counts as success. Callers must
        /// look at the returned list to know whether any rows matched.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bResultado = true;
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);

            listPersonalExtendedDto = personalDao.SEARCH_PERSONAL_REPORTE_BAJAS(personalExtendedDto);
            
            return bResultado;
        }

        //Método para recibir resultados de la busqueda
        public List<PersonalExtendedDto> GetResultBajasPersonal()
        {
            // Null until PerformOperation has stored a list.
            return listPersonalExtendedDto;
        }
    }
}
