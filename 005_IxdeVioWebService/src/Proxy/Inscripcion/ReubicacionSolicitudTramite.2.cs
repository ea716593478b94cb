/*
 * A single shared object that asks the inscription service for the relocation-priority flag tied
 * to a pending request for a child, given by CURP. The private constructor copies the
 * InformacionGuarderia keys into the proxy's authorization header, and getInstance builds the
 * object on first use. Every call sets the URL before calling the service.
 */
using System;
using BELDETOR.Framework.Exceptions;
using IxdeVio.Web.Service.wsInscripcion;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    public class ReubicacionSolicitudTramite
    {
        private wsInscripcion.Inscripcion wService = new wsInscripcion.Inscripcion();
        private ExceptionList listException = new ExceptionList();

        /// <summary>
        /// Held after the first getInstance call, so the InformacionGuarderia values are read only
        /// at that point.
        /// </summary>
        private static ReubicacionSolicitudTramite _reubicacionSolicitudTramite = null;
        private ReubicacionSolicitudTramite()
        {
            InformacionGuarderia infGuarderia = new InformacionGuarderia();
            wService.AutorizacionHeaderValue = new AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = infGuarderia.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = infGuarderia.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = infGuarderia.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = infGuarderia.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = infGuarderia.IdApp;
        }
        public static ReubicacionSolicitudTramite getInstance()
        {
            if (_reubicacionSolicitudTramite == null)
                _reubicacionSolicitudTramite = new ReubicacionSolicitudTramite();
            return _reubicacionSolicitudTramite;
        }

        private ExceptionList GetListException()
        {
            return listException;
        }

        /// <summary>
        /// Returns the service's boolean unchanged. Because the proxy is shared, each call rewrites
        /// its URL.
        /// </summary>
        public bool PrioridadReubicacionSolicitudTramite(string sServerInscripcion, string sCURPNino)
        {
            wService.Url = sServerInscripcion;
            try
            {
                return wService.ReubicacionSolicitudTramite(sCURPNino);
            }
            catch (System.Net.WebException wex)
            {
                // A new WebException is built with the same message and status. No other detail is
                // kept.
                throw new System.Net.WebException(wex.Message, wex.Status);
            }
            catch (Exception ex)
            {
                // Any other error is wrapped with a prefix, and the original is kept as the inner
                // exception.
                throw new Exception("Error de Comunicación. " + ex.Message, ex);
            }
        }
    }
}
