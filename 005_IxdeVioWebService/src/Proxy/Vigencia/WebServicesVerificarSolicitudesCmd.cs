/*
 * Re-verifies the rights status of a list of insured people against SINDO with a plain query (no
 * sala or period) and writes the results into the local tables on the command's connection and
 * transaction. The constructor starts a five-minute clock. PerformOperation runs
 * VerificaSolicitudes, which stops with a validation error when the clock runs out and otherwise
 * maps each TipoMovimiento to AseguradoDao updates, stamps verification time and status, upserts
 * the person's SINDO data and adds one ProcessException per person to listaErroresVigencia. After
 * a completed loop, PerformOperation tallies those entries by severity and records the run date
 * through ProcesoDao.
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

namespace IxdeVio.Web.Service.Proxy.Vigencia
{
    /// <summary>
    /// Command run through the AbstractCmd overrides below; all data access shares the inherited
    /// sqlConnection and sqlTransaction.
    /// </summary>
    public class WebServicesVerificarSolicitudesCmd : AbstractCmd
    {
        /// <summary>
        /// Its Tick handler only raises TimeOutAlcanzado; the loop does the actual stopping.
        /// </summary>
        private Timer TimeOutSINDO;
        /// <summary>
        /// Set in the constructor, so time spent before PerformOperation runs already counts toward
        /// the limit.
        /// </summary>
        private DateTime InicioSINDO;
        /// <summary>
        /// Used both as the code for a failed query and as the status saved for unrecognised codes.
        /// </summary>
        private const int EstatusSINDOTimeOut = 9999;

        /// <summary>
        /// Replaced by the constructor argument; each item's sNSS keys every query and update.
        /// </summary>
        private List<AseguradoDto> ListAseguradoDto = new List<AseguradoDto>();
        private bool TimeOutAlcanzado = false;
        /// <summary>
        /// Current person's TipoMovimiento, written as iEstatusSINDO after the branch chain.
        /// </summary>
        private int iEstado = 0;
        /// <summary>
        /// One entry per processed person, tallied by severity in PerformOperation.
        /// </summary>
        ExceptionList listaErroresVigencia = new ExceptionList();


        public WebServicesVerificarSolicitudesCmd(List<AseguradoDto> lista)
            : base()
        {
            TimeOutSINDO = new System.Windows.Forms.Timer();
            // 300000 ms. It is also the threshold for the elapsed-time check in the loop, which
            // works even when Tick is never raised.
            TimeOutSINDO.Interval = (1000 * 60) * 5;
            TimeOutSINDO.Start();
            InicioSINDO = DateTime.Now;
            TimeOutSINDO.Tick += new EventHandler(TimeOutSINDO_Tick);
            ListAseguradoDto = lista;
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

        /// <summary>
        /// No input check; an empty list leads to the "No se pudo verificar" message and the
        /// run-date stamp.
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Returns false straight away after a timeout or a bad date. Otherwise it adds summary
        /// messages and returns the outcome of the run-date stamp.
        /// </summary>
        protected override bool PerformOperation()
        {
            bool resultado = false;
            resultado = VerificaSolicitudes();

            if (resultado)
            {
                int exExito = 0;
                int exErrores = 0;
                // Transient entries count as successes, anything else as errors; each entry lands
                // in exactly one counter.
                foreach (AbstractException item in listaErroresVigencia)
                {
                    if (item.Severity == ExceptionSeverity.Transient)
                        exExito++;
                    else
                        exErrores++;
                }
                // Example: 2 entries from codes 4030 and 9999 are both Opportunistic, so exErrores
                // is 2, equal to Count, and this message is added.
                if (exErrores == listaErroresVigencia.Count)
                    AddValidationError("No se pudo verificar la vigencia de asegurados. Reintente mas tarde.");
                // A mix such as 5 successes and 1 error adds this message; with every entry
                // Transient, neither message is added.
                if (exExito > 0 && exExito < listaErroresVigencia.Count && exErrores > 0 && exErrores < listaErroresVigencia.Count)
                    AddValidationError("Finalización incompleta de la verificación de vigencia de asegurados. Verifique causas.");

                // Runs even when the tallies above added validation errors; the run is stamped
                // under the name "VerificaSolicitudes".
                ProcesoDto procesoDto = new ProcesoDto();
                procesoDto.sProceso = nameof(VerificaSolicitudes);
                procesoDto.dFecha = DateTime.Now;

                ProcesoDao procesoDao = new ProcesoDao(sqlConnection, sqlTransaction);
                // The DAO's return value replaces resultado, so a failed stamp turns a finished
                // loop into false.
                resultado = procesoDao.UPDATE_FECHA_VERIFICA_SOLICITUDES(procesoDto);
            }
            return resultado;
        }

        /// <summary>
        /// Returns false on timeout or when a movement-2 answer has an unparseable date; updates
        /// already issued for earlier people are not undone here. Otherwise it returns true.
        /// </summary>
        private bool VerificaSolicitudes()
        {
            bool resultado = true;
            VigenciaDerechos objVigenciaDerechos = new VigenciaDerechos(Constants.gsServerSINDO);
            objVigenciaDerechos.Conexion = sqlConnection;
            objVigenciaDerechos.Transaccion = sqlTransaction;
            ResultadoVigencia objResultadoVigencia = new ResultadoVigencia();
            AseguradoDao objAseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            // A single DTO is reused for every update: StartNullDto resets it, then sNSS and one
            // changed field are set per call.
            AseguradoDto _aseguradoDto = new AseguradoDto();

            foreach (AseguradoDto item in ListAseguradoDto)
            {
                // Checked before each person, so the loop stops at the first person reached after
                // the limit.
                if (TimeOutAlcanzado || (DateTime.Now - InicioSINDO).TotalMilliseconds >= TimeOutSINDO.Interval)
                {
                    AddValidationError("El proceso excedió el tiempo límite. No se completo la Verificación de Derechos de todos los asegurados, revise los Resultados para mayor información.");
                    return false;
                }
                try
                {
                    // Passes false and zeros for period, month and year, unlike the sala-based
                    // query used for enrolled people.
                    objResultadoVigencia = objVigenciaDerechos.ConsultaVigencia(item.sNSS, false, 0, 0, 0);//CONSULTA VIGENCIA NORMAL
                }
                catch (Exception)
                {
                    // A thrown exception becomes code 9999, which reaches the final else branch.
                    objResultadoVigencia = new ResultadoVigencia();
                    objResultadoVigencia.TipoMovimiento = EstatusSINDOTimeOut;
                }

                iEstado = objResultadoVigencia.TipoMovimiento;
                // Movement 2: both date cases clear bVerificarDerecho and bPuedeDarBaja. A date 10
                // days old gives DateDiff 10 ≤ 28 and siCveMovimiento 1; a date 29 days old gives
                // siCveMovimiento 3.
                if (objResultadoVigencia.TipoMovimiento == 2)
                {
                    if (DateAndTime.DateDiff(DateInterval.Day, Convert.ToDateTime(objResultadoVigencia.FechaMovimiento), DateTime.Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) <= 28)
                    {
                        _aseguradoDto.StartNullDto();
                        _aseguradoDto.sNSS = item.sNSS;
                        _aseguradoDto.siCveMovimiento = 1;
                        objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);
                        _aseguradoDto.StartNullDto();
                        _aseguradoDto.sNSS = item.sNSS;
                        _aseguradoDto.bVerificarDerecho = false;
                        objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);
                        _aseguradoDto.StartNullDto();
                        _aseguradoDto.sNSS = item.sNSS;
                        _aseguradoDto.bPuedeDarBaja = false;
                        objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);

                        BELDETOR.Framework.Exceptions.ProcessException objProcessException = new BELDETOR.Framework.Exceptions.ProcessException("0", "OK", ExceptionSeverity.Transient);
                        objProcessException.Severity = (BELDETOR.Framework.Exceptions.ExceptionSeverity)ExceptionSeverity.Transient;
                        listaErroresVigencia.Add(objProcessException);
                    }
                    else
                    {
                        _aseguradoDto.StartNullDto();
                        _aseguradoDto.sNSS = item.sNSS;
                        _aseguradoDto.siCveMovimiento = 3;
                        objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);
                        _aseguradoDto.StartNullDto();
                        _aseguradoDto.sNSS = item.sNSS;
                        _aseguradoDto.bVerificarDerecho = false;
                        objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);
                        _aseguradoDto.StartNullDto();
                        _aseguradoDto.sNSS = item.sNSS;
                        _aseguradoDto.bPuedeDarBaja = false;
                        objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);


                        BELDETOR.Framework.Exceptions.ProcessException objProcessException = new BELDETOR.Framework.Exceptions.ProcessException("0", "OK", ExceptionSeverity.Transient);
                        objProcessException.Severity = (BELDETOR.Framework.Exceptions.ExceptionSeverity)ExceptionSeverity.Transient;
                        listaErroresVigencia.Add(objProcessException);
                    }
                    // Stores the movement date as dFechaBajaSINDO. An unparseable date ends the
                    // whole loop with false after this person's flags and OK entry were already
                    // written.
                    if (Information.IsDate(objResultadoVigencia.FechaMovimiento))
                    {
                        _aseguradoDto.StartNullDto();
                        _aseguradoDto.sNSS = item.sNSS;
                        _aseguradoDto.dFechaBajaSINDO = Convert.ToDateTime(objResultadoVigencia.FechaMovimiento);
                        objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);
                    }
                    else
                    {
                        AddValidationError("Aviso al obtener la fecha de vigencia de derechos .");
                        return false;
                    }

                }
                else if (objResultadoVigencia.TipoMovimiento == 0)
                {
                    // Code 0 has no "sin cambio" check here: it always sets siCveMovimiento 1,
                    // clears both flags and runs the fecha SINDO update.
                    _aseguradoDto.StartNullDto();
                    _aseguradoDto.sNSS = item.sNSS;
                    _aseguradoDto.siCveMovimiento = 1;
                    objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);
                    _aseguradoDto.StartNullDto();
                    _aseguradoDto.sNSS = item.sNSS;
                    _aseguradoDto.bVerificarDerecho = false;
                    objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);
                    _aseguradoDto.StartNullDto();
                    _aseguradoDto.sNSS = item.sNSS;
                    _aseguradoDto.bPuedeDarBaja = false;
                    objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);
                    _aseguradoDto.StartNullDto();
                    _aseguradoDto.sNSS = item.sNSS;
                    objAseguradoDao.UPDATE_ASEGURADO_FECHA_SINDO(_aseguradoDto);

                    BELDETOR.Framework.Exceptions.ProcessException objProcessException = new BELDETOR.Framework.Exceptions.ProcessException("0", "OK", ExceptionSeverity.Transient);
                    objProcessException.Severity = (BELDETOR.Framework.Exceptions.ExceptionSeverity)ExceptionSeverity.Transient;
                    listaErroresVigencia.Add(objProcessException);
                }
                else if (objResultadoVigencia.TipoMovimiento == 3333)
                {
                    // Built as Opportunistic, but the next line sets Severity to Transient, so
                    // code 3333 counts as a success while 4030 below counts as an error.
                    BELDETOR.Framework.Exceptions.ProcessException objProcessException = new BELDETOR.Framework.Exceptions.ProcessException("1", "ERROR", ExceptionSeverity.Opportunistic);
                    objProcessException.Severity = (BELDETOR.Framework.Exceptions.ExceptionSeverity)ExceptionSeverity.Transient;
                    listaErroresVigencia.Add(objProcessException);

                    _aseguradoDto.StartNullDto();
                    _aseguradoDto.sNSS = item.sNSS;
                    // Codes 3333, 4030 and every other unmatched code set bPuedeDarBaja to true.
                    _aseguradoDto.bPuedeDarBaja = true;
                    objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);
                }
                else if (objResultadoVigencia.TipoMovimiento == 4030)
                {
                    BELDETOR.Framework.Exceptions.ProcessException objProcessException = new BELDETOR.Framework.Exceptions.ProcessException("1", "ERROR", ExceptionSeverity.Opportunistic);
                    listaErroresVigencia.Add(objProcessException);

                    _aseguradoDto.StartNullDto();
                    _aseguradoDto.sNSS = item.sNSS;
                    _aseguradoDto.bPuedeDarBaja = true;
                    objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);
                }
                else
                {

                    // Stored as 9999 whatever the original code was, so the saved status cannot
                    // tell a failed call from an unknown answer.
                    iEstado = EstatusSINDOTimeOut;
                    BELDETOR.Framework.Exceptions.ProcessException objProcessException = new BELDETOR.Framework.Exceptions.ProcessException("1", "ERROR", ExceptionSeverity.Opportunistic);
                    listaErroresVigencia.Add(objProcessException);

                   _aseguradoDto.StartNullDto();
                   _aseguradoDto.sNSS = item.sNSS;
                   _aseguradoDto.bPuedeDarBaja = true;
                   objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);
                }
                // Reached for every person that did not stop the loop: verification time and
                // status code are written whatever the branch.
                _aseguradoDto.StartNullDto();
                _aseguradoDto.sNSS = item.sNSS;
                _aseguradoDto.dFechaUltimaVerificacion = DateTime.Now;
                objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);
                _aseguradoDto.StartNullDto();
                _aseguradoDto.sNSS = item.sNSS;
                _aseguradoDto.iEstatusSINDO = iEstado;
                objAseguradoDao.UPDATE_ASEGURADO(_aseguradoDto);

                // Unlike the enrolled-people check, this upsert runs for every answer, including
                // failed calls.
                AseguradoSINDODto objAseguradoSINDODto = new AseguradoSINDODto();
                AseguradoSINDODao objAseguradoSINDODao = new AseguradoSINDODao(sqlConnection, sqlTransaction);
                if (objResultadoVigencia.Nombre == null || objResultadoVigencia.Nombre.Equals(""))
                    objAseguradoSINDODto.sNombreAseguradoSINDO = "";
                else
                    objAseguradoSINDODto.sNombreAseguradoSINDO = objResultadoVigencia.Nombre.Replace("-", " ");
                objAseguradoSINDODto.sNSS = item.sNSS;
                // A null Delegacion or RegPatronal is stored as an empty string.
                objAseguradoSINDODto.sDelegacionSINDO = objResultadoVigencia.Delegacion == null ? "" : objResultadoVigencia.Delegacion;
                objAseguradoSINDODto.sRegistroPatronalSINDO = objResultadoVigencia.RegPatronal == null ? "" : objResultadoVigencia.RegPatronal;
                // Inserts the first time an NSS is seen and updates afterwards, so one SINDO row
                // per NSS is kept.
                if (objAseguradoSINDODao.COUNT_ASEGURADOS_SINDO_POR_NSS(objAseguradoSINDODto) == 0)
                    objAseguradoSINDODao.INSERT_ASEGURADO_SINDO(objAseguradoSINDODto);
                else
                    objAseguradoSINDODao.UPDATE_ASEGURADO_SINDO(objAseguradoSINDODto);
            }

            return resultado;
        }
    }
}
