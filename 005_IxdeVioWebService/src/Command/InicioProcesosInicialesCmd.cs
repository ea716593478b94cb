/*
 * Runs the unit's start-up maintenance pass as one command. PerformOperation first checks the
 * master-data procedures through VerificarSP and returns false if that fails. Otherwise it calls a
 * fixed sequence of private steps, each of which builds DAOs on the inherited sqlConnection and
 * sqlTransaction and issues one or more DAO calls. Prompts and notices go through MuestraMensaje
 * to the MandaMensaje event, so with no subscriber every message is skipped. Some steps depend on
 * the clock: on or after dfecha, from day 16 of the month, on Fridays, or when
 * BloqueoFechaAsistencia reports no block for the current month. Results are kept in
 * bExitoVerificaSP, listaIdEncBajaProgramacionRegistro and listaSolicitudesCanceladasAutomatico,
 * which the public getters return after the command has run.
 */
#region Using Directives

using BELDETOR.Command;
using BELDETOR.Dao;
using BELDETOR.Dao.EncBajas;
using BELDETOR.Dao.Inscripcion;
using BELDETOR.Dto;
using BELDETOR.Dto.Bajas;
using BELDETOR.Dto.Expediente;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dto.WebServices;
using BELDETOR.Dto.EncBajas;
using UnidadExtendedDto = BELDETOR.Dto.Expediente.UnidadExtendedDto;
using BELDETOR.Framework.Util;
using IxdeVio.Web.Service.wsVigencia;
using System;
using System.Collections.Generic;
using System.Linq;
using BELDETOR.Dao.Huella_Digital;

#endregion

namespace IxdeVio.Web.Service.Command
{
    /// <summary>
    /// Comando para realizar los procesos iniciales del sistema:
    /// 1.- Verificación de las sps maestra de datos.
    /// 2.- Aplica bajas temporales con fecha de reingreso >= 2005/08/01 y las convierte en bajas definitivas
    /// 3.- Actualiza los estatus de niños a inscritos cuando la fecha de ingreso ya pasó.
    /// 4.- Realiza la actualización de los niños dados de baja con fecha de baja del día anterior.
    /// 5.- Actualizacion de credenciales de los niños dados de baja con fecha de baja del día anterior.
    /// 6.- Actualizacion de las solicitudes de los niños dados de baja con fecha de baja del día anterior.
    /// 7.- Actualiza el estatus del asegurado siempre y cuando ningún niño esté en su expediente con estatus de baja o etapa o con estatus inscrito.
    /// 8.- Elimina si existen los registros en la sala del niño dado de baja por el proceso de fin de ciclo o por programación el día anterior.
    /// </summary>
    public class InicioProcesosInicialesCmd : AbstractCmd
    {

        /// <summary>
        /// Evento y Delegado correspondiente que permitirán mostrar los mensajes
        /// </summary>
        public event Mensaje MandaMensaje;
        /// <summary>
        /// The response is passed by ref so a subscriber can write the user's choice back into the
        /// caller's variable. PerformOperation reads that value for the yes/no prompt about
        /// temporary bajas.
        /// </summary>
        public delegate void Mensaje(string mensaje, bool tipoMensaje, Microsoft.VisualBasic.MsgBoxStyle opcion, ref int respuesta);

        /// <summary>
        /// Bandera para indicar el éxito de la verificación de las sps
        /// </summary>
        private bool bExitoVerificaSP = false;

        /// <summary>
        /// Fecha en que se cancelan las bajas temporales
        /// </summary>
        private DateTime dfecha = DateTime.Parse("01/08/2005");

        /// <summary>
        /// DTo en el que se establece la referencia a la Unidad
        /// </summary>
        private UnidadExtendedDto unidadExtendedDto;

        /// <summary>
        /// DTo en el que se establece la referencia a la vigencia
        /// </summary>
        private VigenciaDto vigenciaDto;

        /// <summary>
        /// string enter
        /// </summary>
        private string sEnter = Convert.ToString('\r');
        /// <summary>
        /// string salto de línea
        /// </summary>
        private string sSaltoLinea = Convert.ToString('\n');

        /// <summary>
        /// iRespuesta del mensaje
        /// </summary>
        private int iRespuesta = 0;

        /// <summary>
        /// listaSolicitudesCanceladasAutomatico
        /// </summary>
        List<SolicitudDto> listaSolicitudesCanceladasAutomatico = new List<SolicitudDto>();

        /// <summary>
        /// listaIdEncBajaProgramacionRegistro
        /// </summary>
        List<int> listaIdEncBajaProgramacionRegistro = new List<int>();

        /// <summary>
        /// Constructor de la clase
        /// </summary>
        /// <param name="dtoUnidad">Dto donde viene toda la información de la unidad</param>
        public InicioProcesosInicialesCmd(UnidadExtendedDto dtoUnidad, VigenciaDto dtoVigencia)
        {
            // Both DTOs are kept for the whole run. unidadExtendedDto goes to VERIFICA_SP,
            // vigenciaDto goes to VERIFICA_CIERRA_PERIODO, and both feed GetArgumentString.
            this.unidadExtendedDto = dtoUnidad;
            this.vigenciaDto = dtoVigencia;
            this.bIsEncrypted = true;
        }

        /// <summary>
        /// Permite emviar el mensaje
        /// </summary>
        /// <param name="mensaje">Mensaje que se desea mostrar</param>
        /// <param name="tipomensaje"></param>
        /// <param name="opcion"></param>
        /// <param name="respuesta"></param>
        private void MuestraMensaje(string mensaje, bool tipoMensaje, Microsoft.VisualBasic.MsgBoxStyle opcion, ref int respuesta)
        {
            // Without a subscriber the call is skipped and respuesta keeps its incoming value. For
            // example, the local answer in PerformOperation stays 0, so AplicaBajasTemporales is
            // not run from the prompt branch.
            if (MandaMensaje != null)
                MandaMensaje(mensaje, tipoMensaje, opcion, ref respuesta);
        }

        /// <summary>
        /// Retorna el nombre del comando
        /// </summary>
        /// <returns></returns>
        protected override string GetName()
        {
            // A fixed literal that matches the class name and is returned to the base command.
            return "InicioProcesosInicialesCmd";
        }

        /// <summary>
        /// Retorna la cadena de parámetros
        /// </summary>
        /// <returns></returns>
        protected override string GetArgumentString()
        {
            // Concatenates the two DTOs' ToString results with no separator. This throws
            // NullReferenceException if either DTO passed to the constructor was null.
            return unidadExtendedDto.ToString() + vigenciaDto.ToString();
        }

        /// <summary>
        /// Indica si se utilizará o no una transacción
        /// </summary>
        /// <returns></returns>
        protected override bool IsTransactional()
        {
            // Returning true marks the command as transactional. Every DAO built in this class
            // receives the same inherited sqlConnection and sqlTransaction, so their work shares
            // that transaction.
            return true;
        }

        /// <summary>
        /// Retorna si se realizó o no la operación
        /// </summary>
        /// <returns></returns>
        protected override bool IsValidInput()
        {
            // No input check is made here. Null DTOs are not rejected at this point and only fail
            // later where they are used.
            return true;
        }

        /// <summary>
        /// Realiza la operación de los procesos iniciales de administración
        /// </summary>
        /// <returns></returns>
        protected override bool PerformOperation()

        {
            // The only path that returns false is a failed VerificarSP. After that check the
            // result is always true: the bool results of the later steps are not inspected, and
            // any exception from a DAO or from Last() propagates out of this method.
            bool bRetorno = false;

            #region / Verificación de las sp /

            // Returning here skips every later step. bExitoVerificaSP has already been set, so
            // GetResultExitoVerificaSP still reports the failure.
            if (!VerificarSP())
            {
                return false;
            }

            #endregion

            #region / Aplica bajas temporales /

            // From the dfecha cutoff onward the conversion runs with no prompt. Before it, the
            // user is only asked, and only if VerificaBajasTemporales finds candidates.
            if (DateTime.Now.Date >= dfecha)
            {
                AplicaBajasTemporales();
            }
            else
            {

                if (VerificaBajasTemporales())
                {
                    int iLocalRes = 0;
                    MuestraMensaje("El sistema detectó que tiene bajas temporales con fecha de reingreso del 01/08/2005 o posterior. " + sEnter + sSaltoLinea + sEnter + sSaltoLinea + "   * Si da clic en [Si], el sistema convertira estas bajas en defitivas." + sEnter + sSaltoLinea + "   * Si da clic en [No] verifique sus bajas temporales y cuando vuelva a entrar al sistema de clic en [Si]." + sEnter + sSaltoLinea + "   * Si no da clic en [Si] el sistema ejecutará automáticamente el proceso el 1/08/2005.", false, Microsoft.VisualBasic.MsgBoxStyle.YesNo, ref iLocalRes);

                    // The conversion runs only when the handler writes 1 into iLocalRes. Any other
                    // value, including the untouched 0 when nobody subscribes, leaves the
                    // temporary bajas as they are.
                    if (iLocalRes == 1)
                    {
                        AplicaBajasTemporales();
                    }
                }
            }

            #endregion

            #region / Actualiza estatus de niños /

            // Runs every time, independent of the date checks above.
            ActualizaEstatusNinos();

            #endregion

            #region / Mensaje de respaldo /

            // A reminder shown on Fridays only. It writes its answer into the shared iRespuesta
            // field, which the planning alarms also reuse.
            if (DateTime.Now.DayOfWeek == DayOfWeek.Friday)
            {
                MuestraMensaje("Recuerde realizar su respaldo. " + sEnter + sSaltoLinea + "Si usted ya lo realizó, haga caso omiso de este mensaje.", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref this.iRespuesta);
            }

            #endregion

            #region / Recordatorio del estrio de planeación /
            // Shows planning notices only; it changes no data.
            MuestraAlarmaPlaneacion();
            #endregion

            #region / Cierra derechos /

            // Always closes the prior period computed from today's date, with period 1 for days
            // 1–15 and period 2 for days 16 and later.
            CierraPeriodoAnterior();

            // Verification runs only in the second half of the month. For example, on day 20
            // CierraPeriodoAnterior sends period 2 and VerificaCierraPeriodo then runs with
            // vigenciaDto; on day 10 only the close is issued.
            if (DateTime.Now.Day >= 16)
            {
                VerificaCierraPeriodo();
            }

            #endregion

            #region / Bloqueo de Fecha de Asistencia y ejecución de procesos /

            // BloqueoFechaAsistencia returns true when the DAO reports a status for the current
            // yyyyMM month. In that case all three baja processes below are skipped.
            if (!BloqueoFechaAsistencia())
            {
                if (DateTime.Now.Date >= dfecha)
                {
                    // The consecutive-absence search is also gated by the dfecha cutoff, while the
                    // end-of-cycle search and the scheduled bajas run whenever there is no block.
                    BajasFaltasConsecutivas();
                }

                BajasFinCicloEscolar();

                // Runs after the two searches in the same transaction. Its own query for
                // consecutive absences therefore sees any changes those calls made.
                ProcesoBajasProgramadas();
            }

            #endregion

            #region /actualiza vacuna Influenza/
             // The DAO's bool result is not used by the caller.
             ActualizacionVacunaInfluenza();
            #endregion

            #region /Cancela las evaluaciones por baja/
            // Runs after the baja processes, so the DAO sees the bajas applied earlier in the same
            // transaction.
            CancelaEvaluacionesXMenorBaja();
            #endregion

            #region /Cancela solicitudes en tramite con 6 meses o mas/
            // Si la solicitud tiene registrado mas de 6 meses en estatus de tramite, se cancela
            GetResultCancelaSolicitudesAutomatic();
            #endregion

            #region /Elimina huellas dactilares/
            // Elimina huellas dactilares mayores a 15 dias
            EliminaHuellasDactilares();
            #endregion

            bRetorno = true;

            return bRetorno;
        }

        private void MuestraAlarmaPlaneacion()
        {
            // A global flag that chooses between the pilot-period day windows and the regular
            // weekly cycle calculation below.
            bool bVersionPilotoPlanCA = Constants.gbVersionPilotoPlaCA;

            DateTime dHoy = DateTime.Now;

            // Truncating to the date makes the later subtractions count whole days, not fractions
            // of a day.
            dHoy = dHoy.Date;
            BELDETOR.Dao.Pca_ParametroDao oPca_ParametroDao = new BELDETOR.Dao.Pca_ParametroDao(sqlConnection, sqlTransaction);
            // Only the last row of the parameter list is used. An empty list makes Last() throw
            // InvalidOperationException, which ends the whole PerformOperation.
            List<BELDETOR.Dto.Pca_ParametroDto> lPca_ParametroDto = oPca_ParametroDao.READ_PARAMETROS();


            if (bVersionPilotoPlanCA)
            {
                // The signed day count from the last row's dPrimeraMinuta to today. It is negative
                // before that date; for example, 10 days before it gives -10.
                int iDifDias = (dHoy.Date - lPca_ParametroDto.Last().dPrimeraMinuta.Date).Days;

                // Outside the range -161..-1 the pilot is over or not yet started, so only the
                // out-of-period notice is shown. That notice lists dPrimeraMinuta minus 154 days
                // through minus 3 days.
                if ((iDifDias < -161) || (iDifDias >= 0))
                {
                    MuestraMensaje("La versión de BELDETOR SmartClient que está ejecutando, está diseñada y preparada para poder operar durante el periodo de Pruebas piloto del módulo de Pla. C. A, que comprende del " + lPca_ParametroDto.Last().dPrimeraMinuta.AddDays(-154).ToLongDateString() + " al " + lPca_ParametroDto.Last().dPrimeraMinuta.AddDays(-3).ToLongDateString() + ", fuera de ese periodo no será funcional.", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref iRespuesta);
                }
                else
                {

                    // Twelve 7-day windows that start every 14 days, from -161..-155 up to -7..-1.
                    // For example, -158 shows the critical-dates notice, while -150 falls in the
                    // gap between -155 and -147 and shows nothing.
                    if ((iDifDias >= -161 & iDifDias <= -155) | (iDifDias >= -147 & iDifDias <= -141) | (iDifDias >= -133 & iDifDias <= -127) | (iDifDias >= -119 & iDifDias <= -113) | (iDifDias >= -105 & iDifDias <= -99) | (iDifDias >= -91 & iDifDias <= -85) | (iDifDias >= -77 & iDifDias <= -71) | (iDifDias >= -63 & iDifDias <= -57) | (iDifDias >= -49 & iDifDias <= -43) | (iDifDias >= -35 & iDifDias <= -29) | (iDifDias >= -21 & iDifDias <= -15) | (iDifDias >= -7 & iDifDias <= -1))
                    {
                        // The dates shown are the first day of next week, as returned by
                        // GetDateFirstDayWeek for today plus 7, through 4 days after it.
                        MuestraMensaje("Recuerde que las fechas criticas para la prox. " + sEnter + sSaltoLinea + "Planeación de Alimentos son del " + CommonUtils.GetDateFirstDayWeek(dHoy.AddDays(7)).ToShortDateString() + " al " + CommonUtils.GetDateFirstDayWeek(dHoy.AddDays(7)).AddDays(4).ToShortDateString() + " .", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref iRespuesta);
                    }
                }

                // This chain is independent of the if/else above, so one run can show two
                // messages. For example, -18 shows the critical-dates notice and then the install
                // suggestion. The -14..-8 week is a gap above but is covered here.
                if (iDifDias >= -21 & iDifDias <= -15)
                {
                    MuestraMensaje("La próxima planeación de alimentos se deberá realizar con la versión oficial liberada de BELDETOR SmartClient, Le sugerimos instalar en el trascurso de esta semana dicha versión.", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref iRespuesta);
                }
                else if (iDifDias >= -14 & iDifDias <= -8)
                {
                    MuestraMensaje("Recuerde que debe instalar la versión oficial liberada de BELDETOR SmartClient, de lo contrario, su sistema dejara de ser funcional en los próximos días.", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref iRespuesta);
                }
                else if (iDifDias >= -7 & iDifDias <= -1)
                {
                    MuestraMensaje("Recuerde que debe instalar la versión oficial liberada de BELDETOR SmartClient, de lo contrario, su sistema dejara de ser funcional en los próximos días.", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref iRespuesta);
                }
            }
            else
            {
                // Whole weeks from dPrimeraMinuta to the first day of the current week. Integer
                // division truncates toward zero, so 13 days gives 1 week and -13 days gives -1
                // week.
                int iDifSemana = (CommonUtils.GetDateFirstDayWeek(dHoy) - lPca_ParametroDto.Last().dPrimeraMinuta).Days / 7;

                // The cycle length in weeks, from iMinutasPorCiclo integer-divided by 5. A value
                // under 5 makes this zero, and the modulo on the next line then throws
                // DivideByZeroException.
                int iDifRealSemana = lPca_ParametroDto.Last().iMinutasPorCiclo / 5;

                // The C# remainder keeps the sign of iDifSemana, so dates before dPrimeraMinuta
                // give zero or negative positions. Example with a cycle of 6 weeks: iDifSemana 13
                // gives 13 % 6 = 1, so position 2 and a message; iDifSemana -3 gives -3 + 1 = -2.
                int iCicloActual = (iDifSemana % iDifRealSemana) + 1;

                // Only -2, -1 and 0 are remapped, to 4, 5 and 6. With a 6-week cycle, iDifSemana
                // -3, -2 and -1 land on 4, 5 and 6, while -4 gives -3 and shows no message.
                if (iCicloActual == -2)
                {
                    iCicloActual = 4;
                }
                if (iCicloActual == -1)
                {
                    iCicloActual = 5;
                }
                if (iCicloActual == 0)
                {
                    iCicloActual = 6;
                }

                // Even positions 2 to 8 trigger the same critical-dates notice used in the pilot
                // branch. Position 8 is reachable only when the cycle has 8 or more weeks.
                if (iCicloActual == 2 | iCicloActual == 4 | iCicloActual == 6 | iCicloActual == 8)
                {
                    MuestraMensaje("Recuerde que las fechas criticas para la prox. " + sEnter + sSaltoLinea + "Planeación de Alimentos son del " + CommonUtils.GetDateFirstDayWeek(dHoy.AddDays(7)).ToShortDateString() + " al " + CommonUtils.GetDateFirstDayWeek(dHoy.AddDays(7)).AddDays(4).ToShortDateString() + " .", false, Microsoft.VisualBasic.MsgBoxStyle.Information, ref iRespuesta);
                }
            }
        }

        /// <summary>
        /// Ejecuta la sp de verificación de las tablas maestras
        /// </summary>
        /// <returns></returns>
        private bool VerificarSP()
        {
            // The DAO result is also stored in bExitoVerificaSP, so the outcome can be read with
            // GetResultExitoVerificaSP after PerformOperation returns.
            bool bRetorno = false;

            UnidadDao objUnidadDao = new UnidadDao(sqlConnection, sqlTransaction);
            bRetorno = objUnidadDao.VERIFICA_SP(unidadExtendedDto);

            bExitoVerificaSP = bRetorno;
            return bRetorno;
        }

        /// <summary>
        /// AplicaBajasTemporales
        /// </summary>
        /// <returns></returns>
        private bool AplicaBajasTemporales()
        {
            // Sends the reingreso cutoff and tipo baja "02" to APLICA_BAJAS_TEMPORALES.
            // VerificaBajasTemporales sends the same tipo baja to the check that decides whether
            // the prompt is shown.
            bool bRetorno = false;

            BajasDao objBajasDao = new BajasDao(sqlConnection, sqlTransaction);
            BajaDto objBajaDto = new BajaDto();
            objBajaDto.dFechaReingreso = Convert.ToDateTime("01/08/2005");
            objBajaDto.sCveTipoBaja = "02";

            bRetorno = objBajasDao.APLICA_BAJAS_TEMPORALES(objBajaDto);

            return bRetorno;
        }

        /// <summary>
        /// Verifica si se cumple con las condiciones para mostrar el mensaje donde pregunta si va a convertir sus bajas temporales en defitivas
        /// </summary>
        /// <returns></returns>
        private bool VerificaBajasTemporales()
        {
            // Only asks the DAO whether matching temporary bajas exist. PerformOperation uses the
            // answer to decide whether to prompt before the cutoff date.
            bool bRetorno = false;

            BajasDao objBajasDao = new BajasDao(sqlConnection, sqlTransaction);
            BajaDto objBajaDto = new BajaDto();
            objBajaDto.dFechaReingreso = Convert.ToDateTime("20050801");
            objBajaDto.sCveTipoBaja = "02";

            bRetorno = objBajasDao.VERIFICA_BAJAS_TEMPORALES(objBajaDto);

            return bRetorno;
        }

        /// <summary>
        /// A parameterless DAO update, so which children change status is decided entirely by the
        /// DAO.
        /// </summary>
        private bool ActualizaEstatusNinos()
        {
            bool bRetorno = false;

            NinoDao objNinoDao = new NinoDao(sqlConnection, sqlTransaction);
            bRetorno = objNinoDao.UPDATE_ESTATUS_NINO();

            return bRetorno;
        }

        /// <summary>
        /// Builds the period key from today: year, month, and period 1 for days 1–15 or 2 for day
        /// 16 onward. For example, day 16 of a month sends that month with period 2.
        /// </summary>
        private bool CierraPeriodoAnterior()
        {
            bool bRetorno = false;

            RRE_VigengiaDerechosCierresDao objRRE_VigengiaDerechosCierresDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);

            PRE_VigenciaDerechoCierreDto objPRE_VigengiaDerechosCierreDto = new PRE_VigenciaDerechoCierreDto();
            objPRE_VigengiaDerechosCierreDto.iAnio = DateTime.Today.Year;
            objPRE_VigengiaDerechosCierreDto.iMes = DateTime.Today.Month;
            if (DateTime.Today.Day <= 15)
                objPRE_VigengiaDerechosCierreDto.iPeriodo = 1;
            else
                objPRE_VigengiaDerechosCierreDto.iPeriodo = 2;

            bRetorno = objRRE_VigengiaDerechosCierresDao.CIERRA_PERIODO_ANTERIOR(objPRE_VigengiaDerechosCierreDto);

            return bRetorno;
        }

        /// <summary>
        /// Unlike CierraPeriodoAnterior, this sends the vigenciaDto received in the constructor
        /// rather than a key computed from today.
        /// </summary>
        private bool VerificaCierraPeriodo()
        {
            bool bRetorno = false;

            RRE_VigengiaDerechosCierresDao objRRE_VigengiaDerechosCierresDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);

            bRetorno = objRRE_VigengiaDerechosCierresDao.VERIFICA_CIERRA_PERIODO(vigenciaDto);
            return bRetorno;
        }

        /// <summary>
        /// Builds a month/year key from DateTime.Now with no period number and returns the DAO's
        /// answer for it.
        /// </summary>
        private bool VerificaMes()
        {
            bool bRetorno = false;

            RRE_VigengiaDerechosCierresDao objRRE_VigengiaDerechosCierresDao = new RRE_VigengiaDerechosCierresDao(sqlConnection, sqlTransaction);

            PRE_VigenciaDerechoCierreDto objPRE_VigengiaDerechosCierreDto = new PRE_VigenciaDerechoCierreDto();
            objPRE_VigengiaDerechosCierreDto.iMes = DateTime.Now.Month;
            objPRE_VigengiaDerechosCierreDto.iAnio = DateTime.Now.Year;

            bRetorno = objRRE_VigengiaDerechosCierresDao.VERIFICA_MES(objPRE_VigengiaDerechosCierreDto);

            return bRetorno;
        }

        /// <summary>
        /// BloqueoFechaAsistencia: Se ejecuta en caso de haber registrado la fecha de envio de asistencia del mes actual
        /// </summary>
        private bool BloqueoFechaAsistencia()
        {
            bool bRetorno = false;
            // Now is read once, so the year and month come from the same instant even if the call
            // runs across midnight at a month's end.
            DateTime dFechas = System.DateTime.Now;

            BitacoraEnviosDao objBitacoraEnviosDao = new BitacoraEnviosDao(sqlConnection, sqlTransaction);
            BitacoraEnviosDto objBitacoraEnviosDto = new BitacoraEnviosDto();

            // Builds a yyyyMM key: the four year digits, then the month padded to two digits. For
            // example, month 3 becomes the year followed by "03", and month 11 is appended as is.
            objBitacoraEnviosDto.sMesInfo = dFechas.Year.ToString();

            if (dFechas.Month.ToString().Length < 2)
            {
                objBitacoraEnviosDto.sMesInfo = objBitacoraEnviosDto.sMesInfo + '0' + dFechas.Month.ToString();
            }
            else
            {
                objBitacoraEnviosDto.sMesInfo += dFechas.Month.ToString();
            }

            bRetorno = objBitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(objBitacoraEnviosDto);

            return bRetorno;
        }

        /// <summary>
        /// Se ejecuta el proceso para la baja de faltas consecutivas
        /// </summary>
        /// <returns></returns>
        private bool BajasFaltasConsecutivas()
        {
            // Returns true when the DAO search returns at least one row. A null list would throw
            // at the Count check.
            bool bRetorno = false;
            BajasDao objBajasDao = new BajasDao(sqlConnection, sqlTransaction);
            List<BajaExtendedDto> oList = objBajasDao.SEARCH_BAJAS_X_FALTAS_CONSECUTIVAS();
            if (oList.Count > 0)
            {
                bRetorno = true;
            }
            else
            {
                bRetorno = false;
            }
            return bRetorno;
        }

        /// <summary>
        /// Se ejecuta el proceso para la baja por fin de ciclo escolar
        /// </summary>
        /// <returns></returns>
        private bool BajasFinCicloEscolar()
        {
            // Same pattern as BajasFaltasConsecutivas: true only when the end-of-cycle search
            // returns at least one row.
            bool bRetorno = false;
            BajasDao objBajasDao = new BajasDao(sqlConnection, sqlTransaction);
            List<BajaExtendedDto> oList = objBajasDao.SEARCH_BAJAS_X_FIN_CICLO_ESCOLAR();
            if (oList.Count > 0)
            {
                bRetorno = true;
            }
            else
            {
                bRetorno = false;
            }
            return bRetorno;
        }

        /// <summary>
        /// método para buscar los niños que tienen bajas programadas y ejecución de baja
        /// </summary>
        /// <returns></returns>
        private bool ProcesoBajasProgramadas()
        {
            // Merges the scheduled bajas with the children flagged by consecutive absences, then
            // for each child sets baja on the child, credentials and solicitudes. It marks the
            // insured as baja when the child's NSS count is zero and deletes sala records for the
            // month of the latest baja date. A header is created for motives 4 and 7. For the
            // remodeling motive, the child is re-enrolled through a new continuity solicitud.
            bool bRetorno = false;
            NinoDao objNinoDao = new NinoDao(sqlConnection, sqlTransaction);
            CredencialDao objCredencialDao = new CredencialDao(sqlConnection, sqlTransaction);
            SolicitudDao objSolicitudDao = new SolicitudDao(sqlConnection, sqlTransaction);
            AseguradoDao objAseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
            BajasDao objBajasDao = new BajasDao(sqlConnection, sqlTransaction);

            SalaNinoDao objSalaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            EvDProgramacionNinoExamenDao objEvDProgramacionNinoExamenDao = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);

            EncBajaProgramacionDao objEncBajaProgramacionDao = new EncBajaProgramacionDao(sqlConnection, sqlTransaction);
            List<NinoExtendedInscripcionDto> lNinosBajaProgramada = new List<NinoExtendedInscripcionDto>();
            lNinosBajaProgramada = objNinoDao.SEARCH_NINOS_BAJA_PROGRAMADA();

            List<NinoDto> lNinosFaltasConsecutivas = new List<NinoDto>();
            lNinosFaltasConsecutivas = objNinoDao.SEARCH_NINOS_BAJA_FALTAS_CONSECUTIVAS();
            bool existe = false;

            //Agrega en la lNinosBajaProgramada los nniños por faltas consecutivas
            foreach (NinoDto oNinoDto in lNinosFaltasConsecutivas)
            {
                // Merges by trimmed CURP in a nested scan, so a child already in the scheduled
                // list is not added twice. Entries added from absences carry only CURP, status and
                // bDiscapacidad=false, not the motive or solicitud fields of scheduled rows.
                existe = false;
                foreach (NinoExtendedInscripcionDto nin in lNinosBajaProgramada)
                {
                    if (nin.sCURPNino.Trim() == oNinoDto.sCURPNino.Trim())
                    {
                        existe = true;
                        break;
                    }
                }
                if (!existe)
                {
                    NinoExtendedInscripcionDto lNinoProgramado = new NinoExtendedInscripcionDto();
                    lNinoProgramado.sCURPNino = oNinoDto.sCURPNino.Trim();
                    lNinoProgramado.siCveEstatus = oNinoDto.siCveEstatus;
                    lNinoProgramado.bDiscapacidad = false;
                    lNinosBajaProgramada.Add(lNinoProgramado);
                }
            }

            foreach (NinoExtendedInscripcionDto oNino in lNinosBajaProgramada)
            {

                #region / Actualizar nino /



                NinoDto objNinoDto = new NinoDto();
                // The DTO is initialised with StartNullDto before only the status and CURP are
                // set, which limits the update to those values.
                objNinoDto.StartNullDto();
                objNinoDto.siCveEstatus = (short)Constants.EEstatus.Baja;
                objNinoDto.sCURPNino = oNino.sCURPNino.Trim();
                objNinoDao.UPDATE_NINO(objNinoDto);



                #endregion

                #region / Actualizar credencial /

                CredencialDto objCredencialDto = new CredencialDto();
                objCredencialDto.StartNullDto();
                objCredencialDto.sCURPNino = oNino.sCURPNino.Trim();
                objCredencialDto.iCveEstatus = (short)Constants.ECredencial.BAJA;

                List<CredencialDto> lNinoCredenciales = new List<CredencialDto>();
                // The credentials are read before the mass status change on the next line, so the
                // list keeps their previous statuses. The continuity block later writes those
                // statuses back one folio at a time.
                lNinoCredenciales = objCredencialDao.GET_CREDENCIALES_NINO(objCredencialDto);

                objCredencialDao.UPDATE_ESTATUS_CREDENCIAL(objCredencialDto);

                #endregion

                #region / Actualizar solicitud /

                SolicitudDto objSolicitudDto = new SolicitudDto();
                objSolicitudDto.StartNullDto();
                objSolicitudDto.iCveEstatus = (short)Constants.EEstatus.Baja;
                objSolicitudDto.sCURPNino = oNino.sCURPNino;
                objSolicitudDao.UPDATE_ESTATUS_SOLICITUD(objSolicitudDto);

                #endregion

                #region / Actualizar asegurado /

                objNinoDto = new NinoDto();
                objNinoDto.sCURPNino = oNino.sCURPNino.Trim();
                // The child is reloaded by CURP to get the NSS. If no row comes back, the insured
                // update is skipped.
                objNinoDto = objNinoDao.GET_NINO_BY_CURP(objNinoDto);

                if (objNinoDto != null)
                {
                    // The insured is set to baja only when the DAO's count for that NSS returns
                    // zero.
                    long lCuenta = objNinoDao.COUNT_NINOS_X_NSS(objNinoDto);
                    if (lCuenta == 0)
                    {
                        AseguradoDto objAseguradoDto = new AseguradoDto();
                        objAseguradoDto.StartNullDto();
                        objAseguradoDto.siCveEstatus = (short)Constants.EEstatus.Baja;
                        objAseguradoDto.sNSS = objNinoDto.sNSS;
                        objAseguradoDao.UPDATE_ASEGURADO(objAseguradoDto);
                    }
                }

                #endregion

                #region / Eliminar de la sala /

                BajaDto objBajaDto = new BajaDto();
                objBajaDto.sCURPNino = oNino.sCURPNino;
                // The DTO is replaced by the DAO result. The null checks here and on the header
                // and continuity blocks skip all three when no baja date is found.
                objBajaDto = objBajasDao.GET_MAX_FECHA_BAJA(objBajaDto);

                // The header creation and continuity blocks below read dFechaBaja too, so they also
                // run only when GET_MAX_FECHA_BAJA returned a row.
                if (objBajaDto != null)
                {

                    #region Eliminar de la sala

                    // dFechaBaja.Value throws InvalidOperationException if the row has no date.
                    // The year and zero-padded month form a yyyyMM key; for example, month 7 gives
                    // the year followed by "07".
                    string ano = objBajaDto.dFechaBaja.Value.Year.ToString();
                    string mes = objBajaDto.dFechaBaja.Value.Month.ToString();
                    if (mes.Length == 1)
                    {
                        mes = "0" + mes;
                    }

                    // Only sMesIngreso is set on the DTO passed to DELETE_SALA_NINO; no CURP is
                    // set on it.
                    SalaNinoDto objSalaNinoDto = new SalaNinoDto();
                    objSalaNinoDto.sMesIngreso = ano + mes;
                    objSalaNinoDao.DELETE_SALA_NINO(objSalaNinoDto);
                    #endregion

                }
                #endregion

                #region / Encabezado de la baja programada o por 10 meses sin enviar asistencia /

                // Motives 4 and 7 create a baja header from the solicitud year and folio, the baja
                // date and the motive padded to two digits (4 becomes "04"). Each returned id is
                // appended to listaIdEncBajaProgramacionRegistro.
                if (objBajaDto != null && (oNino.iBajaCveMotivo == 4 || oNino.iBajaCveMotivo == 7))
                {
                    EncBajaProgramacionDto objEncBajaProgramacionDto = new EncBajaProgramacionDto();
                    objEncBajaProgramacionDto.Anio = Convert.ToInt16(oNino.iSolicitudBajaAnio);
                    objEncBajaProgramacionDto.Folio = (System.Decimal)oNino.iSolicitudBajaFolio;
                    objEncBajaProgramacionDto.Baja = (System.DateTime)objBajaDto.dFechaBaja;
                    objEncBajaProgramacionDto.CveMotivoBaja = oNino.iBajaCveMotivo.ToString("00");
                    listaIdEncBajaProgramacionRegistro.Add(objEncBajaProgramacionDao.CREATE_PROGRAMACION(objEncBajaProgramacionDto));
                }
                #endregion

                #region / Actualizar continuidad stio estancia /

                // For the remodeling motive, the child is put back on track right after the baja:
                // the next working day after dFechaBaja becomes both the probable and the actual
                // inscription date.
                if (objBajaDto != null && oNino.iBajaCveMotivo == Convert.ToInt16(Constants.EMotivoBaja.StioEstanciaRemodelacion))
                {
                    DiaNoLaborableDao objDiaNoLaborableDao = new DiaNoLaborableDao(sqlConnection, sqlTransaction);
                    DateTime dFechaProbable = objDiaNoLaborableDao.GET_SIGUIENTE_DIA_LABORABLE((System.DateTime)objBajaDto.dFechaBaja);

                    SolicitudDto objSolicitudDto1 = new SolicitudDto();
                    objSolicitudDto1.StartNullDto();



                    // The year is set before CREATE_OID is called with this same DTO, and the
                    // folio it returns is stored as an int.
                    objSolicitudDto1.siAnio = Convert.ToInt16(DateTime.Today.Year);
                    objSolicitudDto1.dcFolio = Convert.ToInt32(objSolicitudDao.CREATE_OID(objSolicitudDto1));
                    objSolicitudDto1.sCURPNino = oNino.sCURPNino.Trim();

                    objSolicitudDto1.dFechaEmision = objBajaDto.dFechaBaja;
                    objSolicitudDto1.dFechaProbableInscripcion = dFechaProbable;
                    objSolicitudDto1.dFechaOrientacionInicial = objBajaDto.dFechaBaja;

                    objSolicitudDto1.sObservaciones = "";

                    objSolicitudDto1.iCveEstatus = Convert.ToInt16(BELDETOR.Framework.Util.Constants.EEstatus.Tramite);

                    objSolicitudDto1.dFechaInscripcion = dFechaProbable;
                    objSolicitudDto1.dFechaTramite = objBajaDto.dFechaBaja;
                    objSolicitudDto1.iPrioridad = Convert.ToInt16(BELDETOR.Framework.Util.Constants.EPrioridad.Baja);
                    objSolicitudDto1.sFolioInternet = null;
                    objSolicitudDto1.iIdInternet = null;
                    objSolicitudDto1.iRedictaminacion = 0;
                    objSolicitudDto1.dFechaCancelacion = null;
                    // The continuity reference points back to the solicitud that carried the baja,
                    // using its year and folio.
                    objSolicitudDto1.siAnioReferenciaContinuidad = Convert.ToInt16(oNino.iSolicitudBajaAnio);
                    objSolicitudDto1.dcFolioReferenciaContinuidad = oNino.iSolicitudBajaFolio;
                    objSolicitudDto1.bDiscapacidad = oNino.bDiscapacidad;

                    objSolicitudDao.INSERT_SOLICITUD(objSolicitudDto1);

                    // The child moves from the baja set earlier in this loop to PorInscribir, with
                    // the inscription date set to the next working day.
                    objNinoDto = new NinoDto();
                    objNinoDto.StartNullDto();
                    objNinoDto.siCveEstatus = (short)Constants.EEstatus.PorInscribir;
                    objNinoDto.dFechaInscripcion = dFechaProbable;
                    objNinoDto.sCURPNino = oNino.sCURPNino.Trim();
                    objNinoDao.UPDATE_NINO(objNinoDto);

                    // Writes back each credential's status captured before the mass baja update,
                    // one folio at a time. This undoes the credential change made earlier in this
                    // iteration.
                    foreach (CredencialDto oCred in lNinoCredenciales)
                    {
                        objCredencialDto = new CredencialDto();
                        objCredencialDto.StartNullDto();
                        objCredencialDto.sCURPNino = oNino.sCURPNino.Trim();
                        objCredencialDto.siFolio = oCred.siFolio;
                        objCredencialDto.iCveEstatus = oCred.iCveEstatus;
                        objCredencialDao.UPDATE_ESTATUS_CREDENCIAL_ESPECIFICA(objCredencialDto);
                    }

                    AseguradoDto objAseguradoDto = new AseguradoDto();
                    objAseguradoDto.StartNullDto();
                    objAseguradoDto.siCveEstatus = (short)Constants.EEstatus.PorInscribir;
                    // The insured's NSS comes from the scheduled-baja row, unlike the earlier baja
                    // step, which used the NSS of the child reloaded by CURP.
                    objAseguradoDto.sNSS = oNino.sNSS.Trim();
                    objAseguradoDao.UPDATE_ASEGURADO(objAseguradoDto);

                    // objNinoDto here is the DTO built just above, so the trimmed CURP is what is
                    // sent.
                    objEvDProgramacionNinoExamenDao.UPDATE_CANCELA_EVALUACION_POR_CONTINUIDAD(objNinoDto.sCURPNino);

                }
                #endregion

            }

            bRetorno = true;
            return bRetorno;
        }

        /// <summary>
        /// Se ejecuta la consulta para obtener información de vigencia de derechos por medio de servicio web
        /// </summary>
        private ResultadoVigencia ObtenerResultadoVigencia(string nss)
        {

            // Fills the SOAP authorization header from InformacionGuarderia and the endpoint from
            // Constants.gsServerSINDO. It loads the insured and company records by NSS, sends NSS,
            // tutor type and matricula with dFechaBaja set to MinValue, and returns the service's
            // ResultadoVigencia.
            ResultadoVigencia resultado = new ResultadoVigencia();

            try
            {
                // se llena dto para consumir el servicio web que obtiene datos de vigencia de derechos
                DatosAseguradoDto objDatosAseguradoDto = new DatosAseguradoDto();
                Vigencia objVigencia = new Vigencia();
                objVigencia.Url = Constants.gsServerSINDO;

                InformacionGuarderia objInformacionGuarderia = new InformacionGuarderia();
                //llenado de parámetros de cabecera
                objVigencia.AutorizacionHeaderValue = new AutorizacionHeader();
                objVigencia.AutorizacionHeaderValue.ClaveDelegacion = objInformacionGuarderia.ClaveDelegacion;
                objVigencia.AutorizacionHeaderValue.ClaveEsquema = objInformacionGuarderia.ClaveEsquema;
                objVigencia.AutorizacionHeaderValue.ClaveLocalidad = objInformacionGuarderia.ClaveLocalidad;
                objVigencia.AutorizacionHeaderValue.ClaveNumUnidad = objInformacionGuarderia.ClaveNumUnidad;
                objVigencia.AutorizacionHeaderValue.IdApp = objInformacionGuarderia.IdApp;

                AseguradoDto objAseguradoDto = new AseguradoDto();
                EmpresaAseguradoDto oEmpresaAseguradoDto = new EmpresaAseguradoDto();

                AseguradoDao objAseguradoDao = new AseguradoDao(sqlConnection, sqlTransaction);
                EmpresaAseguradoDao objEmpresaAseguradoDao = new EmpresaAseguradoDao(sqlConnection, sqlTransaction);

                objAseguradoDto.sNSS = nss;
                objAseguradoDto = objAseguradoDao.GET_ASEGURADO_BY_NSS(objAseguradoDto);

                oEmpresaAseguradoDto.sNSS = nss;
                oEmpresaAseguradoDto = objEmpresaAseguradoDao.GET_EMPRESA_ASEGURADO_BY_NSS(oEmpresaAseguradoDto);

                // A null result from either lookup throws NullReferenceException here, which the
                // catch block rethrows.
                objDatosAseguradoDto.NSS = (objAseguradoDto.sNSS);
                objDatosAseguradoDto.dFechaBaja = System.DateTime.MinValue;
                objDatosAseguradoDto.iIdCatTipoTutor = objAseguradoDto.iIdCatTipoTutor;
                objDatosAseguradoDto.sMatricula = (oEmpresaAseguradoDto.sMatricula);

                resultado = objVigencia.ConsultarVigenciaNSS(objDatosAseguradoDto);

            }
            catch (Exception ex)
            {
                // Rethrows as a plain Exception carrying only the message, so callers lose the
                // original exception type and stack trace.
                throw (new Exception(ex.Message));
            }

            return resultado;
        }

        /// <summary>
        /// Se obtiene la modalidad de la inscripción del asegurado
        /// </summary>
        /// <param name="resultadoVigencia"></param>
        private string ObtieneModalidad(ResultadoVigencia resultadoVigencia)
        {
            string modalidad;

            try
            {
                // Takes the two characters just before the last character of RegPatronal. For
                // example, for a value of length 11, Substring(8, 2) returns characters 9 and 10.
                // Lengths of 3 or less give the default "10", and a null value throws and is
                // rethrown as Exception.
                if (resultadoVigencia.RegPatronal.Length > 3)
                {
                    modalidad = resultadoVigencia.RegPatronal.Substring(
                                resultadoVigencia.RegPatronal.Length - 3, 2);
                }
                else
                {
                    modalidad = "10";
                }
            }
            catch (Exception ex)
            {
                throw (new Exception(ex.Message));
            }

            return modalidad;
        }

        /// <summary>
        /// Actualiza vacuna
        /// </summary>
        private bool ActualizacionVacunaInfluenza()
        {
            // A parameterless DAO update; the rows affected are chosen entirely by the DAO.
            bool bRetorno = false;
            CartillaVacunacionDao objDao = new CartillaVacunacionDao(sqlConnection, sqlTransaction);
            bRetorno = objDao.UPDATE_VACUNA_INFLUENZA();
            return bRetorno;
        }

        /// <summary>
        /// Cancela todas las evaluaciones hechas con menos de 2 meses antes de la baja con motivo Durante el periodo de prueba
        /// </summary>
        /// <returns></returns>
        private bool CancelaEvaluacionesXMenorBaja()
        {
            bool bRetorno = false;
            // Runs after the baja processes in the same transaction, so the DAO can see bajas
            // applied earlier in this run.
            EvDProgramacionNinoExamenDao objDao = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);

            bRetorno = objDao.UPDATE_CANCELA_EVALUACION_X_NINO_BAJA();

            return bRetorno;
        }

        /// <summary>
        /// Obtiene el resultado de la verificación de las sps
        /// </summary>
        /// <returns></returns>
        public bool GetResultExitoVerificaSP()
        {
            // Returns false until VerificarSP has run, and after that returns that check's result.
            return bExitoVerificaSP;
        }

        /// <summary>
        /// Cancela solicitudes de niños pre inscritos que tengan mas de 6 meses en estatus de pre inscripcion
        /// </summary>
        private bool GetResultCancelaSolicitudesAutomatic()
        {
            bool bRetorno = false;
            SolicitudDao oDao = new SolicitudDao(sqlConnection, sqlTransaction);
            // Replaces the field with the DAO's list of cancelled solicitudes, which
            // SearchListSolicitudesCanceladasAutomatico then returns. This step always reports
            // true.
            listaSolicitudesCanceladasAutomatico = oDao.UPDATE_CANCELA_SOLICITUD_TRAMITEEXPIRADO();
            bRetorno = true;
            return bRetorno;
        }

        /// <summary>
        /// Obtiene lista de las bajas que se dieron de alta por falta de asistencia
        /// </summary>
        /// <returns></returns>
        public List<int> GetResultListaIdEncBajaProgramacionRegistro()
        {
            // Holds one id per header created for motives 4 and 7 during ProcesoBajasProgramadas.
            // The list is empty if that step was blocked or skipped.
            return listaIdEncBajaProgramacionRegistro;
        }

        /// <summary>
        /// Obtiene la lsita de solicitudes canceladas automaticamente
        /// </summary>
        public List<SolicitudDto> SearchListSolicitudesCanceladasAutomatico()
        {
            // Returns the live field list, not a copy. It is empty until
            // GetResultCancelaSolicitudesAutomatic has run.
            return listaSolicitudesCanceladasAutomatico;
        }

        /// <summary>
        /// Elimina huellas dactilares mayores a 15 dias
        /// </summary>
        /// <returns></returns>
        private bool EliminaHuellasDactilares() {
            // Calls a parameterless delete, so which fingerprint records are removed is decided by
            // the DAO.
            bool bRetorno = false;
            HuellaDigitalDao objHuellaDigitalDao = new HuellaDigitalDao(sqlConnection, sqlTransaction);
            bRetorno = objHuellaDigitalDao.DELETE_HUELLA_DIGITAL_ALL();
            return bRetorno;
        }


    }//class
}//namespace
