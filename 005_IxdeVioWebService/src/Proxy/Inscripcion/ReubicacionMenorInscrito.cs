/*
 * Lazily created single instance holding one inscription web service proxy, with its authorization
 * header filled once from InformacionGuarderia. PrioridadReubicacionMenorInscrito locks that
 * proxy, points it at the given server, and returns the service's boolean for a child's CURP.
 * Failures are rethrown as a new WebException or as a wrapped Exception with a communication-error
 * prefix.
 */
using BELDETOR.Framework.Exceptions;
using System;
using System.Net;

namespace IxdeVio.Web.Service.Proxy.Inscripcion {
    public class ReubicacionMenorInscrito {
        private static ReubicacionMenorInscrito _reubicacionMenorInscrito = null;

        /// <summary>
        /// The first call constructs the instance and every later call returns it, so
        /// InformacionGuarderia is read only at that first construction.
        /// </summary>
        public static ReubicacionMenorInscrito getInstance() {
            if (_reubicacionMenorInscrito == null)
                _reubicacionMenorInscrito = new ReubicacionMenorInscrito();

            return _reubicacionMenorInscrito;
        }

        private wsInscripcion.Inscripcion wService = new wsInscripcion.Inscripcion();
        private ExceptionList listException = new ExceptionList();

        private ReubicacionMenorInscrito() {
            InformacionGuarderia infoGuarderia = new InformacionGuarderia();
            //Se pasan los datos de Seguridad al WebService proxy del NC
            wService.AutorizacionHeaderValue = new wsInscripcion.AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = infoGuarderia.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = infoGuarderia.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = infoGuarderia.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = infoGuarderia.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = infoGuarderia.IdApp;
        }

        private ExceptionList GetListException() {
            return listException;
        }

        public bool PrioridadReubicacionMenorInscrito(String sServerInscripcion, String sCURPNino) {
            // Locking the shared proxy keeps the URL set here bound to the call below, even when
            // several threads use the single instance.
            lock (wService) {
            wService.Url = sServerInscripcion;
            try {
                return wService.ReubicacionMenorInscrito(sCURPNino);
            }
            catch (WebException ex) {
                // The new WebException keeps message and status so callers can branch on Status.
                // Any other failure keeps the original as InnerException.
                throw new WebException(ex.Message, ex.Status);
            }
            catch (Exception ex) {
                throw new Exception("Error de Comunicación. " + ex.Message, ex);
            }
            }
        }
    }
}
