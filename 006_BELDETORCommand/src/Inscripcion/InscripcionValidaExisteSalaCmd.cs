/*
 * Checks a room for a child by passing the extended room-child DTO to SalaNinoDao.GET_VALIDA_SALA,
 * outside a transaction, and keeps the returned DTO for GetResult. PerformOperation returns true
 * whatever the lookup returns.
 */
using System;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using System.Data.SqlClient;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionValidaExisteSalaCmd : AbstractCmd
    {
        SalaNinoExtendedDto SalaNinodto = new SalaNinoExtendedDto();
        SalaNinoExtendedDto returnSalasNinoDto = new SalaNinoExtendedDto();

        public InscripcionValidaExisteSalaCmd(SalaNinoExtendedDto dtoSalaNino)
        {
            SalaNinodto = dtoSalaNino;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionValidaExisteSalaCmd";
        }

        protected override string GetArgumentString()
        {
            // The argument string is the input DTO's ToString output.
            return SalaNinodto.ToString();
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
            Boolean bValid = false;
            SalaNinoDao salaninoDao = new SalaNinoDao(sqlConnection, sqlTransaction);


            returnSalasNinoDto = salaninoDao.GET_VALIDA_SALA(SalaNinodto);

            bValid = true;

            return bValid;
        }

        /// <summary>
        /// Returns the lookup result. Before PerformOperation runs, this is the empty
        /// SalaNinoExtendedDto from the field initialiser.
        /// </summary>
        public SalaNinoExtendedDto GetResult()
        {
            return returnSalasNinoDto;
        }
    }
}
