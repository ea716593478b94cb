/*
 * Loads room-number limits through NumeroSalaDao.GET_MIN_MAX_SALA with the flag set to true,
 * outside a transaction, and keeps the returned DTO for GetCargaDatosNumeroSala. The constructor's
 * DTO is used only for the argument string, and PerformOperation returns true whatever the load
 * returns.
 */
using System;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Dao;
using System.Data.SqlClient;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionMaxMinSalaCmd : AbstractCmd
    {
        NumeroSalaDto numeroSalaDto = new NumeroSalaDto();
        NumeroSalaDto returnnumeroSalaDto = new NumeroSalaDto();

        public InscripcionMaxMinSalaCmd(NumeroSalaDto dto)
        {
            numeroSalaDto = dto;
        }

        protected override string GetName()
        {
            return "InscripcionMaxMinSalaCmd";
        }

        protected override string GetArgumentString()
        {
            return numeroSalaDto.ToString();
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
            Boolean bValid = true;
            // The helper's return value is ignored, so PerformOperation reports success even if
            // the load fails to fill the DTO.
            CargaDatosNumeroSala();

            return bValid;
        }

        private Boolean CargaDatosNumeroSala()
        {
            Boolean bValid = true;
            NumeroSalaDao numeroSalaDao = new NumeroSalaDao(sqlConnection, sqlTransaction);
            returnnumeroSalaDto =  numeroSalaDao.GET_MIN_MAX_SALA(true);
            return bValid;
        }

        /// <summary>
        /// Before PerformOperation runs, this returns the empty NumeroSalaDto from the field
        /// initialiser.
        /// </summary>
        public NumeroSalaDto GetCargaDatosNumeroSala()
        {
            return returnnumeroSalaDto;
        }
    }
}
