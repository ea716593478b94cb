/*
 * Wraps a single remote operation that asks the inscription service to send a request-related
 * email. A lazily created single instance holds a client whose authorization header is filled once
 * from InformacionGuarderia, and each call sets the server address before invoking the service.
 */
using System;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Net;
using IxdeVio.Web.Service.wsInscripcion;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dao;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    public class EnviaCorreoSolicitudTramiteInscripcion
    {
        private static EnviaCorreoSolicitudTramiteInscripcion _enviaCorreoSolicitudTramiteInscripcion;
        /// <summary>
        /// Creates the instance on first call and returns that same object afterwards, so every
        /// caller shares one client and its Url.
        /// </summary>
        public static EnviaCorreoSolicitudTramiteInscripcion getInstance()
        {
            if (_enviaCorreoSolicitudTramiteInscripcion == null)
                _enviaCorreoSolicitudTramiteInscripcion = new EnviaCorreoSolicitudTramiteInscripcion();
            return _enviaCorreoSolicitudTramiteInscripcion;
        }

        private wsInscripcion.Inscripcion wService = new wsInscripcion.Inscripcion();
        private ExceptionList listException = new ExceptionList();

        /// <summary>
        /// The header values are copied from InformacionGuarderia once, when the instance is built.
        /// </summary>
        private EnviaCorreoSolicitudTramiteInscripcion()
        {
            //Implementacion para Autenticacion
            InformacionGuarderia infGuarderia = new InformacionGuarderia();
            wService.AutorizacionHeaderValue = new wsInscripcion.AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = infGuarderia.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = infGuarderia.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = infGuarderia.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = infGuarderia.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = infGuarderia.IdApp;
            //Fin Implementacion para Autenticacion
        }

        /// <summary>
        /// Obtiene la lista de excepciones de la operación del proxy
        /// Devuelve ExceptionList
        /// </summary>
        /// <returns></returns>
        private ExceptionList GetListException()
        {
            return listException;
        }



        /// <summary>
        /// The Url is set on every call because the shared client keeps whatever address the last
        /// caller used. The boolean comes straight from the service. A WebException is rethrown
        /// with the same message and status, and other errors are wrapped with a
        /// communication-error prefix.
        /// </summary>
        public bool EnviaCorreoInscripcion(string sServerInscripcion, int tipoCorreo, wsInscripcion.SolicitudDto solicitudDto)
        {
            wService.Url = sServerInscripcion;
            

            try
            {
                return wService.EnviaCorreoSolicitudTramiteInscripcion(tipoCorreo, solicitudDto);
            }
            catch (System.Net.WebException exWeb)
            {
                throw new System.Net.WebException(exWeb.Message, exWeb.Status);
            }
            catch (Exception ex)
            {
                throw new Exception("Error de Comunicación. " + ex.Message, ex);
            }
        }
    }
}
