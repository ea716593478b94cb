/*
 * Sends an EnvioCorreoBitacoraDto to the inscription service through one lazily created shared
 * instance. Callers set EnvioCorreoBitacoraDto on Instancia, then call
 * RegistrarEnvioCorreoBitacoraDto with the URL. Because the instance is shared, a DTO set by one
 * caller stays for the next.
 */
using System;
using System.Net;
using BELDETOR.Framework.Exceptions;


namespace IxdeVio.Web.Service.Proxy.EncuestaBajas
{
	public class EnvioCorreoBitacora
	{
		private static EnvioCorreoBitacora _EnvioCorreoBitacora;
		private ExceptionList GetListException()
		{
			return listException;
		}
		private ExceptionList listException = new ExceptionList();
		private IxdeVio.Web.Service.wsInscripcion.Inscripcion wService = new IxdeVio.Web.Service.wsInscripcion.Inscripcion();

		private EnvioCorreoBitacora(){}
		
		public static EnvioCorreoBitacora Instancia
		{
			get{ return getInstance();}
		}

		/// <summary>
		/// Creates the instance on first access and returns that same one afterwards.
		/// </summary>
		private static EnvioCorreoBitacora getInstance()
		{
			if (_EnvioCorreoBitacora == null) _EnvioCorreoBitacora = new EnvioCorreoBitacora();
			return _EnvioCorreoBitacora;
		}

		public IxdeVio.Web.Service.wsInscripcion.EnvioCorreoBitacoraDto EnvioCorreoBitacoraDto
        {
            get;
            set;
        }

		public bool RegistrarEnvioCorreoBitacoraDto(string sServerInscripcion)
		{
			InformacionGuarderia Info = new InformacionGuarderia();
			// The header is rebuilt from a fresh InformacionGuarderia on every call.
			wService.AutorizacionHeaderValue = new IxdeVio.Web.Service.wsInscripcion.AutorizacionHeader();
			wService.AutorizacionHeaderValue.ClaveDelegacion = Info.ClaveDelegacion;
			wService.AutorizacionHeaderValue.ClaveEsquema = Info.ClaveEsquema;
			wService.AutorizacionHeaderValue.ClaveLocalidad = Info.ClaveLocalidad;
			wService.AutorizacionHeaderValue.ClaveNumUnidad = Info.ClaveNumUnidad;
			wService.AutorizacionHeaderValue.IdApp = Info.IdApp;

			wService.Url = sServerInscripcion;

			try
			{
				return wService.RegistrarEnvioCorreoBitacora(EnvioCorreoBitacoraDto);
			}
			catch(WebException ex)
			{
				// The rethrown WebException keeps the message and status but not the original as
				// inner exception; any other exception is wrapped with an "Error de Comunicación.
				// " prefix and kept as inner.
				throw new WebException(ex.Message, ex.Status);
			}
			catch(Exception ex)
			{
				throw new Exception("Error de Comunicación. " + ex.Message, ex);
			}
		}
	}
}
