/*
 * Checks that a month may be reported and then sends its statistical report, staff indicators and
 * attendance list to remote services, all as one transactional command. IsValidInput confirms the
 * month is closed, checks the digital certificate and asks the user to confirm through the
 * MandaMensaje event. PerformOperation loads the month's report rows, stamps each with the last
 * attendance date and fills in room descriptions. It then runs a chain in which each step must
 * succeed before the next: log entry for document "01", validate and send the statistical report,
 * build and send staff indicators, log entry for document "02", then build and send the attendance
 * list. The EnvioEstadistico.Instancia singleton holds the data being sent, and each generate step
 * clears its collection before refilling it. CalcularPDA and CreaArchivo are invoked directly, so
 * the host must attach handlers before running the command.
 */
using System;
using System.Linq;
using System.Text;
using System.Threading;
using System.Data.SqlClient;
using System.Collections.Generic;
using Microsoft.VisualBasic;

using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dao.WebServices;

using BELDETOR.Dto;
using BELDETOR.Dto.Control;
using BELDETOR.Dto.Personal;
using BELDETOR.Dto.WebServices;
using ReporteEstadistico = BELDETOR.Dto.ControlPoblacion.ReporteEstadisticoDto;

using BELDETOR.Framework.Exceptions;
using BELDETOR.Framework.Util;

using IxdeVio.Web.Service.wsRecepcionEstadistico;

namespace IxdeVio.Web.Service.Proxy.EnvioEstadistico
{
    /// <summary>
    /// Works through sqlConnection, sqlTransaction, AddValidationError, exceptionList and
    /// bIsEncrypted, which are not declared in this class and come from AbstractCmd. Every DAO here
    /// is built on the same connection and transaction, so all database reads and writes of one run
    /// share that transaction.
    /// </summary>
    public class EnvioEstadisticoEnviarCmd : AbstractCmd
    {

        #region Declaracion de la clase Evento.

        /// <summary>
        /// UI callback for progress notes and questions. The ref respuesta argument carries the
        /// user's answer back, and when no handler is attached the answer stays at the value the
        /// caller set, which is 0 in every call here.
        /// </summary>
        public event Mensaje MandaMensaje;
        /// <summary>
        /// Receives the attendance totals of up to eleven rooms plus a day count and returns one
        /// value per room. ValidaReporteEstadistico reads the result by the same index as its room
        /// list.
        /// </summary>
        public event PDA CalcularPDA;
        /// <summary>
        /// Called once per report group with the attendance array and the filtered room list. A
        /// true result lets the rows be queued for sending, and false aborts the group with a
        /// signing error.
        /// </summary>
        public event CrearArchivo CreaArchivo;

        /// <summary>
        /// tipoMensaje is passed as true with OkOnly for progress notes, and as false for the
        /// confirmation question and the resend notice.
        /// </summary>
        public delegate void Mensaje(string mensaje, bool tipoMensaje, MsgBoxStyle opcion, ref int respuesta);
        /// <summary>
        /// The first eleven parameters receive listaAsistencias[0..10] in room order, and DL
        /// receives iDiasLaborados of the group's first room.
        /// </summary>
        public delegate int[] PDA(long MLA, long MLB, long MLC,
                                  long MMA, long MMB1, long MMB2, long MMC1, long MMC2,
                                  long MPA, long MPB, long MPC, long DL);
        /// <summary>
        /// Both arguments are passed by ref, so a handler may replace the array or the list the
        /// caller then keeps using.
        /// </summary>
        public delegate bool CrearArchivo(ref int[] parametros, ref List<ReporteEstadistico> listReporteEstadistico);

        #endregion

        /// <summary>
        /// Request data for the run. sMesInfo is read as yyyyMM: characters 0-3 are parsed as the
        /// year and characters 4-5 as the month, so it must hold at least six digits.
        /// </summary>
        private EnvioDocumentoDto envioDocumentoDto;
        /// <summary>
        /// Becomes true only when the last step of the PerformOperation chain returns true, and
        /// GetResult exposes it to the caller.
        /// </summary>
        private Boolean resultP = false;
        /// <summary>
        /// Holds the date stamped on every report row: DateTime.MinValue when the unit is
        /// suspended, otherwise the last attendance date of the month.
        /// </summary>
        private AsistenciaDto asistenciaDto = new AsistenciaDto();
        /// <summary>
        /// Subset of the global list that ValidaReporteEstadistico works on.
        /// ValidaYEnviaReportesEstadisticos reassigns it before each validation call.
        /// </summary>
        private List<ReporteEstadistico> listReporteEstadistico = new List<ReporteEstadistico>();
        /// <summary>
        /// Every report row for the unit, delegation, month and movement type. The filtered subsets
        /// reference these same row objects.
        /// </summary>
        private List<ReporteEstadistico> listReporteEstadisticoGlobal = new List<ReporteEstadistico>();
        /// <summary>
        /// Receipt folio returned by the statistical report send. It stays empty until that send
        /// answers, and CancelaEnvio uses it to find the log entry to reset.
        /// </summary>
        private string sReciboEstadistico = "";
        /// <summary>
        /// Compared against Suspension.Si to decide whether attendance dates are looked up at all.
        /// </summary>
        private short iSuspension;

        /// <summary>
        /// Cleared when the indicator or attendance send fails, which stops PerformOperation from
        /// sending the attendance list.
        /// </summary>
        private bool validaEnvisListaAsistencia = true;
        private bool validaEnviaListaSalasDisp = true;

        /// <summary>
        /// The month, unit and certificate data come from dto. bIsEncrypted is set to true for
        /// every instance of this command.
        /// </summary>
        public EnvioEstadisticoEnviarCmd(EnvioDocumentoDto dto, short iSuspension)
        {
            this.envioDocumentoDto = dto;
            this.iSuspension = iSuspension;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "EnvioEstadisticoEnviarCmd";
        }

        protected override string GetArgumentString()
        {
            return "";
        }

        /// <summary>
        /// Returning true makes the command run inside sqlTransaction, and every DAO below is
        /// constructed with that transaction.
        /// </summary>
        protected override Boolean IsTransactional()
        {
            return true;
        }

        /// <summary>
        /// Forwards to MandaMensaje only when a handler is attached. Without one, respuesta is left
        /// untouched and the flow continues as though the user accepted.
        /// </summary>
        private void MuestraMensaje(string mensaje, Boolean tipoMensaje, MsgBoxStyle opcion, ref int respuesta)
        {
            if (MandaMensaje != null) MandaMensaje(mensaje, tipoMensaje, opcion, ref respuesta);
        }

        /// <summary>
        /// Runs in a fixed order: local month-closure check, then loading the year, month and
        /// suspension into the shared singleton, then the remote certificate check, then the user's
        /// confirmation. Only a WebException from the certificate call is turned into messages; any
        /// other exception leaves the method.
        /// </summary>
        protected override Boolean IsValidInput()
        {
         
            BitacoraCierreDao daoCierre = new BitacoraCierreDao(this.sqlConnection, this.sqlTransaction);
            BitacoraCierreDto dto = new BitacoraCierreDto();
            bool estCierreEnBitacora = false;

            dto.sMesCierre = envioDocumentoDto.sMesInfo;
            // A null result from the closure query is treated the same as an open month, so the
            // send is refused.
            dto = daoCierre.GET_ESTATUS_CIERRE_MES(dto);
            if (dto != null)
                estCierreEnBitacora = dto.bEstatus;

            if (!estCierreEnBitacora)
            {
                this.AddValidationError("Por favor corra el proceso de Cierre de Mes para el mes que seleccionó.");
                return false;                    
            }
           
            // The singleton needs Anio, Mes and iSuspension before the certificate check and the
            // later sends. For a value such as "yyyyMM", Substring(0,4) gives the year and
            // Substring(4,2) the month number.
            EnvioEstadistico.Instancia.Anio = Convert.ToInt32(envioDocumentoDto.sMesInfo.Substring(0, 4));
            EnvioEstadistico.Instancia.Mes = Convert.ToInt32(envioDocumentoDto.sMesInfo.Substring(4, 2));
            EnvioEstadistico.Instancia.iSuspension = this.iSuspension;

            try
            {
                // Checks the RFC and certificate path against the security server named in
                // Constants. A false result stops validation with the certificate message.
                if (!EnvioEstadistico.Instancia.VerificaCertificadoDigital(envioDocumentoDto.sRFC,
                    envioDocumentoDto.sPathCertificado, Constants.gsServerSeguriBELDETOR))
                {
                    this.AddValidationError("Certificado digital inválido, asegúrese que no haya expirado y que sea el certificado adecuado.");
                    return false;
                }

                String alerta = "Antes de hacer este envío verifique que no tenga reportes " +
                    "estadísticos o listas de asistencia de meses anteriores pendientes por envíar, " +
                    "ya que si realiza este envío no podrá enviarlos. ¿Desea continuar con el envío?";
                int respuesta = 0;
                this.MuestraMensaje(alerta, false, MsgBoxStyle.YesNo, ref respuesta);

                // The answer value 1 is taken as refusal. Any other value, including the untouched
                // 0 when no handler exists, lets validation pass.
                if (respuesta == 1)
                {
                    return false;
                }
            }
            catch (System.Net.WebException ex)
            {
                this.ObtieneError(ex);
                return false;
            }
            
            return true;
        }

        /// <summary>
        /// Turns a WebException status into one validation message. Statuses without a case here
        /// add no message, so the caller returns false with no text for them.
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
                // Kept so that a WebException carrying the Success status still yields a message
                // rather than none.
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

        /// <summary>
        /// Resets resultP, then prepares data before any send. The nested ifs stop at the first
        /// step that returns false. Each step records its own messages, so the caller reads the
        /// errors to learn where the chain stopped.
        /// </summary>
        protected override Boolean PerformOperation()
        {
            resultP = false;

            // With suspension on, no attendance query is made, and every row gets
            // DateTime.MinValue as its last service day.
            if (iSuspension == (short)Suspension.Si)
            {
                asistenciaDto.dFecha = DateTime.MinValue;
            }
            else
            {
                AsistenciaDao daoAsistencia =
                    new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
                asistenciaDto.sMesIngreso = envioDocumentoDto.sMesInfo;
                // Takes the last attendance date of the month, using asistenciaDto with
                // sMesIngreso set to the month being sent.
                asistenciaDto.dFecha = daoAsistencia.GET_ULTIMA_ASISTENCIA_MES(asistenciaDto).dFecha;
            }

            ReporteDao daoReporteEstadistico =
                    new ReporteDao(this.sqlConnection, this.sqlTransaction);
            ReporteEstadistico dtoReporteEstadistico = new ReporteEstadistico();
            dtoReporteEstadistico.sCveNumeroUnidad = envioDocumentoDto.sCveNumeroUnidad;
            dtoReporteEstadistico.sCveDelegacion = envioDocumentoDto.sCveDelegacion;
            dtoReporteEstadistico.sMesConsulta = envioDocumentoDto.sMesInfo;
            dtoReporteEstadistico.sCveTipoMovimiento = envioDocumentoDto.sTipoMovimiento;
            // The global list is rebuilt on each run from unit, delegation, month and movement
            // type. All later filtering works on this list.
            listReporteEstadisticoGlobal = daoReporteEstadistico.SEARCH_REPORTE_ESTADISTICO(dtoReporteEstadistico);

            // The statistical DTO later reads dFechaUltimoDiaServicio.Value, so every row must be
            // stamped here before validation.
            foreach (ReporteEstadistico reporteEstRecord in listReporteEstadisticoGlobal)
            {
                reporteEstRecord.dFechaUltimoDiaServicio = asistenciaDto.dFecha;
            }

            // ObtieneDescripcionSala walks listReporteEstadisticoGlobal, so the filtered lists built
            // later share the same records and already carry the room descriptions.
            if (ObtieneDescripcionSala())
            {
                //Envia Reportes Estadisticos
                if (validaEnvioDocumento("01"))
                {
                    // validaEnvioDocumento("01") has already written or refreshed the log entry
                    // for the statistical document. This call validates each report group and
                    // sends the statistical file only when all groups pass.
                    if (ValidaYEnviaReportesEstadisticos())
                    {
                        //Envia Indicadore de personal
                        if (GenerarIndicadorPersonal())
                        {
                            // Runs only after the indicators were generated. A failed indicator
                            // send still returns true but clears validaEnvisListaAsistencia, so
                            // the next condition fails.
                            if (EnviaIndicadorPersonal())
                            {
                                //Envia Lista de asistencia
                                if (validaEnvioDocumento("02") && validaEnvisListaAsistencia)
                                {
                                    // The && evaluates validaEnvioDocumento("02") first, so the
                                    // attendance log entry is written or refreshed even when
                                    // validaEnvisListaAsistencia is already false.
                                    if (GeneraListaAsistencia())
                                    {
                                        // EnviaListaAsistencia returns true both on success and
                                        // after its handled failures, so resultP is set in both
                                        // cases. The messages added during the send tell the two
                                        // apart.
                                        if (EnviaListaAsistencia())
                                            resultP = true;
                                    }
                                }
                            }
                        }
                    }
                }
            }

            // Returns the same value that GetResult reports later.
            return resultP;
        }

        /// <summary>
        /// Lets the caller read the outcome after the command has run.
        /// </summary>
        public Boolean GetResult()
        {
            return resultP;
        }

        /// <summary>
        /// Decides from the send log whether document tipoDoc may go out this month, and records
        /// the attempt. For example, a log row with status 3 blocks the send. A row with status 0
        /// counts as an unfinished earlier attempt, so its send date is refreshed. No row at all
        /// inserts a new entry with status 0. Status 0 is also the value CancelaEnvio writes back,
        /// which is why a cancelled send can be retried.
        /// </summary>
        private bool validaEnvioDocumento(string tipoDoc)
        {
            bool result = true;

            BitacoraEnviosDao daoBitacora = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            BitacoraEnvioExtendedDto dtoBitacora = new BitacoraEnvioExtendedDto();
            dtoBitacora.sMesInfo = envioDocumentoDto.sMesInfo;
            dtoBitacora.sTipoDocumento = tipoDoc;
            // The DAO receives the accepted statuses as one comma-separated string. Statuses 1, 3,
            // 4 and 5 all count as an already completed send.
            dtoBitacora.sEstatusIN = "1, 3, 4, 5";

            int respuesta = 0;
            this.MuestraMensaje("Validando Informacíon.", true, MsgBoxStyle.OkOnly, ref respuesta);
            
            // Any match blocks the send, and the month name and year are put into the error
            // message.
            if (daoBitacora.COUNT_ENVIO_DOC_POR_MES_ESTATUS(dtoBitacora) != 0)
            {
                // Constants.RegresaMes receives the month number parsed from characters 4-5 of
                // sMesInfo, and the year comes from characters 0-3.
                String mensaje = "El reporte no puede enviarse debido a que ya " +
                    "realizó el envío de los documentos de " + Constants.RegresaMes(
                    Convert.ToInt32(dtoBitacora.sMesInfo.Substring(4, 2))) + "de " +
                    dtoBitacora.sMesInfo.Substring(0,4);
                this.exceptionList.Add(new InvalidInputException("ERROR_VALIDA_ESTADISTICO", mensaje));
                return false;
            }

            // The second query reuses the same DTO and looks only for status 0.
            dtoBitacora.sEstatusIN = "0";
            if (daoBitacora.COUNT_ENVIO_DOC_POR_MES_ESTATUS(dtoBitacora) != 0)
            {
                // The resend notice is shown only for the statistical document. A pending
                // attendance entry is refreshed without a message.
                if (dtoBitacora.sTipoDocumento.Equals("01"))
                {
                    this.MuestraMensaje("El sistema ha detectado que realizó con anterioridad un envío del documento. " +
                                        "Debido a que el envío anterior no se completó satisfactoriamente se le permitirá enviarlo nuevamente ",
                                        false, MsgBoxStyle.Information, ref respuesta);
                }

                if (!daoBitacora.UPDATE_FECHA_ENVIO(dtoBitacora))
                {
                    this.AddValidationError("Error inesperado al registrar el movimiento de envío en bitácora.");
                    return false;
                }
            }
            else
            {                
                BitacoraEnviosDto dtoNewBitacora = new BitacoraEnviosDto();
                // Formatting the current time as a short date and parsing it back stores the date
                // with a midnight time.
                dtoNewBitacora.dFecha_Envio = Convert.ToDateTime(DateTime.Now.ToShortDateString());
                dtoNewBitacora.sMesInfo = envioDocumentoDto.sMesInfo;
                dtoNewBitacora.sTipoDocumento = tipoDoc;
                dtoNewBitacora.iEstatus = 0;

                if (!daoBitacora.INSERT_BITACORA_ENVIO(dtoNewBitacora))
                {
                    this.AddValidationError("Error inesperado al registrar el movimiento de envío en bitácora.");
                    return false;
                }
            }

            return result;
        }

        /// <summary>
        /// Splits the month's rows by iClasificacionReporte (1, 2 and 3) and by normal versus
        /// special rooms, and validates each group. Special rooms are checked only when
        /// Constants.gsCveEsquema is "Y". The send happens only when every checked group passes.
        /// Every validation call runs even after one fails, so the messages of all failing groups
        /// are collected.
        /// </summary>
        private bool ValidaYEnviaReportesEstadisticos()
        {
            Boolean result = false;
            // Room keys treated as special rooms. Their rows are kept apart from the normal groups
            // and are validated only under scheme "Y".
            List<string> listaSalasEspeciales = new List<String>() { "112", "113", "114", "115" };
            Boolean veriNormalResTotal = false;
            Boolean veriNormalResInf = false;
            Boolean veriNormalResAden = false;
            Boolean veriEspecialesResTotal = false;
            Boolean veriEspecialesResInf = false;
            Boolean veriEspecialesResAden = false;
            Boolean veriFinal = false;

            // Cleared once for the whole run. Each passing ValidaReporteEstadistico call then
            // appends its group's rows, so one send carries every group.
            EnvioEstadistico.Instancia.DatosEstadisticos.Clear();

            // Normal rooms with classification 1.
            listReporteEstadistico = listReporteEstadisticoGlobal.Where(x => x.iClasificacionReporte == 1
                                                                        && !listaSalasEspeciales.Contains(x.sCveNumeroSala)).ToList();
            veriNormalResTotal = this.ValidaReporteEstadistico();

            listReporteEstadistico = listReporteEstadisticoGlobal.Where(x => x.iClasificacionReporte == 2
                                                                        && !listaSalasEspeciales.Contains(x.sCveNumeroSala)).ToList();
            veriNormalResInf = this.ValidaReporteEstadistico();

            listReporteEstadistico = listReporteEstadisticoGlobal.Where(x => x.iClasificacionReporte == 3
                                                                        && !listaSalasEspeciales.Contains(x.sCveNumeroSala)).ToList();
            veriNormalResAden = this.ValidaReporteEstadistico();

            // Under scheme "Y" the three special groups are also checked. A special group with no
            // rows fails its check, because ValidaReporteEstadistico rejects an empty list.
            if (Constants.gsCveEsquema == "Y")
            {
                listReporteEstadistico = listReporteEstadisticoGlobal.Where(x => x.iClasificacionReporte == 1
                                                                             && listaSalasEspeciales.Contains(x.sCveNumeroSala)).ToList();
                veriEspecialesResTotal = this.ValidaReporteEstadistico();

                listReporteEstadistico = listReporteEstadisticoGlobal.Where(x => x.iClasificacionReporte == 2
                                                                        && listaSalasEspeciales.Contains(x.sCveNumeroSala)).ToList();
                veriEspecialesResInf = this.ValidaReporteEstadistico();

                listReporteEstadistico = listReporteEstadisticoGlobal.Where(x => x.iClasificacionReporte == 3
                                                                        && listaSalasEspeciales.Contains(x.sCveNumeroSala)).ToList();
                veriEspecialesResAden = this.ValidaReporteEstadistico();
            }

            // `!= false` on a bool gives the same result as testing it directly, so this requires
            // all three normal groups to pass.
            if (veriNormalResTotal && veriNormalResInf != false && veriNormalResAden)
            {
                veriFinal = true;

                if (Constants.gsCveEsquema == "Y")
                {
                    // Under scheme "Y" a special group failure overturns the true set just above,
                    // so no file is sent.
                    if (veriEspecialesResTotal && veriEspecialesResInf != false && veriEspecialesResAden)
                    {
                        veriFinal = true;
                    }
                    else
                    {
                        veriFinal = false;
                    }
                }
            }

            // result stays false unless every group passed and EnviaDocumentoEstadistico
            // succeeded.
            if (veriFinal)
            {
                result = this.EnviaDocumentoEstadistico();
            }

            return result;
        }

        /// <summary>
        /// Works on listReporteEstadistico as set by the caller. It rejects an empty group and
        /// rooms without a validation code, then builds a log of each room's code and requires
        /// every room to be "00". After that it computes per-room averages through CalcularPDA,
        /// calls CreaArchivo, and appends one service DTO per room to DatosEstadisticos.
        /// </summary>
        private bool ValidaReporteEstadistico()
        {
            // Declaración de variables
            Boolean result = true;
            // Starts the log text returned to the user when any room fails. Each room later adds
            // its description and the text for its code.
            String logValidaciones = "Resultados de validacion del reporte:" +
                                    (Convert.ToChar(10)).ToString() + (Convert.ToChar(13)).ToString();
            int resultadosPositivos = 0;
            int respuesta = 0;
            int indice;
            int indiceLista;
            int[] listaAsistencias;
            int[] listaPDAs;
            String validacion;
            // Number of rooms in the group. It is compared with the count of "00" codes to decide
            // pass or fail.
            int cantidadSalas = listReporteEstadistico.Count;

            this.MuestraMensaje("Generando Reporte Estadistico.", true, MsgBoxStyle.OkOnly, ref respuesta);
            
            // An empty group fails with its own message before any room is checked.
            if (cantidadSalas == 0)
            {
                this.AddValidationError("No hay información para generar el reporte estadistico.");
                return false;
            }

            for (indice = 0; indice < cantidadSalas; indice++)
            {
                // An empty validation code means the room's data was never checked centrally. The
                // first such room stops the method with the synchronisation message.
                validacion = listReporteEstadistico[indice].sResultadoValidacion;
                if (validacion.Equals(""))
                {
                    this.AddValidationError("Es necesario que antes de generar el reporte sincronize sus datos " +
                                            "con el nivel central.");
                    return false;
                }

                logValidaciones += (Convert.ToChar(10) + Convert.ToChar(13)).ToString() +
                                    listReporteEstadistico[indice].sDescripcionSala + ": ";

                // Only "00" adds to resultadosPositivos. Codes "01" to "06" and "99" add a
                // specific explanation, and any other code adds a generic one, but all of them
                // fail the group.
                switch (validacion)
                {
                    case "00":
                        logValidaciones += "Datos correctos.";
                        resultadosPositivos += 1;

                        break;
                    case "01":
                        logValidaciones += "El total de inscripción al final de mes anterior es " + 
                            "diferente a la inscripción al iniciar el mes.";
                        break;
                    case "02":
                        logValidaciones += "El total de inscripción al iniciar el mes es diferente " +
                            " al total de inscripción al inicio del mes más las inscripciones " +
                            " durante el mes." ;
                        break;
                    case "03":
                        logValidaciones += " El total de bajas es diferente a las bajas " +
                            "por límite de edad " +
                            " más las bajas por otras causas.";
                        break;
                    case "04":
                        logValidaciones += "El total de inscripción al final del mes " +
                            " es diferente a las niñas más los niños.";
                        break;
                    case "05":
                        logValidaciones += "El total de inscripción al final del mes " +
                            "es diferente al total de inscripción menos el total de bajas.";
                        break;
                    case "06":
                        logValidaciones += "El total de asistencias más el total de faltas justificadas e " +
                            "injustificadas no puede ser mayor al " +
                            "total de inscripción al final del mes más el total de bajas por los días " +
                            "laborados.";
                        break;
                    case "99":
                        logValidaciones += "No se encontró información para definir el problema.";
                        break;
                    default:
                        logValidaciones += "Validación no definida";
                        break;
                }
            }
            // For example, with 4 rooms of which 3 are "00", the counts differ. The whole log then
            // goes into exceptionList as one ERROR_ESTADISTICO exception, and nothing from this
            // group is queued.
            if (cantidadSalas != resultadosPositivos)
            {
                logValidaciones += (Convert.ToChar(10) + Convert.ToChar(13) + Convert.ToChar(10) + Convert.ToChar(13)).ToString() +
                    "Para poder hacer el envío del reporte tendrá que corregir la información.";
                this.exceptionList.Add(new InvalidInputException("ERROR_ESTADISTICO", logValidaciones));
                return false;
            }

            // Obtención de listas de valores de reporte estadístico
            listaAsistencias = new int[11];
            indiceLista = listReporteEstadistico.Count;

            for (indice = 0; indice < indiceLista; indice++)
            {
                // Copies each room's attendance in list order. Slots past the room count keep
                // their default 0, so for 3 rooms positions 3 to 10 are passed to CalcularPDA as
                // 0.
                listaAsistencias[indice] = listReporteEstadistico[indice].iAsistencias;
            }

            listaPDAs = new int[11];
            // The day count comes only from the first room of the group. The returned array is
            // later read with the room's list index.
            listaPDAs = CalcularPDA(listaAsistencias[0], listaAsistencias[1], listaAsistencias[2],
                                    listaAsistencias[3], listaAsistencias[4], listaAsistencias[5], listaAsistencias[6], listaAsistencias[7],
                                    listaAsistencias[8], listaAsistencias[9], listaAsistencias[10], listReporteEstadistico[0].iDiasLaborados);
           
            // CreaArchivo gets the same attendance array and room list. Only a true result lets
            // the rows be mapped and queued.
            if (CreaArchivo(ref listaAsistencias, ref listReporteEstadistico))
            {
                for (indice = 0; indice < indiceLista; indice++)
                {
                    // Maps the row field by field onto the service DTO. The average comes from the
                    // CalcularPDA result rather than from the row.
                    wsRecepcionEstadistico.ReporteEstadisticoDto estadistico = new wsRecepcionEstadistico.ReporteEstadisticoDto();
                    estadistico.CveTipoMovimiento = listReporteEstadistico[indice].sCveTipoMovimiento;
                    estadistico.Anio = listReporteEstadistico[indice].siAnio;
                    estadistico.Mes = listReporteEstadistico[indice].iMes;
                    estadistico.DiasLaborados = listReporteEstadistico[indice].iDiasLaborados;
                    estadistico.AseguradosMadres = listReporteEstadistico[indice].iMadresAsegurados;
                    estadistico.AseguradosPadres = listReporteEstadistico[indice].iPadresAsegurados;
                    estadistico.MadresDRARONO = listReporteEstadistico[indice].iMadresDRARONO;
                    estadistico.PadresDRARONO = listReporteEstadistico[indice].iPadresDRARONO;
                    estadistico.MadresBecariosDRARONO = listReporteEstadistico[indice].iMadresBecariosDRARONO;
                    estadistico.PadresBecariosDRARONO = listReporteEstadistico[indice].iPadresBecariosDRARONO;
                    estadistico.MadresContinuidad = listReporteEstadistico[indice].iMadresContinuidad;
                    estadistico.PadresContinuidad = listReporteEstadistico[indice].iPadresContinuidad;
                    estadistico.CveNumeroSala = listReporteEstadistico[indice].sCveNumeroSala;
                    estadistico.CapacidadInstalada = listReporteEstadistico[indice].iCapacidadInstalada;
                    estadistico.PoblacionMesAnterior = listReporteEstadistico[indice].iPoblacionMesAnterior;
                    estadistico.NinosEntran = listReporteEstadistico[indice].iNinosEntran;
                    estadistico.NinosSalen = listReporteEstadistico[indice].iNinosSalen;
                    estadistico.MesAnterior = listReporteEstadistico[indice].sMesAnterior;
                    estadistico.Asegurados = listReporteEstadistico[indice].siAsegurados;
                    estadistico.UsuariosAsegurados = listReporteEstadistico[indice].siUsuariosAsegurados;
                    estadistico.Ninos = listReporteEstadistico[indice].siNinos;
                    estadistico.TotalDrarono = listReporteEstadistico[indice].siTotalDRARONO;
                    estadistico.SolicitudesAsegurados = listReporteEstadistico[indice].iSolicitudesPendientesAsegurados;
                    estadistico.SolicitudesDrarono = listReporteEstadistico[indice].iSolicitudesPendientesDRARONO;
                    estadistico.SolicitudesBecariosDRARONO = listReporteEstadistico[indice].iSolicitudesPendientesBecariosDRARONO;
                    estadistico.FaltasJustificadas = listReporteEstadistico[indice].iFaltasJustificadas;
                    estadistico.MesSiguiente = listReporteEstadistico[indice].sMesSiguiente;
                    estadistico.PoblacionNinos = listReporteEstadistico[indice].iPoblacionNinos;
                    estadistico.PoblacionNinas = listReporteEstadistico[indice].iPoblacionNinas;
                    estadistico.PoblacionFinMes = listReporteEstadistico[indice].iPoblacionFinmes;
                    estadistico.Asistencias = listReporteEstadistico[indice].iAsistencias;
                    // listaPDAs[indice] belongs to the room at the same position in
                    // listReporteEstadistico.
                    estadistico.PromedioDiarioAsistencias = listaPDAs[indice];
                    estadistico.AlInicioMes = listReporteEstadistico[indice].iAlinicioMes;
                    estadistico.DuranteMes = listReporteEstadistico[indice].iDuranteMes;
                    estadistico.TotalInscripciones = listReporteEstadistico[indice].iTotalInscripciones;
                    estadistico.RetirosLimiteEdad = listReporteEstadistico[indice].iRetirosLimiteEdad;
                    estadistico.RetirosOtrasCausas = listReporteEstadistico[indice].iRetirosOtrasCausas;
                    estadistico.TotalRetiros = listReporteEstadistico[indice].iTotalRetiros;
                    estadistico.DiasPorSala = listReporteEstadistico[indice].iDiasPorSala;
                    estadistico.FaltasInjustificadas = listReporteEstadistico[indice].iFaltasInjustificadas;
                    estadistico.TotalFaltas = listReporteEstadistico[indice].iTotalFaltas;

                    estadistico.NinosAseguradas = listReporteEstadistico[indice].iNinosAseguradas;
                    estadistico.NinosDRARONO = listReporteEstadistico[indice].iNinosDRARONO;
                    estadistico.NinosBecariosDRARONO = listReporteEstadistico[indice].iNinosBecarios;
                    estadistico.NinosContinuidad = listReporteEstadistico[indice].iNinosContinuidad;
                    estadistico.TotalNinos = listReporteEstadistico[indice].iTotalNinos;
                    estadistico.FactorSala = listReporteEstadistico[indice].fFactorNinoPorSala;
                    estadistico.TotalSolicitudesPendientes = listReporteEstadistico[indice].iTotalSolicitudesPendientes;
                    estadistico.SolicitudesTramite = listReporteEstadistico[indice].iSolicitudesTramite;
                    estadistico.BecadosSEP = listReporteEstadistico[indice].iBecadosSEP;
                    estadistico.DispAutorizada = listReporteEstadistico[indice].iDispAutorizada;
                    estadistico.DispSugerida = listReporteEstadistico[indice].iDispSugerida;
                    // .Value is safe here because PerformOperation stamped a date on every row of
                    // the global list before any validation.
                    estadistico.FechaUltimoDiaServicio = listReporteEstadistico[indice].dFechaUltimoDiaServicio.Value;
                    estadistico.DiasHabiles = listReporteEstadistico[indice].iDiasHabiles;
                    // Sends the report classification (1, 2 or 3) as the statistical type, so the
                    // receiver can tell the groups apart within one send.
                    estadistico.IdTipoEstadistico = Convert.ToInt16(listReporteEstadistico[indice].iClasificacionReporte);

                    // Appends to the collection cleared once in ValidaYEnviaReportesEstadisticos,
                    // so rows from earlier groups stay in it.
                    EnvioEstadistico.Instancia.DatosEstadisticos.Agregar(estadistico);
                }
            }
            else
            {
                this.AddValidationError("Ocurrió un Error al Firmar el Documento Estadístico.");
                return false;
            }

            indice = 0;
            indiceLista = 0;

            return result;
        }

        /// <summary>
        /// Looks up each global row's room key and writes the returned description onto that row.
        /// The first key without a description adds an error and stops the method, leaving later
        /// rows unfilled. The result of each lookup replaces dto, and the next query is built on
        /// that returned object.
        /// </summary>
        private bool ObtieneDescripcionSala()
        {
            bool result = true;

            NumeroSalaDto dto = new NumeroSalaDto();
            NumeroSalaDao daoNumSala = new NumeroSalaDao(this.sqlConnection, this.sqlTransaction);

            foreach (ReporteEstadistico reporteEstRecord in listReporteEstadisticoGlobal)
            {
                dto.sCveNumeroSala = reporteEstRecord.sCveNumeroSala;
                dto = daoNumSala.GET_DESC_SALA_BY_CVE(dto);

                if (dto != null)
                {
                    reporteEstRecord.sDescripcionSala = dto.sDescripcion;
                }
                else
                {
                    this.AddValidationError("No se pudo obtener la descripción de la sala.");
                    return false;
                }
            }

            return result;
        }

        /// <summary>
        /// Reads the service timeout, sends the statistical file with the certificate, key and RFC,
        /// and stores the returned folio. With a non-empty folio it marks document "01" as sent and
        /// writes an audit entry. An empty folio skips both writes and the method still returns
        /// true.
        /// </summary>
        private bool EnviaDocumentoEstadistico()
        {
            bool result = true;
            EnvioEstadistico envioEstadistico = EnvioEstadistico.Instancia;

            TimeOutDao daoTimeOut = new TimeOutDao(this.sqlConnection, this.sqlTransaction);

            TimeOutDto dtoTimeOut = new TimeOutDto((short)TipoWebService.ReporteEstadistico);

            try
            {
                // A timeout configured for the statistical service type is used when present.
                dtoTimeOut = daoTimeOut.GET_TIMEOUT(dtoTimeOut);

                // A missing row gives a default of 120. The catch below uses the same default when
                // the lookup throws.
                if (dtoTimeOut == null)
                {
                    dtoTimeOut = new TimeOutDto();
                    dtoTimeOut.iTimeOut = 120;
                }
            }
            catch 
            {
                // Any exception while reading the timeout is swallowed, so the send continues with
                // the default.
                dtoTimeOut = new TimeOutDto();
                dtoTimeOut.iTimeOut = 120;
            }

            int respuesta = 0;
            this.MuestraMensaje("Enviando Reporte Estadistico", true, MsgBoxStyle.OkOnly, ref respuesta);

            try
            {
                // The file path is built from Constants.gsAppPath and the fixed name
                // ReporteEstadistico.xls. Only a WebException is turned into messages; other
                // exceptions leave the method.
                sReciboEstadistico = envioEstadistico.EnvioReporteEstadistico(Constants.gsAppPath + "ReporteEstadistico.xls",
                envioDocumentoDto.sPathCertificado, envioDocumentoDto.sPwdCertificado, Constants.gsServerReporteEstadistico,
                dtoTimeOut.iTimeOut, envioDocumentoDto.sPathKey, envioDocumentoDto.sRFC);
            }
            catch (System.Net.WebException ex)
            {
                this.ObtieneError(ex);
                return false;
            }

            if (!sReciboEstadistico.Equals(""))
            {
                BitacoraEnvioExtendedDto dtoUpdBitacora = new BitacoraEnvioExtendedDto();
                BitacoraEnviosDao daoUpdBitacora = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
                dtoUpdBitacora.sTipoDocumento = "01";
                // iEstatusEnvio 1 marks the document as sent. The folio is stored so the log entry
                // can be matched later, for example by CancelaEnvio.
                dtoUpdBitacora.iEstatusEnvio = 1;
                dtoUpdBitacora.sFolio = sReciboEstadistico;
                dtoUpdBitacora.iEstatus = 0;
                dtoUpdBitacora.dFecha_Envio = Convert.ToDateTime(DateTime.Now.ToShortDateString());
                dtoUpdBitacora.sMesInfo = envioDocumentoDto.sMesInfo;

                if (!daoUpdBitacora.UPDATE_DOCUMENTO_ENVIADO(dtoUpdBitacora))
                {
                    this.AddValidationError("Error al actualizar el estatus de envío del documento estadístico de forma local.");
                    // When the local update fails, the remote send is cancelled with the same
                    // message, and the method returns false.
                    envioEstadistico.Cancelar("Error al actualizar el estatus de envío del documento estadístico de forma local.", Constants.gsServerReporteEstadistico);
                    return false;
                }

                // Writes an audit entry under a newly created OID, with the user name from
                // Constants.Nombre and the current time as description.
                BitacoraDao dao = new BitacoraDao(this.sqlConnection, this.sqlTransaction);
                BitacoraDto dto = new BitacoraDto();
                String oid = "";
                oid = dao.CREATE_OID();
                dto.sNombreUsuario = Constants.Nombre;
                dto.sTipo = "EnviaReporteEstadistico";
                dto.sDescripcion = DateTime.Now.ToString();
                dto.sOIDBitacora = oid;
                dto.dFecha = DateTime.Now;
                dao.INSERT_BITACORA(dto);  
            }

            return result;

        }

        /// <summary>
        /// Collects attendance rows for every shift and room of the unit into DatosListaAsistencia.
        /// It fails when there are no shifts, no rooms, or no attendance with a real date.
        /// </summary>
        private bool GeneraListaAsistencia()
        {
            bool result = true;
            int respuesta = 0;

            this.MuestraMensaje("Generando Reporte de Lista de Asistencia.", true, MsgBoxStyle.OkOnly, ref respuesta);
           
            TurnoDao daoTurno = new TurnoDao(this.sqlConnection, this.sqlTransaction);
            SalaDao daoSala = new SalaDao(this.sqlConnection, this.sqlTransaction);
            ReporteDao daoListAsist = new ReporteDao(this.sqlConnection, this.sqlTransaction);

            List<SalaExtendedDto> listaSalas = new List<SalaExtendedDto>();
            List<TurnoDto> listTurro = new List<TurnoDto>();
            SalaExtendedDto dtoSala = new SalaExtendedDto();
            dtoSala.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
            dtoSala.sCveDelegacion = Constants.gsCveDelegacion;

            // Both lists are loaded first only to reject a unit that has no shifts or no rooms.
            listTurro = daoTurno.SEARCH_TURNO();
            listaSalas = daoSala.SEARCH_SALA(dtoSala);

            if (listTurro.Count == 0)
            {
                this.AddValidationError("No hay turnos registrados.");
                return false;
            }

            if (listaSalas.Count == 0)
            {
                this.AddValidationError("No hay salas registradas.");
                return false;
            }

            // generar estructura
            EnvioEstadistico.Instancia.DatosListaAsistencia.Clear();

            foreach (TurnoDto currentTurno in listTurro)
            {
                // The room list is queried again for each shift. Each query uses the same unit and
                // delegation filter.
                listaSalas = daoSala.SEARCH_SALA(dtoSala);

                EnvioDocumentoDto dtoParam;
                List<BELDETOR.Dto.WebServices.ListaAsistenciaDto> listAsistenciaDto = new List<BELDETOR.Dto.WebServices.ListaAsistenciaDto>();
                foreach (SalaDto currentSala in listaSalas)
                {   
                    dtoParam = new EnvioDocumentoDto();
                    dtoParam.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                    dtoParam.sCveDelegacion = Constants.gsCveDelegacion;
                    dtoParam.sMesConsulta = envioDocumentoDto.sMesInfo;
                    dtoParam.sCveNumeroSala = currentSala.sCveNumeroSala;
                    dtoParam.sCveTurno = currentTurno.sCveTurno;

                    // One query per shift and room pair for the month. For example, 2 shifts and 5
                    // rooms make 10 queries.
                    listAsistenciaDto = daoListAsist.SEARCH_REPORTE_ASISTENCIA_ENVEST(dtoParam);

                    wsRecepcionEstadistico.ListaAsistenciaDto DtoVar;

                    foreach (BELDETOR.Dto.WebServices.ListaAsistenciaDto listaAsistenciaRecord in listAsistenciaDto)
                    {
                        // Rows whose attendance date is DateTime.MinValue are skipped, so rooms
                        // with no attendance add nothing.
                        if (!listaAsistenciaRecord.dFechaAsistencia.Equals(DateTime.MinValue))
                        {
                            DtoVar = new wsRecepcionEstadistico.ListaAsistenciaDto();
                            DtoVar.CveNumeroSala = listaAsistenciaRecord.sCveNumeroSala;
                            DtoVar.CveTurno = listaAsistenciaRecord.sCveTurno;
                            DtoVar.TipoAsistencia = listaAsistenciaRecord.sTipoAsistencia;
                            DtoVar.CURPNino = listaAsistenciaRecord.sCURPNino;
                            DtoVar.FechaInscripcion = listaAsistenciaRecord.dFechaInscripcion;
                            DtoVar.Fecha = listaAsistenciaRecord.dFechaAsistencia;
                            // Copies the DRARONO flag as an explicit true or false.
                            if (listaAsistenciaRecord.bEsAseguradoDRARONO) DtoVar.EsAseguradoDRARONO = true; else DtoVar.EsAseguradoDRARONO = false;
                            DtoVar.SalaAnterior = listaAsistenciaRecord.sSalaAnterior;
                            DtoVar.HoraEntrada = listaAsistenciaRecord.sHoraEntrada;
                            DtoVar.HoraSalida = listaAsistenciaRecord.sHoraSalida;
                            DtoVar.FactorNino = listaAsistenciaRecord.fFactorNino;
                            DtoVar.CveTipoPersonaEntrada = listaAsistenciaRecord.iCveTipoPersonaEntrada;
                            DtoVar.EsManualEntrada = listaAsistenciaRecord.iEsManualEntrada;
                            DtoVar.CvePersonaAutorizadaEntrada = listaAsistenciaRecord.cCvePersonaAutorizadaEntrada;
                            DtoVar.CveTipoPersonaSalida = listaAsistenciaRecord.iCveTipoPersonaSalida;
                            DtoVar.EsManualSalida = listaAsistenciaRecord.iEsManualSalida;
                            DtoVar.CvePersonaAutorizadaSalida = listaAsistenciaRecord.cCvePersonaAutorizadaSalida;
                            DtoVar.TipoTutorInicio = listaAsistenciaRecord.iTipoTutorInicio;
                            DtoVar.TipoTutorFinal = listaAsistenciaRecord.iTipoTutorFinal;
                            DtoVar.FechaCambioTipoTutor = listaAsistenciaRecord.dFechaCambioTipoTutor;
                            DtoVar.ContinuidadInicio = listaAsistenciaRecord.bContinuidadInicio;
                            DtoVar.ContinuidadFinal = listaAsistenciaRecord.bContinuidadFinal;
                            DtoVar.FechaContinuidad = listaAsistenciaRecord.dFechaContinuidad;

                            EnvioEstadistico.Instancia.DatosListaAsistencia.Agregar(DtoVar);
                        }
                    }
                }
            }

            // The count covers every shift and room together, so the list passes if any pair
            // yielded at least one dated row.
            if (EnvioEstadistico.Instancia.DatosListaAsistencia.Count == 0)
            {
                this.AddValidationError("No hay información para generar el reporte de lista de asistencia.");
                return false;
            }

            return result;

        }

        /// <summary>
        /// Reads two timeouts, one for the send and one for the pre-closing step, which default to
        /// 420 and 600. It then sends the attendance file and marks document "02" as sent. Each
        /// handled failure resets the "01" log entry through CancelaEnvio, clears
        /// validaEnvisListaAsistencia, records a message and returns true.
        /// </summary>
        private bool EnviaListaAsistencia()
        {
            bool result = true;
            string recibo = "";
            EnvioEstadistico envioEstadistico = EnvioEstadistico.Instancia;

            TimeOutDao daoTimeOut = new TimeOutDao(this.sqlConnection, this.sqlTransaction);

            TimeOutDto dtoTimeOutEnvio = new TimeOutDto((short) TipoWebService.ListaAsistencia);
            TimeOutDto dtoTimeOutPrecierre = new TimeOutDto((short)TipoWebService.ListaPrecierreMes);

            try
            {
                // The timeout for the attendance list service type is read here and falls back to
                // 420.
                dtoTimeOutEnvio = daoTimeOut.GET_TIMEOUT(dtoTimeOutEnvio);

                if (dtoTimeOutEnvio == null)
                {
                    dtoTimeOutEnvio = new TimeOutDto();
                    dtoTimeOutEnvio.iTimeOut = 420;
                }
            }
            catch 
            {
                dtoTimeOutEnvio = new TimeOutDto();
                dtoTimeOutEnvio.iTimeOut = 420;
            }

            try
            {
                // A separate timeout for the pre-closing service type falls back to 600. Both
                // values are passed to the same send call.
                dtoTimeOutPrecierre = daoTimeOut.GET_TIMEOUT(dtoTimeOutPrecierre);

                if (dtoTimeOutPrecierre == null)
                {
                    dtoTimeOutPrecierre = new TimeOutDto();
                    dtoTimeOutPrecierre.iTimeOut = 600;
                }
            }
            catch 
            {
                dtoTimeOutPrecierre = new TimeOutDto();
                dtoTimeOutPrecierre.iTimeOut = 600;
            }
            
            int respuesta = 0;
            this.MuestraMensaje("Enviando Reporte de Lista de Asistencia", true, MsgBoxStyle.OkOnly, ref respuesta);


            try
            {
                // The file path is built from Constants.gsAppPath and the fixed name
                // ReporteListaAsistencia.xls.
                recibo = envioEstadistico.EnvioReporteListaAsistencia(Constants.gsAppPath + "ReporteListaAsistencia.xls",
                    envioDocumentoDto.sPathCertificado, envioDocumentoDto.sPwdCertificado,
                    Constants.gsServerListaAsistencia, dtoTimeOutEnvio.iTimeOut, dtoTimeOutPrecierre.iTimeOut);
            }
            catch(System.Net.WebException ex)
            {
                this.ObtieneError(ex);
                // Resets the statistical document's log entry, which carries the folio held in
                // sReciboEstadistico, back to status 0. validaEnvioDocumento then allows "01" to
                // be sent again.
                this.CancelaEnvio("01");
                this.validaEnvisListaAsistencia = false;
                return true;
            }

            try
            {
                // An empty receipt skips the log update and the audit entry, and the method still
                // returns true.
                if (!recibo.Equals(""))
                {
                    BitacoraEnvioExtendedDto dtoUpdBitacora = new BitacoraEnvioExtendedDto();
                    BitacoraEnviosDao daoUpdBitacora = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
                    // Marks document "02" as sent with the folio returned by this send.
                    dtoUpdBitacora.sTipoDocumento = "02";
                    dtoUpdBitacora.iEstatusEnvio = 1;
                    dtoUpdBitacora.sFolio = recibo;
                    dtoUpdBitacora.iEstatus = 0;
                    dtoUpdBitacora.dFecha_Envio = Convert.ToDateTime(DateTime.Now.ToShortDateString());
                    dtoUpdBitacora.sMesInfo = envioDocumentoDto.sMesInfo;

                    if (!daoUpdBitacora.UPDATE_DOCUMENTO_ENVIADO(dtoUpdBitacora))
                    {
                        this.AddValidationError("Error al actualizar el estatus de envío de la lista de asistencia de forma local.");
                        // A failed local update is handled like a failed send: "01" is reset and
                        // the attendance flag is cleared.
                        this.CancelaEnvio("01");
                        this.validaEnvisListaAsistencia = false;
                        return true;
                    }

                    BitacoraDao dao = new BitacoraDao(this.sqlConnection, this.sqlTransaction);
                    BitacoraDto dto = new BitacoraDto();
                    String oid = "";
                    oid = dao.CREATE_OID();
                    // This audit entry records Constants.NombreCompleto, while the statistical
                    // send records Constants.Nombre.
                    dto.sNombreUsuario = Constants.NombreCompleto;
                    dto.sTipo = "EnviaListaAsistencia";
                    dto.sDescripcion = DateTime.Now.ToString();
                    dto.sOIDBitacora = oid;
                    dto.dFecha = DateTime.Now;
                    dao.INSERT_BITACORA(dto); 
                }
            }
            catch (Exception)
            {
                // Any exception during the local recording is reported with a message saying both
                // documents must be sent again, and "01" is reset.
                this.AddValidationError("No se pudo realizar el envío de la lista de asistencia. Tendrá que hacer nuevamente el envío de los dos documentos.");
                this.CancelaEnvio("01");
                this.validaEnvisListaAsistencia = false;
                return true;
            }

            return result;
        }

        /// <summary>
        /// Groups the month's staff rows by CURP into one indicator per person, each holding its
        /// attendance entries. A new person starts whenever a row's CURP differs from the previous
        /// row's, so rows for the same person must be adjacent. For example, rows for A, A, B give
        /// two indicators, and A can hold up to two attendance entries.
        /// </summary>
        private bool GenerarIndicadorPersonal()
        {
            bool result = true;
            int respuesta = 0;

            this.MuestraMensaje("Generando Indicadores.", true, MsgBoxStyle.OkOnly, ref respuesta);

            // Both shared collections are emptied so that indicators from an earlier run are not
            // sent again.
            EnvioEstadistico.Instancia.DatosIndicadorPersonal.Clear();
            EnvioEstadistico.Instancia.AsistenciasPersonal.Clear();

            EnvioDocumentoDto dto = new EnvioDocumentoDto();
            dto.sMesConsulta = envioDocumentoDto.sMesInfo;

            IndicadorPersonalDao daoIndicador = new IndicadorPersonalDao(this.sqlConnection, this.sqlTransaction);

            List<PersonalEnvioExtendedDto> listaIndicador = new List<PersonalEnvioExtendedDto>();
            // Each returned row carries both the person's data and, optionally, one day of
            // attendance.
            listaIndicador = daoIndicador.SEARCH_PERSONAL_ENVIO_INDPER(dto);

            wsRecepcionEstadistico.IndicadorPersonalDto indicadorPersonal = null;
            wsRecepcionEstadistico.AsistenciaPersonalDto asistenciaPersonal;

            String CurpRecord = "";

            foreach (PersonalEnvioExtendedDto IndicadorRecord in listaIndicador)
            {
                if (!CurpRecord.Equals(IndicadorRecord.sCurp))
                {
                    // The previous person is added, even when no attendance was collected for
                    // them, as the last person is below.
                    if (indicadorPersonal != null)
                    {
                        // The attendance gathered so far belongs to the previous person. It is
                        // attached before the collection is cleared for the new CURP.
                        indicadorPersonal.Asistencia = EnvioEstadistico.Instancia.AsistenciasPersonal.Arreglo();
                        EnvioEstadistico.Instancia.DatosIndicadorPersonal.Add(indicadorPersonal);
                    }

                    CurpRecord = IndicadorRecord.sCurp;
                    EnvioEstadistico.Instancia.AsistenciasPersonal.Clear();

                    indicadorPersonal = new wsRecepcionEstadistico.IndicadorPersonalDto();
                    indicadorPersonal.sCurp = IndicadorRecord.sCurp;
                    // The nullable category, state, municipality, contract state and status values
                    // are read with .Value, so the query must return them for every person row.
                    indicadorPersonal.siCveCategoria = IndicadorRecord.siCveCategoria.Value;
                    indicadorPersonal.sCveTurno = IndicadorRecord.sCveTurno;
                    indicadorPersonal.sMesInfo = envioDocumentoDto.sMesInfo;

                    wsRecepcionEstadistico.PersonalDto DatosGralPer = new wsRecepcionEstadistico.PersonalDto();

                    DatosGralPer.sApellidoMaterno = IndicadorRecord.sApellidoMaterno;
                    DatosGralPer.sApellidoPaterno = IndicadorRecord.sApellidoPaterno;
                    DatosGralPer.sCalle = IndicadorRecord.sCalle;
                    DatosGralPer.sCodigoPostal = IndicadorRecord.sCodigoPostal;
                    DatosGralPer.sColonia = IndicadorRecord.sColonia;
                    DatosGralPer.sCorreoElectronico = IndicadorRecord.sCorreoElectronico;
                    DatosGralPer.sCveEstadoCivil = IndicadorRecord.sCveEstadoCivil;
                    DatosGralPer.sCveNumeroSala = IndicadorRecord.sCveNumeroSala;
                    DatosGralPer.siCveEntidadFederativa = IndicadorRecord.siCveEntidadFederativa.Value;
                    DatosGralPer.siCveEstadoContrato = IndicadorRecord.siCveEstadoContrato.Value;
                    DatosGralPer.siCveMunicipio = IndicadorRecord.siCveMunicipio.Value;
                    DatosGralPer.siEstatus = IndicadorRecord.siEstatus.Value;
                    DatosGralPer.sNombre = IndicadorRecord.sNombre;
                    DatosGralPer.sNss = IndicadorRecord.sNss;
                    DatosGralPer.sNumeroExterior = IndicadorRecord.sNumeroExterior;
                    DatosGralPer.sNumeroInterior = IndicadorRecord.sNumeroInterior;
                    DatosGralPer.sObservaciones = IndicadorRecord.sObservaciones;
                    DatosGralPer.sTelefono = IndicadorRecord.sTelefono;
                    DatosGralPer.sTelefonoCelular = IndicadorRecord.sTelefonoCelular;

                    indicadorPersonal.DatosGenerales = DatosGralPer;

                }

                // A row whose day is DateTime.MinValue adds the person without an attendance
                // entry. Rows with a real day add one entry under the current person.
                if (!IndicadorRecord.dDia.Equals(DateTime.MinValue))
                {
                    asistenciaPersonal = new wsRecepcionEstadistico.AsistenciaPersonalDto();
                    asistenciaPersonal.dFecha = IndicadorRecord.dDia.Value;
                    asistenciaPersonal.iConsecutivoEntrada = IndicadorRecord.iConsecutivoEntrada.Value;
                    asistenciaPersonal.iConsecutivoSalida = IndicadorRecord.iConsecutivoSalida.Value;
                    asistenciaPersonal.sCveNumeroSala = IndicadorRecord.sCveNumeroSalaDia;
                    asistenciaPersonal.sHoraEntrada = IndicadorRecord.sHoraEntrada;
                    asistenciaPersonal.sHoraSalida = IndicadorRecord.sHoraSalida;
                    asistenciaPersonal.sTipoAsistencia = IndicadorRecord.sTipoAsistencia;

                    EnvioEstadistico.Instancia.AsistenciasPersonal.Add(asistenciaPersonal);
                }
            }

            // The last person has no following CURP change to trigger the add, so it is added here
            // after the loop.
            if (indicadorPersonal != null)
            {
                indicadorPersonal.Asistencia = EnvioEstadistico.Instancia.AsistenciasPersonal.Arreglo();
                EnvioEstadistico.Instancia.AsistenciasPersonal.Clear();
                EnvioEstadistico.Instancia.DatosIndicadorPersonal.Add(indicadorPersonal);
            }

            return result;
        }

        /// <summary>
        /// Reads the indicator service timeout, defaulting to 420, and sends the indicators built
        /// by GenerarIndicadorPersonal. The service's result becomes this method's result, so a
        /// false answer stops the PerformOperation chain.
        /// </summary>
        private bool EnviaIndicadorPersonal()
        {
            bool result = true;
            EnvioEstadistico envioEstadistico = EnvioEstadistico.Instancia;

           TimeOutDao daoTimeOut = new TimeOutDao(this.sqlConnection, this.sqlTransaction);
            TimeOutDto dtoTimeOutEnvio = new TimeOutDto((short) TipoWebService.IndicadorPersonal);
         
            try
            {
                dtoTimeOutEnvio = daoTimeOut.GET_TIMEOUT(dtoTimeOutEnvio);

                if (dtoTimeOutEnvio == null)
                {
                    dtoTimeOutEnvio = new TimeOutDto();
                    dtoTimeOutEnvio.iTimeOut = 420;
                }
            }
            catch 
            {
                dtoTimeOutEnvio = new TimeOutDto();
                dtoTimeOutEnvio.iTimeOut = 420;
            }


            int respuesta = 0;
            this.MuestraMensaje("Enviando Indicadores", true, MsgBoxStyle.OkOnly, ref respuesta);

            try
            {
                result = envioEstadistico.EnvioReporteIndicadorPersonal(Constants.gsServerIndicadorPersonal,
                    dtoTimeOutEnvio.iTimeOut);
            }
            catch(System.Net.WebException ex)
            {
                // Like the attendance step, a failure rolls back document "01" and disables the
                // attendance send, but returns true.
                this.ObtieneError(ex);
                this.CancelaEnvio("01");
                this.validaEnvisListaAsistencia = false;
                return true;
            }

            return result;
        }

        // Cancela Confirmación de envío de documentos y modifica sus estatatus
        public bool CancelaEnvio(string tipoDocumento)
        {
            // Sets document tipoDocumento's log entry for the month, matched by the statistical
            // folio, back to status 0. validaEnvioDocumento later treats that status as an
            // unfinished send. The callers shown here do not read the returned flag.
            Boolean result = false;

            BitacoraEnviosDao daoUpdBitacora = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            BitacoraEnvioExtendedDto dtoUpdBitacora = new BitacoraEnvioExtendedDto();
            dtoUpdBitacora.sFolio = sReciboEstadistico;
            dtoUpdBitacora.sTipoDocumento = tipoDocumento;
            dtoUpdBitacora.sMesInfo = envioDocumentoDto.sMesInfo;
            dtoUpdBitacora.iEstatus = 0;

            result = daoUpdBitacora.UPDATE_ESTATUS_ENVIO(dtoUpdBitacora);

            return result;
        }

        /// <summary>
        /// When the send log holds exactly one month, this builds the send history from the month
        /// of the activity start date up to that logged month. Any other log count returns false
        /// without a message. A failed history build or any exception adds a message and returns
        /// true.
        /// </summary>
        private Boolean ConfirmaEnvioDocumentos()
        {
            Boolean result = false;

            BitacoraEnviosDao daoBitacora = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);

            List<BitacoraEnviosDto> listaBitacoraEnvio = new List<BitacoraEnviosDto>();

            string mesInfo = "";
            string mesCierre = "";

            try
            {
                listaBitacoraEnvio = daoBitacora.SEARCH_ENVIOS_MES();

                if (listaBitacoraEnvio.Count == 1)
                {
                    SolicitudDao daoSolicitud = new SolicitudDao(this.sqlConnection, this.sqlTransaction);
                    SolicitudDto dtoSolicitud = new SolicitudDto();

                    dtoSolicitud = daoSolicitud.GET_FECHA_INICIO_ACTIVIDADES();

                    if (dtoSolicitud != null)
                    {

                        // Builds a yyyyMM key from the emission date. PadLeft turns month 3 into
                        // "03", so the key always has six characters.
                        mesInfo = dtoSolicitud.dFechaEmision.Value.Year.ToString() + dtoSolicitud.dFechaEmision.Value.Month.ToString().PadLeft(2, '0');
                        mesCierre = listaBitacoraEnvio[0].sMesInfo;

                        result = daoBitacora.CREATE_HISTORIAL_ENVIO(mesInfo, mesCierre);

                        if (!result)
                        {
                            this.AddValidationError("No se pudo crear el historial de envios.");
                            return true;
                        }

                    }
                }
            }
            catch (Exception)
            {
                this.AddValidationError("No se pudo crear el historial de cierres de mes y envíos.");
                return true;
            }
            return result;
        }

        // Usado para mostrar en el cuadro de texto el O10 que recibio el envio del estadistico
        public string GetResultReciboEstadistico()
        {
            // Returns an empty string until the statistical send has received a folio.
            return sReciboEstadistico;
        }

        public EnvioEstadistico GetInstancia()
        {
            // Gives the caller the shared singleton, whose collections still hold the data
            // prepared and sent by this command.
            return EnvioEstadistico.Instancia;
        }

        /// <summary>
        /// Builds a list of single-quoted values for one report row. Unit, scheme, locality and
        /// delegation come from Constants, the rest comes from the row, and pda is inserted after
        /// the attendance count. The order follows the field order used for the service DTO.
        /// </summary>
        private string GetValues(ReporteEstadistico dto, int pda)
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("'" + Constants.gsCveNumeroUnidad + "', '");
            sb.Append(Constants.gsCveEsquema + "', '");
            sb.Append(Constants.gsCveLocalidad + "', '");
            sb.Append(dto.sCveTipoMovimiento + "', '");
            sb.Append(dto.siAnio.ToString() + "', '");
            sb.Append(dto.iMes.ToString() + "', '");
            sb.Append(dto.iDiasLaborados.ToString() + "', '");
            sb.Append(Constants.gsCveDelegacion + "', '");
            sb.Append(dto.iMadresAsegurados.ToString() + "', '");
            sb.Append(dto.iPadresAsegurados.ToString() + "', '");
            sb.Append(dto.iMadresDRARONO.ToString() + "', '");
            sb.Append(dto.iPadresDRARONO.ToString() + "', '");
            sb.Append(dto.iMadresBecariosDRARONO.ToString() + "', '");
            sb.Append(dto.iPadresBecariosDRARONO.ToString() + "', '");
            sb.Append(dto.iMadresContinuidad.ToString() + "', '");
            sb.Append(dto.iPadresContinuidad.ToString() + "', '");
            sb.Append(dto.sCveNumeroSala + "', '");
            sb.Append(dto.iCapacidadInstalada.ToString() + "', '");
            sb.Append(dto.iPoblacionMesAnterior.ToString() + "', '");
            sb.Append(dto.iNinosEntran.ToString() + "', '");
            sb.Append(dto.iNinosSalen.ToString() + "', '");
            sb.Append(dto.sMesAnterior + "', '");
            sb.Append(dto.siAsegurados.ToString() + "', '");
            sb.Append(dto.siUsuariosAsegurados.ToString() + "', '");
            sb.Append(dto.siNinos.ToString() + "', '");
            sb.Append(dto.siTotalDRARONO.ToString() + "', '");
            sb.Append(dto.iSolicitudesPendientesAsegurados.ToString() + "', '");
            sb.Append(dto.iSolicitudesPendientesDRARONO.ToString() + "', '");
            sb.Append(dto.iSolicitudesPendientesBecariosDRARONO.ToString() + "', '");
            sb.Append(dto.iFaltasJustificadas.ToString() + "', '");
            sb.Append(dto.sMesSiguiente + "', '");
            sb.Append(dto.iPoblacionNinos.ToString() + "', '");
            sb.Append(dto.iPoblacionNinas.ToString() + "', '");
            sb.Append(dto.iPoblacionFinmes.ToString() + "', '");
            sb.Append(dto.iAsistencias.ToString() + "', '");
            sb.Append(pda.ToString() + "', '");
            sb.Append(dto.iAlinicioMes.ToString() + "', '");
            sb.Append(dto.iDuranteMes.ToString() + "', '");
            sb.Append(dto.iTotalInscripciones.ToString() + "', '");
            sb.Append(dto.iRetirosLimiteEdad.ToString() + "', '");
            sb.Append(dto.iRetirosOtrasCausas.ToString() + "', '");
            sb.Append(dto.iTotalRetiros.ToString() + "', '");
            sb.Append(dto.iDiasPorSala.ToString() + "', '");
            sb.Append(dto.iFaltasInjustificadas.ToString() + "', '");
            sb.Append(dto.iTotalFaltas.ToString() + "', '");

            sb.Append(dto.iNinosAseguradas.ToString() + "', '");
            sb.Append(dto.iNinosDRARONO.ToString() + "'");
            sb.Append(dto.iNinosBecarios.ToString() + "'");
            sb.Append(dto.iNinosContinuidad.ToString() + "'");

            return sb.ToString();
        }
    }
}
