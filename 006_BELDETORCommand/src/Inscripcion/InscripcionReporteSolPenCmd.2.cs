/*
 * Builds the room part of a pending-request report in two steps. It first computes the room for a
 * child from delegation, unit and birth date, then looks up that room's name by its code.
 * CalculaSala stores the computed room in resultSalaNinoDto, which ObtenerSala reads, so the
 * second step runs only when the first found a room. PerformOperation returns true in every case,
 * so GetResultSala is the only indicator of what was found.
 */
using System;
using System.Data.SqlClient;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionReporteSolPenCmd : AbstractCmd
    {
        private SolicitudPendienteDto solicitudPendienteDto;
        /// <summary>
        /// Null until CalculaSala runs, and also after it finds no room; ObtenerSala dereferences
        /// it and relies on the guard in PerformOperation.
        /// </summary>
        private SalaNinoExtendedDto resultSalaNinoDto;
        private NumeroSalaDto resultNumeroSalaDto;
        private SalaNinoExtendedDto salaNinoExtendedDto = new SalaNinoExtendedDto();
        private NumeroSalaDto numeroSalaDto = new NumeroSalaDto();

        public InscripcionReporteSolPenCmd(SolicitudPendienteDto dto)
        {
            this.solicitudPendienteDto = dto;
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "InscripcionReporteSolPenCmd";
        }

        protected override String GetArgumentString()
        {
            return this.solicitudPendienteDto.ToString();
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
            Boolean result = true;

            if (CalculaSala())
            {
               ObtenerSala();
            }

            return result;
        }

        private Boolean CalculaSala()
        {
            Boolean result = false;

            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            salaNinoExtendedDto.sCveDelegacion = solicitudPendienteDto.sCveDelegacion;
            // The unit number comes from the pending request's sNumeroUnidad field, which is named
            // differently from the target's sCveNumeroUnidad.
            salaNinoExtendedDto.sCveNumeroUnidad = solicitudPendienteDto.sNumeroUnidad;
    	salaNinoExtendedDto.dFechaNacimiento = solicitudPendienteDto.dFechaNacimiento;

            resultSalaNinoDto = salaNinoDao.GET_CALCULA_SALA_NINO(salaNinoExtendedDto);

            if (resultSalaNinoDto != null)
            {
                result = true;
            }
            else
            {
                result = false;
            }

            return result;
        }

        private Boolean ObtenerSala()
        {
            Boolean result = false;

            NumeroSalaDao numeroSalaDao = new NumeroSalaDao(sqlConnection, sqlTransaction);
            numeroSalaDto.sCveNumeroSala = resultSalaNinoDto.sCveNumeroSala;

            resultNumeroSalaDto = numeroSalaDao.GET_NOMBRE_SALA_BY_CLAVE(numeroSalaDto);

            if (resultNumeroSalaDto != null)
            {
                result = true;
            }
            else
            {
                result = false;
            }

            return result;
        }

        /// <summary>
        /// Returns null when no room was computed or no name was found for its code, since the
        /// field has no initializer.
        /// </summary>
        public NumeroSalaDto GetResultSala()
        {
            return this.resultNumeroSalaDto;
        }
    }
}
