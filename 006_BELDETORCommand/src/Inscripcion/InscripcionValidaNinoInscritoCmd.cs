/*
 * Decides whether a child may go on to enrolment by examining all of the child's applications
 * supplied by the caller. It counts the applications by status and blocks the process when at
 * least one enrolled application belongs to a centre other than the one configured in Constants.
 * It also reads the authorised availability of the room given to the constructor through SalaDao.
 * The outcome comes back through GetResult, while PerformOperation always returns true.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Dto;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Framework.Util;
using System.Data;
using BELDETOR.Dao;

namespace BELDETOR.Command.Inscripcion
{
    public class InscripcionValidaNinoInscritoCmd : AbstractCmd
    {
        private List<SolicitudExtendedDto> listaSolicitudDto = new List<SolicitudExtendedDto>();
        private ResultadoValidacionSolicitudesDto resultadoValidacionSolicitudesDto = new ResultadoValidacionSolicitudesDto();
        /// <summary>
        /// Room key passed to SalaDao.GET_DISPONIBILIDAD_AUTORIZADA_SALA during PerformOperation.
        /// </summary>
        private string cveNumeroSala;
        public InscripcionValidaNinoInscritoCmd(List<SolicitudExtendedDto> listaSolicitudDto,string cveNumeroSala)
        {
            this.listaSolicitudDto = listaSolicitudDto;
            this.cveNumeroSala = cveNumeroSala;
        }

        protected override string GetName()
        {
            return "InscripcionValidarSolicitudesNinoCmd";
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

            // Each EEstatusSolicitudInternet value is converted to a 16-bit integer before
            // comparison, so iCveEstatus must hold the enum's numeric value. For example, three
            // validated, one pending and two enrolled applications give counts of 3, 1 and 2.
            int countNinoValidado = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.VALIDADO)).Count();

            int countNinoInAzcatpotzalco = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.PENDIENTE_AZCAPOTZALCO)).Count();

            int countNinoInscrito = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.INSCRITO)).Count();

            // An application counts as another centre when any of the four keys differs from this
            // centre's constants: delegation, locality, scheme and unit number. An application
            // that shares only some keys, such as the same delegation, is still counted.
            int countNinoInInscritoOtroCentro = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.INSCRITO) && (x.sCveDelegacion != Constants.gsCveDelegacion || x.sCveLocalidad != Constants.gsCveLocalidad || x.sCveEsquema != Constants.gsCveEsquema || x.sNumeroUnidad != Constants.gsCveNumeroUnidad)).Count();
            
            //obtiene las solicitudes validadas del niño
            IList<SolicitudExtendedDto> list = new List<SolicitudExtendedDto>();
            SolicitudExtendedDto solicitud = new SolicitudExtendedDto();
            IList<SolicitudExtendedDto> listSolIns = new List<SolicitudExtendedDto>();
            SolicitudExtendedDto solicitudIns = new SolicitudExtendedDto();
            
            list = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.VALIDADO)).ToList();
            //obtiene el ultima solicitud del niño
            solicitud = list.OrderByDescending(x => x.dFechaTramite).FirstOrDefault();

            listSolIns = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.INSCRITO)).ToList();
            // Takes the first enrolled application in the caller's list order. Its unit fields
            // supply the text of the blocking message.
            solicitudIns = listSolIns.FirstOrDefault();

           SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);
            // The property is read directly from the DAO's return value, so the DAO must return an
            // object for cveNumeroSala.
            int iDispAutorizada = salaDao.GET_DISPONIBILIDAD_AUTORIZADA_SALA(cveNumeroSala).iDispAutorizada;

            // These defaults, an empty message and continuaProceso true, remain whenever no
            // enrolled application lies at another centre, including when the list is empty.
            resultadoValidacionSolicitudesDto.Mensaje = "";
            resultadoValidacionSolicitudesDto.continuaProceso = true;
            // Every application counted as another centre is also counted in countNinoInscrito,
            // so both counts are positive together. That also guarantees solicitudIns is not null
            // inside this block.
            if (countNinoInscrito > 0 && countNinoInInscritoOtroCentro > 0)
            {
                // The scheme, unit number and unit name are trimmed. For example, "X ", "12 " and
                // "Centro " produce "X-12 Centro" followed by the instruction to withdraw the
                // child.
                resultadoValidacionSolicitudesDto.Mensaje =  "El menor está inscrito en la guardería  " + solicitudIns.sCveEsquema.Trim() + "-" + solicitudIns.sNumeroUnidad.Trim() + " " + solicitudIns.sNombreUnidad.Trim() + ", favor de avisar al trabajador asegurado que debe de darlo de baja de lo contrario no procederá su inscripción.";
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }
            return result;
        }
        public ResultadoValidacionSolicitudesDto GetResult()
        {
            return resultadoValidacionSolicitudesDto;
        }
    }
}
