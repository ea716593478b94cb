/*
 * Checks each insured in the supplied list against the rights-validity service through
 * ConsultaVigencia, with no period given. It sets the insured's movement, verification and baja
 * flags according to the returned TipoMovimiento. For every insured it then records the last
 * verification time, the status, and the SINDO name, delegation and employer registration. Each
 * insured adds one entry to listaErroresVigencia, which PerformOperation tallies into validation
 * errors before stamping the VerificaSolicitudes process date. A five-minute limit, started in the
 * constructor, is checked before each insured, and all database work uses the base connection and
 * transaction.
 */
using System;
using System.Windows.Forms;
using BELDETOR.Command;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;

namespace IxdeVio.Web.Service.Proxy.Vigencia
{
    public class WebServicesVerificarSolicitudesCmd : AbstractCmd
    {
        private Timer TimeOutSINDO;
        private DateTime InicioSINDO;
        /// <summary>
        /// Status stored when the service call throws or returns a type that no branch handles.
        /// </summary>
        const Int32 EstatusSINDOTimeOut = 9999;
        private List<AseguradoDto> ListAseguradoDto = new List<AseguradoDto>();
        Boolean TimeOutAlcanzado = false;
        /// <summary>
        /// Status written to iEstatusSINDO for the current insured: the returned type, or 9999 from
        /// the final else.
        /// </summary>
        int iEstado = 0;
      
        public WebServicesVerificarSolicitudesCmd(List<AseguradoDto> lista)
        {
            TimeOutSINDO = new Timer();
            // 300000 ms is five minutes, counted from construction because the timer starts here.
            TimeOutSINDO.Interval = 300000;
            TimeOutSINDO.Start();
            InicioSINDO = DateTime.Now;
            TimeOutSINDO.Tick += new EventHandler(TimeOutSINDO_Tick);
            ListAseguradoDto = lista;
            this.bIsEncrypted = true;
        }

        /// <summary>
        /// Raised only through the thread's message loop, which is why the loop also checks elapsed
        /// time itself.
        /// </summary>
        private void TimeOutSINDO_Tick(object sender, EventArgs e)
        {
            TimeOutAlcanzado = true;
        }

        private void TimeOutSINDO_Reinicio()
        {
            TimeOutAlcanzado = false;
        }

        protected override string GetName()
        {
            return "WebServicesVerificarSolicitudesCmd";
        }

        protected override string GetArgumentString()
        {
            return "";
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
        /// One entry per processed insured; PerformOperation counts entries with Alert severity as
        /// successes.
        /// </summary>
        ExceptionList listaErroresVigencia = new ExceptionList();
        protected override bool PerformOperation()
        {
            Boolean Aceptado = false;
            Aceptado = VerificaSolicitudes();
            // The tally and the process date happen only when VerificaSolicitudes returns true; a
            // timeout or a bad date returns false with its own validation error.
            if (Aceptado)
            {
                int ExitoSINDO = 0;
                int ErroresSINDO = 0;
                foreach (AbstractException Error in listaErroresVigencia)  {
                    if (Error.Severity == ExceptionSeverity.Alert)
                        ExitoSINDO++;
                    else
                        ErroresSINDO++;
                }
                // Example: four results with no Alert give 4 == 4 and the retry message; an empty
                // list also matches, since both counts are 0.
                if(ErroresSINDO ==  listaErroresVigencia.Count)
                    base.AddValidationError("No se pudo verificar la vigencia de asegurados. Reintente mas tarde.");
                // Example: one Alert result and two others give 1 and 2, each between 0 and 3, so
                // the incomplete message is added.
                if (ExitoSINDO > 0 && ExitoSINDO < listaErroresVigencia.Count && ErroresSINDO > 0 && ErroresSINDO < listaErroresVigencia.Count)
                    base.AddValidationError("Finalización incompleta de la verificación de vigencia de asegurados. Verifique causas.");
                ProcesoDto procesoDto = new ProcesoDto();
                procesoDto.sProceso = "VerificaSolicitudes";
                procesoDto.dFecha = DateTime.Now;
                ProcesoDao ProcesoDao = new ProcesoDao(base.sqlConnection, base.sqlTransaction);
                // The return value becomes the result of this update, replacing the true from
                // VerificaSolicitudes, so PerformOperation returns true only if this update
                // reports true.
                Aceptado = ProcesoDao.UPDATE_FECHA_VERIFICA_SOLICITUDES(procesoDto);
            }
            return Aceptado;
        }

        /// <summary>
        /// Processes the insured one at a time in list order; it returns false and leaves the rest
        /// unprocessed on a timeout, or when a -1 or 2 result has an unreadable date, and returns
        /// true whenever the loop completes.
        /// </summary>
        private Boolean VerificaSolicitudes()
        {
            
            Boolean Aceptado = true;
            VigenciaDerechos wOtrosIns = new VigenciaDerechos(Constants.gsServerSINDO);
            wOtrosIns.Conexion = base.sqlConnection;
            wOtrosIns.Transaccion = base.sqlTransaction;
            wsVigencia.ResultadoVigencia vigenciaSindo = new wsVigencia.ResultadoVigencia();
            AseguradoDao Dao = new AseguradoDao(base.sqlConnection,base.sqlTransaction);
            // Shared DTO: before each write, StartNullDto is called and sNSS is set again, so each
            // DAO call receives sNSS plus one set field.
            AseguradoDto AseguradoDto = new AseguradoDto();

            foreach (AseguradoDto asegurado in ListAseguradoDto)
            {
                // Comparing elapsed time with Interval enforces the five-minute limit even if Tick
                // never fires.
                if (TimeOutAlcanzado || (DateTime.Now - InicioSINDO).TotalMilliseconds >= TimeOutSINDO.Interval)
                {
                    base.AddValidationError("El proceso excedió el tiempo límite. No se completo la Verificación de Derechos de todos los asegurados, revise los Resultados para mayor información.");
                    return false;
                }
                try  {
                    // Unlike ConsultaVigenciaSala in WebServicesVerificarInscritosCmd, this call
                    // passes false and zeros for period, month and year.
                    vigenciaSindo = wOtrosIns.ConsultaVigencia(asegurado.sNSS, false, 0, 0, 0);
                }
                catch (Exception) {
                    // A fresh result replaces the previous insured's result, so no fields carry
                    // over; 9999 matches no branch and ends in the final else.
                    vigenciaSindo = new wsVigencia.ResultadoVigencia();
                    vigenciaSindo.TipoMovimiento = EstatusSINDOTimeOut;
                }
                iEstado = vigenciaSindo.TipoMovimiento;
                
                // Type -1 sets movement 1, clears verification and baja, and records success, then
                // requires a readable FechaMovimiento for dFechaBajaSINDO.
                if (vigenciaSindo.TipoMovimiento == -1)
                {
                    AseguradoDto.StartNullDto();
                    AseguradoDto.sNSS = asegurado.sNSS;
                    AseguradoDto.siCveMovimiento = 1;
                    Dao.UPDATE_ASEGURADO(AseguradoDto);

                    AseguradoDto.StartNullDto();
                    AseguradoDto.sNSS = asegurado.sNSS;
                    AseguradoDto.bVerificarDerecho = false;
                    Dao.UPDATE_ASEGURADO(AseguradoDto);

                    AseguradoDto.StartNullDto();
                    AseguradoDto.sNSS = asegurado.sNSS;
                    AseguradoDto.bPuedeDarBaja = false;
                    Dao.UPDATE_ASEGURADO(AseguradoDto);
                    ProcessException exception = new ProcessException("0", "OK", ExceptionSeverity.Alert);
                    exception.Severity = ExceptionSeverity.Alert;
                    listaErroresVigencia.Add(exception);
                                
                    // The success entry has already been added when this check fails and stops the
                    // method.
                    if (Microsoft.VisualBasic.Information.IsDate(vigenciaSindo.FechaMovimiento))
                    {
                        AseguradoDto.StartNullDto();
                        AseguradoDto.sNSS = asegurado.sNSS;
                        AseguradoDto.dFechaBajaSINDO = Convert.ToDateTime(vigenciaSindo.FechaMovimiento);
                        Dao.UPDATE_ASEGURADO(AseguradoDto);
                    }
                    else  {
                        base.AddValidationError("Aviso al obtener la fecha de vigencia de derechos .");
                        return false;
                    }
                }
                else if (vigenciaSindo.TipoMovimiento == 2)  {
                    if (!(Microsoft.VisualBasic.DateAndTime.DateDiff(Microsoft.VisualBasic.DateInterval.Day, Convert.ToDateTime(vigenciaSindo.FechaMovimiento), DateTime.Now, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) > 28))
                    {
                        AseguradoDto.StartNullDto();
                        AseguradoDto.sNSS = asegurado.sNSS;
                        AseguradoDto.siCveMovimiento = 1;
                        Dao.UPDATE_ASEGURADO(AseguradoDto);

                        AseguradoDto.StartNullDto();
                        AseguradoDto.sNSS = asegurado.sNSS;
                        AseguradoDto.bVerificarDerecho = false;
                        Dao.UPDATE_ASEGURADO(AseguradoDto);

                        AseguradoDto.StartNullDto();
                        AseguradoDto.sNSS = asegurado.sNSS;
                        AseguradoDto.bPuedeDarBaja = false;
                        Dao.UPDATE_ASEGURADO(AseguradoDto);
                        ProcessException exception = new ProcessException("0", "OK", ExceptionSeverity.Alert);
                        exception.Severity = ExceptionSeverity.Alert;
                        listaErroresVigencia.Add(exception);                        
                    }
                    else {
                        AseguradoDto.StartNullDto();
                        AseguradoDto.sNSS = asegurado.sNSS;
                        AseguradoDto.siCveMovimiento = 3;
                        Dao.UPDATE_ASEGURADO(AseguradoDto);

                        AseguradoDto.StartNullDto();
                        AseguradoDto.sNSS = asegurado.sNSS;
                        AseguradoDto.bVerificarDerecho = false;
                        Dao.UPDATE_ASEGURADO(AseguradoDto);

                        AseguradoDto.StartNullDto();
                        AseguradoDto.sNSS = asegurado.sNSS;
                        AseguradoDto.bPuedeDarBaja = false;
                        Dao.UPDATE_ASEGURADO(AseguradoDto);
                        ProcessException exception = new ProcessException("0", "OK", ExceptionSeverity.Alert);
                        exception.Severity = ExceptionSeverity.Alert;
                        listaErroresVigencia.Add(exception);
                    }
                    // As with -1, an unreadable date stops the whole run with a validation error.
                    if (Microsoft.VisualBasic.Information.IsDate(vigenciaSindo.FechaMovimiento))
                    {
                        AseguradoDto.StartNullDto();
                        AseguradoDto.sNSS = asegurado.sNSS;
                        AseguradoDto.dFechaBajaSINDO = Convert.ToDateTime(vigenciaSindo.FechaMovimiento);
                        Dao.UPDATE_ASEGURADO(AseguradoDto);
                    }
                    else
                    {
                        base.AddValidationError("Aviso al obtener la fecha de vigencia de derechos .");
                        return false;
                    }
                }
                else if (vigenciaSindo.TipoMovimiento == 0) {
                    AseguradoDto.StartNullDto();
                    AseguradoDto.sNSS = asegurado.sNSS;
                    AseguradoDto.siCveMovimiento = 1;
                    Dao.UPDATE_ASEGURADO(AseguradoDto);

                    AseguradoDto.StartNullDto();
                    AseguradoDto.sNSS = asegurado.sNSS;
                    AseguradoDto.bVerificarDerecho = false;
                    Dao.UPDATE_ASEGURADO(AseguradoDto);

                    AseguradoDto.StartNullDto();
                    AseguradoDto.sNSS = asegurado.sNSS;
                    AseguradoDto.bPuedeDarBaja = false;
                    Dao.UPDATE_ASEGURADO(AseguradoDto);

                    AseguradoDto.StartNullDto();
                    AseguradoDto.sNSS = asegurado.sNSS;
                    Dao.UPDATE_ASEGURADO_FECHA_SINDO(AseguradoDto);
                    ProcessException exception = new ProcessException("0", "OK", ExceptionSeverity.Alert);
                    exception.Severity = ExceptionSeverity.Alert;
                    listaErroresVigencia.Add(exception);
                }
                else if (vigenciaSindo.TipoMovimiento == 3333)  {
                    ProcessException exception = new ProcessException("1", "ERROR", ExceptionSeverity.Warning);
                    exception.Severity = ExceptionSeverity.Alert;
                    listaErroresVigencia.Add(exception);
                    AseguradoDto.StartNullDto();
                    AseguradoDto.sNSS = asegurado.sNSS;
                    AseguradoDto.bPuedeDarBaja = true;
                    Dao.UPDATE_ASEGURADO(AseguradoDto);
                }
                else if (vigenciaSindo.TipoMovimiento == 4030){
                    ProcessException exception = new ProcessException("1", "ERROR", ExceptionSeverity.Warning);
                    listaErroresVigencia.Add(exception);
                    AseguradoDto.StartNullDto();
                    AseguradoDto.sNSS = asegurado.sNSS;
                    AseguradoDto.bPuedeDarBaja = true;
                    Dao.UPDATE_ASEGURADO(AseguradoDto);
                }
                else{
                    // Any other type, including 9999 from the catch, is stored as 9999.
                    iEstado = EstatusSINDOTimeOut;
                    ProcessException exception = new ProcessException("1", "ERROR", ExceptionSeverity.Warning);
                    listaErroresVigencia.Add(exception);
                    AseguradoDto.StartNullDto();
                    AseguradoDto.sNSS = asegurado.sNSS;
                    AseguradoDto.bPuedeDarBaja = true;
                    Dao.UPDATE_ASEGURADO(AseguradoDto);
                }
                // These writes run for every type, unlike in WebServicesVerificarInscritosCmd,
                // which skips them for "sin cambio".
                AseguradoDto.StartNullDto();
                AseguradoDto.sNSS = asegurado.sNSS;
                AseguradoDto.dFechaUltimaVerificacion = DateTime.Now;
                Dao.UPDATE_ASEGURADO(AseguradoDto);
                                
                AseguradoDto.StartNullDto();
                AseguradoDto.sNSS = asegurado.sNSS;
                AseguradoDto.iEstatusSINDO = iEstado;
                Dao.UPDATE_ASEGURADO(AseguradoDto);

                AseguradoSINDODto AseguradoSINDODto = new AseguradoSINDODto();
                AseguradoSINDODao AseguradoSINDODao = new AseguradoSINDODao(base.sqlConnection, base.sqlTransaction);

                // A null or empty name is stored as "", and hyphens become spaces, so "A-B" is
                // stored as "A B"; a null delegation or employer registration is stored as "".
                if (vigenciaSindo.Nombre == null || vigenciaSindo.Nombre.Equals(""))
                    AseguradoSINDODto.sNombreAseguradoSINDO = "";
                else
                    AseguradoSINDODto.sNombreAseguradoSINDO = vigenciaSindo.Nombre.Replace("-", " ");
                AseguradoSINDODto.sNSS = asegurado.sNSS;
                AseguradoSINDODto.sDelegacionSINDO = vigenciaSindo.Delegacion  == null ? "" : vigenciaSindo.Delegacion;
                AseguradoSINDODto.sRegistroPatronalSINDO = vigenciaSindo.RegPatronal == null ? "" : vigenciaSindo.RegPatronal;
                // Insert when COUNT finds no SINDO row for the NSS, otherwise update.
                if (AseguradoSINDODao.COUNT_ASEGURADOS_SINDO_POR_NSS(AseguradoSINDODto) == 0)
                    AseguradoSINDODao.INSERT_ASEGURADO_SINDO(AseguradoSINDODto);
                 else
                     AseguradoSINDODao.UPDATE_ASEGURADO_SINDO(AseguradoSINDODto);
            }
            return Aceptado;
        }
    }

}
