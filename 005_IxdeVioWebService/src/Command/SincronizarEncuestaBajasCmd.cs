/*
 * Sends pending withdrawal-survey schedule rows to a sync server and marks the rows the server
 * reports as processed. PerformOperation points the shared EnvioInformacion singleton at the
 * server address and loads the rows from the DAO into the singleton's DatosEncBajaProgramacion
 * list. It then sends that list through the singleton and updates each row marked executed. The
 * steps must run in that order, because the list on the singleton is the only thing passed from
 * loading to sending, and any other command using the singleton shares it. Row-level and DAO
 * failures go to ExceptionList and do not turn the result false; WebExceptions become Spanish
 * validation messages.
 */
using BELDETOR.Command;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;
using System;
using System.Collections.Generic;
using BELDETOR.Dto.EncBajas;
using BELDETOR.Dto.BDSIAGSync;
using BELDETOR.Dao.EncBajas;
using IxdeVio.Web.Service.Proxy.Sincronizacion;

namespace IxdeVio.Web.Service.Command
{
    public class SincronizarEncuestaBajasCmd: AbstractCmd
    {
        /// <summary>
        /// Copy of PerformOperation's return value for GetResult; it stays false until
        /// PerformOperation has run.
        /// </summary>
        private bool Resultado;
        /// <summary>
        /// Written to the singleton's UrlServer on each run, so the last command to run sets the
        /// address for every user of that instance.
        /// </summary>
        private string strServer;
        

        /// <summary>
        /// Stores the server address and sets the inherited encryption flag; the address is not
        /// checked.
        /// </summary>
        public SincronizarEncuestaBajasCmd(string AddressServBELDETORSync)
        {
            this.strServer = AddressServBELDETORSync;
            // Habilitar cifrado
            this.bIsEncrypted = true;

        }

        protected override string GetName()
        { return "SincronizarBajasCmd"; }
        protected override string GetArgumentString()
        { return ""; }

        protected override bool IsTransactional()
        { return false; }

        protected override bool IsValidInput()
        { return true; }



        /// <summary>
        /// Returns true unless a WebException reaches the outer catch. The two helpers that call
        /// the database and the proxy catch their own exceptions, so rows logged in ExceptionList
        /// still give true. Non-network exceptions from the send step or the status update are not
        /// caught and leave the method.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bIsPerformOperation = false;

            // UrlServer must be set before EnviarEncBajaProgramacion sends anything through the
            // singleton.
            EnvioInformacion proxyEnvioDatosSync = EnvioInformacion.Instancia;
            proxyEnvioDatosSync.UrlServer = this.strServer;

            try
            {

                // The bool result is ignored; the loaded rows are read back through the
                // singleton's list on the next line.
                this.GenerarListadoEncBajaProgramacion();
                // With no pending rows, nothing is sent or updated and the command still returns
                // true.
                if (EnvioInformacion.Instancia.DatosEncBajaProgramacion.Count > 0)
                {
                    List<EncBajaProgramacionDtoSync> lstEncBajaProgSync= this.EnviarEncBajaProgramacion();
                    // Only the list the proxy returns is used here, so rows the proxy leaves out
                    // of it are never marked.
                    this.ActualizaStatusEnvioEncBajaProgramacion(lstEncBajaProgSync);
                }

                bIsPerformOperation = true;

            }
            catch (System.Net.WebException exWeb)
            {
                ObtieneError(exWeb);
                bIsPerformOperation = false;
            }

            // Stored after the try block so GetResult also sees the false from the WebException
            // path.
            this.Resultado = bIsPerformOperation;

            return bIsPerformOperation;

        }

        public bool GetResult()
        {
            return this.Resultado;
        }

        /// <summary>
        /// Clears the singleton's list and refills it from the DAO. Any exception is logged in
        /// ExceptionList, and rows added before the failure stay in the list, so a partial batch
        /// can still be sent. The method always returns true.
        /// </summary>
        private bool GenerarListadoEncBajaProgramacion()
        {
            bool bRes = true;
            
            try
            {
                EncBajaProgramacionDao daoEncBajaProgramacion = new EncBajaProgramacionDao(this.sqlConnection, this.sqlTransaction);
                // SEARCH_ENC_BAJA_PROGRAMACION_SYNC decides which rows count as pending; this code
                // sends every row it returns.
                List<EncBajaProgramacionDto> listEncBajaProgramacion = daoEncBajaProgramacion.SEARCH_ENC_BAJA_PROGRAMACION_SYNC();

                EncBajaProgramacionDtoSync dtoSync;

                // Clearing first keeps rows from an earlier run on this shared instance from being
                // sent again.
                EnvioInformacion.Instancia.DatosEncBajaProgramacion.Clear();

                foreach (EncBajaProgramacionDto dtoEncBajaProgramacion in listEncBajaProgramacion)
                {
                    dtoSync = new EncBajaProgramacionDtoSync();

                    dtoSync.Id = dtoEncBajaProgramacion.Id;
                    dtoSync.Anio = dtoEncBajaProgramacion.Anio;
                    dtoSync.Folio = dtoEncBajaProgramacion.Folio;
                    dtoSync.Baja = dtoEncBajaProgramacion.Baja;
                    dtoSync.CveMotivoBaja = dtoEncBajaProgramacion.CveMotivoBaja;
                    dtoSync.CapturadaDirectora = dtoEncBajaProgramacion.CapturadaDirectora;
                    // An unset capture date is sent as 1 Jan 1900 instead of DateTime.MinValue or
                    // null.
                    if (dtoEncBajaProgramacion.CapturaDirectora == null || dtoEncBajaProgramacion.CapturaDirectora == DateTime.MinValue)
                    {
                        // The string is parsed with the current culture, but since day and month
                        // are both 01, a day-first or month-first culture gives the same date.
                        dtoSync.CapturaDirectora = Convert.ToDateTime("01/01/1900");
                    }
                    else
                        dtoSync.CapturaDirectora = dtoEncBajaProgramacion.CapturaDirectora;

                    EnvioInformacion.Instancia.DatosEncBajaProgramacion.Add(dtoSync);

                }
              
                

            }
            catch (Exception exc)
            {
                // Only the message is kept; the stack trace and exception type are dropped.
                this.ExceptionList.Add(new AbstractException(exc.Message));

            }
            return bRes;
        }

        /// <summary>
        /// Sends the singleton's list and returns what the proxy reports for each row. If the proxy
        /// has recorded sync exceptions, one general message pointing to the log file is added, but
        /// the returned list is still processed. A WebException leaves the list empty, so no rows
        /// are updated.
        /// </summary>
        private List<EncBajaProgramacionDtoSync> EnviarEncBajaProgramacion()
        {
            List<EncBajaProgramacionDtoSync> list = new List<EncBajaProgramacionDtoSync>();

            EnvioInformacion proxyEnvioDatosSync = EnvioInformacion.Instancia;

            try
            {
                list = proxyEnvioDatosSync.EnvioEncBajaProgramacion();
                // The count is read from the proxy's own exception list after the send, not from
                // the returned rows.
                if (proxyEnvioDatosSync.GetListExceptionSinc().Count > 0)
                {
                    this.AddValidationError("No se sincronizó la información de algunos Asegurados, favor de verificar el archivo Log.");
                }
            }
            catch (System.Net.WebException exWeb)
            {
                ObtieneError(exWeb);
            }

            return list;
        }

        /// <summary>
        /// For each returned row, bEjecutado decides the path: true updates the row in the
        /// database, and false logs the row's sMensaje in ExceptionList. The try around each update
        /// lets one failing row be logged without stopping the others. The method always returns
        /// true, and its caller ignores the result.
        /// </summary>
        private bool ActualizaStatusEnvioEncBajaProgramacion(List<EncBajaProgramacionDtoSync> listEncBajaProgramacion)
        {
            bool bRes = true;

            // The DAO is created outside any try block, so an exception here leaves
            // PerformOperation uncaught.
            EncBajaProgramacionDao daoEncBajaProgramacion = new EncBajaProgramacionDao(this.sqlConnection, this.sqlTransaction);

            foreach (EncBajaProgramacionDtoSync dtoEncBajaProgramacion in listEncBajaProgramacion)
            {
                if (dtoEncBajaProgramacion.bEjecutado)
                {
                    try
                    {
                        // The update gets the fields echoed back by the sync server, converted
                        // back to the local DTO.
                        daoEncBajaProgramacion.UPDATE_ENC_BAJA_PROGRAMACION_SYNC(ConvertToEncBajaProgramacionDto(dtoEncBajaProgramacion));
                    }
                    catch (Exception exc)
                    {
                        this.ExceptionList.Add(new AbstractException(exc.Message));
                    }
                }
                else
                {
                    // A row not executed is logged with the server's message, and nothing is
                    // written for it locally.
                    this.ExceptionList.Add(new AbstractException(dtoEncBajaProgramacion.sMensaje));
                }

            }

            return bRes;
        }

        /// <summary>
        /// Copies the seven sync fields back into a local DTO, so a 1 Jan 1900 capture date set
        /// during loading goes into the update unchanged.
        /// </summary>
        private EncBajaProgramacionDto ConvertToEncBajaProgramacionDto(EncBajaProgramacionDtoSync dtows)
        {
            EncBajaProgramacionDto dto = new EncBajaProgramacionDto();
           
            dto.Id = dtows.Id;
            dto.Anio = dtows.Anio;
            dto.Folio = dtows.Folio;
            dto.Baja = dtows.Baja;
            dto.CveMotivoBaja = dtows.CveMotivoBaja;
            dto.CapturadaDirectora = dtows.CapturadaDirectora;
            dto.CapturaDirectora = dtows.CapturaDirectora;
                           

            return dto;

        }

        /// <summary>
        /// Adds one Spanish validation message for each listed WebExceptionStatus; statuses outside
        /// the switch add nothing. It is called both from the send step and from PerformOperation's
        /// own catch.
        /// </summary>
        private void ObtieneError(System.Net.WebException exWeb)
        {

            switch (exWeb.Status)
            {
                case System.Net.WebExceptionStatus.ConnectFailure:
                    this.AddValidationError("No se ha podido establecer contacto con el Servidor (Sin conexión, Servidor fuera de Linea).");
                    break;
                case System.Net.WebExceptionStatus.ConnectionClosed:
                    this.AddValidationError("La conexión se ha cerrado prematuramente.");
                    break;
                case System.Net.WebExceptionStatus.KeepAliveFailure:
                    this.AddValidationError("La conexión de una solicitud que especificaba el encabezado Keep-alive se cerró inesperadamente.");
                    break;
                case System.Net.WebExceptionStatus.MessageLengthLimitExceeded:
                    this.AddValidationError("Se recibió un mensaje que superaba el límite especificado al enviar una solicitud o recibir una respuesta del servidor.");
                    break;
                case System.Net.WebExceptionStatus.NameResolutionFailure:
                    this.AddValidationError("El servicio de resolución de nombres no ha podido resolver el nombre de host.");
                    break;
                case System.Net.WebExceptionStatus.Pending:
                    this.AddValidationError("Está pendiente una solicitud asincrónica interna.");
                    break;
                case System.Net.WebExceptionStatus.PipelineFailure:
                    this.AddValidationError("La solicitud era una solicitud canalizada y la conexión se cerró antes de que se recibiera la respuesta.");
                    break;
                case System.Net.WebExceptionStatus.ProtocolError:
                    this.AddValidationError("La respuesta recibida del servidor se completó, pero indicó la existencia de un error en el nivel de protocolo. Por ejemplo, un error de protocolo HTTP tal como '401 Access Denied' (Acceso denegado) utilizaría este estado.");
                    break;
                case System.Net.WebExceptionStatus.ProxyNameResolutionFailure:
                    this.AddValidationError("El servicio de resolución de nombres no pudo resolver el nombre de host del proxy.");
                    break;
                case System.Net.WebExceptionStatus.ReceiveFailure:
                    this.AddValidationError("No se ha recibido una respuesta completa del servidor remoto.");
                    break;
                case System.Net.WebExceptionStatus.RequestCanceled:
                    this.AddValidationError("La solicitud se canceló, se llamó al método System.Net.WebRequest.Abort o se produjo un error no clasificable. Este es el valor predeterminado de System.Net.WebException.Status.");
                    break;
                case System.Net.WebExceptionStatus.SecureChannelFailure:
                    this.AddValidationError("Se ha producido un error en el vínculo de un canal seguro.");
                    break;
                case System.Net.WebExceptionStatus.SendFailure:
                    this.AddValidationError("No se ha podido enviar una solicitud completa al servidor remoto.");
                    break;
                case System.Net.WebExceptionStatus.ServerProtocolViolation:
                    this.AddValidationError("La respuesta del servidor no fue una respuesta HTTP válida.");
                    break;
                // Success is mapped as well, so it too is reported as a validation error.
                case System.Net.WebExceptionStatus.Success:
                    this.AddValidationError("No se ha encontrado ningún error.");
                    break;
                case System.Net.WebExceptionStatus.Timeout:
                    this.AddValidationError("No se recibió ninguna respuesta durante el período de tiempo de espera de una solicitud. (Timeout).");
                    break;
                case System.Net.WebExceptionStatus.TrustFailure:
                    this.AddValidationError("No se ha podido validar un certificado del servidor.");
                    break;
                case System.Net.WebExceptionStatus.UnknownError:
                    this.AddValidationError("Se ha producido una excepción de tipo desconocido. ");
                    break;
            }
        }
    }
}
