/*
 * Loads the authorized persons that fill a combo list through
 * PersonaAutorizadaDao.SEARCH_PERSONA_AUTORIZADA_CARGA_COMBO, with no input and outside a
 * transaction. The command sets bIsEncrypted and returns true once the DAO call returns. GetResult
 * gives back the list.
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
    public class ExpCargaPersonaAutorizadaComboCmd : AbstractCmd
    {
        List<PersonaAutorizadaDto> listPersonaAutorizadaDto;

        public ExpCargaPersonaAutorizadaComboCmd()
        {
            bIsEncrypted = true;

        }
        protected override string GetName()
        {
            return "ExpCargaPersonaAutorizadaComboCmd";
        }
        protected override string GetArgumentString()
        {
            // The command has no argument, so the log text is the result list's ToString, which
            // for List<T> is its type name. The field stays null until PerformOperation runs.
            return listPersonaAutorizadaDto.ToString();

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
            bool resultado = false;

            PersonaAutorizadaDao dao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);
            listPersonaAutorizadaDto = dao.SEARCH_PERSONA_AUTORIZADA_CARGA_COMBO();
            resultado = true;
            return resultado;
        }

        public List<PersonaAutorizadaDto> GetResult()
        {
            return listPersonaAutorizadaDto;
        }
    }
}
