/*
 * Runs PersonaAutorizadaDao.UPDATE_DELETE_PERSONA_AUTORIZADA for the caller's PersonaAutorizadaDto
 * inside a transactional command. The DAO's answer is copied into both the command result and the
 * vreturn field. A false answer also adds a validation error.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Framework.Base.Command;
using BELDETOR.Framework.Base.Transaction;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Base.SqlDAAB;
using BELDETOR.Dao;
using BELDETOR.Dao.Expediente;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.Kardex;
using BELDETOR.Framework.Util;

namespace BELDETOR.Command.Expediente
{
    public class ExpEliminaCredencialPersonaResponsableCmd : AbstractCmd
    {
        PersonaAutorizadaDto personaAutorizadaDto;

        /// <summary>
        /// Copy of the last outcome, kept for GetResult. It is false until PerformOperation
        /// succeeds.
        /// </summary>
        private bool vreturn = false;

        public ExpEliminaCredencialPersonaResponsableCmd(PersonaAutorizadaDto dto)
        {
            bIsEncrypted = true;
            personaAutorizadaDto = dto;
        }
        protected override string GetName()
        {
            return "ExpEliminaCredencialPersonaResponsableCmd";
        }
        protected override string GetArgumentString()
        {
            return personaAutorizadaDto.ToString();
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
            bool resultado = false;
            PersonaAutorizadaDao dao = new PersonaAutorizadaDao(sqlConnection, sqlTransaction);
            // Both branches set resultado and vreturn together, so after a run the command's
            // return value and GetResult always agree.
            if (dao.UPDATE_DELETE_PERSONA_AUTORIZADA(personaAutorizadaDto))
            {
                resultado = true;
                vreturn = true;
            }
            else
            {
                AddValidationError("Ocurrió un error al intertar eliminar el registro.");
                resultado = false;
                vreturn = false;
            }
            return resultado;
        }

        public Boolean GetResult()
        {
            return vreturn;
        }
    }
}
