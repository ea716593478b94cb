using System;
using System.Collections.Generic;
using System.Text;
using BELDETOR.Command;
using BELDETOR.Framework.Exceptions;
using System.Resources;
using System.Data.SqlClient;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using BELDETOR.Dao.WebServices;

namespace IxdeVio.Web.Service.Proxy.EnvioEstadistico
{
    /// <summary>
    /// Per-run state lives in instance fields; the flags below start at their initializer values
    /// and are only ever lowered, never set back to true.
    /// </summary>
    public class EnvioEstadisticoEnviarCmd : AbstractCmd
    {
        /// <summary>
        /// Input for the whole run: sMesInfo (yyyyMM) drives every lookup and log entry, and the
        /// certificate path, password, key path and RFC go to the remote sends.
        /// </summary>
        private EnvioDocumentoDto  envioDocumentoDto;
        /// <summary>
        /// Carries the last service date of the month, which PerformOperation copies onto every
        /// report row; sMesIngreso is set on it only on the lookup path.
        /// </summary>
        private AsistenciaDto asistenciaDto = new AsistenciaDto();
        /// <summary>
        /// Outcome of PerformOperation, reset to false at its start and set true only when the
        /// whole step chain reaches its end; exposed by GetResult.
        /// </summary>
        private bool resultP = false;
        /// <summary>
        /// A value of 1 makes PerformOperation skip the attendance lookup and use DateTime.MinValue
        /// as the last service date; IsValidInput also copies it to the singleton.
        /// </summary>
        private short iSuspension;
        /// <summary>
        /// Report rows for the month, one per room after filtering; filled in PerformOperation,
        /// given descriptions by ObtieneDescripcionSala, then validated, passed by reference to
        /// CreaArchivo and mapped for the send.
        /// </summary>
        private List<ReporteEstadisticoDto> listReporteEstadistico = new List<ReporteEstadisticoDto>();
        /// <summary>
        /// Receipt returned by the statistical send; stays empty until EnviaDocumentoEstadistico
        /// gets one, and is the folio CancelaEnvio uses when it resets a log entry.
        /// </summary>
        private string sReciboEstadistico = "";

        /// <summary>
        /// Lowered only by EnviaListaAsistencia when its send or local update fails;
        /// PerformOperation reads it after validaEnvioDocumento("02") has already been called.
        /// </summary>
        private bool validaEnvisListaAsistencia = true;
        private bool validaEnviaListaSalasDisp = true;

        //Delegados
        public delegate int[] PDA(long MLA, long MLB, long MLC,long MMA,long MMB1,long MMB2,long MMC1,long MMC2,long MPA,long MPB,long MPC, long DL);
        /// <summary>
        /// Receives the attendance counts (one per room, in list order) and the report list by
        /// reference. Returning false makes the statistical step fail.
        /// </summary>
        public delegate bool CrearArchivo(ref int[] parametros, ref List<ReporteEstadisticoDto> listReporteEstadistico);
        /// <summary>
        /// Signature of the message callback; respuesta is passed by reference so the handler can
        /// write the user's answer back to the caller.
        /// </summary>
        public delegate void Mensaje(string mensaje, bool tipoMensaje, Microsoft.VisualBasic.MsgBoxStyle opcion, ref int respuesta);

        /// <summary>
        /// Optional: MuestraMensaje checks it for null, so with no handler every message is skipped
        /// and respuesta stays 0, which lets the confirmation in IsValidInput pass.
        /// </summary>
        public event Mensaje MandaMensaje;
        /// <summary>
        /// Must return one value per attendance slot passed, in slot order.
        /// </summary>
        public event PDA CalcularPDA;
        /// <summary>
        /// Called without a null check from ValidaReporteEstadistico, so a handler must be attached
        /// before the command runs; its return decides whether the statistical data is mapped for
        /// sending.
        /// </summary>
        public event CrearArchivo CreaArchivo;
        //Fin delegados

        public EnvioEstadisticoEnviarCmd(EnvioDocumentoDto  dto, short iSuspension) 
        {
            // The constructor only stores its inputs; all database work waits for IsValidInput and
            // PerformOperation, which build their DAOs on the inherited connection and
            // transaction.
            this.envioDocumentoDto = dto;
            this.iSuspension = iSuspension;
            bIsEncrypted = true;
        }

        #region Methods

        /// <summary>
        /// Fixed command name and an empty argument string, returned to the base class.
        /// </summary>
        protected override string GetName(){ return "EnvioEstadisticoEnviarCmd"; }

        protected override string GetArgumentString(){ return ""; }

        /// <summary>
        /// Every DAO created in this class is given the inherited sqlConnection and sqlTransaction,
        /// so all log inserts and updates of one run go through them.
        /// </summary>
        protected override bool IsTransactional(){ return true; }

        /// <summary>
        /// Forwards a message to MandaMensaje if any handler is attached; otherwise it does nothing
        /// and leaves respuesta unchanged.
        /// </summary>
        private void MuestraMensaje(string mensaje, bool tipoMensaje, Microsoft.VisualBasic.MsgBoxStyle opcion, ref int respuesta)
        {
            if (MandaMensaje != null)
                MandaMensaje(mensaje, tipoMensaje, opcion, ref respuesta);
        }
        /// <summary>
        /// The checks run in order and stop at the first failure, each recording its reason through
        /// AddValidationError before returning false.
        /// </summary>
        protected override bool IsValidInput()
        {
            BitacoraCierreDao bitacoraCierreDao = new BitacoraCierreDao(sqlConnection, sqlTransaction);
            BitacoraCierreDto bitacoraCierreDto = new BitacoraCierreDto();
            bool Cerro = false;

            // The month-close log is keyed by the same yyyyMM string that the send uses.
            bitacoraCierreDto.sMesCierre = envioDocumentoDto.sMesInfo;
            bitacoraCierreDto = bitacoraCierreDao.GET_ESTATUS_CIERRE_MES(bitacoraCierreDto);
            // A null result from the DAO counts as not closed and leads to the same error as a
            // false status.
            if (bitacoraCierreDto != null)
                Cerro = bitacoraCierreDto.bEstatus;

            if (!Cerro)
            {
                this.AddValidationError("Por favor corra el proceso de Cierre de Mes para el mes que seleccionó.");
                return false;
            }
            else
            {
                // sMesInfo is read as yyyyMM: for "202403" the year is 2024 and the month
                // Convert.ToInt32("03") = 3. These values reach the singleton only once the month
                // is known to be closed.
                EnvioEstadistico.Instancia.Anio = Convert.ToInt32(envioDocumentoDto.sMesInfo.Substring(0, 4));
                EnvioEstadistico.Instancia.Mes = Convert.ToInt32(envioDocumentoDto.sMesInfo.Substring(4, 2));
                EnvioEstadistico.Instancia.iSuspension = iSuspension;

                // Only WebException is caught here and turned into a status message by
                // ObtieneError; other exceptions from the certificate check propagate.
                try
                {
                    // The certificate check goes through the singleton with the RFC, the
                    // certificate path and a server address from Constants.
                    if (!EnvioEstadistico.Instancia.VerificaCertificadoDigital(
                        envioDocumentoDto.sRFC,
                        envioDocumentoDto.sPathCertificado,
                        Constants.gsServerSeguriBELDETOR)
                        )
                    {
                        this.AddValidationError("Certificado digital inválido, asegúrese que no haya expirado y que sea el certificado adecuado.");
                        return false;
                    }

                    string mensaje = @"Antes de hacer este envío verifique que no tenga reportes estadísticos o listas de asistencia de meses anteriores pendientes por envíar, ya que si realiza este envío no podrá enviarlos. ¿Desea continuar con el envío?";
                    int respuesta = 0;
                    // The question passes false as the second argument, unlike the progress
                    // notices elsewhere in this class, with a Yes/No style; the handler writes its
                    // answer into respuesta.
                    MuestraMensaje(mensaje, false, Microsoft.VisualBasic.MsgBoxStyle.YesNo, ref respuesta);
                    // An answer of 1 ends validation without adding any error; any other value,
                    // including the untouched 0 when no handler is attached, lets the command
                    // continue.
                    if (respuesta == 1)
                    {
                        return false;
                    }
                }
                catch (System.Net.WebException exWeb)
                {
                    ObtieneError(exWeb);
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Turns the status of a failed web call into one Spanish validation message. A status with
        /// no case below adds no error, so the calling step still fails but with no message.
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

                // Success has a case too; a WebException carrying it still sends the calling step
                // down its failure path.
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
        /// Prepares the month's data and then runs the step chain; each step records its own errors
        /// and returns false to stop the chain, so resultP stays false unless every step through
        /// the attendance-list send returns true.
        /// </summary>
        protected override bool PerformOperation()
        {
            resultP = false;
            // With suspension flag 1 no attendance is read and DateTime.MinValue is used as the
            // last service date.
            if (this.iSuspension == 1)
            {
                this.asistenciaDto.dFecha = new DateTime?(DateTime.MinValue);
            }
            else
            {
                // Otherwise the last attendance date of the month comes from the DAO. The result
                // goes into a local with the same name as the field, and only its dFecha is copied
                // back onto the field.
                AsistenciaDao asistenciaDao = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
                this.asistenciaDto.sMesIngreso = this.envioDocumentoDto.sMesInfo;
                AsistenciaDto asistenciaDto = asistenciaDao.GET_ULTIMA_ASISTENCIA_MES(this.asistenciaDto);
                this.asistenciaDto.dFecha = asistenciaDto.dFecha;
            }
            
            // Report rows are searched by unit, delegation, month and movement type, all taken
            // from the input DTO.
            ReporteDao reporteDao = new ReporteDao(this.sqlConnection, this.sqlTransaction);
            ReporteEstadisticoDto reporteDto = new ReporteEstadisticoDto();
            reporteDto.sCveNumeroUnidad = envioDocumentoDto.sCveNumeroUnidad;
            reporteDto.sCveDelegacion = envioDocumentoDto.sCveDelegacion;
            reporteDto.sMesConsulta = envioDocumentoDto.sMesInfo;
            reporteDto.sCveTipoMovimiento = envioDocumentoDto.sTipoMovimiento;
            this.listReporteEstadistico = reporteDao.SEARCH_REPORTE_ESTADISTICO(reporteDto);
            // The DAO returns the three classifications in one list; this send is of the general one (1), per room.
            this.listReporteEstadistico = this.listReporteEstadistico.FindAll(r => r.iClasificacionReporte == 1);
            // Every row gets the same last service date; ValidaReporteEstadistico later reads it
            // with .Value, so it has to be non-null by then.
            foreach (ReporteEstadisticoDto dto in listReporteEstadistico)
            {
                dto.dFechaUltimoDiaServicio = this.asistenciaDto.dFecha;
            }
            
            // Room descriptions are loaded first because the validation text built in
            // ValidaReporteEstadistico names each room by sDescripcionSala.
            if (this.ObtieneDescripcionSala())
            {
                // The send log for document "01" is checked and written before any file is built,
                // so a month already sent stops the run here.
                if (this.validaEnvioDocumento("01"))
                {
                    if (this.ValidaReporteEstadistico())
                    {
                        if (this.EnviaDocumentoEstadistico())
                        {
                            // Staff indicators are built and sent only after the statistical
                            // document has gone out; a failed indicator send resets document "01"
                            // through CancelaEnvio.
                            if (this.GenerarIndicadorPersonal())
                            {
                                if (this.EnviaIndicadorPersonal())
                                {
                                    // The attendance list runs only if the log for document "02"
                                    // allows it and the flag is still true. EnviaListaAsistencia
                                    // returns true on its own failures after lowering the flag and
                                    // recording errors, so resultP can still become true in those
                                    // cases.
                                    if (this.validaEnvioDocumento("02") && validaEnvisListaAsistencia)
                                    {
                                        if (this.GeneraListaAsistencia())
                                        {
                                            if (this.EnviaListaAsistencia())
                                            {
                                                resultP = true;
                                            }
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }

            return resultP;
        }

        /// <summary>
        /// Returns the value left by the last PerformOperation call; false before any run.
        /// </summary>
        public bool GetResult()
        {
            return this.resultP;
        }

        #region Metodos de envio de documentos
        /// <summary>
        /// tipoDoc is "01" before the statistical report and "02" before the attendance list. An
        /// entry with status 1, 3, 4 or 5 for this month blocks the send; an existing status-0
        /// entry is reused; with neither, a new status-0 entry is inserted. Both non-blocking cases
        /// return true.
        /// </summary>
        private bool validaEnvioDocumento(string tipoDoc)
        {
            bool resultado = true;

            BitacoraEnviosDao bitacoraEnvioDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            BitacoraEnvioExtendedDto bitacoraEnvioDto = new BitacoraEnvioExtendedDto();
            bitacoraEnvioDto.sMesInfo = envioDocumentoDto.sMesInfo;
            bitacoraEnvioDto.sTipoDocumento = tipoDoc;
            // sEstatusIN carries a comma-separated list of status values; the second count below
            // reuses the same DTO with only "0".
            bitacoraEnvioDto.sEstatusIN = "1, 3, 4, 5";

            int respuesta = 0;
            MuestraMensaje("Validando Informacíon.", true, Microsoft.VisualBasic.MsgBoxStyle.OkOnly, ref respuesta);

            //Si el envio es diferente de cero entonces no se puede continuar
            if (bitacoraEnvioDao.COUNT_ENVIO_DOC_POR_MES_ESTATUS(bitacoraEnvioDto) != 0)
            {
                // The month name comes from Constants.RegresaMes on the two-digit month and the
                // year from the first four characters; for "202403" the text ends with
                // RegresaMes(3) followed by "de 2024".
                string message = "El reporte no puede enviarse debido a que ya realizó el envío de los documentos de " + BELDETOR.Framework.Util.Constants.RegresaMes(Convert.ToInt32(bitacoraEnvioDto.sMesInfo.Substring(4, 2))) + "de " + bitacoraEnvioDto.sMesInfo.Substring(0, 4);
                // This error goes straight into exceptionList with its own key, rather than
                // through AddValidationError.
                this.exceptionList.Add(new BELDETOR.Framework.Exceptions.InvalidInputException("ERROR_VALIDA_ESTADISTICO", message));
                return false;
            }
            else
            {
                // Reaching here means no blocking status exists for this month and document; the
                // next count asks whether a status-0 entry is already there.
                bitacoraEnvioDto.sEstatusIN = "0";
                //De lo contrario el mes ya es enviado
                if (bitacoraEnvioDao.COUNT_ENVIO_DOC_POR_MES_ESTATUS(bitacoraEnvioDto) != 0)
                {
                    // Only the statistical document shows the re-send notice; for the attendance
                    // list the existing entry is reused without a message.
                    if (bitacoraEnvioDto.sTipoDocumento.Equals("01"))
                    {
                        MuestraMensaje("El sistema ha detectado que realizó con anterioridad un envío del documento. Debido a que el envío anterior no se completó satisfactoriamente se le permitirá enviarlo nuevamente ", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref respuesta);
                    }

                    // The existing status-0 entry is updated through UPDATE_FECHA_ENVIO instead of
                    // a second entry being inserted.
                    if (!bitacoraEnvioDao.UPDATE_FECHA_ENVIO(bitacoraEnvioDto))
                    {
                        this.AddValidationError("Error inesperado al registrar el movimiento de envío en bitácora.");
                        return false;
                    }
                }
                else
                {
                            BitacoraEnviosDto bitacoraEnviosDto = new BitacoraEnviosDto();
                            // The date is cut to midnight by formatting the short date and parsing
                            // it back, both in the current culture.
                            bitacoraEnviosDto.dFecha_Envio = Convert.ToDateTime(System.DateTime.Now.ToShortDateString());
                            bitacoraEnviosDto.sMesInfo = envioDocumentoDto.sMesInfo;
                            bitacoraEnviosDto.sTipoDocumento = tipoDoc;
                            // Status 0 is the value the second count above looks for.
                            bitacoraEnviosDto.iEstatus = 0;

                            if (!bitacoraEnvioDao.INSERT_BITACORA_ENVIO(bitacoraEnviosDto))
                            {
                                this.AddValidationError("Error inesperado al registrar el movimiento de envío en bitácora.");
                                return false;
                            }
                 }
                return resultado;
            }
        }

        /// <summary>
        /// Checks every room's stored validation code, and only when all rooms are "00" computes
        /// the daily averages, lets CreaArchivo build the file and fills the singleton's
        /// DatosEstadisticos for the send.
        /// </summary>
        private bool ValidaReporteEstadistico()
        {
            bool resultado = true;
            // The header and each room line start with a line feed followed by a carriage return
            // (chars 10 and 13).
            string concatenaValidacion = "Resultados de validacion del reporte:" + Convert.ToChar(10) + Convert.ToChar(13);
            int cantidadSalas = listReporteEstadistico.Count;
            int i = 0, totalValidosGeneral = 0;

            string resultadoValidacion;
            int respuesta = 0;
            MuestraMensaje("Generando Reporte Estadistico.", true, Microsoft.VisualBasic.MsgBoxStyle.OkOnly, ref respuesta);

            // An empty list, for example when no row had classification 1, ends the step with an
            // error.
            if (cantidadSalas == 0)
            {
                this.AddValidationError("No hay información para generar el reporte estadistico.");
                return false;
            }
            else
            {
                //Se realiza la consulta
                for (i = 0; i < cantidadSalas; i++)
                {
                    resultadoValidacion = listReporteEstadistico[i].sResultadoValidacion;
                    // An empty code stops the step at once, before later rooms are checked; the
                    // error asks for a sync with the central level.
                    if (resultadoValidacion.Equals(""))
                    {
                        this.AddValidationError("Es necesario que antes de generar el reporte sincronize sus datos con el nivel central.");
                        return false;
                    }
                    else
                    {
                        // Each room adds a line "description: message"; with rooms A ("00") and B
                        // ("04"), A is listed as correct, B gets the boys-plus-girls message, and
                        // only A counts toward totalValidosGeneral.
                        concatenaValidacion += Convert.ToChar(10).ToString() + Convert.ToChar(13) + listReporteEstadistico[i].sDescripcionSala + ": ";
                        switch (resultadoValidacion)
                        {
                            case "00":
                                concatenaValidacion += "Datos correctos.";
                                totalValidosGeneral++;
                                break;
                            case "01":
                                concatenaValidacion += "El total de inscripción al final de mes anterior es diferente a la inscripción al iniciar el mes.";
                                break;
                            case "02":
                                concatenaValidacion += "El total de inscripción al iniciar el mes es diferente  al total de inscripción al inicio del mes más las inscripciones  durante el mes.";
                                break;
                            case "03":
                                concatenaValidacion += " El total de bajas es diferente a las bajas por límite de edad  más las bajas por otras causas.";
                                break;
                            case "04":
                                concatenaValidacion += "El total de inscripción al final del mes  es diferente a las niñas más los niños.";
                                break;
                            case "05":
                                concatenaValidacion += "El total de inscripción al final del mes es diferente al total de inscripción menos el total de bajas.";
                                break;
                            case "06":
                                concatenaValidacion += "El total de asistencias más el total de faltas justificadas e injustificadas no puede ser mayor al total de inscripción al final del mes más el total de bajas por los días laborados.";
                                break;
                            case "99":
                                concatenaValidacion += "No se encontró información para definir el problema.";
                                break;
                            // A code not listed still adds a line and is not counted as valid.
                            default:
                                concatenaValidacion += "Validación no definida";
                                break;
                        }
                    }

                }
                // One room not at "00" rejects the whole report: 3 rooms with 2 valid gives 3 !=
                // 2, and the full text goes into exceptionList as a single error.
                if (cantidadSalas != totalValidosGeneral)
                {
                    concatenaValidacion += Convert.ToChar(10).ToString() + Convert.ToChar(13) + Convert.ToChar(10) + Convert.ToChar(13) + "Para poder hacer el envío del reporte tendrá que corregir la información.";
                    this.exceptionList.Add(new BELDETOR.Framework.Exceptions.InvalidInputException("ERROR_ESTADISTICO", concatenaValidacion));
                    return false;
                }
                else
                {
                    //Se calcula el pda.
                    int count = listReporteEstadistico.Count;
                    // One slot per room, in list order: room j's attendance and average.
                    int[] itemPDA = new int[count];

                    int j = 0;

                    while (j < count)
                    {
                        // itemPDA holds each room's raw attendance count and is what CreaArchivo
                        // receives; the averages sent to the server are the separate PDAs array.
                        itemPDA[j] = listReporteEstadistico[j].iAsistencias;
                        j++;
                    }
                    // PromediosPorSala gets the rows, two fixed code lists ("101" to "111" and
                    // "112" to "115") and the CalcularPDA handler; CalcularPDA is dereferenced
                    // without a null check, so it must be attached. PDAs is indexed by row below
                    // and needs at least one value per row.
                    int[] PDAs = ReporteEstadisticoDto.PromediosPorSala(listReporteEstadistico,
                        new List<string>() { "101", "102", "103", "104", "105", "106", "107", "108", "109", "110", "111" },
                        new List<string>() { "112", "113", "114", "115" }, CalcularPDA.Invoke);

                    //Se crea el archivo y se envia la información
                    if (CreaArchivo(ref itemPDA, ref listReporteEstadistico))
                    {
                        // CreaArchivo takes both arguments by reference, so it may replace the
                        // array or the list; the mapping below reads the list as it stands after
                        // the call but loops over the count taken before it.
                        j = 0;
                        // The singleton's data is cleared first so rows from an earlier run are
                        // not sent again.
                        EnvioEstadistico.Instancia.DatosEstadisticos.Clear();
                        while (j < count)
                        {
                            wsRecepcionEstadistico.ReporteEstadisticoDto item = new wsRecepcionEstadistico.ReporteEstadisticoDto();
                            item.CveTipoMovimiento = listReporteEstadistico[j].sCveTipoMovimiento;
                            item.Anio = listReporteEstadistico[j].siAnio;
                            item.Mes = listReporteEstadistico[j].iMes;
                            item.DiasLaborados = listReporteEstadistico[j].iDiasLaborados;
                            item.AseguradosMadres = listReporteEstadistico[j].iMadresAsegurados;
                            item.AseguradosPadres = listReporteEstadistico[j].iPadresAsegurados;
                            item.MadresDRARONO = listReporteEstadistico[j].iMadresDRARONO;
                            item.PadresDRARONO = listReporteEstadistico[j].iPadresDRARONO;
                            item.CveNumeroSala = listReporteEstadistico[j].sCveNumeroSala;
                            item.CapacidadInstalada = listReporteEstadistico[j].iCapacidadInstalada;
                            item.PoblacionMesAnterior = listReporteEstadistico[j].iPoblacionMesAnterior;
                            item.NinosEntran = listReporteEstadistico[j].iNinosEntran;
                            item.NinosSalen = listReporteEstadistico[j].iNinosSalen;
                            item.MesAnterior = listReporteEstadistico[j].sMesAnterior;
                            item.Asegurados = listReporteEstadistico[j].siAsegurados;
                            item.UsuariosAsegurados = listReporteEstadistico[j].siUsuariosAsegurados;
                            item.Ninos = listReporteEstadistico[j].siNinos;
                            item.TotalDrarono = listReporteEstadistico[j].siTotalDRARONO;
                            item.SolicitudesAsegurados = listReporteEstadistico[j].iSolicitudesPendientesAsegurados;
                            item.SolicitudesDrarono = listReporteEstadistico[j].iSolicitudesPendientesDRARONO;
                            item.FaltasJustificadas = listReporteEstadistico[j].iFaltasJustificadas;
                            item.MesSiguiente = listReporteEstadistico[j].sMesSiguiente;
                            item.PoblacionNinos = listReporteEstadistico[j].iPoblacionNinos;
                            item.PoblacionNinas = listReporteEstadistico[j].iPoblacionNinas;
                            item.PoblacionFinMes = listReporteEstadistico[j].iPoblacionFinmes;
                            item.Asistencias = listReporteEstadistico[j].iAsistencias;
                            // The average is taken from PDAs at the same index as the row, not
                            // from itemPDA.
                            item.PromedioDiarioAsistencias = PDAs[j];
                            item.AlInicioMes = listReporteEstadistico[j].iAlinicioMes;
                            item.DuranteMes = listReporteEstadistico[j].iDuranteMes;
                            item.TotalInscripciones = listReporteEstadistico[j].iTotalInscripciones;
                            item.RetirosLimiteEdad = listReporteEstadistico[j].iRetirosLimiteEdad;
                            item.RetirosOtrasCausas = listReporteEstadistico[j].iRetirosOtrasCausas;
                            item.TotalRetiros = listReporteEstadistico[j].iTotalRetiros;
                            item.DiasPorSala = listReporteEstadistico[j].iDiasPorSala;
                            item.FaltasInjustificadas = listReporteEstadistico[j].iFaltasInjustificadas;
                            item.TotalFaltas = listReporteEstadistico[j].iTotalFaltas;
                            item.NinosAseguradas = listReporteEstadistico[j].iNinosAseguradas;
                            item.NinosDRARONO = listReporteEstadistico[j].iNinosDRARONO;
                            item.FactorSala = listReporteEstadistico[j].fFactorNinoPorSala;
                            item.TotalSolicitudesPendientes = listReporteEstadistico[j].iTotalSolicitudesPendientes;
                            item.SolicitudesTramite = listReporteEstadistico[j].iSolicitudesTramite;
                            item.BecadosSEP = listReporteEstadistico[j].iBecadosSEP;
                            item.DispAutorizada = listReporteEstadistico[j].iDispAutorizada;
                            item.DispSugerida = listReporteEstadistico[j].iDispSugerida;
                            // .Value throws if the last service date stamped in PerformOperation
                            // is null.
                            item.FechaUltimoDiaServicio = listReporteEstadistico[j].dFechaUltimoDiaServicio.Value;
                            item.DiasHabiles = listReporteEstadistico[j].iDiasHabiles;

                            EnvioEstadistico.Instancia.DatosEstadisticos.Agregar(item);

                            j++;
                        }
                    }
                    else
                    {
                        // A false from CreaArchivo is reported as a signing error and leaves
                        // DatosEstadisticos as it was before this call.
                        this.AddValidationError("Ocurrió un Error al Firmar el Documento Estadístico.");
                        return false;
                    }
                    j = 0;
                    count = 0;

                    return resultado;
                }
            }
        }

        /// <summary>
        /// Looks up each row's room description by its room key and writes it onto the row; the
        /// first key with no match stops the step with an error. An empty list returns true.
        /// </summary>
        private bool ObtieneDescripcionSala()
        {
            bool resultado = true;
            NumeroSalaDto dto = new NumeroSalaDto();
            NumeroSalaDao numeroSalaDao = new NumeroSalaDao(this.sqlConnection, this.sqlTransaction);

            foreach (ReporteEstadisticoDto item in listReporteEstadistico)
            {
                dto.sCveNumeroSala = item.sCveNumeroSala;
                // The same dto variable is reused: after the first lookup it holds the object the
                // DAO returned, whose key is then overwritten for the next room.
                dto = numeroSalaDao.GET_DESC_SALA_BY_CVE(dto);
                if (dto != null)
                {
                    item.sDescripcionSala = dto.sDescripcion;
                }
                else
                {
                    this.AddValidationError("No se pudo obtener la descripción de la sala.");
                    return false;
                }
            }
            return resultado;
        }
        /// <summary>
        /// Sends the statistical file and, when a receipt comes back, marks document "01" as sent
        /// with that receipt as folio and writes a general log entry.
        /// </summary>
        private bool EnviaDocumentoEstadistico()
        {
            bool resultado = true;

            EnvioEstadistico envioEstadistico = EnvioEstadistico.Instancia;

            TimeOutDao timeOutDao = new TimeOutDao(this.sqlConnection, this.sqlTransaction);
            TimeOutDto timeOutDto = new TimeOutDto(1);

            try
            {
                // Timeout setting 1 is read from the database; a null result or any exception
                // falls back to 120.
                timeOutDto = timeOutDao.GET_TIMEOUT(timeOutDto);
                if (timeOutDto == null)
                {
                    timeOutDto = new TimeOutDto();
                    timeOutDto.iTimeOut = 120;
                }
            }
            catch
            {
                timeOutDto = new TimeOutDto();
                timeOutDto.iTimeOut = 120;
            }

            int respuesta = 0;
            MuestraMensaje("Enviando Reporte Estadistico", true, Microsoft.VisualBasic.MsgBoxStyle.OkOnly, ref respuesta);

            //Intenta enviar el documento estadístico.
            try
            {
                // The file is read from gsAppPath + "ReporteEstadistico.xls" and sent with the
                // certificate, its password, the key path and the RFC from the input; the receipt
                // is kept in the field for later use by CancelaEnvio.
                sReciboEstadistico = envioEstadistico.EnvioReporteEstadistico(
                                    BELDETOR.Framework.Util.Constants.gsAppPath + "ReporteEstadistico.xls",
                                     envioDocumentoDto.sPathCertificado,
                                     envioDocumentoDto.sPwdCertificado,
                                     Constants.gsServerReporteEstadistico,
                                     timeOutDto.iTimeOut,
                                     envioDocumentoDto.sPathKey,
                                     envioDocumentoDto.sRFC
                                    );
            }
            catch (System.Net.WebException exWeb)
            {
                // Only WebException is handled; ObtieneError adds the message and the step fails.
                // Other exceptions propagate out of PerformOperation.
                ObtieneError(exWeb);
                return false;
            }


            //SE actualiza la fecha de envio
            if (!sReciboEstadistico.Equals(""))
            {
                // Only a non-empty receipt is recorded: send status 1 and the receipt as folio for
                // document "01" of this month.
                BitacoraEnvioExtendedDto bitacoraEnvioDto = new BitacoraEnvioExtendedDto();
                BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
                bitacoraEnvioDto.sTipoDocumento = "01";
                bitacoraEnvioDto.iEstatusEnvio = 1;
                bitacoraEnvioDto.sFolio = sReciboEstadistico;
                bitacoraEnvioDto.iEstatus = 0;
                bitacoraEnvioDto.dFecha_Envio = Convert.ToDateTime(System.DateTime.Now.ToShortDateString());
                bitacoraEnvioDto.sMesInfo = envioDocumentoDto.sMesInfo;

                if (!bitacoraEnviosDao.UPDATE_DOCUMENTO_ENVIADO(bitacoraEnvioDto))
                {
                    this.AddValidationError("Error al actualizar el estatus de envío del documento estadístico de forma local.");
                    // A failed local update also calls the singleton's Cancelar with the same
                    // message and the statistical server address before the step fails.
                    envioEstadistico.Cancelar("Error al actualizar el estatus de envío del documento estadístico de forma local.", Constants.gsServerReporteEstadistico);
                    return false;
                }

                BitacoraDao bitacoraDao = new BitacoraDao(this.sqlConnection, this.sqlTransaction);
                BitacoraDto dto = new BitacoraDto();
                string oid = "";
                // A new OID is created for each log entry; the entry records Constants.Nombre as
                // the user and the current time as text.
                oid = bitacoraDao.CREATE_OID();

                dto.sNombreUsuario = Constants.Nombre;
                dto.sTipo = "EnviaReporteEstadistico";
                dto.sDescripcion = System.DateTime.Now.ToString();
                dto.sOIDBitacora = oid;
                dto.dFecha = System.DateTime.Now;

                // The return of INSERT_BITACORA is not checked, so a failed log insert does not
                // stop the chain.
                bitacoraDao.INSERT_BITACORA(dto);
            }
            // Returns true also when the receipt was empty, in which case nothing was recorded
            // locally.
            return resultado;
        }

        /// <summary>
        /// Builds the attendance list for every shift and room of the unit and delegation in
        /// Constants, not those in the input DTO, adding one item per attendance row to the
        /// singleton's DatosListaAsistencia.
        /// </summary>
        private bool GeneraListaAsistencia()
        {
            bool resultado = true;

            int respuesta = 0;
            MuestraMensaje("Generando Reporte de Lista de Asistencia.", true, Microsoft.VisualBasic.MsgBoxStyle.OkOnly, ref respuesta);

            TurnoDao turnoDao = new TurnoDao(this.sqlConnection, this.sqlTransaction);
            SalaDao salaDao = new SalaDao(this.sqlConnection, this.sqlTransaction);
            ReporteDao reporteDao = new ReporteDao(this.sqlConnection, this.sqlTransaction);
            List<SalaExtendedDto> listaSala = new List<SalaExtendedDto>();
            List<TurnoDto> listaTurnos = new List<TurnoDto>();
            SalaExtendedDto salaDto = new SalaExtendedDto();
            salaDto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
            salaDto.sCveDelegacion = Constants.gsCveDelegacion;

            listaTurnos = turnoDao.SEARCH_TURNO();
            listaSala = salaDao.SEARCH_SALA(salaDto);
            // Both lists must be non-empty; shifts are checked first, so with neither registered
            // only the shift error is reported.
            if (listaTurnos.Count == 0)
            {
                this.AddValidationError("No hay turnos registrados.");
                return false;
            }
            else
            {
                if (listaSala.Count == 0)
                {
                    this.AddValidationError("No hay salas registradas.");
                    return false;
                }
                else
                {
                    // Cleared once before the loops, so the list holds only this run's rows.
                    EnvioEstadistico.Instancia.DatosListaAsistencia.Clear();
                    wsRecepcionEstadistico.ListaAsistenciaDto item;
                    foreach (TurnoDto turno in listaTurnos)
                    {
                        // Rooms are searched again for each shift with the same filter as above.
                        listaSala = salaDao.SEARCH_SALA(salaDto);

                        EnvioDocumentoDto dto;
                        List<ListaAsistenciaDto> lista = new List<ListaAsistenciaDto>();

                        foreach (SalaExtendedDto sala in listaSala)
                        {
                            dto = new EnvioDocumentoDto();
                            dto.sCveNumeroUnidad = Constants.gsCveNumeroUnidad;
                            dto.sCveDelegacion = Constants.gsCveDelegacion;
                            dto.sMesConsulta = envioDocumentoDto.sMesInfo;
                            dto.sCveNumeroSala = sala.sCveNumeroSala;
                            dto.sCveTurno = turno.sCveTurno;

                            // One query per shift and room: 2 shifts and 3 rooms make 6 queries
                            // for the month.
                            lista = reporteDao.SEARCH_REPORTE_ASISTENCIA_ENVEST(dto);
                            foreach (ListaAsistenciaDto asistenciaDto in lista)
                            {
                                // Rows with DateTime.MinValue as attendance date are skipped and
                                // never sent.
                                if (asistenciaDto.dFechaAsistencia.Equals(DateTime.MinValue))
                                    continue;

                                item = new wsRecepcionEstadistico.ListaAsistenciaDto();
                                item.CveNumeroSala = asistenciaDto.sCveNumeroSala;
                                item.CveTurno = asistenciaDto.sCveTurno;
                                item.TipoAsistencia = asistenciaDto.sTipoAsistencia;
                                item.CURPNino = asistenciaDto.sCURPNino;
                                item.FechaInscripcion = asistenciaDto.dFechaInscripcion; ;
                                item.Fecha = asistenciaDto.dFechaAsistencia;
                                if (asistenciaDto.bEsAseguradoDRARONO)
                                    item.EsAseguradoDRARONO = true;
                                else
                                    item.EsAseguradoDRARONO = false;
                                item.SalaAnterior = asistenciaDto.sSalaAnterior;
                                item.HoraEntrada = asistenciaDto.sHoraEntrada;
                                item.HoraSalida = asistenciaDto.sHoraSalida;
                                item.FactorNino = asistenciaDto.fFactorNino;

                                item.CveTipoPersonaEntrada = asistenciaDto.iCveTipoPersonaEntrada;
                                item.EsManualEntrada = asistenciaDto.iEsManualEntrada;
                                item.CvePersonaAutorizadaEntrada = asistenciaDto.cCvePersonaAutorizadaEntrada;
                                item.CveTipoPersonaSalida = asistenciaDto.iCveTipoPersonaSalida;
                                item.EsManualSalida = asistenciaDto.iEsManualSalida;
                                item.CvePersonaAutorizadaSalida = asistenciaDto.cCvePersonaAutorizadaSalida;

                                EnvioEstadistico.Instancia.DatosListaAsistencia.Agregar(item);
                            }
                        }
                    }

                    // No item at all after every shift and room fails the step with an error.
                    if (EnvioEstadistico.Instancia.DatosListaAsistencia.Count == 0)
                    {
                        this.AddValidationError("No hay información para generar el reporte de lista de asistencia.");
                        resultado = false;
                    }

                }
            }

            return resultado;
        }

        /// <summary>
        /// Sends the attendance list and records document "02" as sent. Every failure path here
        /// records an error, resets document "01" through CancelaEnvio, lowers
        /// validaEnvisListaAsistencia and still returns true.
        /// </summary>
        private bool EnviaListaAsistencia()
        {
            bool resultado = true;

            string sRecibo="";
            EnvioEstadistico envioEstadistico = EnvioEstadistico.Instancia;

            TimeOutDao timeOutDao = new TimeOutDao(this.sqlConnection, this.sqlTransaction);
            // Two timeout settings, keys 2 and 3, are passed in that order to
            // EnvioReporteListaAsistencia; missing or unreadable values fall back to 420 and 600.
            TimeOutDto timeOutDto = new TimeOutDto(2);
            TimeOutDto timeOutEnvioDto = new TimeOutDto(3);

            try
            {
                timeOutDto = timeOutDao.GET_TIMEOUT(timeOutDto);
                if (timeOutDto == null)
                {
                    timeOutDto = new TimeOutDto();
                    timeOutDto.iTimeOut = 420;
                }
            }
            catch
            {
                timeOutDto = new TimeOutDto();
                timeOutDto.iTimeOut = 420;
            }

            try
            {
                timeOutEnvioDto = timeOutDao.GET_TIMEOUT(timeOutEnvioDto);
                if (timeOutEnvioDto == null)
                {
                    timeOutEnvioDto = new TimeOutDto();
                    timeOutEnvioDto.iTimeOut = 600;
                }
            }
            catch
            {
                timeOutEnvioDto = new TimeOutDto();
                timeOutEnvioDto.iTimeOut = 600;
            }


            int respuesta = 0;
            MuestraMensaje("Enviando Reporte de Lista de Asistencia", true, Microsoft.VisualBasic.MsgBoxStyle.OkOnly, ref respuesta);


            //se llama el metodo que envia el xml y recibe la respuesta
            try
            {
                // The list file is taken from gsAppPath + "ReporteListaAsistencia.xls" and sent
                // with the certificate and its password to the attendance-list server.
                sRecibo = envioEstadistico.EnvioReporteListaAsistencia(
                                                                BELDETOR.Framework.Util.Constants.gsAppPath + "ReporteListaAsistencia.xls",
                                                                envioDocumentoDto.sPathCertificado,
                                                                envioDocumentoDto.sPwdCertificado,
                                                                Constants.gsServerListaAsistencia,
                                                                timeOutDto.iTimeOut,
                                                                timeOutEnvioDto.iTimeOut
                                                              );
            }
            catch (System.Net.WebException exWeb)
            {
                ObtieneError(exWeb);
                // The reset is for type "01", with the statistical receipt kept in
                // sReciboEstadistico as folio.
                CancelaEnvio("01");
                validaEnvisListaAsistencia = false;
                return true;
            }

            //Actualiza el envio
            try
            {
                // An empty receipt leaves document "02" unrecorded and the step still returns
                // true.
                if (!sRecibo.Equals(""))
                {
                    BitacoraEnvioExtendedDto bitacoraEnvioDto = new BitacoraEnvioExtendedDto();
                    BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);

                    bitacoraEnvioDto.sTipoDocumento = "02";
                    bitacoraEnvioDto.iEstatusEnvio = 1;
                    bitacoraEnvioDto.sFolio = sRecibo;
                    bitacoraEnvioDto.iEstatus = 0;
                    bitacoraEnvioDto.dFecha_Envio = Convert.ToDateTime(System.DateTime.Now.ToShortDateString());
                    bitacoraEnvioDto.sMesInfo = envioDocumentoDto.sMesInfo;

                    //SE actualiza la fecha de envio
                    if (!bitacoraEnviosDao.UPDATE_DOCUMENTO_ENVIADO(bitacoraEnvioDto))
                    {
                        this.AddValidationError("Error al actualizar el estatus de envío de la lista de asistencia de forma local.");
                        CancelaEnvio("01");
                        validaEnvisListaAsistencia = false;
                        return true;
                    }

                    BitacoraDao bitacoraDao = new BitacoraDao(this.sqlConnection, this.sqlTransaction);
                    BitacoraDto dto = new BitacoraDto();
                    string oid = "";
                    oid = bitacoraDao.CREATE_OID();
                    // This entry uses Constants.NombreCompleto as the user, where the statistical
                    // send uses Constants.Nombre.
                    dto.sNombreUsuario = Constants.NombreCompleto;
                    dto.sTipo = "EnviaListaAsistencia";
                    dto.sDescripcion = System.DateTime.Now.ToString();
                    dto.sOIDBitacora = oid;
                    dto.dFecha = System.DateTime.Now;

                    bitacoraDao.INSERT_BITACORA(dto);
                }
            }
            catch (Exception)
            {
                // Any exception during the local update or log insert ends here, with a message
                // asking to send both documents again.
                this.AddValidationError("No se pudo realizar el envío de la lista de asistencia. Tendrá que hacer nuevamente el envío de los dos documentos.");
                CancelaEnvio("01");
                validaEnvisListaAsistencia = false;
                return true;
            }

            return resultado;
        }

        /// <summary>
        /// Groups the month's staff rows into one indicator per CURP, each with general data and
        /// its attendance entries, and adds them to the singleton's DatosIndicadorPersonal. The
        /// step always returns true.
        /// </summary>
        private bool GenerarIndicadorPersonal()
        {
            bool resultado = true;

            int respuesta = 0;
            MuestraMensaje("Generando Indicadores.", true, Microsoft.VisualBasic.MsgBoxStyle.OkOnly, ref respuesta);

            // Both singleton buffers are cleared so nothing carries over from an earlier run.
            EnvioEstadistico.Instancia.DatosIndicadorPersonal.Clear();
            EnvioEstadistico.Instancia.AsistenciasPersonal.Clear();

            EnvioDocumentoDto dto = new EnvioDocumentoDto();
            dto.sMesConsulta = envioDocumentoDto.sMesInfo;

            BELDETOR.Dao.Personal.IndicadorPersonalDao dao = new BELDETOR.Dao.Personal.IndicadorPersonalDao(this.sqlConnection, this.sqlTransaction);

            List<BELDETOR.Dto.Personal.PersonalEnvioExtendedDto> listaPersonal = new List<BELDETOR.Dto.Personal.PersonalEnvioExtendedDto>();
            listaPersonal = dao.SEARCH_PERSONAL_ENVIO_INDPER(dto);

            wsRecepcionEstadistico.IndicadorPersonalDto indicadorPersonal = null;
            wsRecepcionEstadistico.AsistenciaPersonalDto asistenciaPersonal;

            string sTemp = "";
            foreach (BELDETOR.Dto.Personal.PersonalEnvioExtendedDto persona in listaPersonal)
            {
                // A new person starts whenever the CURP differs from the previous row's, so each
                // person's rows must arrive together: rows A, A, B give two indicators, but A, B,
                // A give three.
                if (!sTemp.Equals(persona.sCurp))
                {
                    // The previous person's indicator is added, even when no attendance entries
                    // were collected for them. The buffer is then cleared for the new CURP.
                    if (indicadorPersonal != null)
                    {
                        indicadorPersonal.Asistencia = EnvioEstadistico.Instancia.AsistenciasPersonal.Arreglo();
                        EnvioEstadistico.Instancia.DatosIndicadorPersonal.Add(indicadorPersonal);
                    }

                    sTemp = persona.sCurp;
                    EnvioEstadistico.Instancia.AsistenciasPersonal.Clear();

                    indicadorPersonal = new wsRecepcionEstadistico.IndicadorPersonalDto();
                    indicadorPersonal.sCurp = persona.sCurp;
                    // .Value on the nullable category here, and on entity, contract state,
                    // municipality and status below, throws if any of them is null.
                    indicadorPersonal.siCveCategoria = persona.siCveCategoria.Value;
                    indicadorPersonal.sCveTurno = persona.sCveTurno;
                    indicadorPersonal.sMesInfo = envioDocumentoDto.sMesInfo;

                    wsRecepcionEstadistico.PersonalDto datosGenerales = new wsRecepcionEstadistico.PersonalDto();
                    datosGenerales.sApellidoMaterno = persona.sApellidoMaterno;
                    datosGenerales.sApellidoPaterno = persona.sApellidoPaterno;
                    datosGenerales.sCalle = persona.sCalle;
                    datosGenerales.sCodigoPostal = persona.sCodigoPostal;
                    datosGenerales.sColonia = persona.sColonia;
                    datosGenerales.sCorreoElectronico = persona.sCorreoElectronico;
                    datosGenerales.sCveEstadoCivil = persona.sCveEstadoCivil;
                    datosGenerales.sCveNumeroSala = persona.sCveNumeroSala;

                    datosGenerales.siCveEntidadFederativa = persona.siCveEntidadFederativa.Value;
                    datosGenerales.siCveEstadoContrato = persona.siCveEstadoContrato.Value;
                    datosGenerales.siCveMunicipio = persona.siCveMunicipio.Value;
                    datosGenerales.siEstatus = persona.siEstatus.Value;
                    datosGenerales.sNombre = persona.sNombre;
                    datosGenerales.sNss = persona.sNss;
                    datosGenerales.sNumeroExterior = persona.sNumeroExterior;
                    datosGenerales.sNumeroInterior = persona.sNumeroInterior;
                    datosGenerales.sObservaciones = persona.sObservaciones;
                    datosGenerales.sTelefono = persona.sTelefono;
                    datosGenerales.sTelefonoCelular = persona.sTelefonoCelular;

                    indicadorPersonal.DatosGenerales = datosGenerales;
                }

                // A row with MinValue as its day carries only the person's data and adds no
                // attendance entry: rows A(day 1), A(day 2), B(MinValue) give A two entries and B
                // none.
                if (!persona.dDia.Equals(DateTime.MinValue))
                {
                    asistenciaPersonal = new wsRecepcionEstadistico.AsistenciaPersonalDto();

                    asistenciaPersonal.dFecha = persona.dDia.Value;
                    asistenciaPersonal.iConsecutivoEntrada = persona.iConsecutivoEntrada.Value;
                    asistenciaPersonal.iConsecutivoSalida = persona.iConsecutivoSalida.Value;
                    asistenciaPersonal.sCveNumeroSala = persona.sCveNumeroSalaDia;
                    asistenciaPersonal.sHoraEntrada = persona.sHoraEntrada;
                    asistenciaPersonal.sHoraSalida = persona.sHoraSalida;
                    asistenciaPersonal.sTipoAsistencia = persona.sTipoAsistencia;

                    EnvioEstadistico.Instancia.AsistenciasPersonal.Add(asistenciaPersonal);
                }
            }
            // The last person is added after the loop, since the add inside it runs only when the
            // next CURP appears; with no rows at all nothing is added.
            if (indicadorPersonal != null)
            {
                indicadorPersonal.Asistencia = EnvioEstadistico.Instancia.AsistenciasPersonal.Arreglo();
                EnvioEstadistico.Instancia.AsistenciasPersonal.Clear();
                EnvioEstadistico.Instancia.DatosIndicadorPersonal.Add(indicadorPersonal);
            }

            return resultado;
        }

        /// <summary>
        /// Sends the indicators already held by the singleton, with timeout setting 4 (420 when
        /// missing or unreadable); the step's result is the send's own return value.
        /// </summary>
        private bool EnviaIndicadorPersonal()
        {
            bool resultado = true;

            EnvioEstadistico envioEstadistico = EnvioEstadistico.Instancia;

            TimeOutDao timeOutDao = new TimeOutDao(this.sqlConnection, this.sqlTransaction);
            TimeOutDto timeOutEnvioDto = new TimeOutDto(4);

            try
            {
                timeOutEnvioDto = timeOutDao.GET_TIMEOUT(timeOutEnvioDto);
                if (timeOutEnvioDto == null)
                {
                    timeOutEnvioDto = new TimeOutDto();
                    timeOutEnvioDto.iTimeOut = 420;
                }
            }
            catch
            {
                timeOutEnvioDto = new TimeOutDto();
                timeOutEnvioDto.iTimeOut = 420;
            }

            int respuesta = 0;
            MuestraMensaje("Enviando Indicadores", true, Microsoft.VisualBasic.MsgBoxStyle.OkOnly, ref respuesta);
            try
            {
                resultado = envioEstadistico.EnvioReporteIndicadorPersonal(
                                                                Constants.gsServerIndicadorPersonal,
                                                                timeOutEnvioDto.iTimeOut
                                                              );
            }
            catch (System.Net.WebException exWeb)
            {
                ObtieneError(exWeb);
                // The statistical document is reset and the error is recorded, and the method
                // returns false so the chain stops.
                CancelaEnvio("01");
                return false;
            }

            return resultado;
        }

        /// <summary>
        /// Resets the log entry of one document type for this month to status 0, using the
        /// statistical receipt as folio, which is the empty string before a statistical send has
        /// returned one. Returns the DAO's result, which callers in this class do not check.
        /// </summary>
        public bool CancelaEnvio(string tipoDocumento)
        {
            bool resultado = false;
            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            BitacoraEnvioExtendedDto bitacoraEnvioDto = new BitacoraEnvioExtendedDto();
            bitacoraEnvioDto.sFolio = sReciboEstadistico;
            bitacoraEnvioDto.sTipoDocumento = tipoDocumento;
            bitacoraEnvioDto.sMesInfo = envioDocumentoDto.sMesInfo;
            bitacoraEnvioDto.iEstatus = 0;

            resultado = bitacoraEnviosDao.UPDATE_ESTATUS_ENVIO(bitacoraEnvioDto);

            return resultado;
        }

        /// <summary>
        /// Creates the send history when the send-log search returns exactly one entry, starting
        /// from the month of the first activities. Returns true on success and also when it records
        /// an error; false when no history creation was attempted.
        /// </summary>
        private bool ConfirmaEnvioDocumentos()
        {
            bool regresa = false;

            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            List<BitacoraEnviosDto> listBitacoraEnvio = new List<BitacoraEnviosDto>();
            string fecha = "";
            string mesinfo = "";

            try
            {
                listBitacoraEnvio = bitacoraEnviosDao.SEARCH_ENVIOS_MES();

                //Si solo hay 1 envios buscando por mes-estatus entonces procede a crear el historial
                if (listBitacoraEnvio.Count == 1)
                {
                    //Busca primero la fecha de inicio de actividades
                    BELDETOR.Dao.Inscripcion.SolicitudDao solicitudDao = new BELDETOR.Dao.Inscripcion.SolicitudDao(this.sqlConnection, this.sqlTransaction);
                    SolicitudDto solicitudDto = new SolicitudDto();
                    solicitudDto = solicitudDao.GET_FECHA_INICIO_ACTIVIDADES();

                    if (solicitudDto != null)
                    {
                        // fecha is the year plus a two-digit month: an emission date in March 2019
                        // gives "2019" + "03" = "201903".
                        fecha = Convert.ToString(solicitudDto.dFechaEmision.Value.Year) + solicitudDto.dFechaEmision.Value.Month.ToString().PadLeft(2, '0');
                        mesinfo = listBitacoraEnvio[0].sMesInfo;
                        
                        regresa = bitacoraEnviosDao.CREATE_HISTORIAL_ENVIO(fecha, mesinfo);
                        if (!regresa)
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

            return regresa;
        }

        #endregion

        /// <summary>
        /// Lets the caller show or store the statistical receipt after the run.
        /// </summary>
        public string GetResultReciboEstadistico()
        {
            return this.sReciboEstadistico;
        }

        /// <summary>
        /// Returns the shared singleton, which holds the data collections filled during the run.
        /// </summary>
        public EnvioEstadistico GetInstancia()
        {
            return EnvioEstadistico.Instancia;
        }

        /// <summary>
        /// Organiza la manera en la que se guardarán los campos en el 
        /// archivo de importación
        /// </summary>
        /// <param name="dto">Instancia ReporteEstadisticoDto llena para tomaralgunos campos</param>
        /// <param name="pda">PDA generado</param>
        /// <returns>Cadena con la información de los campos con la sintaxis necesaria</returns>
        private string GetValues(ReporteEstadisticoDto dto, int pda)
        {
            // Builds a list of single-quoted values joined by ", ": unit, scheme and locality from
            // Constants, then the row's fields, with the delegation after working days. For unit
            // "A" and scheme "B" it starts 'A', 'B', and the last value closes its own quote.
            StringBuilder cadena = new StringBuilder();

            cadena.Append("'" + Constants.gsCveNumeroUnidad + "', '");
            cadena.Append(Constants.gsCveEsquema + "', '");
            cadena.Append(Constants.gsCveLocalidad + "', '");
            cadena.Append(dto.sCveTipoMovimiento + "', '");
            cadena.Append(dto.siAnio.ToString() + "', '");
            cadena.Append(dto.iMes.ToString() + "', '");
            cadena.Append(dto.iDiasLaborados.ToString() + "', '");
            cadena.Append(Constants.gsCveDelegacion + "', '");
            cadena.Append(dto.iMadresAsegurados.ToString() + "', '");
            cadena.Append(dto.iPadresAsegurados.ToString() + "', '");
            cadena.Append(dto.iMadresDRARONO.ToString() + "', '");
            cadena.Append(dto.iPadresDRARONO.ToString() + "', '");
            cadena.Append(dto.sCveNumeroSala + "', '");
            cadena.Append(dto.iCapacidadInstalada.ToString() + "', '");
            cadena.Append(dto.iPoblacionMesAnterior.ToString() + "', '");
            cadena.Append(dto.iNinosEntran.ToString() + "', '");
            cadena.Append(dto.iNinosSalen.ToString() + "', '");
            cadena.Append(dto.sMesAnterior + "', '");
            cadena.Append(dto.siAsegurados.ToString() + "', '");
            cadena.Append(dto.siUsuariosAsegurados.ToString() + "', '");
            cadena.Append(dto.siNinos.ToString() + "', '");
            cadena.Append(dto.siTotalDRARONO.ToString() + "', '");
            cadena.Append(dto.iSolicitudesPendientesAsegurados.ToString() + "', '");
            cadena.Append(dto.iSolicitudesPendientesDRARONO.ToString() + "', '");
            cadena.Append(dto.iFaltasJustificadas.ToString() + "', '");
            cadena.Append(dto.sMesSiguiente + "', '");
            cadena.Append(dto.iPoblacionNinos.ToString() + "', '");
            cadena.Append(dto.iPoblacionNinas.ToString() + "', '");
            cadena.Append(dto.iPoblacionFinmes.ToString() + "', '");
            cadena.Append(dto.iAsistencias.ToString() + "', '");
            // The pda argument is placed right after the attendance count.
            cadena.Append(pda.ToString() + "', '");
            cadena.Append(dto.iAlinicioMes.ToString() + "', '");
            cadena.Append(dto.iDuranteMes.ToString() + "', '");
            cadena.Append(dto.iTotalInscripciones.ToString() + "', '");
            cadena.Append(dto.iRetirosLimiteEdad.ToString() + "', '");
            cadena.Append(dto.iRetirosOtrasCausas.ToString() + "', '");
            cadena.Append(dto.iTotalRetiros.ToString() + "', '");
            cadena.Append(dto.iDiasPorSala.ToString() + "', '");
            cadena.Append(dto.iFaltasInjustificadas.ToString() + "', '");
            cadena.Append(dto.iTotalFaltas.ToString() + "', '");
            cadena.Append(dto.iNinosAseguradas + "', '");
            cadena.Append(dto.iNinosDRARONO.ToString() + "'");
            return cadena.ToString();
        }
        #endregion
    }
}
