/*
 * Gives lazy single-instance access to the inscription web service client, with an authorization
 * header built once from InformacionGuarderia. Each public call first points the client at the
 * server address it receives, then invokes one remote operation. A WebException is rethrown as a
 * new one with the same message and status, and any other exception is wrapped with a "Error de
 * Comunicación." prefix. Because the client and its Url are shared, every caller's call changes
 * the address for the next one.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Net;
using IxdeVio.Web.Service.wsInscripcion;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dao;
using BELDETOR.Command.Sistema;
using BELDETOR.Dto;
using BELDETOR.Framework.Util;

namespace IxdeVio.Web.Service.Proxy.Inscripcion
{
	public class DescargaSol
	{
        #region singleton
        /// <summary>
        /// Holds the single instance, created on first access through getInstance.
        /// </summary>
        private static DescargaSol _descarga;
        #endregion

        #region Atributos

        private ExceptionList GetListException()
        {
            return listException;
        }

        /// <summary>
        /// Replaced entirely by each ValidaEnviarDisponibilidad run with the exceptions from the
        /// closure command.
        /// </summary>
        private ExceptionList listException = new ExceptionList();
        private wsInscripcion.Inscripcion wService = new wsInscripcion.Inscripcion();

        #endregion

        #region Constructores
        /// <summary>
        /// The header fields are copied once, so a later change to InformacionGuarderia does not
        /// reach this instance.
        /// </summary>
        private DescargaSol()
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

        public static DescargaSol Instancia
        {
            get
            {
                return DescargaSol.getInstance();
            }
        }

        private static DescargaSol getInstance()
        {
            if (_descarga == null)
                _descarga = new DescargaSol();
            return _descarga;
        }

        #endregion


        public wsInscripcion.SolicitudDto[] Descarga(string sServerInscripcion)
        {
            wService.Url = sServerInscripcion;
            try
            {
                // Returns whatever array the service sends back, which may be empty.
                return wService.DescargaSolicitudes();
            }
            catch (System.Net.WebException exWeb)
            {
                // Only the message and status carry over. The original stack and response are not
                // attached.
                throw new System.Net.WebException(exWeb.Message, exWeb.Status);
            }
            catch (Exception ex)
            {
                throw new Exception("Error de Comunicación. " + ex.Message, ex);
            }
        }

        public bool ConfirmaDescarga(string sServerInscripcion,  System.Collections.Generic.List<wsInscripcion.SolicitudDto> SolList)
        {
            
            wService.Url = sServerInscripcion;
            // The list is copied into an array in list order, because the service takes an array.
            wsInscripcion.SolicitudDto[] array = new wsInscripcion.SolicitudDto[SolList.Count];
            int i = 0;
            foreach (wsInscripcion.SolicitudDto reg in SolList)
            {
                array[i] = reg;
                i++;
            }
            try
            {
                return wService.ConfirmaSolicitudDescargada(array);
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

        public bool EnviaDisponibilidad(string sServerInscripcion, wsInscripcion.ListaSalaDisponibilidadDto[] SolList)
        {
            wService.Url = sServerInscripcion;
            
            try
            {
                // The service call returns nothing here, so true means only that no exception was
                // thrown.
                wService.RecibirDisponibilidadSalas(SolList);
                return true;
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


        public bool EnviaMailDisponibilidadLugar(string sServerInscripcion, List<wsInscripcion.SolicitudDto> listEnviaCorreo)
        {
            wService.Url = sServerInscripcion;
            try
            {
                wsInscripcion.SolicitudDto[] array = new wsInscripcion.SolicitudDto[listEnviaCorreo.Count];
                int i = 0;
                foreach (wsInscripcion.SolicitudDto reg in listEnviaCorreo)
                {
                    array[i] = reg;
                    i++;
                }
                // An empty list skips the remote call but still returns true.
                if (listEnviaCorreo.Count > 0)
                    wService.EnviaCorreoLiberaEspacioSala(array);
                return true;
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


        /// <summary>
        /// Decides whether availability may be sent, based on the previous month's closure record.
        /// That month is built as a four-digit year plus a two-digit month. If the command reports
        /// exceptions, the result is false.
        /// </summary>
        private bool ValidaEnviarDisponibilidad()
        { 
            bool band = false;
            BitacoraCierreDto bitDto = new BitacoraCierreDto() { sMesCierre =  DateTime.Now.AddMonths(-1).Year.ToString() + DateTime.Now.AddMonths(-1).Month.ToString("00"), bEstatus = true };
            SistValidaBitacoraCierreMesCmd cmd = new SistValidaBitacoraCierreMesCmd(bitDto);
            listException = cmd.Execute();
            if (listException.Count() == 0)
            {
                // A negative count gives false and a zero count gives true. A positive count uses
                // the closure's bEstatus, or false when the closure is null.
                if (cmd.GetCount() < 0)
                {
                    band = false;
                }
                else if (cmd.GetCount() == 0)
                {
                    band = true;
                }
                else
                {
                    if (cmd.GetCierre() != null)
                        band = cmd.GetCierre().bEstatus;
                    else
                        band = false;
                }
            }
         
            return band;
        }

        /// <summary>
        /// Returns the server's clock as reported by the remote TiempoServidor call.
        /// </summary>
        public DateTime ObtieneFechaServidor(string sServerInscripcion)
        {
            try {
                wService.Url = sServerInscripcion;
                return wService.TiempoServidor();
            }catch (System.Net.WebException exWeb)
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
