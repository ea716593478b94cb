/*
 * Checks each insured in the supplied list against the rights-validity service through
 * ConsultaVigenciaSala, using the period, month, year and sala of the VigenciaDto. It updates the
 * insured's row according to the returned TipoMovimiento and upserts the SINDO name, delegation
 * and employer registration. Each outcome adds an entry to listaErroresVigencia, which
 * PerformOperation tallies into validation errors. A five-minute limit, started in the
 * constructor, is checked before each insured. All database work uses the base connection and
 * transaction.
 */
using System;
using System.Windows.Forms;
using BELDETOR.Command;
using BELDETOR.Framework.Exceptions;
using BELDETOR.Dto;
using BELDETOR.Dto.WebServices;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;

namespace IxdeVio.Web.Service.Proxy.Vigencia
{
    public class WebServicesVerificarInscritosCmd : AbstractCmd
    {
        private Timer TimeOutSINDO;
        private DateTime InicioSINDO;
        /// <summary>
        /// Status written in place of a real movement type when the web call throws or returns a
        /// type that no branch handles.
        /// </summary>
        const Int32 EstatusSINDOTimeOut = 9999;
        private List<AseguradoDto> ListAseguradoDto = new List<AseguradoDto>();
        private VigenciaDto vigenciaDto = new VigenciaDto();
        Boolean TimeOutAlcanzado = false;
        int iEstado = 0;
       
        public WebServicesVerificarInscritosCmd(List<AseguradoDto> lista, VigenciaDto dto)
        {
            TimeOutSINDO = new Timer();
            // 300000 ms is five minutes; the timer starts here, so the limit is measured from when
            // the command is built, not from when it runs.
            TimeOutSINDO.Interval = 300000;
            TimeOutSINDO.Start();
            InicioSINDO = DateTime.Now;
            TimeOutSINDO.Tick += new EventHandler(TimeOutSINDO_Tick);
            ListAseguradoDto = lista;
            vigenciaDto = dto;
            this.bIsEncrypted = true;
        }

        /// <summary>
        /// Only sets the flag; a Forms timer raises Tick through the thread's message loop, so the
        /// loop below also checks elapsed time itself.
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
            return "WebServicesVerificarInscritosCmd";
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
        /// Collects one entry per insured that reaches a branch, with Alert severity counted as
        /// success; PerformOperation reads it after VerificaInscritos returns.
        /// </summary>
        ExceptionList listaErroresVigencia = new ExceptionList();
        protected override bool PerformOperation()
        {
            // The counts are evaluated only when VerificaInscritos returns true; on a timeout or a
            // bad date, that method's own validation error stands alone.
            Boolean Aceptado = false;
            Aceptado = VerificaInscritos();
            if (Aceptado)
            {
                int ExitoSINDO = 0;
                int ErroresSINDO = 0;
                foreach (AbstractException Error in listaErroresVigencia)
                {
                    if (Error.Severity == ExceptionSeverity.Alert)
                        ExitoSINDO++;
                    else
                        ErroresSINDO++;
                }
                // Example: three results with no Alert give ErroresSINDO 3, equal to Count, so the
                // retry message is added; with no insured, both counts are 0 and the same message
                // is added.
                if (ErroresSINDO == listaErroresVigencia.Count)
                    base.AddValidationError("No se pudo verificar la vigencia de asegurados. Reintente mas tarde.");
                // Example: two Alert results and one other give ExitoSINDO 2 and ErroresSINDO 1,
                // both between 0 and 3, so the incomplete message is added; results that are all
                // Alert add no message.
                if (ExitoSINDO > 0 && ExitoSINDO < listaErroresVigencia.Count && ErroresSINDO > 0 && ErroresSINDO < listaErroresVigencia.Count)
                    base.AddValidationError("Finalización incompleta de la verificación de vigencia de asegurados. Verifique causas.");
            }
            return Aceptado;
        }

        /// <summary>
        /// Processes the insured in list order: each is checked against the time limit, queried,
        /// classified by TipoMovimiento and updated before the next. It returns false, leaving the
        /// rest unprocessed, on a timeout or an unreadable movement date, and returns true whenever
        /// the loop completes.
        /// </summary>
        private Boolean VerificaInscritos() {
            Boolean Aceptado = true;
            VigenciaDerechos wOtrosIns = new VigenciaDerechos(Constants.gsServerSINDO);
            wOtrosIns.Conexion = base.sqlConnection;
            wOtrosIns.Transaccion = base.sqlTransaction;
            wsVigencia.ResultadoVigencia vigenciaSindo = new wsVigencia.ResultadoVigencia();
            // Reused for every write: before each DAO call, StartNullDto runs and sNSS is set
            // again, so each call receives sNSS plus the one field set for it.
            AseguradoDto aseguradoDto = new AseguradoDto();
            AseguradoDao Dao = new AseguradoDao(base.sqlConnection,base.sqlTransaction);
            foreach (AseguradoDto asegurado in ListAseguradoDto)
            {

                // Elapsed time is compared with Interval directly, so the five-minute limit holds
                // even if Tick never fires.
                if (TimeOutAlcanzado || (DateTime.Now - InicioSINDO).TotalMilliseconds >= TimeOutSINDO.Interval)
                {
                    base.AddValidationError("El proceso excedió el tiempo límite. No se completo la Verificación de Derechos de todos los asegurados, revise los Resultados para mayor información.");
                    return false;
                }
                try
                {
                    // Nullable .Value on iPeriodo, iMes or iAnio throws when the value is empty;
                    // like a failed service call, that lands in the catch and is treated as status
                    // 9999.
                    vigenciaSindo = wOtrosIns.ConsultaVigenciaSala(asegurado.sNSS, true, vigenciaDto.iPeriodo.Value, vigenciaDto.iMes.Value, vigenciaDto.iAnio.Value, vigenciaDto.sSala, Constants.gsCveDelegacion, Constants.gsCveNumeroUnidad);
                }
                catch (Exception)
                {
                    // A fresh result replaces the previous insured's result, so no stale fields
                    // carry over; its TipoMovimiento of 9999 matches no branch and falls to the
                    // final else.
                    vigenciaSindo = new wsVigencia.ResultadoVigencia();
                    vigenciaSindo.TipoMovimiento = EstatusSINDOTimeOut;
                }
                // iEstado holds the status later written to iEstatusSINDO for this insured.
                iEstado = vigenciaSindo.TipoMovimiento;
                                
                // Type 2 splits on the age of FechaMovimiento in days: at most 28 days (for
                // example, 10 days ago) sets movement 1, no baja, estatus 3 and the SINDO date;
                // anything older (for example, 40 days) sets movement 2, allows baja and sets
                // estatus 5.
                if (vigenciaSindo.TipoMovimiento == 2)
                {
                    if (!(Microsoft.VisualBasic.DateAndTime.DateDiff(Microsoft.VisualBasic.DateInterval.Day, Convert.ToDateTime(vigenciaSindo.FechaMovimiento), DateTime.Now, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) > 28))
                    {
                        aseguradoDto.StartNullDto();
                        aseguradoDto.sNSS = asegurado.sNSS;
                        aseguradoDto.siCveMovimiento = 1;
                        Dao.UPDATE_ASEGURADO(aseguradoDto);

                        aseguradoDto.StartNullDto();
                        aseguradoDto.sNSS = asegurado.sNSS;
                        aseguradoDto.bPuedeDarBaja = false;
                        Dao.UPDATE_ASEGURADO(aseguradoDto);

                        aseguradoDto.StartNullDto();
                        aseguradoDto.sNSS = asegurado.sNSS;
                        Dao.UPDATE_ASEGURADO_FECHA_SINDO(aseguradoDto);

                        aseguradoDto.StartNullDto();
                        aseguradoDto.sNSS = asegurado.sNSS;
                        aseguradoDto.siCveEstatus = 3;
                        Dao.UPDATE_ASEGURADO(aseguradoDto);
                        ProcessException exception = new ProcessException("0", "OK", ExceptionSeverity.Alert);
                        exception.Severity = ExceptionSeverity.Alert;
                        listaErroresVigencia.Add(exception);

                    }
                    else
                    {
                        aseguradoDto.StartNullDto();
                        aseguradoDto.sNSS = asegurado.sNSS;
                        aseguradoDto.siCveMovimiento = 2;
                        Dao.UPDATE_ASEGURADO(aseguradoDto);

                        aseguradoDto.StartNullDto();
                        aseguradoDto.sNSS = asegurado.sNSS;
                        aseguradoDto.bPuedeDarBaja = true;
                        Dao.UPDATE_ASEGURADO(aseguradoDto);

                        aseguradoDto.StartNullDto();
                        aseguradoDto.sNSS = asegurado.sNSS;
                        aseguradoDto.siCveEstatus = 5;
                        Dao.UPDATE_ASEGURADO(aseguradoDto);
                        ProcessException exception = new ProcessException("0", "OK", ExceptionSeverity.Alert);
                        exception.Severity = ExceptionSeverity.Alert;
                        listaErroresVigencia.Add(exception);
                    }
                    // The movement date is stored as dFechaBajaSINDO only when IsDate accepts it;
                    // otherwise the method stops with a validation error, after this insured's
                    // earlier updates have already been issued.
                    if (Microsoft.VisualBasic.Information.IsDate(vigenciaSindo.FechaMovimiento))
                    {
                        aseguradoDto.StartNullDto();
                        aseguradoDto.sNSS = asegurado.sNSS;
                        aseguradoDto.dFechaBajaSINDO = Convert.ToDateTime(vigenciaSindo.FechaMovimiento);
                        Dao.UPDATE_ASEGURADO(aseguradoDto);
                    }
                    else
                    {
                        base.AddValidationError("Aviso al obtener la fecha de vigencia de derechos.");
                        return false;
                    }
                }
                else if (vigenciaSindo.TipoMovimiento == 0)
                {
                    // A result named "sin cambio" records only a success entry, and it also skips
                    // the SINDO and verification-date writes at the end of the loop.
                    if (vigenciaSindo.Nombre != "sin cambio")
                    {
                        aseguradoDto.StartNullDto();
                        aseguradoDto.sNSS = asegurado.sNSS;
                        aseguradoDto.siCveMovimiento = 1;
                        Dao.UPDATE_ASEGURADO(aseguradoDto);

                        aseguradoDto.StartNullDto();
                        aseguradoDto.sNSS = asegurado.sNSS;
                        aseguradoDto.bPuedeDarBaja = false;
                        Dao.UPDATE_ASEGURADO(aseguradoDto);

                        aseguradoDto.StartNullDto();
                        aseguradoDto.sNSS = asegurado.sNSS;
                        Dao.UPDATE_ASEGURADO_FECHA_SINDO(aseguradoDto);

                        aseguradoDto.StartNullDto();
                        aseguradoDto.sNSS = asegurado.sNSS;
                        aseguradoDto.siCveEstatus = 3;
                        Dao.UPDATE_ASEGURADO(aseguradoDto);
                        ProcessException exception = new ProcessException("0", "OK", ExceptionSeverity.Alert);
                        exception.Severity = ExceptionSeverity.Alert;
                        listaErroresVigencia.Add(exception);
                    }
                    else
                    {
                        ProcessException exception = new ProcessException("0", "OK", ExceptionSeverity.Alert);
                        exception.Severity = ExceptionSeverity.Alert;
                        listaErroresVigencia.Add(exception);
                    }
                }
                else if (vigenciaSindo.TipoMovimiento == 3333)
                {
                    ProcessException exception = new ProcessException("1", "ERROR", ExceptionSeverity.Alert);
                    exception.Severity = ExceptionSeverity.Alert;
                    listaErroresVigencia.Add(exception);
                }
                else if (vigenciaSindo.TipoMovimiento == 4030) {
                    ProcessException exception = new ProcessException("1", "ERROR", ExceptionSeverity.Alert);
                    listaErroresVigencia.Add(exception);
                }
                else
                {
                    // Any other type, including the 9999 set by the catch, is stored as 9999 and
                    // recorded with an entry built with Warning.
                    iEstado = EstatusSINDOTimeOut;
                    ProcessException exception = new ProcessException("1", "ERROR", ExceptionSeverity.Warning);
                    listaErroresVigencia.Add(exception);
                }
                // Runs for every branch except a result named "sin cambio"; a null Nombre passes
                // this test.
                if (vigenciaSindo.Nombre != "sin cambio")
                {
                    AseguradoSINDODto AseguradoSINDODto = new AseguradoSINDODto();
                    AseguradoSINDODao AseguradoSINDODao = new AseguradoSINDODao(base.sqlConnection, base.sqlTransaction);
                    // A null or empty name is stored as ""; otherwise hyphens become spaces, so
                    // "A-B" is stored as "A B".
                    if (vigenciaSindo.Nombre == null || vigenciaSindo.Nombre.Equals(""))
                        AseguradoSINDODto.sNombreAseguradoSINDO = "";
                    else
                        AseguradoSINDODto.sNombreAseguradoSINDO = vigenciaSindo.Nombre.Replace("-", " ");
                    AseguradoSINDODto.sNSS = asegurado.sNSS;
                    AseguradoSINDODto.sDelegacionSINDO = vigenciaSindo.Delegacion == null ? "" : vigenciaSindo.Delegacion;
                    AseguradoSINDODto.sRegistroPatronalSINDO = vigenciaSindo.RegPatronal == null ? "" : vigenciaSindo.RegPatronal;
                    // Upsert by NSS: insert when no SINDO row exists for it, otherwise update.
                    if (AseguradoSINDODao.COUNT_ASEGURADOS_SINDO_POR_NSS(AseguradoSINDODto) == 0)
                        AseguradoSINDODao.INSERT_ASEGURADO_SINDO(AseguradoSINDODto);
                    else
                        AseguradoSINDODao.UPDATE_ASEGURADO_SINDO(AseguradoSINDODto);

                    aseguradoDto.StartNullDto();
                    aseguradoDto.sNSS = asegurado.sNSS;
                    aseguradoDto.dFechaUltimaVerificacion = DateTime.Now;
                    Dao.UPDATE_ASEGURADO(aseguradoDto);

                    aseguradoDto.StartNullDto();
                    aseguradoDto.sNSS = asegurado.sNSS;
                    // Writes the status chosen above: the returned TipoMovimiento, or 9999 when
                    // the type matched no branch.
                    aseguradoDto.iEstatusSINDO = iEstado;
                    Dao.UPDATE_ASEGURADO(aseguradoDto);
                }
                
            }
            return Aceptado;
        }
    }

}
