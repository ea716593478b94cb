/*
 * Checks a child's existing internet requests and decides whether a new request may go ahead,
 * producing a message and a continue flag. The constructor takes the request list and a room key.
 * PerformOperation counts the requests by status and reads the room's authorized availability
 * through SalaDao. It then runs a chain of independent conditions, each of which overwrites the
 * outcome. GetResult returns the ResultadoValidacionSolicitudesDto instance, which holds that
 * outcome only after PerformOperation has run.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using BELDETOR.Framework.Command;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;
using BELDETOR.Framework.Logger;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
	/// <summary>
	/// A refusal is reported through continuaProceso on the result DTO, not through the return
	/// value of PerformOperation, so callers must read GetResult.
	/// </summary>
	public class InscripcionValidarSolicitudesNinoCmd : AbstractCmd
	{
        /// <summary>
        /// Room key passed to GET_DISPONIBILIDAD_AUTORIZADA_SALA; the availability it yields splits
        /// several branches into pairs.
        /// </summary>
        private String cveNumeroSala;

        /// <summary>
        /// The constructor argument replaces this empty list; a null argument would make the LINQ
        /// Where calls throw ArgumentNullException.
        /// </summary>
        private List<SolicitudExtendedDto> listaSolicitudDto = new List<SolicitudExtendedDto>();

        /// <summary>
        /// The command has one result instance; PerformOperation resets Mensaje and continuaProceso
        /// on it before evaluating the branches.
        /// </summary>
        private ResultadoValidacionSolicitudesDto resultadoValidacionSolicitudesDto = new ResultadoValidacionSolicitudesDto();
        
        public InscripcionValidarSolicitudesNinoCmd(List<SolicitudExtendedDto>  listaSolicitudDto, string cveNumeroSala)
		{
            this.listaSolicitudDto = listaSolicitudDto;
            this.cveNumeroSala = cveNumeroSala;
            bIsEncrypted = true;
        }

		protected override String GetName()
		{
			return "InscripcionValidarSolicitudesNinoCmd";
		}

        protected override String GetArgumentString()
        {
            return null;
        }

		protected override Boolean IsTransactional()
		{
			return false;
		}

		/// <summary>
		/// Any input is accepted. An empty list gives all counts zero, so no branch matches and the
		/// outcome is an empty message with continuaProceso true.
		/// </summary>
		protected override Boolean IsValidInput()
		{			
			return true;
        }

        #region métodos privados


        /// <summary>
        /// Always returns true; the verdict lives in the result DTO. PendienteDeValidacion requests
        /// count as pending, EnProceso as in progress and Historica as enrolled.
        /// </summary>
        protected override bool PerformOperation()
        {
            Boolean exito = true;
            int nRegsPendientes=0;
            int nRegsEnTramite=0;
            int nRegsInscrito=0;
            int nRegsAprobadoEnUnidadPropia=0;
            nRegsPendientes = listaSolicitudDto.Where(x=>x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.PendienteDeValidacion)).Count();
            nRegsEnTramite = listaSolicitudDto.Where(x=>x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.EnProceso)).Count();
            nRegsInscrito = listaSolicitudDto.Where(x=>x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.Historica)).Count();
            // The second Where drops only records matching the current unit on every field, so a
            // record survives if any of delegation, locality, scheme or unit number differs from
            // the current unit's constants.
            nRegsAprobadoEnUnidadPropia = listaSolicitudDto.Where(x=>x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.Historica)).Where(x=>x.sCveDelegacion!=Constants.gsCveDelegacion || x.sCveLocalidad!=Constants.gsCveLocalidad || x.sCveEsquema!=Constants.gsCveEsquema || x.sNumeroUnidad!=Constants.gsCveNumeroUnidad).Count();
            IList<SolicitudExtendedDto> listHistoricas = new List<SolicitudExtendedDto>();
            SolicitudExtendedDto oUltimaSolicitudAprobada = new SolicitudExtendedDto();

            // This list holds the EnProceso requests, and the newest by dFechaTramite is the one
            // named in every in-progress message. It is null only when nRegsEnTramite is zero, and
            // every branch that reads it requires nRegsEnTramite == 1.
            listHistoricas = listaSolicitudDto.Where(x=>x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.EnProceso)).ToList();
            oUltimaSolicitudAprobada = listHistoricas.OrderByDescending(x=>x.dFechaTramite).FirstOrDefault();

            IList<SolicitudExtendedDto> listPendientes = new List<SolicitudExtendedDto>();
            SolicitudExtendedDto oSolicitudPendiente1= new SolicitudExtendedDto();
            // This list holds the Historica requests. Its first element, in list order, names the
            // unit in the enrolled messages, and every branch that reads it requires nRegsInscrito
            // > 0.
            listPendientes = listaSolicitudDto.Where(x=>x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.Historica)).ToList();
            oSolicitudPendiente1 = listPendientes.FirstOrDefault();

            SalaDao oSalaDao = new SalaDao(sqlConnection, sqlTransaction);
            // Uses the connection and transaction inherited from the base class. Availability <= 0
            // versus > 0 chooses between the paired branches below.
            int nDispAutorizadas = oSalaDao.GET_DISPONIBILIDAD_AUTORIZADA_SALA(cveNumeroSala).iDispAutorizada;

            // The outcome starts as an empty message with continuation allowed. The if blocks
            // below are not chained with else, so each matching block overwrites both message and
            // flag and the last match wins.
            resultadoValidacionSolicitudesDto.Mensaje="";
            resultadoValidacionSolicitudesDto.continuaProceso = true;
            if (nRegsEnTramite==1)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con una Solicitud en Trámite en la guardería " + oUltimaSolicitudAprobada.sCveEsquema.Trim() + "-" +
                oUltimaSolicitudAprobada.sNumeroUnidad.Trim() + " " + oUltimaSolicitudAprobada.sNombreUnidad.Trim() +
                    " con número de folio " + oUltimaSolicitudAprobada.sFolioInternet.Trim() +
                    " por lo que no es posible registrar otra. Para generar un nuevo registro es necesario cancelarla o inscribir al menor.";
                resultadoValidacionSolicitudesDto.continuaProceso = false;

            }
            // Overlaps the previous block; when both match, the message and flag come out the
            // same.
            if (nRegsEnTramite==1 && nRegsPendientes == 1)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con una Solicitud en Trámite en la guardería " + oUltimaSolicitudAprobada.sCveEsquema.Trim() + "-" +
                oUltimaSolicitudAprobada.sNumeroUnidad.Trim() + " " + oUltimaSolicitudAprobada.sNombreUnidad.Trim() +
                    " con número de folio " + oUltimaSolicitudAprobada.sFolioInternet.Trim() +
                    " por lo que no es posible registrar otra. Para generar un nuevo registro es necesario cancelarla o inscribir al menor.";
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }
            // Example: two pending, one in progress, none enrolled and availability 0 match here.
            // The final block also matches, though, and replaces this message with the
            // pending-only list; continuaProceso stays false.
            if (nRegsPendientes >= 2 && nRegsEnTramite==1 && nDispAutorizadas<=0)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con una Solicitud en Trámite en la guardería " + oUltimaSolicitudAprobada.sCveEsquema.Trim() + "-" +
                oUltimaSolicitudAprobada.sNumeroUnidad.Trim() + " " + oUltimaSolicitudAprobada.sNombreUnidad.Trim() +
                    " con número de folio " + oUltimaSolicitudAprobada.sFolioInternet.Trim() +
                    " por lo que no es posible registrar otra. Para generar un nuevo registro es necesario cancelarla o inscribir al menor." +
                    Environment.NewLine + "Adicionalmente, debe cancelar alguna de estas dos Solicitudes Pendientes: " + Environment.NewLine;

                // Appends every PendienteDeValidacion request in list order, each as scheme-unit
                // name(folio) on its own line.
                foreach (SolicitudExtendedDto x in listaSolicitudDto)
                {
                    if (x.iCveEstatus == (Int16)Constants.EEstatusSolicitudInternet.PendienteDeValidacion)
                    {
                        resultadoValidacionSolicitudesDto.Mensaje +=
                        x.sCveEsquema.Trim() + "-" + x.sNumeroUnidad.Trim() + " " + x.sNombreUnidad.Trim() + "(" +
                        x.sFolioInternet.Trim() + ")" + Environment.NewLine;
                    }
                }
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }
            // With availability left, the same counts still stop the request, but the pending
            // requests are not listed.
            if (nRegsPendientes >= 2 && nRegsEnTramite==1 && nDispAutorizadas>0)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con una Solicitud en Trámite en la guardería " + oUltimaSolicitudAprobada.sCveEsquema.Trim() + "-" +
                oUltimaSolicitudAprobada.sNumeroUnidad.Trim() + " " + oUltimaSolicitudAprobada.sNombreUnidad.Trim() +
                    " con número de folio " + oUltimaSolicitudAprobada.sFolioInternet.Trim() +
                    " por lo que no es posible registrar otra. Para generar un nuevo registro es necesario cancelarla o inscribir al menor.";
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }
            // Enrolled at a unit other than the current one, with availability, lets the request
            // continue. The message quotes the date that sumaDiasLaborales returns for 7 and the
            // current time. Example: a single Historica record at another unit and availability 3
            // match only this block, so the flag is true.
            if (nRegsInscrito > 0 && nRegsAprobadoEnUnidadPropia > 0 && nDispAutorizadas>0)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "El menor está inscrito en la guardería " + oSolicitudPendiente1.sCveEsquema.Trim() + "-" +
                    oSolicitudPendiente1.sNumeroUnidad.Trim() + " " + oSolicitudPendiente1.sNombreUnidad.Trim() +
                    ", para inscribirlo en la guardería seleccionada usted debe darlo de baja de la guardería donde se encuentra inscrito" +
                    " y presentarse al día siguiente con los requisitos de inscripción, considerando que su solicitud estará vigente hasta el " +
                    CommonUtils.sumaDiasLaborales(7, DateTime.Now).ToShortDateString();
                resultadoValidacionSolicitudesDto.continuaProceso = true;
            }
            // Without availability the request still continues, and the message says it will be
            // registered as pending.
            if (nRegsInscrito > 0 && nRegsAprobadoEnUnidadPropia > 0 && nDispAutorizadas <= 0)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "El menor está inscrito en la guardería " + oSolicitudPendiente1.sCveEsquema.Trim() + "-" +
                    oSolicitudPendiente1.sNumeroUnidad.Trim() + " " + oSolicitudPendiente1.sNombreUnidad.Trim() +
                    " y su solicitud será registrada como Pendiente.";
                resultadoValidacionSolicitudesDto.continuaProceso = true;
            }
            // When two or more requests are pending and availability remains, this replaces the
            // earlier enrolled messages; continuation stays allowed.
            if (nRegsInscrito>0 && nRegsPendientes>=2 && nDispAutorizadas>0)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "El menor está inscrito en la guardería " + oSolicitudPendiente1.sCveEsquema.Trim() + "-" +
                    oSolicitudPendiente1.sNumeroUnidad.Trim() + " " + oSolicitudPendiente1.sNombreUnidad.Trim() + " para inscribirlo en la guardería seleccionada usted debe darlo de baja de la guardería donde se encuentra inscrito"+
                    " y presentarse al día siguiente con los requisitos de inscripción, considerando que su solicitud estará vigente hasta el " +
                    CommonUtils.sumaDiasLaborales(7, DateTime.Now).ToShortDateString();
                resultadoValidacionSolicitudesDto.continuaProceso = true;
            }
            // With no availability, two or more pending requests stop the new one even when the
            // child is enrolled; every pending request is listed.
            if (nRegsInscrito>0 && nRegsPendientes>=2 && nDispAutorizadas<=0)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con dos Solicitudes Pendientes en las guarderías: " + Environment.NewLine;
                foreach (SolicitudExtendedDto x in listaSolicitudDto)
                {
                    
                    if (x.iCveEstatus == (Int16)Constants.EEstatusSolicitudInternet.PendienteDeValidacion)
                    {
                        resultadoValidacionSolicitudesDto.Mensaje +=
                        x.sCveEsquema.Trim() + "-" + x.sNumeroUnidad.Trim() + " " + x.sNombreUnidad.Trim() + "(" +
                        x.sFolioInternet.Trim() + ")" + Environment.NewLine;
                    }
                }
                resultadoValidacionSolicitudesDto.Mensaje += "Para registrar una nueva Solicitud es necesario cancelar alguna.";
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }
            // An in-progress request overrides every earlier enrolled outcome and sets
            // continuaProceso back to false.
            if (nRegsInscrito > 0 && nRegsEnTramite == 1)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con una Solicitud en Trámite en la guardería " + oUltimaSolicitudAprobada.sCveEsquema.Trim() + "-" +
                oUltimaSolicitudAprobada.sNumeroUnidad.Trim() + " " + oUltimaSolicitudAprobada.sNombreUnidad.Trim() +
                    " con número de folio " + oUltimaSolicitudAprobada.sFolioInternet.Trim() +
                    " por lo que no es posible registrar otra. Para generar un nuevo registro es necesario cancelarla o inscribir al menor.";
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }
            // A narrower case of the previous condition that yields the same message and flag.
            if (nRegsInscrito > 0 && nRegsPendientes==1 && nRegsEnTramite == 1 && nRegsAprobadoEnUnidadPropia > 0 )
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con una Solicitud en Trámite en la guardería " + oUltimaSolicitudAprobada.sCveEsquema.Trim() + "-" +
                oUltimaSolicitudAprobada.sNumeroUnidad.Trim() + " " + oUltimaSolicitudAprobada.sNombreUnidad.Trim() +
                    " con número de folio " + oUltimaSolicitudAprobada.sFolioInternet.Trim() +
                    " por lo que no es posible registrar otra. Para generar un nuevo registro es necesario cancelarla o inscribir al menor.";
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }
            // Applies only when there are no Historica records. It also overwrites the message of
            // the earlier pending-and-in-progress block, since both can match.
            if (nRegsInscrito == 0 && nRegsPendientes >= 2 && nDispAutorizadas<=0)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con dos Solicitudes Pendientes en las guarderías: " + Environment.NewLine;
                foreach (SolicitudExtendedDto x in listaSolicitudDto)
                {

                    if (x.iCveEstatus == (Int16)Constants.EEstatusSolicitudInternet.PendienteDeValidacion)
                    {
                        resultadoValidacionSolicitudesDto.Mensaje +=
                        x.sCveEsquema.Trim() + "-" + x.sNumeroUnidad.Trim() + " " + x.sNombreUnidad.Trim() + "(" +
                        x.sFolioInternet.Trim() + ")" + Environment.NewLine;
                    }
                }
                resultadoValidacionSolicitudesDto.Mensaje += "Para registrar una nueva Solicitud es necesario cancelar alguna.";
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }

            // An empty message is logged as a fixed text rather than left blank.
            CommonLoggerTramite.EscribeLog("Valida si el niño tiene otras soliciutdes: "+(resultadoValidacionSolicitudesDto.Mensaje==""?"No tiene solicitudes en otra unidad":resultadoValidacionSolicitudesDto.Mensaje));
            return exito;

        }

        /// <summary>
        /// Read this after PerformOperation; before that the DTO holds only the defaults set when
        /// the field was initialized.
        /// </summary>
        public ResultadoValidacionSolicitudesDto GetResult()
        {
            return resultadoValidacionSolicitudesDto;
        }

        #endregion

    }
}
