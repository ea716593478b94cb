/*
 * Sends one withdrawal (baja) to a remote registration service through a wsInscripcion.Inscripcion
 * client kept on the Baja instance. Callers fill the five DTO properties, then EnvioBaja builds an
 * authorization header from a new InformacionGuarderia, sets the service URL and passes all five
 * DTOs in a single RecibeBajaUnidad call. Failures come back either as a WebException with the
 * original status or as an Exception that wraps the original.
 */
using System;
using IxdeVio.Web.Service.wsInscripcion;
using BELDETOR.Framework.Exceptions;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    /// <summary>
    /// Per-thread instance holding the DTOs for one withdrawal. Callers set the properties, then call
    /// EnvioBaja, and the values stay on that thread's instance between calls.
    /// </summary>
    public class Baja
    {
        private ExceptionList GetListException()
        {
            return listException;
        }

        #region "Declaracion de Variables"
        private ExceptionList listException = new ExceptionList();

        private BajaDto bajaDto = new BajaDto();
        private NinoDto ninoDto = new NinoDto();
        private SalaNinoDto salaDto = new SalaNinoDto();
        private AseguradoDto aseguradoDto = new AseguradoDto();
        private EmpresaAseguradoDto empresaDto = new EmpresaAseguradoDto();
        /// <summary>
        /// One client per instance, reused across calls; EnvioBaja rewrites its header and Url
        /// before each send.
        /// </summary>
        private wsInscripcion.Inscripcion wService = new wsInscripcion.Inscripcion();
        #endregion "Declaracion de Variables"

        #region "Constructor"
        /// <summary>
        /// Private, so instances come only from getInstance through Instancia.
        /// </summary>
        private Baja()
        {
        }

        public static Baja Instancia
        {
            get{return getInstance();}
        }

        /// <summary>
        /// Created on first access on each thread. Every later call on that thread returns that same
        /// instance, so the DTOs and the service URL carry over only between calls on the same thread.
        /// </summary>
        private static Baja getInstance()
        {
            if(_Baja == null)
                _Baja = new Baja();

            return _Baja;
        }

        #endregion

        #region "Propiedades"
        public BajaDto BajaDto
        {
            get { return bajaDto; }
            set { bajaDto = value; }
        }
        public NinoDto NinoDto
        {
            get { return ninoDto; }
            set { ninoDto = value; }
        }
        public SalaNinoDto SalaDto
        {
            get { return salaDto; }
            set { salaDto = value; }
        }
        public AseguradoDto AseguradoDto
        {
            get { return aseguradoDto; }
            set { aseguradoDto = value; }
        }
        public EmpresaAseguradoDto EmpresaDto
        {
            get { return empresaDto; }
            set { empresaDto = value; }
        }
        #endregion

        #region "Metodos Publicos"
        public bool EnvioBaja(string sPath, string sServerInscripcion)
        {
            InformacionGuarderia Info = new InformacionGuarderia();

            // A new header is built on every call, so the InformacionGuarderia values are read
            // again each time.
            wService.AutorizacionHeaderValue = new AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = Info.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = Info.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = Info.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = Info.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = Info.IdApp;

            wService.Url = sServerInscripcion;

            try
            {
                return wService.RecibeBajaUnidad(bajaDto, ninoDto, salaDto, aseguradoDto, empresaDto);
            }

            catch (System.Net.WebException exWeb)
            {
                // The new exception keeps only the message and Status, without the original as
                // inner exception, so callers can still switch on Status.
                throw new System.Net.WebException(exWeb.Message, exWeb.Status);
            }
            catch (Exception ex)
            {
                // Any other failure is wrapped with the prefix Error de Comunicación and keeps the
                // original as inner exception.
                throw new Exception("Error de Comunicación. " + ex.Message, ex);
            }
        }
        #endregion

        #region "Variables Privadas"
        /// <summary>
        /// Each thread sees its own copy of this field, starting at null.
        /// </summary>
        [ThreadStatic]
        private static Baja _Baja = null;
        #endregion
    }
}
