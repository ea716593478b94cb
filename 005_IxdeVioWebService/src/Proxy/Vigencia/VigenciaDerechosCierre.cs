/*
 * Computes local period closings and sends them to the central Vigencia service. Creating
 * VigenciaDerechosCierre starts a one-off thread that runs WebServicesInicioCmd to calculate
 * closing periods. It also starts a 5-second timer whose handler runs WebServicesCierrePeriodoCmd
 * to send each open closing through ActualizarCierre and mark it as notified. Nothing orders the
 * two, so the first tick can run before the start-up command finishes, and both overwrite the
 * shared listException field. WebServicesPeriodoCerradoPorMesAnioCmd repeats the sending step for
 * the closings of one month and year. Each command runs under AbstractCmd, which provides
 * sqlConnection and sqlTransaction to PerformOperation.
 */
namespace IxdeVio.Web.Service.Proxy.Vigencia {
    using System;
    using System.Threading;
    using System.Timers;
    using System.Data.SqlClient;
    using IxdeVio.Web.Service.wsVigencia;
    using BELDETOR.Command;
    using BELDETOR.Dao;
    using BELDETOR.Dto.WebServices;
    using BELDETOR.Dao.WebServices;
    using BELDETOR.Framework.Exceptions;
    using System.Collections.Generic;
    using BELDETOR.Dto;

    public sealed class VigenciaDerechosCierre : IDisposable
    {
        /// <summary>
        /// Kept so each tick can pass the endpoint to the closing command, which sets up its own
        /// client.
        /// </summary>
        private string url;
        /// <summary>
        /// The header set on this client in the constructor is not shared with the commands, which
        /// each build their own Vigencia client and header.
        /// </summary>
        Vigencia wService = new Vigencia();
        private System.Timers.Timer timer = null;
        private ExceptionList listException = new ExceptionList();

        // Constructor
        public VigenciaDerechosCierre(string urlWS)
        {
            wService.Url = urlWS;
            url=urlWS;
            InformacionGuarderia igd = new InformacionGuarderia();
            
            wService.AutorizacionHeaderValue = new AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = igd.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = igd.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = igd.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = igd.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = igd.IdApp;

            // The first tick comes 5000 ms after construction. Because the handler stops the timer
            // and restarts it at the end, each later tick comes 5 seconds after the previous run
            // ends.
            timer = new System.Timers.Timer(5000);
            timer.Elapsed += new ElapsedEventHandler(timer_Elapsed);
            timer.Enabled = true;
            timer.Start();

            // The start-up calculation runs on its own named thread, so construction returns
            // without waiting for it.
            Thread v_thrSync = new Thread(Inicia);
            v_thrSync.Name = "Vigencia de Derechos: Cierra y Envia a Central";
            v_thrSync.Start();

        }

        /// <summary>
        /// Any exception from the command is swallowed. In that case listException keeps its
        /// previous value, and the timer keeps running.
        /// </summary>
        private void Inicia() {
            UnidadDto dtoUnidad = new UnidadDto();
            WebServicesInicioCmd cmdInicio = new WebServicesInicioCmd(dtoUnidad);           
            try
            {
                listException = cmdInicio.Execute();
            }
            catch { }
        }

        void timer_Elapsed(object sender, ElapsedEventArgs e)
        {
            // The timer is paused while the closing command runs, so the interval does not elapse
            // again during a long send.
            timer.Enabled = false;
            timer.Stop();

            VigenciaDto dtoVigencias = new VigenciaDto();   
            // Each tick gets a new command with an empty VigenciaDto, which is passed on to
            // SEARCH_PERIODOS_ABIERTOS.
            WebServicesCierrePeriodoCmd cmdCierrePeriodo = new WebServicesCierrePeriodoCmd(dtoVigencias,url);

            try
            {
                listException = cmdCierrePeriodo.Execute();
            }
            finally
            {
                // The timer restarts after every run, so pending closings are retried on the next tick.
                timer.Enabled = true;
                timer.Start();
            }
        }

        /// <summary>
        /// The finalizer calls Dispose(false), which does nothing, so the timer is released only
        /// through Dispose().
        /// </summary>
        ~VigenciaDerechosCierre()
        {
            Dispose(false);
        }

        public void Dispose(bool disposing)
        {
            // Only the disposing path stops, disposes and clears the timer.
            if (disposing)
            {
                timer.Enabled = false;
                timer.Stop();
                timer.Dispose();
                timer = null;
            }
        }

        public void Dispose()
        {
            Dispose(true);
            // The finalizer is suppressed because the timer has already been released.
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Sends every closing returned by SEARCH_PERIODOS_ABIERTOS to the central service, and after
    /// each successful send records it locally as notified.
    /// </summary>
    public class WebServicesCierrePeriodoCmd : AbstractCmd
    {
        List<PRE_VigenciaDerechoCierreDto> listVigenciaDerechoCierre = new List<PRE_VigenciaDerechoCierreDto>();

        VigenciaDto dtoVigencias;
        Vigencia wService = new Vigencia();
        string urlWS;

        public WebServicesCierrePeriodoCmd(VigenciaDto dto, string url)
        {
            dtoVigencias = dto;
            urlWS = url;
            this.bIsEncrypted = true;
        }

        #region implementacion de los metodos abstractos
        protected override string GetName()
        {
            return "WebServicesCierrePeriodoCmd";
        }
        protected override string GetArgumentString()
        {
            return dtoVigencias.ToString();
        }
        protected override bool IsTransactional()
        {
            return true;
        }
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Returns true when there are no open closings. Otherwise it returns the result of the
        /// last UPDATE_NOTIFICACION_ENVIADA that ran, because flag is overwritten after each
        /// successful send and left unchanged when a send fails.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool flag= true;

            RRE_VigengiaDerechosCierresDao vigenciaDao = new RRE_VigengiaDerechosCierresDao(sqlConnection,sqlTransaction);

            // Obtenemos los cierres de los periodos no cerrados
            listVigenciaDerechoCierre = vigenciaDao.SEARCH_PERIODOS_ABIERTOS(dtoVigencias);

            wService.Url = urlWS;
            VigenciaDerechoCierreRowDto vigenciaDerechoCierreRowDto;

            // The header is rebuilt from InformacionGuarderia on every run, so each run sends the
            // unit's current identity keys.
            InformacionGuarderia igd = new InformacionGuarderia();
            wService.AutorizacionHeaderValue = new AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = igd.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = igd.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = igd.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = igd.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = igd.IdApp;


            // Comenzamos a revisar los cierres a notificar.
            foreach (PRE_VigenciaDerechoCierreDto cierre in listVigenciaDerechoCierre)
            {
                
                // An exception while sending or updating one closing is swallowed, so the other
                // closings are still tried. A closing whose send throws is not marked as sent in
                // this run.
                try
                {
                    vigenciaDerechoCierreRowDto = new VigenciaDerechoCierreRowDto();
                    
                    vigenciaDerechoCierreRowDto.Anio = cierre.iAnio;
                    vigenciaDerechoCierreRowDto.Cerrado = cierre.bCerrado;
                    vigenciaDerechoCierreRowDto.FechaFin = cierre.dFechaFin;
                    vigenciaDerechoCierreRowDto.FechaInicio = cierre.dFechaInicio;
                    vigenciaDerechoCierreRowDto.Mes = cierre.iMes;
                    vigenciaDerechoCierreRowDto.Periodo = cierre.iPeriodo;

                    // Si no hubo ningún PError entonces actualizamos en el sistema de Guarderias la notificacion de envio en true.
                        // Enviamos cada cierre por periodo.
                    wService.ActualizarCierre(vigenciaDerechoCierreRowDto);

                    // The closing is marked as sent only after ActualizarCierre returns without
                    // throwing.
                    cierre.bNotificacionEnviada = true;
                    flag = vigenciaDao.UPDATE_NOTIFICACION_ENVIADA(cierre);
                }
                catch
                {
                }
            }

            return flag;
        }
        #endregion
    }

    // Cerra los periodos de derechos antes de iniciar la consulta de solicitudes para su envio a central
    public class WebServicesInicioCmd : AbstractCmd
    {
        /// <summary>
        /// Holds the row count read at the start of each run, which picks the date the periods are
        /// calculated from.
        /// </summary>
        long countRows = 0;

        UnidadDto dtoUnidad;

        UnidadDto dtoUnidadResult;

        public WebServicesInicioCmd(UnidadDto dto)
        {
            dtoUnidad = dto;
            this.bIsEncrypted = true;
        }

        #region implementacion de los metodos abstractos
        protected override string GetName()
        {
            return "WebServicesInicioCmd";
        }
        protected override string GetArgumentString()
        {
            return dtoUnidad.ToString();
        }
        protected override bool IsTransactional()
        {
            return true;
        }
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Returns the flag from CALCULA_PERIODOS_CIERRE. The calculation starts from the unit's
        /// start date from GET_FECHA_INICIO only while the closings table is empty.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool flag = true;

            RRE_VigengiaDerechosCierresDao vigenciaDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);

            UnidadDao unidadDao = new UnidadDao(sqlConnection,sqlTransaction );

            // Contamos si hay al menos un registro
            countRows = vigenciaDao.COUNT_ROWS_VIGENCIA_DERECHOS_CIERRES();

            // obtenemos la fecha de inicio, con el primer registro activo , para calcular los cierres de vigencia
            dtoUnidadResult = unidadDao.GET_FECHA_INICIO();


            // Zero rows means no closing has been calculated yet, so periods are built from the
            // unit's recorded start date.
            if (countRows == 0)
            {
                
                flag = vigenciaDao.CALCULA_PERIODOS_CIERRE(dtoUnidadResult);
            }
            else
            {

                // Once any row exists, the start date is replaced with the current time, so
                // periods are calculated from now onward.
                dtoUnidadResult.dFechaInicio = DateTime.Now;
                flag = vigenciaDao.CALCULA_PERIODOS_CIERRE(dtoUnidadResult);
            }
            return flag;
        }
        #endregion
    }

    /// <summary>
    /// Runs the same send-and-mark loop as WebServicesCierrePeriodoCmd, but takes its closings from
    /// SEARCH_PERIODO_POR_MES_ANIO using the month and year in the given VigenciaDto.
    /// </summary>
    public class WebServicesPeriodoCerradoPorMesAnioCmd : AbstractCmd
    {
        List<PRE_VigenciaDerechoCierreDto> listVigenciaDerechoCierre = new List<PRE_VigenciaDerechoCierreDto>();

        VigenciaDto dtoVigencias;
        Vigencia wService = new Vigencia();
        string urlWS;

        public WebServicesPeriodoCerradoPorMesAnioCmd(VigenciaDto dto, string url)
        {
            dtoVigencias = dto;
            urlWS = url;
            this.bIsEncrypted = true;
        }

        #region implementacion de los metodos abstractos
        protected override string GetName()
        {
            return "WebServicesPeriodoCerradoPorMesAnioCmd";
        }
        protected override string GetArgumentString()
        {
            return dtoVigencias.ToString();
        }
        protected override bool IsTransactional()
        {
            return true;
        }
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Returns true when no closing matches. Otherwise it returns the flag from the last
        /// successful UPDATE_NOTIFICACION_ENVIADA.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool flag = true;

            RRE_VigengiaDerechosCierresDao vigenciaDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);

            // Obtenemos los cierres del periodo por mes y año
            listVigenciaDerechoCierre = vigenciaDao.SEARCH_PERIODO_POR_MES_ANIO(dtoVigencias);

            wService.Url = urlWS;
            VigenciaDerechoCierreRowDto vigenciaDerechoCierreRowDto;

            InformacionGuarderia igd = new InformacionGuarderia();
            wService.AutorizacionHeaderValue = new AutorizacionHeader();
            wService.AutorizacionHeaderValue.ClaveDelegacion = igd.ClaveDelegacion;
            wService.AutorizacionHeaderValue.ClaveEsquema = igd.ClaveEsquema;
            wService.AutorizacionHeaderValue.ClaveLocalidad = igd.ClaveLocalidad;
            wService.AutorizacionHeaderValue.ClaveNumUnidad = igd.ClaveNumUnidad;
            wService.AutorizacionHeaderValue.IdApp = igd.IdApp;

            // Comenzamos a revisar los cierres a notificar.
            foreach (PRE_VigenciaDerechoCierreDto cierre in listVigenciaDerechoCierre)
            {
                // Each closing is sent and marked on its own, and an exception skips only that
                // closing.
                try
                {
                    vigenciaDerechoCierreRowDto = new VigenciaDerechoCierreRowDto();

                    vigenciaDerechoCierreRowDto.Anio = cierre.iAnio;
                    vigenciaDerechoCierreRowDto.Cerrado = cierre.bCerrado;
                    vigenciaDerechoCierreRowDto.FechaFin = cierre.dFechaFin;
                    vigenciaDerechoCierreRowDto.FechaInicio = cierre.dFechaInicio;
                    vigenciaDerechoCierreRowDto.Mes = cierre.iMes;
                    vigenciaDerechoCierreRowDto.Periodo = cierre.iPeriodo;

                    // Si no hubo ningún PError entonces actualizamos en el sistema de Guarderias la notificacion de envio en true.
                    // Enviamos cada cierre por periodo.
                    wService.ActualizarCierre(vigenciaDerechoCierreRowDto);

                    cierre.bNotificacionEnviada = true;
                    flag = vigenciaDao.UPDATE_NOTIFICACION_ENVIADA(cierre);
                }
                catch
                {
                }
            }

            return flag;
        }
        #endregion
    }
}
