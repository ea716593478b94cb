/*
 * Loads the person list from PersonaDao.SAERCH_PERSONA, with no input, and exposes it through
 * GetResult. PerformOperation returns true only when at least one person is returned.
 */
using System.Collections.Generic;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto;
using BELDETOR.Dao.AccesoComun;

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunCargarPersonaCmd : AbstractCmd
    {
        List<PersonaDto> listPersonaDto;

        public AccesoComunCargarPersonaCmd()
        { }

        protected override string GetName()
        {
            return "AccesoComunCargaPersonaCmd";
        }

        protected override string GetArgumentString()
        {
            // Reads the result field, which is null until PerformOperation has assigned it. This
            // call therefore relies on the operation having run first.
            return listPersonaDto.ToString();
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

            PersonaDao personaDao = new PersonaDao(sqlConnection, sqlTransaction);
            listPersonaDto = personaDao.SAERCH_PERSONA();

            // Zero rows gives false. The empty list is still kept for GetResult.
            if (listPersonaDto.Count > 0) b = true;
            else b = false;


            return b;
        }

        public List<PersonaDto> GetResult()
        {
            return listPersonaDto;
        }
    }
}
