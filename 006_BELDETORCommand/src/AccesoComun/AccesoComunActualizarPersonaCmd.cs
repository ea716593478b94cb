/*
 * Updates a person record only after SEARCH_PERSONA_BY_OID confirms that the person in the DTO
 * exists. When the search finds rows, the update result is returned. When it finds none, a
 * validation message is recorded and the command returns false. The search result stays in
 * listPersonaDto, so GetResult exposes the lookup rows, not the updated data.
 */
#region

using System;
using System.Collections.Generic;
using BELDETOR.Dao.AccesoComun;
using BELDETOR.Dto;

#endregion

namespace BELDETOR.Command.AccesoComun
{
    public class AccesoComunActualizarPersonaCmd : AbstractCmd
    {
        #region Declaracion de variables

        private readonly PersonaDto dtoPersona;

        private List<PersonaDto> listPersonaDto;

        #endregion

        #region Constructor

        public AccesoComunActualizarPersonaCmd(PersonaDto dto)
        {
            dtoPersona = dto;
        }

        #endregion

        #region Metodos Heredados

        protected override String GetName()
        {
            return "AccesoComunActualizarPersonaCmd";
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

        protected override Boolean PerformOperation()
        {
            Boolean resultado = false;
            var identidadDto = new IdentidadDto();


            var personaDao = new PersonaDao(sqlConnection, sqlTransaction);
            var identidadDao = new IdentidadDao(sqlConnection, sqlTransaction);

            // The lookup and the later update both use this one DAO, built on the command's
            // connection and transaction.
            listPersonaDto = personaDao.SEARCH_PERSONA_BY_OID(dtoPersona);

            if (listPersonaDto.Count > 0)
            {
                resultado = personaDao.UPDATE_PERSONA(dtoPersona);
            }
            else
            {
                // An empty lookup is treated as a bad identifier: the message is queued through
                // AddValidationError and no update is attempted.
                AddValidationError("El usuario tiene problemas con su ID.");
                resultado = false;
            }


            return resultado;
        }

        #endregion

        #region Otros Metodos

        /// <summary>
        /// Returns null before PerformOperation runs; afterwards it returns the rows found by the
        /// OID search.
        /// </summary>
        public List<PersonaDto> GetResult()
        {
            return listPersonaDto;
        }

        #endregion
    }
}
