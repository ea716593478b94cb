/*
 * Runs a search for authorized persons that match the given PersonaAutorizadaDto and keeps the
 * resulting list for the caller. The constructor stores the criteria. PerformOperation passes them
 * to PersonaAutorizadaDao over the inherited connection and transaction.
 * GetResultPersonaAutorizada then hands back whatever the DAO returned.
 */
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using System.Data.Common;
using BELDETOR.Dto.Expediente;

namespace BELDETOR.Command.Expediente
{
    /// <summary>
    /// ExpBuscarPersonaAutorizadaCmd
    /// </summary>
    public class ExpBuscarPersonaAutorizadaCmd : AbstractCmd
    {
        /// <summary>
        /// Search criteria supplied by the caller, passed to the DAO as given.
        /// </summary>
        private PersonaAutorizadaDto personaAutorizadaDto;
        /// <summary>
        /// Null until PerformOperation runs, so GetResultPersonaAutorizada returns null before
        /// that. Afterwards it holds what SEARCH_PERSONA_AUTORIZADA returned.
        /// </summary>
        private List<PersonaAutorizadaDto> listPersonaAutorizadaDto;

        /// <summary>
        /// ExpBuscarPersonaAutorizadaCmd
        /// </summary>
        /// <param name="dto">Parámetros de comunicación</param>
        public ExpBuscarPersonaAutorizadaCmd(PersonaAutorizadaDto dto)
        {
            personaAutorizadaDto = dto;
            bIsEncrypted = true;
        }

        /// <inheritdoc />
        protected override string GetName()
        {
            // The reported name differs from the class name, so anything that matches commands by
            // name must use this string.
            return "ExpedienteBuscarPersonaAutorizadaCmd";
        }

        /// <inheritdoc />
        protected override string GetArgumentString()
        {
            return personaAutorizadaDto.ToString();
        }

        /// <inheritdoc />
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <inheritdoc />
        protected override bool IsValidInput()
        {
            return true; // el objeto solo se delvuelve, nada se valida.
        }

        /// <inheritdoc />
        protected override bool PerformOperation()
        {
            // Success is reported once the search call returns, including when it finds no rows.
            bool retorno = true;
            
            PersonaAutorizadaDao personaAutorizadaDao
                = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);

            listPersonaAutorizadaDto = personaAutorizadaDao
                .SEARCH_PERSONA_AUTORIZADA(personaAutorizadaDto);

            return retorno;
        }

        /// <summary>
        ///  Obtiene el resultado
        /// </summary>
        /// <returns>Lista de PersonaAutorizadaDto</returns>
        public List<PersonaAutorizadaDto> GetResultPersonaAutorizada()
        {
            return listPersonaAutorizadaDto;
        }

    }
}
