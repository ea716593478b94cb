/*
 * Decides whether a child can be enrolled by looking for another of the child's requests with
 * status ParaExpedir that belongs to a unit other than the one held in the Constants global keys.
 * When such a request exists, it stops the process with a message naming that unit. In either case
 * it writes the outcome to the procedure log. PerformOperation always returns true, and callers
 * read continuaProceso and Mensaje from GetResult after execution.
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

    public class InscripcionValidaNinoInscritoCmd : AbstractCmd
    {
        List<SolicitudExtendedDto> listaSolicitudDto = new List<SolicitudExtendedDto>();
        /// <summary>
        /// Room key passed to SalaDao to look up the room's authorized availability.
        /// </summary>
        string cveNumeroSala;
        public InscripcionValidaNinoInscritoCmd(List<SolicitudExtendedDto> listaSolicitudDto, String cveNumeroSala)
        {
            this.listaSolicitudDto = listaSolicitudDto;
            this.cveNumeroSala = cveNumeroSala;
        }

        /// <summary>
        /// Created once per instance and reset at the start of each PerformOperation run.
        /// </summary>
        ResultadoValidacionSolicitudesDto resultadoValidacionSolicitudesDto = new ResultadoValidacionSolicitudesDto();



        #region Overrides of AbstractCmd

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
            bool blnResult = true;


            //Contar si existe una solicitud del mismo niño en estatus 2,1 o 3
            Int32 countSolicitudes = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.Autorizada)).Count();
            Int32 countSolicitudesDisponibles = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.Disponible)).Count();
            Int32 countSolicitudesParaExpedir = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.ParaExpedir)).Count();
            // A unit is identified by joining delegation, locality, scheme and unit number with no
            // separator, then comparing that string with the same join of the Constants global
            // keys. For example, "01"+"02"+"E"+"15" gives "0102E15". Any ParaExpedir request whose
            // joined key differs counts as enrolled in another unit.
            Int32 countSolicitudesParaExpedirDif = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.ParaExpedir)
                                                                           && x.sCveDelegacion + x.sCveLocalidad + x.sCveEsquema + x.sNumeroUnidad != Constants.gsCveDelegacion + Constants.gsCveLocalidad + Constants.gsCveEsquema + Constants.gsCveNumeroUnidad).Count();

            IList<SolicitudExtendedDto> _listaSolicitudStatus2Dto = new List<SolicitudExtendedDto>();

            SolicitudExtendedDto _solicitudExtendedDto = new SolicitudExtendedDto();


            _listaSolicitudStatus2Dto = listaSolicitudDto
                .Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.Autorizada))
                .ToList();

            // Sorting by dFechaTramite descending puts the most recent authorized request first.
            _solicitudExtendedDto = _listaSolicitudStatus2Dto.OrderByDescending(x => x.dFechaTramite)
                    .FirstOrDefault();

            IList<SolicitudExtendedDto> _listaSolicitudStatus3Dto = new List<SolicitudExtendedDto>();

            SolicitudExtendedDto _solicitudExtendedStatus3Dto = new SolicitudExtendedDto();


            _listaSolicitudStatus3Dto = listaSolicitudDto
                .Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.ParaExpedir))
                .ToList();

            // The message below names the unit of this first ParaExpedir request, taken in list
            // order.
            _solicitudExtendedStatus3Dto =_listaSolicitudStatus3Dto.FirstOrDefault();

            // The DAO uses the connection and transaction inherited from AbstractCmd;
            // IsTransactional returns false for this command.
            SalaDao salaDao = new SalaDao(sqlConnection, sqlTransaction);

            Int32 _disponibilidadAutorizada = salaDao.GET_DISPONIBILIDAD_AUTORIZADA_SALA(cveNumeroSala).iDispAutorizada;

            resultadoValidacionSolicitudesDto.Mensaje = "";
            resultadoValidacionSolicitudesDto.continuaProceso = true;
            // A ParaExpedir request at the current unit alone does not block enrollment; a
            // ParaExpedir request at some other unit does.
            if (countSolicitudesParaExpedir > 0 && countSolicitudesParaExpedirDif > 0)
            {
                // The Trim calls require sCveEsquema, sNumeroUnidad and sNombreUnidad on that
                // request to be non-null.
                resultadoValidacionSolicitudesDto.Mensaje = "El menor está inscrito en la guardería  " + _solicitudExtendedStatus3Dto.sCveEsquema.Trim()
                              + "-" + _solicitudExtendedStatus3Dto.sNumeroUnidad.Trim() + " " + _solicitudExtendedStatus3Dto.sNombreUnidad.Trim()
                              + ", favor de avisar al trabajador asegurado que debe de darlo de baja de lo contrario no procederá su inscripción.";

                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }

            // When the message is empty, a fixed text saying there are no requests in another unit
            // is logged in its place.
            CommonLoggerTramite.EscribeLog("Validación de otras soliciutdes: " + (resultadoValidacionSolicitudesDto.Mensaje == "" ? "No tiene solicitudes en otra unidad" : resultadoValidacionSolicitudesDto.Mensaje));

            return blnResult;
        }

        /// <summary>
        /// Meaningful only after PerformOperation has run; before that it holds a freshly
        /// constructed DTO.
        /// </summary>
        public ResultadoValidacionSolicitudesDto GetResult()
        {
            return resultadoValidacionSolicitudesDto;
        }


        #endregion
    }
}
