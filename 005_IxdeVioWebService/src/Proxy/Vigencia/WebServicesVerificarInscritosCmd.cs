/*
 * Checks each insured person's rights status against SINDO for a given sala, period, month and
 * year, and writes the outcome into the local tables on the command's connection and transaction.
 * The constructor starts a five-minute clock. PerformOperation runs VerificaInscritos, which walks
 * the list, stops with a validation error when the clock runs out, queries SINDO per NSS, turns
 * the returned TipoMovimiento into a series of AseguradoDao updates and adds one ProcessException
 * per person to listaErroresVigencia. After a completed loop, PerformOperation tallies those
 * entries by severity to decide which summary validation errors to add.
 */
using System;
using IxdeVio.Web.Service.wsVigencia;
using BELDETOR.Command;
using System.Windows.Forms;
using System.Collections.Generic;
using IxdeVio.Web.Service.Proxy.SindoConsulta;
using BELDETOR.Framework.Entity;
using BELDETOR.Dto;
using System.Data.SqlClient;
using BELDETOR.Framework.Data;
using Microsoft.VisualBasic;
using BELDETOR.Dto.WebServices;
using BELDETOR.Framework.Exceptions;
using IxdeVio.Web.Service.Proxy.Vigencia;
using BELDETOR.Dao;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.Filter;
using IxdeVio.Web.Service.Proxy.WebFramework;

namespace IxdeVio.Web.Service.Proxy.Vigencia
{
    /// <summary>
    /// Command driven through the AbstractCmd overrides below; every DAO and the SINDO client are
    /// built on the inherited sqlConnection and sqlTransaction.
    /// </summary>
    public class WebServicesVerificarInscritosCmd : AbstractCmd
    {
        /// <summary>
        /// Window-message timer whose Tick only sets TimeOutAlcanzado.
        /// </summary>
        private Timer TimeOutSINDO;
        /// <summary>
        /// Start instant for the elapsed-time check, taken in the constructor, so the five minutes
        /// count from construction and not from PerformOperation.
        /// </summary>
        private DateTime InicioSINDO;
        /// <summary>
        /// TipoMovimiento assigned when the SINDO query throws, and the iEstado value stored for
        /// any unrecognised code.
        /// </summary>
        private const int EstatusSINDOTimeOut = 9999;

        /// <summary>
        /// People to verify; replaced by the constructor argument. Each item must carry sNSS, the
        /// key for every update below.
        /// </summary>
        private List<AseguradoDto> ListAseguradoDto = new List<AseguradoDto>();
        /// <summary>
        /// Supplies sSala and iPeriodo, iMes and iAnio, the last three read with .Value on every
        /// query.
        /// </summary>
        private VigenciaDto vigenciaDto = new VigenciaDto();
        private bool TimeOutAlcanzado = false;
        /// <summary>
        /// TipoMovimiento of the person being processed, later written as iEstatusSINDO.
        /// </summary>
        private int iEstado = 0;
        /// <summary>
        /// Holds one entry per processed person. PerformOperation counts Transient severity as a
        /// success and any other severity as an error.
        /// </summary>
        ExceptionList listaErroresVigencia = new ExceptionList();


        public WebServicesVerificarInscritosCmd(List<AseguradoDto> lista, VigenciaDto dto)
            : base()
        {
            TimeOutSINDO = new System.Windows.Forms.Timer();
            // 5 minutes is 300000 ms. The loop also compares elapsed time against this Interval,
            // so the limit applies even if Tick has not been raised.
            TimeOutSINDO.Interval = (1000 * 60) * 5;
            TimeOutSINDO.Start();
            InicioSINDO = DateTime.Now;
            TimeOutSINDO.Tick += new EventHandler(TimeOutSINDO_Tick);
            ListAseguradoDto = lista;
            vigenciaDto = dto;
            bIsEncrypted = true;
        }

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

        /// <summary>
        /// Always accepts the input. An empty list gives an empty loop and then, in
        /// PerformOperation, the "No se pudo verificar" message.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Returns VerificaInscritos' result. Summary messages are added only when the loop
        /// finished; after a timeout or an unparseable date, the loop's own validation error stands
        /// alone.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool resultado = false;
            resultado = VerificaInscritos();

            if (resultado)
            {
                int exExito = 0;
                int exErrores = 0;
                // Every entry lands in exactly one counter, so exExito + exErrores equals Count.
                foreach (AbstractException item in listaErroresVigencia)
                {
                    if (item.Severity == ExceptionSeverity.Transient)
                        exExito++;
                    else
                        exErrores++;
                }
                // Example: with 4 entries, all non-Transient, exErrores is 4 and this message is
                // added. With an empty list, both sides are 0 and it is added too.
                if (exErrores == listaErroresVigencia.Count)
                    AddValidationError("No se pudo verificar la vigencia de asegurados. Reintente mas tarde.");
                // True only for a mix, e.g. 3 Transient and 1 Opportunistic gives exExito 3 and
                // exErrores 1, both between 0 and 4. An all-success run adds nothing.
                if (exExito > 0 && exExito < listaErroresVigencia.Count && exErrores > 0 && exErrores < listaErroresVigencia.Count)
                    AddValidationError("Finalización incompleta de la verificación de vigencia de asegurados. Verifique causas.");
            }
            return resultado;
        }

        /// <summary>
        /// Returns false as soon as the time limit is hit or a movement-2 answer has an unparseable
        /// date; updates already issued for earlier people are not undone here. Otherwise it
        /// returns true.
        /// </summary>
        private bool VerificaInscritos()
        {
            bool resultado = true;
            // One SINDO client is reused for the whole list and shares the command's connection
            // and transaction.
            VigenciaDerechos objVigenciaDerechos = new VigenciaDerechos(Constants.gsServerSINDO);
            objVigenciaDerechos.Conexion = sqlConnection;
            objVigenciaDerechos.Transaccion = sqlTransaction;
            ResultadoVigencia objResultadoVigencia = new ResultadoVigencia();
            // A single DTO is reused for every AseguradoDao call. Before each call it is reset
            // with StartNullDto and given sNSS plus the one field being changed.
            AseguradoDto objAseguradoDto = new AseguradoDto();
            AseguradoDao objAseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            foreach (AseguradoDto item in ListAseguradoDto)
            {
                // Checked before each person, so a long list ends with a validation error partway
                // through rather than at the end.
                if (TimeOutAlcanzado || (DateTime.Now - InicioSINDO).TotalMilliseconds >= TimeOutSINDO.Interval)
                {
                    AddValidationError("El proceso excedió el tiempo límite. No se completo la Verificación de Derechos de todos los asegurados, revise los Resultados para mayor información.");
                    return false;
                }
                try
                {
                    // The .Value reads run inside the try, so a null period, month or year lands
                    // in the catch just like a failed call.
                    objResultadoVigencia = objVigenciaDerechos.ConsultaVigenciaSala(item.sNSS, true, vigenciaDto.iPeriodo.Value, vigenciaDto.iMes.Value, vigenciaDto.iAnio.Value, vigenciaDto.sSala, Constants.gsCveDelegacion, Constants.gsCveNumeroUnidad);
                }
                catch (Exception)
                {
                    // Any failure becomes code 9999. That code matches none of the explicit
                    // branches, falls to the final else and is counted as an error.
                    objResultadoVigencia = new ResultadoVigencia();
                    objResultadoVigencia.TipoMovimiento = EstatusSINDOTimeOut;
                }
                iEstado = objResultadoVigencia.TipoMovimiento;
                // Movement 2: the age of FechaMovimiento picks the update set. A date 10 days ago
                // gives DateDiff 10 ≤ 28: siCveMovimiento 1, bPuedeDarBaja false, the fecha SINDO
                // update and siCveEstatus 3. A date 40 days ago gives siCveMovimiento 2,
                // bPuedeDarBaja true and siCveEstatus 5, with no fecha SINDO call.
                if (objResultadoVigencia.TipoMovimiento == 2)
                {
                    // Counts whole days from FechaMovimiento to now; the week arguments do not
                    // affect a Day interval.
                    if (DateAndTime.DateDiff(DateInterval.Day, Convert.ToDateTime(objResultadoVigencia.FechaMovimiento), DateTime.Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) <= 28)
                    {
                        objAseguradoDto.StartNullDto();
                        objAseguradoDto.sNSS = item.sNSS;
                        objAseguradoDto.siCveMovimiento = 1;
                        objAseguradoDao.UPDATE_ASEGURADO(objAseguradoDto);
                        objAseguradoDto.StartNullDto();
                        objAseguradoDto.sNSS = item.sNSS;
                        objAseguradoDto.bPuedeDarBaja = false;
                        objAseguradoDao.UPDATE_ASEGURADO(objAseguradoDto);
                        objAseguradoDto.StartNullDto();
                        objAseguradoDto.sNSS = item.sNSS;
                        objAseguradoDao.UPDATE_ASEGURADO_FECHA_SINDO(objAseguradoDto);
                        objAseguradoDto.StartNullDto();
                        objAseguradoDto.sNSS = item.sNSS;
                        objAseguradoDto.siCveEstatus = 3;
                        objAseguradoDao.UPDATE_ASEGURADO(objAseguradoDto);
                        // An OK entry with Transient severity, counted as a success in
                        // PerformOperation.
                        BELDETOR.Framework.Exceptions.ProcessException objProcessException = new BELDETOR.Framework.Exceptions.ProcessException("0", "OK", ExceptionSeverity.Transient);
                        objProcessException.Severity = (BELDETOR.Framework.Exceptions.ExceptionSeverity)ExceptionSeverity.Transient;
                        listaErroresVigencia.Add(objProcessException);
                    }
                    else
                    {
                        objAseguradoDto.StartNullDto();
                        objAseguradoDto.sNSS = item.sNSS;
                        objAseguradoDto.siCveMovimiento = 2;
                        objAseguradoDao.UPDATE_ASEGURADO(objAseguradoDto);
                        objAseguradoDto.StartNullDto();
                        objAseguradoDto.sNSS = item.sNSS;
                        objAseguradoDto.bPuedeDarBaja = true;
                        objAseguradoDao.UPDATE_ASEGURADO(objAseguradoDto);
                        objAseguradoDto.StartNullDto();
                        objAseguradoDto.sNSS = item.sNSS;
                        objAseguradoDto.siCveEstatus = 5;
                        objAseguradoDao.UPDATE_ASEGURADO(objAseguradoDto);
                        
                        BELDETOR.Framework.Exceptions.ProcessException objProcessException = new BELDETOR.Framework.Exceptions.ProcessException("0", "OK", ExceptionSeverity.Transient);
                        objProcessException.Severity = (BELDETOR.Framework.Exceptions.ExceptionSeverity)ExceptionSeverity.Transient;
                        listaErroresVigencia.Add(objProcessException);
                    }
                    // Runs after either date branch. A parseable date is stored as
                    // dFechaBajaSINDO. An unparseable one stops the whole loop with false, after
                    // this person's status updates and OK entry were already made.
                    if (Information.IsDate(objResultadoVigencia.FechaMovimiento))
                    {
                        objAseguradoDto.StartNullDto();
                        objAseguradoDto.sNSS = item.sNSS;
                        objAseguradoDto.dFechaBajaSINDO = Convert.ToDateTime(objResultadoVigencia.FechaMovimiento);
                        objAseguradoDao.UPDATE_ASEGURADO(objAseguradoDto);
                    }
                    else
                    {
                        AddValidationError("Aviso al obtener la fecha de vigencia de derechos.");
                        return false;
                    }
                }
                else if (objResultadoVigencia.TipoMovimiento == 0)
                {
                    // When Nombre is exactly "sin cambio", no update is written for this person:
                    // only an OK entry is added, and the SINDO block at the end is skipped too.
                    if (objResultadoVigencia.Nombre != "sin cambio")
                    {
                        objAseguradoDto.StartNullDto();
                        objAseguradoDto.sNSS = item.sNSS;
                        objAseguradoDto.siCveMovimiento = 1;
                        objAseguradoDao.UPDATE_ASEGURADO(objAseguradoDto);
                        objAseguradoDto.StartNullDto();
                        objAseguradoDto.sNSS = item.sNSS;
                        objAseguradoDto.bPuedeDarBaja = false;
                        objAseguradoDao.UPDATE_ASEGURADO(objAseguradoDto);
                        objAseguradoDto.StartNullDto();
                        objAseguradoDto.sNSS = item.sNSS;
                        objAseguradoDao.UPDATE_ASEGURADO_FECHA_SINDO(objAseguradoDto);
                        objAseguradoDto.StartNullDto();
                        objAseguradoDto.sNSS = item.sNSS;
                        objAseguradoDto.siCveEstatus = 3;
                        objAseguradoDao.UPDATE_ASEGURADO(objAseguradoDto);
                        BELDETOR.Framework.Exceptions.ProcessException objProcessException = new BELDETOR.Framework.Exceptions.ProcessException("0", "OK", ExceptionSeverity.Transient);
                        objProcessException.Severity = (BELDETOR.Framework.Exceptions.ExceptionSeverity)ExceptionSeverity.Transient;
                        listaErroresVigencia.Add(objProcessException);
                    }
                    else
                    {
                        BELDETOR.Framework.Exceptions.ProcessException objProcessException = new BELDETOR.Framework.Exceptions.ProcessException("0", "OK", ExceptionSeverity.Transient);
                        objProcessException.Severity = (BELDETOR.Framework.Exceptions.ExceptionSeverity)ExceptionSeverity.Transient;
                        listaErroresVigencia.Add(objProcessException);
                    }
                }
                else if (objResultadoVigencia.TipoMovimiento == 3333)
                {
                    BELDETOR.Framework.Exceptions.ProcessException objProcessException = new BELDETOR.Framework.Exceptions.ProcessException("1", "ERROR", ExceptionSeverity.Transient);
                    objProcessException.Severity = (BELDETOR.Framework.Exceptions.ExceptionSeverity)ExceptionSeverity.Transient;
                    listaErroresVigencia.Add(objProcessException);
                }
                else if (objResultadoVigencia.TipoMovimiento == 4030)
                {
                    BELDETOR.Framework.Exceptions.ProcessException objProcessException = new BELDETOR.Framework.Exceptions.ProcessException("1", "ERROR", ExceptionSeverity.Transient);
                    listaErroresVigencia.Add(objProcessException);
                }
                else
                {
                    // Any other code, including 9999 from a failed call, is stored as 9999 and
                    // recorded as Opportunistic, the only case counted as an error.
                    iEstado = EstatusSINDOTimeOut;
                    BELDETOR.Framework.Exceptions.ProcessException objProcessException = new BELDETOR.Framework.Exceptions.ProcessException("1", "ERROR", ExceptionSeverity.Opportunistic);
                    listaErroresVigencia.Add(objProcessException);
                }

                // For every answer except "sin cambio", the person's SINDO data is upserted, then
                // the verification time and status code are written.
                if (objResultadoVigencia.Nombre != "sin cambio")
                {
                    AseguradoSINDODto objAseguradoSINDODto = new AseguradoSINDODto();
                    AseguradoSINDODao objAseguradoSINDODao = new AseguradoSINDODao(sqlConnection, sqlTransaction);
                    // Null or empty names are stored as an empty string.
                    if (objResultadoVigencia.Nombre == null || objResultadoVigencia.Nombre.Equals(""))
                        objAseguradoSINDODto.sNombreAseguradoSINDO = "";
                    else
                        objAseguradoSINDODto.sNombreAseguradoSINDO = objResultadoVigencia.Nombre.Replace("-", " ");
                    objAseguradoSINDODto.sNSS = item.sNSS;
                    // A null Delegacion or RegPatronal is stored as an empty string.
                    objAseguradoSINDODto.sDelegacionSINDO = objResultadoVigencia.Delegacion == null ? "" : objResultadoVigencia.Delegacion;
                    objAseguradoSINDODto.sRegistroPatronalSINDO = objResultadoVigencia.RegPatronal == null ? "" : objResultadoVigencia.RegPatronal;
                    // Inserts when no row exists yet for this NSS and updates otherwise, so
                    // repeated runs keep a single SINDO row per NSS.
                    if (objAseguradoSINDODao.COUNT_ASEGURADOS_SINDO_POR_NSS(objAseguradoSINDODto) == 0)
                        objAseguradoSINDODao.INSERT_ASEGURADO_SINDO(objAseguradoSINDODto);
                    else
                        objAseguradoSINDODao.UPDATE_ASEGURADO_SINDO(objAseguradoSINDODto);
                    objAseguradoDto.StartNullDto();
                    objAseguradoDto.sNSS = item.sNSS;
                    objAseguradoDto.dFechaUltimaVerificacion = DateTime.Now;
                    objAseguradoDao.UPDATE_ASEGURADO(objAseguradoDto);
                    objAseguradoDto.StartNullDto();
                    objAseguradoDto.sNSS = item.sNSS;
                    // The raw TipoMovimiento, or 9999 when the code was not recognised.
                    objAseguradoDto.iEstatusSINDO = iEstado;
                    objAseguradoDao.UPDATE_ASEGURADO(objAseguradoDto);
                }

            }

            return resultado;
        }
    }
}
