/*
 * Checks whether a child's enrollment date falls on or before the date the child was withdrawn
 * from a nursery. The withdrawal date comes from the first request in the list passed in. The
 * caller builds the command with the requests and the enrollment date and runs it through
 * AbstractCmd. It then reads GetResult, whose continuaProceso flag and Mensaje carry the outcome.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Dao.Combos;
using BELDETOR.Dto.Combos;
using BELDETOR.Dto.Comun;
using BELDETOR.Framework.Exception;
using BELDETOR.Framework.Utils;
using BELDETOR.Framework.Common.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using BELDETOR.Command.Tramite;
using BELDETOR.Dao.Catalogo;

namespace BELDETOR.Command.Inscripcion{

    public class InscripcionValidaNinoBajaCmd : AbstractCmd{
        /// <summary>
        /// Only the first element of this list is examined, and an empty list skips the check
        /// entirely.
        /// </summary>
        List<SolicitudExtendedDto> listaSolicitudDto = new List<SolicitudExtendedDto>();
        private DateTime _fechaInscripcion = new DateTime();

        public InscripcionValidaNinoBajaCmd(List<SolicitudExtendedDto> listaSolicitudDto, DateTime fechaInscripcion)
        {
            this.listaSolicitudDto = listaSolicitudDto;
            _fechaInscripcion = fechaInscripcion;
        }

        /// <summary>
        /// Created once per command instance and overwritten on each PerformOperation run;
        /// GetResult returns this same object.
        /// </summary>
        ResultadoValidacionSolicitudesDto resultadoValidacionSolicitudesDto = new ResultadoValidacionSolicitudesDto();
        #region Overrides of AbstractCmd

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

        /// <summary>
        /// Returns true on every path, so the return value says nothing about the validation;
        /// callers must check continuaProceso on the result.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool blnResult = true;


            IList<SolicitudExtendedDto> _listaSolicitudStatus2Dto = new List<SolicitudExtendedDto>();

            SolicitudExtendedDto _solicitudExtendedDto = new SolicitudExtendedDto();
            _solicitudExtendedDto = listaSolicitudDto.FirstOrDefault();

            // Starts as a pass with an empty message, so an empty list or a later enrollment date
            // leaves continuaProceso true.
            resultadoValidacionSolicitudesDto.Mensaje = "";
            resultadoValidacionSolicitudesDto.continuaProceso = true;

            // Both dates are turned into short date strings and parsed back, which drops the time
            // of day using the current culture's format. For example, an enrollment at 10:00 on
            // the withdrawal day compares as equal to the withdrawal and is rejected, while any
            // time on the following day passes.
            if (_solicitudExtendedDto != null)
            {
                //Si la fecha de inscripcion es igual o menor a la fecha de baja, no se puede inscribir el niño a la unidad del BELDETOR
                if (Convert.ToDateTime(_fechaInscripcion.ToShortDateString()) <= Convert.ToDateTime(_solicitudExtendedDto.dFechaBaja.ToShortDateString()))
                {
                    // The Trim calls need sCveEsquema, sNumeroUnidad and sNombreUnidad to be
                    // non-null, or this line throws NullReferenceException.
                    resultadoValidacionSolicitudesDto.Mensaje = "El menor se ha dado de baja de la guardería " + _solicitudExtendedDto.sCveEsquema.Trim()
                              + "-" + _solicitudExtendedDto.sNumeroUnidad.Trim() + " " + _solicitudExtendedDto.sNombreUnidad.Trim()
                              + " el día " + _solicitudExtendedDto.dFechaBaja.ToShortDateString() + ". "
                              + "La fecha de ingreso al BELDETOR se asingo para el mismo dia de la baja o antes, no se puede realizar "
                              + "la inscripción hasta el próximo día hábil de la fecha de baja. Para inscribirlo se debe de considerar "
                              + "la fecha de inicio del periodo de adaptación.";

                    resultadoValidacionSolicitudesDto.continuaProceso = false;
                }

            }

            return blnResult;
        }

        /// <summary>
        /// Meaningful only after PerformOperation has run; before that it returns a freshly
        /// constructed DTO.
        /// </summary>
        public ResultadoValidacionSolicitudesDto GetResult()
        {
            return resultadoValidacionSolicitudesDto;
        }
        #endregion
    }
}
