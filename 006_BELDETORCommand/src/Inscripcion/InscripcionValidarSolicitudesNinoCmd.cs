/*
 * Decides whether a new enrollment request for a child may go ahead, given the child's existing
 * requests and a room key. The constructor stores the request list and the room key.
 * PerformOperation, an override of AbstractCmd, counts the requests by status, reads the room's
 * authorized availability through SalaDao, then runs a chain of independent rules. Each matching
 * rule overwrites both the message and the continue flag, so the last matching rule decides the
 * outcome. Callers read that outcome through GetResult once the command has run.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Framework.Util;
using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dto.Inscripcion;

namespace BELDETOR.Command.Inscripcion
{
    /// <summary>
    /// Until PerformOperation runs, GetResult returns the freshly constructed result object with
    /// nothing written to it.
    /// </summary>
    public class InscripcionValidarSolicitudesNinoCmd : AbstractCmd
    {
        /// <summary>
        /// Room key passed unchanged to SalaDao.GET_DISPONIBILIDAD_AUTORIZADA_SALA.
        /// </summary>
        private string cveNumeroSala;
        /// <summary>
        /// The constructor replaces this initial empty list with the caller's list, which the
        /// command only reads and never modifies.
        /// </summary>
        private List<SolicitudExtendedDto> listaSolicitudDto = new List<SolicitudExtendedDto>();
        /// <summary>
        /// Created once per command instance; PerformOperation writes into it and GetResult hands
        /// out this same object.
        /// </summary>
        private ResultadoValidacionSolicitudesDto resultadoValidacionSolicitudesDto = new ResultadoValidacionSolicitudesDto();

        public InscripcionValidarSolicitudesNinoCmd(List<SolicitudExtendedDto> listaSolicitudDto, string cveNumeroSala)
        {
            this.listaSolicitudDto = listaSolicitudDto;
            this.cveNumeroSala = cveNumeroSala;

            // Sets the bIsEncrypted flag inherited from AbstractCmd to true for every instance.
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "InscripcionValidarSolicitudesNinoCmd";
        }

        protected override string GetArgumentString()
        {
            // The command supplies no argument string to the base class.
            return null;
        }

        protected override bool IsTransactional()
        {
            // Reports to the base class that the operation is not transactional.
            return false;
        }

        protected override bool IsValidInput()
        {
            // Accepts every input without checking it.
            return true;
        }

        protected override bool PerformOperation()
        {
            // This value never changes, so PerformOperation reports success whenever it finishes;
            // the validation verdict travels in the result object instead.
            bool resultBool = true;

            // Each count filters the whole list by a single status, so a request with any other
            // status adds to none of the three counts.
            int cantPendientesMismaGuarderia = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.Pendiente)).Count();
            int cantProrrogaMismaGuarderia = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.Activa)).Count();
            int cantPendienteOtraGuarderia = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.EnTramite)).Count();
            // Counts only EnTramite requests whose delegación, localidad, esquema or unit
            // differs from the Constants values. A request matching all four is left out, so
            // this count never exceeds cantPendienteOtraGuarderia.
            int cantSolAceptada = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.EnTramite))
                   .Where(x => !(x.sCveDelegacion == Constants.gsCveDelegacion && x.sCveLocalidad == Constants.gsCveLocalidad
                   && x.sCveEsquema == Constants.gsCveEsquema && x.sNumeroUnidad == Constants.gsCveNumeroUnidad)).Count();
            IList<SolicitudExtendedDto> listadoSolicitudesMismaGuarderia = new List<SolicitudExtendedDto>();
            SolicitudExtendedDto ultimaSolicitudPendienteDto = new SolicitudExtendedDto();
            // The most recent Pendiente request by dFechaTramite. It is null when there is none,
            // but it is read only by rules that require exactly one Pendiente request.
            listadoSolicitudesMismaGuarderia = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.Pendiente)).ToList<SolicitudExtendedDto>();
            ultimaSolicitudPendienteDto = listadoSolicitudesMismaGuarderia.OrderByDescending(x => x.dFechaTramite).FirstOrDefault();
            IList<SolicitudExtendedDto> listadoSolicitudesOtraGuarderia = new List<SolicitudExtendedDto>();
            SolicitudExtendedDto ultimaSolicitudPendienteOtraGuarderiaDto = new SolicitudExtendedDto();
            // The first EnTramite request in list order, not sorted. It is read only by rules that
            // require cantPendienteOtraGuarderia > 0.
            listadoSolicitudesOtraGuarderia = listaSolicitudDto.Where(x => x.iCveEstatus == Convert.ToInt16(Constants.EEstatusSolicitudInternet.EnTramite)).ToList<SolicitudExtendedDto>();
            ultimaSolicitudPendienteOtraGuarderiaDto = listadoSolicitudesOtraGuarderia.FirstOrDefault();

            // Uses the connection and transaction inherited from AbstractCmd.
            SalaDao objSalaDao = new SalaDao(sqlConnection, sqlTransaction);

            // A positive value selects the rules below that test > 0; zero or a negative value
            // selects the <= 0 rules.
            int iDispAutorizada = objSalaDao.GET_DISPONIBILIDAD_AUTORIZADA_SALA(cveNumeroSala).iDispAutorizada;

            #region Validación de la solicitud ya existente en Pendiente o enTramite

            // These are the defaults kept when no rule matches, e.g. a list holding no Pendiente,
            // Activa or EnTramite request: an empty message and continue.
            resultadoValidacionSolicitudesDto.Mensaje = "";
            resultadoValidacionSolicitudesDto.continuaProceso = true;
            // The rules run in sequence with no else, so order matters. Example: one Pendiente
            // plus one EnTramite request outside the configured unit, with availability 3. This
            // rule blocks, then the rule at 106 switches to continue, then the rule at 141 blocks
            // again, so the final result is false.
            if (cantPendientesMismaGuarderia == 1)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con una Solicitud en Trámite en la guardería " + ultimaSolicitudPendienteDto.sCveEsquema.Trim() + "-" + ultimaSolicitudPendienteDto.sNumeroUnidad.Trim() + " " + ultimaSolicitudPendienteDto.sNombreUnidad.Trim() + " con número de folio " + ultimaSolicitudPendienteDto.sFolioInternet.Trim() + " por lo que no es posible registrar otra. Para generar un nuevo registro es necesario cancelarla o inscribir al menor.";
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }
            // This condition implies the previous one and sets the same message and result.
            if (cantPendientesMismaGuarderia == 1 && cantProrrogaMismaGuarderia == 1)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con una Solicitud en Trámite en la guardería " + ultimaSolicitudPendienteDto.sCveEsquema.Trim() + "-" + ultimaSolicitudPendienteDto.sNumeroUnidad.Trim() + " " + ultimaSolicitudPendienteDto.sNombreUnidad.Trim() + " con número de folio " + ultimaSolicitudPendienteDto.sFolioInternet.Trim() + " por lo que no es posible registrar otra. Para generar un nuevo registro es necesario cancelarla o inscribir al menor.";
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }
            // Two Activa requests, one Pendiente request and no availability. The message gains
            // one line per Activa request in the form esquema-unidad nombre(folio).
            if (cantProrrogaMismaGuarderia == 2 && cantPendientesMismaGuarderia == 1 && iDispAutorizada <= 0)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con una Solicitud en Trámite en la guardería " + ultimaSolicitudPendienteDto.sCveEsquema.Trim() + "-" + ultimaSolicitudPendienteDto.sNumeroUnidad.Trim() + " " + ultimaSolicitudPendienteDto.sNombreUnidad.Trim() + " con número de folio " + ultimaSolicitudPendienteDto.sFolioInternet.Trim() + " por lo que no es posible registrar otra. Para generar un nuevo registro es necesario cancelarla o inscribir al menor." + Environment.NewLine + "Adicionalmente, debe cancelar alguna de estas dos Solicitudes Pendientes: " + Environment.NewLine;
                foreach (var item in listaSolicitudDto)
                {
                    if (item.iCveEstatus == (int)Constants.EEstatusSolicitudInternet.Activa)
                    {
                        resultadoValidacionSolicitudesDto.Mensaje += (item.sCveEsquema.Trim() + "-" + item.sNumeroUnidad.Trim() + " " + item.sNombreUnidad.Trim() + "(" + item.sFolioInternet.Trim() + ")" + Environment.NewLine);
                    }

                }
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }

            // Same counts as above but with availability, e.g. 2 Activa, 1 Pendiente, availability
            // 3. Only the base message is set, and the process is still blocked.
            if (cantProrrogaMismaGuarderia == 2 && cantPendientesMismaGuarderia == 1 && iDispAutorizada > 0)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con una Solicitud en Trámite en la guardería " + ultimaSolicitudPendienteDto.sCveEsquema.Trim() + "-" + ultimaSolicitudPendienteDto.sNumeroUnidad.Trim() + " " + ultimaSolicitudPendienteDto.sNombreUnidad.Trim() + " con número de folio " + ultimaSolicitudPendienteDto.sFolioInternet.Trim() + " por lo que no es posible registrar otra. Para generar un nuevo registro es necesario cancelarla o inscribir al menor.";
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }

            // An EnTramite request outside the configured unit, with availability, lets the
            // process continue. The stated validity date comes from
            // CommonUtils.sumaDiasLaborales(7, DateTime.Now) in the current culture's short date
            // format.
            if (cantPendienteOtraGuarderia > 0 && cantSolAceptada > 0 && iDispAutorizada > 0)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "El menor está inscrito en la guardería " + ultimaSolicitudPendienteOtraGuarderiaDto.sCveEsquema.Trim() + "-" + ultimaSolicitudPendienteOtraGuarderiaDto.sNumeroUnidad.Trim() + " " + ultimaSolicitudPendienteOtraGuarderiaDto.sNombreUnidad.Trim() + ", para inscribirlo en la guardería seleccionada usted debe darlo de baja de la guardería donde se encuentra inscrito y presentarse al día siguiente con los requisitos de inscripción, considerando que su solicitud estará vigente hasta el " + CommonUtils.sumaDiasLaborales(7, DateTime.Now).ToShortDateString();
                resultadoValidacionSolicitudesDto.continuaProceso = true;
            }


            // Without availability the process also continues, with a message saying the request
            // will be registered as Pendiente.
            if (cantPendienteOtraGuarderia > 0 && cantSolAceptada > 0 && iDispAutorizada <= 0)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "El menor está inscrito en la guardería " + ultimaSolicitudPendienteOtraGuarderiaDto.sCveEsquema.Trim() + "-" + ultimaSolicitudPendienteOtraGuarderiaDto.sNumeroUnidad.Trim() + " " + ultimaSolicitudPendienteOtraGuarderiaDto.sNombreUnidad.Trim() + " y su solicitud será registrada como Pendiente.";
                resultadoValidacionSolicitudesDto.continuaProceso = true;
            }

            // When two Activa requests exist, this rule overrides the rule at 106 even if
            // cantSolAceptada is 0.
            if (cantPendienteOtraGuarderia > 0 && cantProrrogaMismaGuarderia == 2 && iDispAutorizada > 0)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "El menor está inscrito en la guardería " + ultimaSolicitudPendienteOtraGuarderiaDto.sCveEsquema.Trim() + "-" + ultimaSolicitudPendienteOtraGuarderiaDto.sNumeroUnidad.Trim() + " " + ultimaSolicitudPendienteOtraGuarderiaDto.sNombreUnidad.Trim() + " para inscribirlo en la guardería seleccionada usted debe darlo de baja de la guardería donde se encuentra inscrito y presentarse al día siguiente con los requisitos de inscripción, considerando que su solicitud estará vigente hasta el " + CommonUtils.sumaDiasLaborales(7, DateTime.Now).ToShortDateString();
                resultadoValidacionSolicitudesDto.continuaProceso = true;
            }

            // !(iDispAutorizada > 0) is the same test as <= 0. Every Activa request is listed and
            // the process is blocked.
            if (cantPendienteOtraGuarderia > 0 && cantProrrogaMismaGuarderia == 2 && !(iDispAutorizada > 0))
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con dos Solicitudes Pendientes en las guarderías: " + Environment.NewLine;

                foreach (var item in listaSolicitudDto)
                {
                    if (item.iCveEstatus == (int)Constants.EEstatusSolicitudInternet.Activa)
                    {
                        resultadoValidacionSolicitudesDto.Mensaje += (item.sCveEsquema.Trim() + "-" + item.sNumeroUnidad.Trim() + " " + item.sNombreUnidad.Trim() + "(" + item.sFolioInternet.Trim() + ")" + Environment.NewLine);
                    }
                    
                }
                resultadoValidacionSolicitudesDto.Mensaje += "Para registrar una nueva Solicitud es necesario cancelar alguna.";
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }

            // Any EnTramite request combined with exactly one Pendiente request blocks the
            // process, overriding the outcomes of the rules at 106 to 125.
            if (cantPendienteOtraGuarderia > 0 && cantPendientesMismaGuarderia == 1)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con una Solicitud en Trámite en la guardería " + ultimaSolicitudPendienteDto.sCveEsquema.Trim() + "-" + ultimaSolicitudPendienteDto.sNumeroUnidad.Trim() + " " + ultimaSolicitudPendienteDto.sNombreUnidad.Trim() + " con número de folio " + ultimaSolicitudPendienteDto.sFolioInternet.Trim() + " por lo que no es posible registrar otra. Para generar un nuevo registro es necesario cancelarla o inscribir al menor.";
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }

            // This condition implies the one at 141 and sets the same message and result.
            if (cantPendienteOtraGuarderia > 0 && cantProrrogaMismaGuarderia == 1 && cantPendientesMismaGuarderia == 1 && cantSolAceptada > 0)
            {
                resultadoValidacionSolicitudesDto.Mensaje = "Usted cuenta con una Solicitud en Trámite en la guardería " + ultimaSolicitudPendienteDto.sCveEsquema.Trim() + "-" + ultimaSolicitudPendienteDto.sNumeroUnidad.Trim() + " " + ultimaSolicitudPendienteDto.sNombreUnidad.Trim() + " con número de folio " + ultimaSolicitudPendienteDto.sFolioInternet.Trim() + " por lo que no es posible registrar otra. Para generar un nuevo registro es necesario cancelarla o inscribir al menor.";
                resultadoValidacionSolicitudesDto.continuaProceso = false;
            }

            #endregion
            // Always true at this point; see resultBool.
            return resultBool;
        }


        /// <summary>
        /// Returns the same instance on every call, so changes a caller makes to it are visible to
        /// later callers.
        /// </summary>
        public ResultadoValidacionSolicitudesDto GetResult()
        {
            return resultadoValidacionSolicitudesDto;
        }
    }
}
