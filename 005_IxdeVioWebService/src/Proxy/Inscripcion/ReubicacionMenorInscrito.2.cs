/*
 * A single shared object that asks the inscription service for the relocation-priority flag of an
 * already enrolled child, given by CURP. The authorization header is built once from
 * InformacionGuarderia when getInstance first creates the object. Each call sets the server URL on
 * the proxy and then calls the service.
 */
using System;
using BELDETOR.Framework.Exceptions;
using IxdeVio.Web.Service.wsInscripcion;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    public class ReubicacionMenorInscrito
    {
        private wsInscripcion.Inscripcion wService = new wsInscripcion.Inscripcion();
        private ExceptionList listException = new ExceptionList();

        /// <summary>
        /// Created on the first getInstance call and then reused, so the header is built only once.
        /// </summary>
        private static ReubicacionMenorInscrito _reubicacionMenorInscrito = null;
        private ReubicacionMenorInscrito()
        {
            InformacionGuarderia infGuarderia = new InformacionGuarderia();
            wService.AutorizacionHeaderValue = new AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = infGuarderia.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = infGuarderia.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = infGuarderia.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = infGuarderia.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = infGuarderia.IdApp;
        }
        public static ReubicacionMenorInscrito getInstance()
        {
            if (_reubicacionMenorInscrito == null)
                _reubicacionMenorInscrito = new ReubicacionMenorInscrito();
            return _reubicacionMenorInscrito;
        }

        private ExceptionList GetListException()
        {
            return listException;
        }

        /// <summary>
        /// Passes the CURP through unchanged and returns the service's boolean. The URL argument
        /// replaces the previous one on the shared proxy.
        /// </summary>
        public bool PrioridadReubicacionMenorInscrito(string sServerInscripcion, string sCURPNino)
        {
            wService.Url = sServerInscripcion;
            try
            {
                return wService.ReubicacionMenorInscrito(sCURPNino);
            }
            catch (System.Net.WebException wex)
            {
                // The rethrown WebException keeps the message and status only.
                throw new System.Net.WebException(wex.Message, wex.Status);
            }
            catch (Exception ex)
            {
                // Any other error is rethrown with a communication prefix, and the original is
                // kept as the inner exception.
                throw new Exception("Error de Comunicación. " + ex.Message, ex);
            }
        }
    }
}
