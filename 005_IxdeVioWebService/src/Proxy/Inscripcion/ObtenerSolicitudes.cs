/*
 * Fetches the inscription requests recorded for one child's CURP from the remote inscription
 * service. A lazily created single instance keeps one client, authenticated once with header
 * values from InformacionGuarderia, and each call sets the server address before invoking it.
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
	public class ObtenerSolicitudes
	{
        private static ObtenerSolicitudes _obtenerSolicitudes;
        /// <summary>
        /// Builds the instance on first use and returns the same one afterwards, so every caller
        /// shares the client and its Url.
        /// </summary>
        public static ObtenerSolicitudes getInstance()
        {
            if (_obtenerSolicitudes == null)
                _obtenerSolicitudes = new ObtenerSolicitudes();
            return _obtenerSolicitudes;
        }


		#region Atributos

        private ExceptionList listException = new ExceptionList();
		private wsInscripcion.Inscripcion wService = new wsInscripcion.Inscripcion();
		
		#endregion


		#region Constructores

		/// <summary>
		/// The five header fields come from a new InformacionGuarderia, read once at construction.
		/// </summary>
		private ObtenerSolicitudes()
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
		#endregion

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
		/// Returns the array exactly as the service sends it. A WebException is rethrown with only
		/// its message and status, and any other failure is wrapped with the "Error de
		/// Comunicación." prefix.
		/// </summary>
		public wsInscripcion.SolicitudDto[] ObtenerSolicitudesNino(string sServerInscripcion, string sCURPNino)
		{
			wService.Url = sServerInscripcion;

            
			try
			{
                return wService.ObtenerSolicitudesNino(sCURPNino);
			}
			catch(System.Net.WebException exWeb)
			{
				throw new System.Net.WebException(exWeb.Message, exWeb.Status);
			}
			catch(Exception ex)
			{
				throw new Exception("Error de Comunicación. " + ex.Message, ex);
			}
		}
	}
}
