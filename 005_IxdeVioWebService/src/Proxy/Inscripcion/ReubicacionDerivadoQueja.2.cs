/*
 * A single shared object that asks the inscription service whether a child, given by CURP, has
 * relocation priority arising from a complaint. The private constructor fills the authorization
 * header from InformacionGuarderia, and getInstance creates the object on first use. Each call
 * points the proxy at the given server before calling it.
 */
using System;
using BELDETOR.Framework.Exceptions;
using IxdeVio.Web.Service.wsInscripcion;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    public class ReubicacionDerivadoQueja
    {
        private wsInscripcion.Inscripcion wService = new wsInscripcion.Inscripcion();
        private ExceptionList listException = new ExceptionList();

        /// <summary>
        /// Filled on the first getInstance call and reused afterwards, so later changes to
        /// InformacionGuarderia do not reach the header.
        /// </summary>
        private static ReubicacionDerivadoQueja _reubicacionDerivadoQueja = null;
        private ReubicacionDerivadoQueja()
        {
            InformacionGuarderia infGuarderia = new InformacionGuarderia();
            wService.AutorizacionHeaderValue = new AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = infGuarderia.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = infGuarderia.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = infGuarderia.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = infGuarderia.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = infGuarderia.IdApp;
        }
        public static ReubicacionDerivadoQueja getInstance()
        {
            if (_reubicacionDerivadoQueja == null)
                _reubicacionDerivadoQueja = new ReubicacionDerivadoQueja();
            return _reubicacionDerivadoQueja;
        }

        private ExceptionList GetListException()
        {
            return listException;
        }

        /// <summary>
        /// Returns the service's boolean directly. The URL on the shared proxy is overwritten on
        /// every call.
        /// </summary>
        public bool PrioridadReubicacionDerivadoQueja(string sServerInscripcion, string sCURPNino)
        {
            wService.Url = sServerInscripcion;
            try
            {
                return wService.ReubicacionDerivadoQueja(sCURPNino);
            }
            catch (System.Net.WebException wex)
            {
                // Only the message and status survive in the rethrown WebException.
                throw new System.Net.WebException(wex.Message, wex.Status);
            }
            catch (Exception ex)
            {
                // Other errors get a prefix added, and the original is kept as the inner
                // exception.
                throw new Exception("Error de Comunicación. " + ex.Message, ex);
            }
        }
    }
}
