/*
 * Lazily created single instance around one inscription web service proxy, whose authorization
 * header is filled once from InformacionGuarderia. PrioridadReubicacionDerivadoQueja locks the
 * proxy, sets its URL to the server passed in, and returns the service's boolean answer for a
 * child's CURP. Web failures are rethrown as new WebExceptions, and other failures are wrapped
 * with a communication-error prefix.
 */
using BELDETOR.Framework.Exceptions;
using System;
using System.Net;

namespace IxdeVio.Web.Service.Proxy.Inscripcion {
    public class ReubicacionDerivadoQueja {
        private static ReubicacionDerivadoQueja _reubicacionDerivadoQueja = null;

        /// <summary>
        /// Creates the instance on the first call and returns that same object afterwards, so the
        /// header values are captured from InformacionGuarderia only once.
        /// </summary>
        public static ReubicacionDerivadoQueja getInstance() {
            if (_reubicacionDerivadoQueja == null)
                _reubicacionDerivadoQueja = new ReubicacionDerivadoQueja();

            return _reubicacionDerivadoQueja;
        }

        private wsInscripcion.Inscripcion wService = new wsInscripcion.Inscripcion();
        private ExceptionList listException = new ExceptionList();

        private ReubicacionDerivadoQueja() {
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

        public bool PrioridadReubicacionDerivadoQueja(String sServerInscripcion, String sCURPNino) {
            // The URL change and the call happen under one lock on the shared proxy. Without the
            // lock, another thread could redirect the proxy between the two steps.
            lock (wService) {
                wService.Url = sServerInscripcion;
                try {
                    return wService.ReubicacionDerivadoQueja(sCURPNino);
                }
                catch (WebException ex) {
                    // Only Message and Status carry over into the new WebException. The general
                    // catch keeps the original exception as InnerException.
                    throw new WebException(ex.Message, ex.Status);
                }
                catch (Exception ex) {
                    throw new Exception("Error de Comunicación. " + ex.Message, ex);
                }
            }
        }
    }
}
