/*
 * Builds data for a pending-solicitud report in two chained lookups, outside a transaction. First
 * it calculates the child's sala from the delegacion, unit number and birth date, then it looks up
 * that sala's name by its clave. GetResultSala returns the second lookup's result. That result
 * stays null when either lookup returns null, because ObtenerSala runs only after a non-null first
 * result. PerformOperation returns true in every case, so a null from GetResultSala is how a
 * missing sala shows up.
 */
using BELDETOR.Dao;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionReporteSolPenCmd : AbstractCmd
    {
        private SolicitudPendienteDto solicitudPendienteDto;
        private SalaNinoExtendedDto salaNinoExtendedDto = new SalaNinoExtendedDto();
        private NumeroSalaDto numeroSalaDto = new NumeroSalaDto();

        /// <summary>
        /// Both result fields start as null, unlike the request DTOs above, and only the DAO calls
        /// fill them.
        /// </summary>
        private SalaNinoExtendedDto resultSalaNinoDto;
        private NumeroSalaDto resultNumeroSalaDto;

        public InscripcionReporteSolPenCmd(SolicitudPendienteDto dto)
        {
            solicitudPendienteDto = dto;
            bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionReporteSolPenCmd";
        }

        protected override string GetArgumentString()
        {
            return solicitudPendienteDto.ToString();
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
            // exit is never changed, so the helpers' results do not affect the return value.
            bool exit = true;

            if (CalculaSala())
            {
                ObtenerSala();
            }

            return exit;
        }

        private bool CalculaSala()
        {
            bool exit = false;

            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            salaNinoExtendedDto.sCveDelegacion = solicitudPendienteDto.sCveDelegacion;
            // The pending solicitud's sNumeroUnidad goes into the sala request's sCveNumeroUnidad.
            salaNinoExtendedDto.sCveNumeroUnidad = solicitudPendienteDto.sNumeroUnidad;
            salaNinoExtendedDto.dFechaNacimiento = solicitudPendienteDto.dFechaNacimiento;

            resultSalaNinoDto = salaNinoDao.GET_CALCULA_SALA_NINO(salaNinoExtendedDto);

            if (resultSalaNinoDto != null)
            {
                exit = true;
            }
            else
            {
                exit = false;
            }

            return exit;
        }

        private bool ObtenerSala()
        {
            bool exit = false;

            NumeroSalaDao numSalaDao = new NumeroSalaDao(sqlConnection, sqlTransaction);
            // Relies on CalculaSala having set resultSalaNinoDto to a non-null value, and
            // PerformOperation calls this method only in that case.
            numeroSalaDto.sCveNumeroSala = resultSalaNinoDto.sCveNumeroSala;

            resultNumeroSalaDto = numSalaDao.GET_NOMBRE_SALA_BY_CLAVE(numeroSalaDto);

            if (resultNumeroSalaDto != null)
            {
                exit = true;
            }
            else
            {
                exit = false;
            }

            return exit;
        }

        public NumeroSalaDto GetResultSala()
        {
            return resultNumeroSalaDto;
        }
    }
}
