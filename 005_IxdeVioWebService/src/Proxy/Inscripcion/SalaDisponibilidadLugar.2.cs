/*
 * A single shared object that sends an array of rooms to the inscription service so it can update
 * their available places, and returns the service's boolean answer. The authorization header is
 * built from InformacionGuarderia once, in the private constructor, when getInstance first creates
 * the object. Each call sets the server URL and rethrows failures as new exceptions.
 */
using System;
using BELDETOR.Framework.Exceptions;
using IxdeVio.Web.Service.wsInscripcion;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    public class SalaDisponibilidadLugar
    {
        private wsInscripcion.Inscripcion wService = new wsInscripcion.Inscripcion();
        private ExceptionList listException = new ExceptionList();

        /// <summary>
        /// Reused after its first creation, so the header reflects InformacionGuarderia as it was
        /// at that moment.
        /// </summary>
        private static SalaDisponibilidadLugar _salaDisponibilidadLugar = null;
        private SalaDisponibilidadLugar()
        {
            InformacionGuarderia infGuarderia = new InformacionGuarderia();
            wService.AutorizacionHeaderValue = new AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = infGuarderia.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = infGuarderia.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = infGuarderia.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = infGuarderia.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = infGuarderia.IdApp;
        }
        public static SalaDisponibilidadLugar getInstance()
        {
            if (_salaDisponibilidadLugar == null)
                _salaDisponibilidadLugar = new SalaDisponibilidadLugar();
            return _salaDisponibilidadLugar;
        }

        private ExceptionList GetListException()
        {
            return listException;
        }

        /// <summary>
        /// Sends the array as given, with no null or empty check, after writing the URL on the
        /// shared proxy.
        /// </summary>
        public bool ActualizaSalaDisponibilidadLugar(string sServerInscripcion, SalaDto[] listSalaDto)
        {
            wService.Url = sServerInscripcion;
            try
            {
                return wService.SalasDisponibilidadLugares(listSalaDto);
            }
            catch (System.Net.WebException wex)
            {
                // Only the message and status are copied into the rethrown WebException.
                throw new System.Net.WebException(wex.Message, wex.Status);
            }
            catch (Exception ex)
            {
                // Other errors are rethrown with a communication prefix, and the original is kept
                // as the inner exception.
                throw new Exception("Error de Comunicación. " + ex.Message, ex);
            }
        }
    }
}
