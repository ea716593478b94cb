/*
 * A lazily created single instance that asks the inscription service for a child's withdrawal
 * requests by CURP. The constructor builds the authorization header from InformacionGuarderia
 * once, when getInstance first creates the object. Each query sets the proxy URL before calling
 * the service and rethrows any failure as a new exception.
 */
using System;
using BELDETOR.Framework.Exceptions;
using IxdeVio.Web.Service.wsInscripcion;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    /// <summary>
    /// Clase para obtener las SolicitudesBaja de un menor, con esto obtenemos si puede o no inscribirse el Becario
    /// </summary>
    public class ObtenerSolicitudesBajas
    {
        private wsInscripcion.Inscripcion wService = new wsInscripcion.Inscripcion();
        private ExceptionList listException = new ExceptionList();

        /// <summary>
        /// Once created it is kept for the life of the process, so the header values are read from
        /// InformacionGuarderia only once.
        /// </summary>
        private static ObtenerSolicitudesBajas _obtenerSolicitudesBajas = null;
        private ObtenerSolicitudesBajas()
        {
            InformacionGuarderia infGuarderia = new InformacionGuarderia();
            wService.AutorizacionHeaderValue = new AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = infGuarderia.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = infGuarderia.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = infGuarderia.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = infGuarderia.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = infGuarderia.IdApp;
        }
        public static ObtenerSolicitudesBajas getInstance()
        {
            if (_obtenerSolicitudesBajas == null)
                _obtenerSolicitudesBajas = new ObtenerSolicitudesBajas();
            return _obtenerSolicitudesBajas;
        }

        private ExceptionList GetListException()
        {
            return listException;
        }

        /// <summary>
        /// Writes the URL on the shared proxy on every call, so the server passed most recently is
        /// the one used.
        /// </summary>
        public SolicitudDto[] ObtenerSolicitudesNinoBajas(string sServerInscripcion, string sCURPNino)
        {
            wService.Url = sServerInscripcion;
            try
            {
                return wService.ObtenerSolicitudesNinoBajas(sCURPNino);
            }
            catch (System.Net.WebException wex)
            {
                // Builds a new WebException from only the message and status. The response and the
                // original stack are not carried over.
                throw new System.Net.WebException(wex.Message, wex.Status);
            }
            catch (Exception ex)
            {
                // Any other failure is wrapped with a communication-error prefix, and the original
                // is kept as the inner exception.
                throw new Exception("Error de Comunicación. " + ex.Message, ex);
            }
        }
    }
}
