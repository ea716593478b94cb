/*
 * Lists the persons authorized for a child by passing the caller's PersonaAutorizadaDto to
 * PersonaAutorizadaDao.SEARCH_PERSONA_AUTORIZADA_BY_CURP. The command runs outside a transaction
 * and sets bIsEncrypted. It reports success once the DAO returns, leaving the extended records for
 * GetResult.
 */
using System.Collections.Generic;
using System.Data.SqlClient;
using BELDETOR.Framework.Base.Command;
using BELDETOR.Framework.Base.Transaction;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Base.SqlDAAB;
using BELDETOR.Dao;
using BELDETOR.Dao.Expediente;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.Expediente;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Expediente
{
    public class ExpCargaPersonaAutorizadaCmd : AbstractCmd
    {
        PersonaAutorizadaDto personaAutoDto;
        /// <summary>
        /// Holds the extended DTO type while the input is the plain PersonaAutorizadaDto, so the
        /// DAO returns richer records than it is given.
        /// </summary>
        List<PersonaAutorizadaExtendedDto> listPersonaAutorizadaExtendedDto;
        
        public ExpCargaPersonaAutorizadaCmd(PersonaAutorizadaDto dto)
        {
            personaAutoDto = dto;
            bIsEncrypted = true;
            
        }
        protected override string GetName()
        {
            return "ExpCargaPersonaAutorizadaCmd";
        }
        protected override string GetArgumentString()
        {
            return personaAutoDto.ToString();
            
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
            bool resultado = false ;
                        
            PersonaAutorizadaDao dao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);            
            // Success does not depend on the list's size, so an empty result still makes the
            // command return true.
            listPersonaAutorizadaExtendedDto = dao.SEARCH_PERSONA_AUTORIZADA_BY_CURP (personaAutoDto);
            resultado = true;
            return resultado;
       }

        public List<PersonaAutorizadaExtendedDto> GetResult()
        {
            return listPersonaAutorizadaExtendedDto;
        }
    }
}
