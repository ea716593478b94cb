/*
 * Records absence justifications for one child over a date range, or updates a single existing
 * one. IsValidInput first rejects the request if any month from the start month through the end
 * date is closed in the send log. When bRegistrada is set, PerformOperation checks the child's
 * room record, inscription date and last leave date against the range. It then walks the range day
 * by day and sorts each day into one of three lists: attended, already justified, or newly
 * inserted. Otherwise it updates one justification. Callers read the lists and the path taken
 * through the GetResult methods.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using Microsoft.VisualBasic;
using BELDETOR.Command;
using BELDETOR.Framework.Util;
using BELDETOR.Dto.ControlPoblacion;

namespace BELDETOR.Command.ControlPoblacion {
    public class CtrlPobAgregarJustificacionCmd : AbstractCmd {

        /// <summary>
        /// Caller's request: CURP, start date dFecha, end date dFechaHasta, observations and the
        /// bRegistrada switch between the insert path and the update path.
        /// </summary>
        private JustificacionExtendedDto justificacionExtendedDto;
        private NinoDto resultNinoDto;
        private BajaDto resultBajaDto;
        /// <summary>
        /// Set only when the range spans months and no room record exists for the end month. That
        /// case returns false without adding a validation error, so this flag is the caller's way
        /// to tell it apart.
        /// </summary>
        private bool bMensaje = false;
        private long iDias = 0;
        /// <summary>
        /// Current day of the range loop. ObtenerAsistencia, ObtenerJustificacion and
        /// InsertarJustificacion all read it, so it must be set before they are called.
        /// </summary>
        private DateTime dFecha = new DateTime();
        private long iExisteAsistencia = 0;
        private List<AsistenciaDto> listAsistenciaDto = new List<AsistenciaDto>();
        private long iExisteJustificacion = 0;
        private List<JustificacionDto> listJustificacionDto = new List<JustificacionDto>();
        /// <summary>
        /// 1 after the insert path completes, 2 when the update path runs, and 0 if
        /// PerformOperation returned before either point.
        /// </summary>
        private int iTipoJustificacion = 0;
        private List<JustificacionDto> listJustificacionInsertaDto = new List<JustificacionDto>();

        public CtrlPobAgregarJustificacionCmd(JustificacionExtendedDto dto) {
            this.justificacionExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName() {
            return "CtrlPobAgregarJustificacionCmd";
        }

        protected override string GetArgumentString() {
            return justificacionExtendedDto.ToString();
        }

        protected override Boolean IsTransactional() {
            return false;
        }

        protected override Boolean IsValidInput() {
            Boolean bReturn = true;
            DateTime fecha1 = new DateTime(), fecha2 = new DateTime();
            BitacoraEnviosDao bitacoraEnviosDao = new BitacoraEnviosDao(ref sqlConnection, ref sqlTransaction);
            BitacoraEnviosDto bitacoraEnviosDto = new BitacoraEnviosDto();

            // Builds the first day of the start month as a string and parses it with
            // Convert.ToDateTime. The day/month reading of that string follows the current
            // culture.
            fecha1 = Convert.ToDateTime("01/" + justificacionExtendedDto.dFecha.Value.Month.ToString() + "/" + justificacionExtendedDto.dFecha.Value.Year.ToString());
            // The round trip through ToShortDateString drops the time of day, so the end date
            // compares as midnight.
            fecha2 = Convert.ToDateTime(justificacionExtendedDto.dFechaHasta.Value.ToShortDateString());            

            // Steps one month at a time from the first of the start month. For a range from the
            // 15th of March to the 10th of May, it checks March, April and May; June's first day
            // is past the end date, so the loop stops there.
            for (; fecha1 <= fecha2; fecha1 = fecha1.AddMonths(1))
            {
                // Month key in yyyyMM form, with the month padded to two digits (for example,
                // month 4 becomes "04").
                bitacoraEnviosDto.sMesInfo = fecha1.Year.ToString() + fecha1.Month.ToString().PadLeft(2,'0');

                // A true result means the month is closed. The first closed month found adds the
                // error and stops the scan.
                if (bitacoraEnviosDao.GET_ESTATUS_MES_ENVIO(bitacoraEnviosDto) == true)
                {
                    AddValidationError("El mes de " + Constants.RegresaMes(fecha1.Month) + " se encuentra cerrado.");
                    bReturn = false;
                    break;
                }
            }

            return bReturn;
        }

        protected override Boolean PerformOperation() {
            Boolean bReturn = false;

            if (justificacionExtendedDto.bRegistrada == true)
            {
                // Only a range whose start and end fall in different year-month pairs needs a room
                // record for the end month.
                if (justificacionExtendedDto.dFechaHasta.Value.Year != justificacionExtendedDto.dFecha.Value.Year || justificacionExtendedDto.dFechaHasta.Value.Month != justificacionExtendedDto.dFecha.Value.Month)
                {
                    if (!ObtenerCambiosSala())
                    {
                        bMensaje = true;
                        return false;
                    }
                }
                if (ObtenerNinoByCurp())
                {
                    // The inscription date must be set before any range check can run; an unset
                    // date falls through to the error at the else branch.
                    if (resultNinoDto.dFechaInscripcion != DateTime.MinValue && resultNinoDto.dFechaInscripcion != null)
                    {
                        if (ObtenerUltimaBaja())
                        {
                            // With a recorded leave date, the whole range must lie between
                            // inscription and leave. Without one, only the start is checked
                            // against inscription.
                            if (resultBajaDto.dFechaBaja != DateTime.MinValue && resultBajaDto.dFechaBaja != null)
                            {
                                if (justificacionExtendedDto.dFecha < resultNinoDto.dFechaInscripcion || justificacionExtendedDto.dFechaHasta > resultBajaDto.dFechaBaja)
                                {
                                    AddValidationError("No se puede registrar la justificación. Verifique la última fecha de baja del niño.");
                                    return false;
                                }
                            }
                            else
                            {
                                if (justificacionExtendedDto.dFecha  < resultNinoDto.dFechaInscripcion)
                                {
                                    AddValidationError("No se puede registrar la justificación, la fecha que eligió es anterior a la fecha de ingreso del niño a la guardería. Verifique el período por justificar.");
                                    return false;
                                }
                            }
                        }
                        else
                        {
                            if (justificacionExtendedDto.dFecha < resultNinoDto.dFechaInscripcion)
                            {
                                AddValidationError("No se puede registrar la justificación, la fecha que eligió es anterior a la fecha de ingreso del niño a la guardería. Verifique el período por justificar.");
                                return false;
                            }
                        }
                    }
                    else
                    {
                        AddValidationError("No se puede registrar la justificación. Verifique la fecha de inscripción del niño.");
                        return false;
                    }
                }
                else
                {
                    AddValidationError("No se puede registrar la justificación. Verifique la fecha de inscripción del niño.");
                    return false;
                }
                
                // Counts whole days between start and end. A range from the 1st to the 3rd gives
                // 2, and the inclusive loop below then visits three days.
                iDias = DateAndTime.DateDiff(DateInterval.Day, Convert.ToDateTime(justificacionExtendedDto.dFecha), Convert.ToDateTime(justificacionExtendedDto.dFechaHasta), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1);

                for (int i = 0; i <= iDias; i++)
                {
                    dFecha = DateAndTime.DateAdd(DateInterval.Day, 1 * i, justificacionExtendedDto.dFecha.Value);

                    // A day with any attendance record is listed as attended and gets no
                    // justification.
                    if (ObtenerAsistencia())
                    {
                        AsistenciaDto asistenciaDto = new AsistenciaDto();
                        asistenciaDto.dFecha = dFecha;
                        listAsistenciaDto.Add(asistenciaDto);
                    }
                    else
                    {
                        if (!ObtenerJustificacion())
                        {
                            // A failed insert stops the command before the day is listed as
                            // inserted.
                            if (!InsertarJustificacion())
                            {
                                return false;
                            }
                            JustificacionDto justificacionDto = new JustificacionDto();
                            justificacionDto.dFecha = dFecha;
                            listJustificacionInsertaDto.Add(justificacionDto);
                        }
                        else
                        {
                            // The day already has a justification, so it is listed without
                            // inserting a second one.
                            JustificacionDto justificacionDto = new JustificacionDto();
                            justificacionDto.dFecha = dFecha;
                            listJustificacionDto.Add(justificacionDto);
                        }
                    }
                }

                iTipoJustificacion = 1;
                bReturn = true;
            }
            else
            {
                iTipoJustificacion = 2;
                bReturn = ActualizarJustificacion();
            }

            return bReturn;
        }

        /// <summary>
        /// Succeeds when the DAO finds a room record for the child whose month key is the end
        /// date's yyyyMM.
        /// </summary>
        private Boolean ObtenerCambiosSala() {
            Boolean bReturn = false;
            SalaNinoDao salaNinoDao = new SalaNinoDao(ref sqlConnection, ref sqlTransaction);
            SalaNinoDto salaNinoDto = new SalaNinoDto(); 

            salaNinoDto.sCURPNino = justificacionExtendedDto.sCURPNino;
            salaNinoDto.sMesIngreso = justificacionExtendedDto.dFechaHasta.Value.Year.ToString() + justificacionExtendedDto.dFechaHasta.Value.ToString("MM");
            salaNinoDto = salaNinoDao.GET_SALA_BY_CURP_MESING(salaNinoDto);

            if (salaNinoDto != null) {
                bReturn = true;
            } else {
                bReturn = false;
            }

            return bReturn;
        }
        
        private Boolean ObtenerNinoByCurp() {
            Boolean bReturn = false;
            NinoDao ninoDao = new NinoDao(ref sqlConnection, ref sqlTransaction);
            NinoDto ninoDto = new NinoDto();

            ninoDto.sCURPNino = justificacionExtendedDto.sCURPNino;
            resultNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);

            if (resultNinoDto != null) {
                bReturn = true;
            } else {
                bReturn = false;
            }

            return bReturn;
        }

        /// <summary>
        /// Depends on resultNinoDto, so ObtenerNinoByCurp must succeed first. The inscription date
        /// is sent in the query DTO's dFechaBaja field.
        /// </summary>
        private Boolean ObtenerUltimaBaja() {
            Boolean bReturn = false;
            BajasDao bajaDao = new BajasDao(ref sqlConnection, ref sqlTransaction);
            BajaDto bajaDto = new BajaDto();

            bajaDto.sCURPNino = justificacionExtendedDto.sCURPNino;
            bajaDto.dFechaBaja = Convert.ToDateTime(resultNinoDto.dFechaInscripcion);
            resultBajaDto = bajaDao.GET_ULTIMA_BAJA(bajaDto);

            if (resultBajaDto != null) {
                bReturn = true;
            } else {
                bReturn = false;
            }

            return bReturn;
        }

        /// <summary>
        /// True when the DAO's count for this CURP on the current dFecha is above zero.
        /// </summary>
        private Boolean ObtenerAsistencia() {
            Boolean bReturn = false;            
            AsistenciaDao asistenciaDao = new AsistenciaDao(ref sqlConnection, ref sqlTransaction);
            AsistenciaDto asistenciaDto = new AsistenciaDto();

            asistenciaDto.sCURPNino = justificacionExtendedDto.sCURPNino;
            asistenciaDto.dFecha = dFecha;
            iExisteAsistencia = asistenciaDao.GET_ASISTENCIA_BY_CURP_FECHA(asistenciaDto);

            if (iExisteAsistencia > 0) {
                bReturn = true;
            } else {
                bReturn = false;
            }
            return bReturn;
        }

        private Boolean ObtenerJustificacion() {
            Boolean bReturn = false;            
            JustificacionDao justificacionDao = new JustificacionDao(ref sqlConnection, ref sqlTransaction);
            JustificacionDto justificacionDto = new JustificacionDto();

            justificacionDto.sCURPNino = justificacionExtendedDto.sCURPNino;            
            justificacionDto.dFecha = dFecha;
            iExisteJustificacion = justificacionDao.GET_JUSTIFICACION_BY_CURP_FECHA(justificacionDto);

            if (iExisteJustificacion > 0) {
                bReturn = true;
            } else {
                bReturn = false;
            }
            return bReturn;
        }

        /// <summary>
        /// The month key and date both come from the current loop day. The ToShortDateString round
        /// trip strips any time part before the insert.
        /// </summary>
        private Boolean InsertarJustificacion() {
            Boolean bReturn = false;
            JustificacionDao justificacionDao = new JustificacionDao(ref sqlConnection, ref sqlTransaction);
            JustificacionDto justificacionDto = new JustificacionDto();
            justificacionDto.StartNullDto();

            justificacionDto.sCURPNino = justificacionExtendedDto.sCURPNino;
            justificacionDto.sMesIngreso = dFecha.Year.ToString() + dFecha.ToString("MM");            
            justificacionDto.dFecha = Convert.ToDateTime(dFecha.ToShortDateString());
            justificacionDto.sObservaciones = justificacionExtendedDto.sObservaciones;

            if (justificacionDao.INSERT_JUSTIFICACION(justificacionDto)) {
                bReturn = true;
            } else {
                bReturn = false;
            }
            return bReturn;
        }

        /// <summary>
        /// Used when bRegistrada is false. It touches only the justification at the request's start
        /// date; dFechaHasta is ignored. Month.ToString("0#") pads to two digits, so March gives
        /// "03".
        /// </summary>
        private Boolean ActualizarJustificacion() {
            Boolean bReturn = false;
            JustificacionDao justificacionDao = new JustificacionDao(ref sqlConnection, ref sqlTransaction);
            JustificacionDto justificacionDto = new JustificacionDto();
            justificacionDto.StartNullDto();

            justificacionDto.sCURPNino = justificacionExtendedDto.sCURPNino;
            justificacionDto.dFecha = justificacionExtendedDto.dFecha;
            justificacionDto.sMesIngreso = justificacionExtendedDto.dFecha.Value.Year.ToString() + justificacionExtendedDto.dFecha.Value.Month.ToString("0#");
            justificacionDto.sObservaciones = justificacionExtendedDto.sObservaciones;

            if (justificacionDao.UPDATE_JUSTIFICACION(justificacionDto))
            {
                bReturn = true;
            }
            else
            {
                bReturn = false;
            }
            return bReturn;
        }

        public List<AsistenciaDto> GetResultAsistencias() {
            return listAsistenciaDto;
        }

        public List<JustificacionDto> GetResultJustificaciones() {
            return listJustificacionDto;
        }

        /// <summary>
        /// Days for which a new justification was inserted on this run, as opposed to
        /// GetResultJustificaciones, which lists days that already had one.
        /// </summary>
        public List<JustificacionDto> GetResultExitoJustificaciones() {
            return listJustificacionInsertaDto;
        }

        public int GetResultTipoJustificacion() {
            return iTipoJustificacion;
        }

        public bool GetResultMensaje() {
            return bMensaje;
        }
    }
}
