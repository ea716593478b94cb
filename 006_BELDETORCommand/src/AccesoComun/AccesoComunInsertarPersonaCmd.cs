/*
 * Registers a new person after checking that no existing person matches the same data through
 * SEARCH_PERSONA_BY_DATOS_PERSONA. On a match it adds a validation error and returns false, and
 * listPersonaDto keeps the conflicting records for GetResult. Otherwise it generates an id with
 * OIDFactoryDao, writes it into the caller's DTO and inserts the person.
 */
using System.Collections.Generic;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunInsertarPersonaCmd : AbstractCmd
    {

        List<PersonaDto> listPersonaDto;
        PersonaDto dtoPersona;
        string sOID = "";

        public AccesoComunInsertarPersonaCmd(PersonaDto dto)
        {
            dtoPersona = dto;
        }

        protected override string GetName()
        {
            return "AccesoComunInsertarPersonaCmd";
        }

        protected override string GetArgumentString()
        {
            return dtoPersona.ToString();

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

            bool b = false;

            OIDFactoryDao oidFactoryDao = new OIDFactoryDao(sqlConnection, sqlTransaction);
            PersonaDao personaDao = new PersonaDao(sqlConnection, sqlTransaction);

            // A duplicate is whatever this search matches. It is the same query used by
            // AccesoComunBuscarPersonaCmd.
            listPersonaDto = personaDao.SEARCH_PERSONA_BY_DATOS_PERSONA(dtoPersona);
        
            if(listPersonaDto.Count > 0)
            {
                AddValidationError("Ya existe una persona con ese nombre en el sistema.");
                b = false;
                return b;
            }

            // The id is generated only after the duplicate check passes. A rejected request
            // therefore leaves sOID as "".
            sOID = oidFactoryDao.CREATE_OIDFactory();
            dtoPersona.sOIDPersona = sOID;
            b = personaDao.INSERT_PERSONA(dtoPersona);
           

            return b;

        }


        public string GetResultOID()
        {
            return sOID;
        }
        /// <summary>
        /// After a rejection this holds the existing matches. After an insert attempt it holds the
        /// empty list from the check, not the new person.
        /// </summary>
        public List<PersonaDto> GetResult()
        {
            return listPersonaDto;
        }
    }
}
