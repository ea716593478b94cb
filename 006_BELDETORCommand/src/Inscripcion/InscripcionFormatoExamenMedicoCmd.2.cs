/*
 * Fetches the header data for the medical exam form by the child's CURP and keeps it as a
 * NinoExtendedDto. Success of the command means the header was found: BuscarMenor returns true
 * only for a non-null result, and PerformOperation passes that on.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.AccesoComun;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework;
using BELDETOR.Framework.Excepciones;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionFormatoExamenMedicoCmd : AbstractCmd
    {
        private ExamenMedicoDto examenMedicoDto;
        /// <summary>
        /// Null both before the command runs and after a lookup that found nothing, so check the
        /// command result or this value before use.
        /// </summary>
        private NinoExtendedDto resultNinosExtendedDto;

        public InscripcionFormatoExamenMedicoCmd(ExamenMedicoDto dto)
        {
            this.examenMedicoDto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InscripcionFormatoExamenMedicoCmd";
        }

        protected override String GetArgumentString()
        {
            return this.examenMedicoDto.ToString();
        }

        protected override Boolean IsTransactional()
        {
            return false;
        }

        protected override Boolean IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean result = false;

            if (BuscarMenor())
            {
                result = true;
            }

            return result;
        }

        private Boolean BuscarMenor()
        {
            Boolean result = false;

            ExamenMedicoDao examenMedicoDao = new ExamenMedicoDao(sqlConnection, sqlTransaction);

            resultNinosExtendedDto = examenMedicoDao.GET_HEADER_BY_CURP_NINO(examenMedicoDto);

            // A null header is the not-found case; no validation error is added, so the false
            // result is the only signal.
            if (resultNinosExtendedDto != null)
            {
                result = true;
            }
            else
            {
                result = false;
            }

            return result;
        }

        public NinoExtendedDto GetResultNino()
        {
            return this.resultNinosExtendedDto;
        }
    }
}
