/*
 * Holds the data of one withdrawal and sends it to the inscription web service. Callers fill the
 * five DTO properties on the instance from Instancia, then call EnvioBaja, which builds the
 * authorization header and sends all five in one RecibeBajaUnidad call.
 */
using System;
using IxdeVio.Web.Service.wsInscripcion;
using System.Net;
using BELDETOR.Framework.Exceptions;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
    public class Baja
    {
        /// <summary>
        /// Created on the first read of Instancia and returned on every later read, so DTOs set by
        /// one caller remain for the next unless they are replaced.
        /// </summary>
        static Baja _Baja;

        private ExceptionList GetListException()
        {
            return listException;
        }

        ExceptionList listException = new ExceptionList();

        BajaDto bajaDto = new BajaDto();
        NinoDto ninoDto = new NinoDto();
        SalaNinoDto salaDto = new SalaNinoDto();
        AseguradoDto aseguradoDto = new AseguradoDto();
        EmpresaAseguradoDto empresaDto = new EmpresaAseguradoDto();

        /// <summary>
        /// One proxy reused by every EnvioBaja call. Its header and Url are reassigned on each
        /// call.
        /// </summary>
        wsInscripcion.Inscripcion wService = new wsInscripcion.Inscripcion();

        private Baja()
        {
        }

        public static Baja Instancia
        {
            get { return getInstance(); }
        }

        private static Baja getInstance()
        {
            if (_Baja == null)
            {
                _Baja = new Baja();
            }
            return _Baja;
        }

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
        /// <summary>
        /// Returns the service's boolean result unchanged. A WebException is rethrown as a new
        /// WebException carrying only the message and status. Any other failure is wrapped with the
        /// "Error de Comunicación." prefix, and the original is kept as the inner exception.
        /// </summary>
        public bool EnvioBaja(string sPath, string sServerInscripcion)
        {
            // The header values come from a new InformacionGuarderia built on each call.
            InformacionGuarderia igs = new InformacionGuarderia();
            wService.AutorizacionHeaderValue = new AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = igs.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = igs.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = igs.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = igs.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = igs.IdApp;
            wService.Url = sServerInscripcion;
            try
            {
                return wService.RecibeBajaUnidad(bajaDto, ninoDto, salaDto, aseguradoDto, empresaDto);
            }
            catch (WebException wex)
            {
                throw new WebException(wex.Message, wex.Status);
            }
            catch (Exception ex)
            {
                throw new Exception("Error de Comunicación. " + ex.Message, ex);
            }
        }
    }
}
