/*
 * Searches for people matching the data in a PersonaDto through
 * PersonaDao.SEARCH_PERSONA_BY_DATOS_PERSONA and keeps the matches for GetResult. The command
 * declares itself non-transactional and accepts any input. PerformOperation returns true when one
 * or more people match and false when none do.
 */
using System.Collections.Generic;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunBuscarPersonaCmd : AbstractCmd
    {
        PersonaDto personaDto;
        List<PersonaDto> listPersonaDto;

        public AccesoComunBuscarPersonaCmd(PersonaDto dto)
        {
            personaDto = dto;
        }

        protected override string GetName()
        {
            return "AccesoComunBuscarPersonaCmd";
        }

        protected override string GetArgumentString()
        {
            return personaDto.ToString();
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

            bool b = false;

            // sqlConnection and sqlTransaction are not declared in this class, so the DAO works on
            // the connection context held by AbstractCmd.
            PersonaDao personaDao = new PersonaDao(sqlConnection, sqlTransaction);
            listPersonaDto = personaDao.SEARCH_PERSONA_BY_DATOS_PERSONA(personaDto);

            if (listPersonaDto.Count > 0) b = true;
            else b = false;


            return b;
        }

        /// <summary>
        /// Null before PerformOperation runs. After that it holds the DAO's list, which may be
        /// empty.
        /// </summary>
        public List<PersonaDto> GetResult()
        {
            return listPersonaDto;
        }

    }
}
