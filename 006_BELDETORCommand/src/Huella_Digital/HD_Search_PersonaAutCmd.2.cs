/*
 * Looks up a PersonaAutorizadaDto through
 * PersonaAutorizadaDao.SEARCH_PERSONA_AUTORIZADA_BY_CURP_HUELLA for the constructor's dto, without
 * a transaction. It returns the result from GetResultPersonaAutorizada after PerformOperation has
 * run.
 */
using BELDETOR.Framework.Common;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using BELDETOR.Dto;

namespace BELDETOR.Command.Huella_Digital
{
    public class HD_Search_PersonaAutCmd : AbstractCmd
    {

        BELDETOR.Dto.PersonaAutorizadaDto personaAutorizadaDto;
        /// <summary>
        /// Null before PerformOperation, and still null afterwards if the DAO returned null.
        /// </summary>
        BELDETOR.Dto.PersonaAutorizadaDto resultPersonaAutorizadaDto;

        public HD_Search_PersonaAutCmd(BELDETOR.Dto.PersonaAutorizadaDto dto)
        {
            this.personaAutorizadaDto = dto;

            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "HD_Search_PersonaAutCmd";
        }
        protected override string GetArgumentString()
        {
            // Throws if the constructor was given null, because ToString is called on the stored
            // dto.
            return personaAutorizadaDto.ToString();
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
            // Stays true whatever the DAO returns, so success here says nothing about whether a
            // match was found. GetResultPersonaAutorizada must be checked instead.
            bool bResult = true;
            BELDETOR.Dao.PersonaAutorizadaDao personaAutoDao = new PersonaAutorizadaDao(this.sqlConnection, this.sqlTransaction);
            resultPersonaAutorizadaDto = personaAutoDao.SEARCH_PERSONA_AUTORIZADA_BY_CURP_HUELLA(personaAutorizadaDto);
            return bResult;
        }

        public BELDETOR.Dto.PersonaAutorizadaDto GetResultPersonaAutorizada()
        {
            return resultPersonaAutorizadaDto;
        }
    }
}
