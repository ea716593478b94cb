/*
 * Looks up an authorized person by calling
 * PersonaAutorizadaDao.SEARCH_PERSONA_AUTORIZADA_BY_CURP_HUELLA with a PersonaAutorizadaDto. It
 * keeps the DAO's returned DTO for GetResultPersonaAutorizada. PerformOperation reports true
 * regardless of the lookup's outcome. The command is encrypted, non-transactional, and validates
 * nothing.
 */
using BELDETOR.Framework.Util;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dao;

namespace BELDETOR.Command.Huella_Digital
{
    public class HD_Search_PersonaAutCmd : AbstractCmd
    {

        private PersonaAutorizadaDto personaAutorizadaDto;
        /// <summary>
        /// Holds the DAO's answer. It is null until PerformOperation runs.
        /// </summary>
        private PersonaAutorizadaDto resultPersonaAutorizadaDto;

        public HD_Search_PersonaAutCmd(PersonaAutorizadaDto dto)
        {
            personaAutorizadaDto = dto;
            bIsEncrypted = true;
        }

        protected override bool PerformOperation()
        {
            // Stays true whatever the DAO returns. Callers learn whether a match exists only by
            // checking GetResultPersonaAutorizada.
            bool bResult = true;

            PersonaAutorizadaDao dao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);
            resultPersonaAutorizadaDto = dao.SEARCH_PERSONA_AUTORIZADA_BY_CURP_HUELLA(personaAutorizadaDto);

            return bResult;
        }

        protected override string GetName()
        {
            return ("HD_Search_PersonaAutCmd");
        }

        protected override string GetArgumentString()
        {
            return (personaAutorizadaDto.ToString());
        }
        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            bool bResult = true;

            return bResult;
        }

        public PersonaAutorizadaDto GetResultPersonaAutorizada()     
        {
            return resultPersonaAutorizadaDto;       
        }
    }
}
