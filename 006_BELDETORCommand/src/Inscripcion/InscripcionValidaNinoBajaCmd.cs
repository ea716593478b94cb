/*
 * Checks whether the first application in the caller's list records a drop-out dated today. If it
 * does, the enrolment process is blocked with an explanatory message saying enrolment can proceed
 * on the next working day. Only the first element is examined, so the order of the caller's list
 * decides which application is tested. The outcome travels in a ResultadoValidacionSolicitudesDto
 * read through GetResult, while PerformOperation itself always returns true.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionValidaNinoBajaCmd : AbstractCmd
    {
        private List<SolicitudExtendedDto> listaSolicitudDto = new List<SolicitudExtendedDto>();
        private ResultadoValidacionSolicitudesDto resultadoValidacionSolicitudesDto = new ResultadoValidacionSolicitudesDto();
        public InscripcionValidaNinoBajaCmd(List<SolicitudExtendedDto> listaSolicitudDto)
        {
            this.listaSolicitudDto = listaSolicitudDto;
        }

        protected override string GetName()
        {
            return "InscripcionValidaNinoBajaCmd";
        }
        protected override string GetArgumentString()
        {
            return null;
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
            bool result = true;
            IList<SolicitudExtendedDto> list = new List<SolicitudExtendedDto>();
            SolicitudExtendedDto solicitud = new SolicitudExtendedDto();
            
            //obtiene la primera solicitud del niño
            solicitud = listaSolicitudDto.FirstOrDefault();
            // Reset on each run, so the default outcome is an empty message with continuaProceso
            // true. An empty list, whose first element is null, keeps that outcome.
            resultadoValidacionSolicitudesDto.Mensaje = "";
            resultadoValidacionSolicitudesDto.continuaProceso = true;

            if (solicitud != null)
            {
                // The dates are compared as short date strings in the current culture, so only the
                // calendar day matters. A drop-out at 08:00 today matches a check at 17:00 today,
                // while one at 23:59 yesterday does not.
                if(solicitud.dFechaBaja.ToShortDateString()==DateTime.Now.ToShortDateString())
                {
                    // The unit's scheme, number and name are trimmed before being joined. For
                    // example, a scheme of "X ", a number of "12 " and a name of "Centro " yield
                    // "X-12 Centro" in the message.
                    resultadoValidacionSolicitudesDto.Mensaje = "El menor fue dado de baja el día de hoy de la guardería " + solicitud.sCveEsquema.Trim() + "-" + solicitud.sNumeroUnidad.Trim() + " " + solicitud.sNombreUnidad.Trim() + ", su inscripción procederá el próximo día hábil. Para inscribirlo se debe de considerar la fecha de inicio del periodo de adaptación.";
                    resultadoValidacionSolicitudesDto.continuaProceso = false;
                }
            }
                                

            return result;
        }
        public ResultadoValidacionSolicitudesDto GetResult()
        {
            return resultadoValidacionSolicitudesDto;
        }
    }
}
