/*
 * Registers absence justifications for a child over a date range, or updates an existing one.
 * IsValidInput first refuses the request if any month from the start month through the end date is
 * marked closed. PerformOperation then takes one of two paths chosen by bRegistrada. The
 * registration path checks the child's room, inscription and last withdrawal records and walks the
 * range day by day. Each day is sorted into days with attendance, days already justified and newly
 * inserted justifications. The update path rewrites the single justification at dFecha. Callers
 * read the lists and flags through the GetResult methods after the run.
 */
using System;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.ControlPoblacion;
using System.Collections.Generic;
using BELDETOR.Framework.Exceptions;


namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobAgregarJustificacionCmd : AbstractCmd
    {
        private JustificacionExtendedDto justificacionExtendedDto;
        private NinoDto resultNinoDto;
        private BajaDto resultBajaDto;

        /// <summary>
        /// Set only when a range spans months and no room record exists for the end month. In that
        /// case no validation error is added, so callers must check GetResultMensaje to tell that
        /// case from the others.
        /// </summary>
        private bool bMensaje = false;

        private long iDias = 0;
        /// <summary>
        /// Day currently being processed by the loop in PerformOperation. ObtenerAsistencia,
        /// ObtenerJustificacion and InsertarJustificacion all read it, so it must be assigned
        /// before each of them is called.
        /// </summary>
        private DateTime dFecha;
        private List<AsistenciaDto> listAsistenciaDto = new List<AsistenciaDto>();
        /// <summary>
        /// Count returned by the last attendance lookup. Only whether it is above zero is used.
        /// </summary>
        private long iExisteAsistencia = 0;

        private List<JustificacionDto> listJustificacionDto = new List<JustificacionDto>();
        /// <summary>
        /// Count returned by the last justification lookup. Only whether it is above zero is used.
        /// </summary>
        private long iExisteJustificacion = 0;

        /// <summary>
        /// 0 until PerformOperation finishes a path: 1 after the day-by-day registration, 2 after
        /// an update. It stays 0 if validation or an early return stops the run.
        /// </summary>
        private int iTipoJustificacion = 0;

        private List<JustificacionDto> listJustificacionInsertaDto = new List<JustificacionDto>();

        public CtrlPobAgregarJustificacionCmd(JustificacionExtendedDto dto)
        {
            this.justificacionExtendedDto = dto;
            this.bIsEncrypted = true;
        }

        protected override string GetName()
        {
            return "CtrlPobAgregarJustificacionCmd";
        }

        protected override string GetArgumentString()
        {
            return justificacionExtendedDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Both dFecha and dFechaHasta must have values, including on the update path. Reading
        /// .Value on an empty nullable throws InvalidOperationException.
        /// </summary>
        protected override bool IsValidInput()
        {
            bool flag = true;

            DateTime dInicio = new DateTime();
            // The string puts day 1 first, so under a culture that reads the day before the month
            // this yields the first day of dFecha's month. Example: dFecha 15 Mar 2023 gives
            // 01/3/2023.
            dInicio = Convert.ToDateTime("01/" + justificacionExtendedDto.dFecha.Value.Month.ToString() + "/" + justificacionExtendedDto.dFecha.Value.Year.ToString());

            DateTime dFin = new DateTime();
            // Round-trips through the short date string to drop any time of day from the end date,
            // so the last month's first day still compares as less than or equal to it.
            dFin = Convert.ToDateTime(justificacionExtendedDto.dFechaHasta.Value.ToShortDateString());
	   
	        BitacoraEnviosDao bitacoraEnvioDao = new BitacoraEnviosDao(this.sqlConnection, this.sqlTransaction);
            // One DTO is reused for every month; only sMesInfo changes between queries.
            BitacoraEnviosDto bitacoraEnvioDto = new BitacoraEnviosDto();
            
            // Example: dFecha 15 Mar and dFechaHasta 10 May check 202303, 202304 and 202305. The
            // loop stops when the next first-of-month, 1 Jun, passes 10 May.
            for(; dInicio <= dFin; dInicio = dInicio.AddMonths(1))
            {
                // Builds a yyyyMM key; PadLeft makes month 3 read 03, giving e.g. 202303.
                bitacoraEnvioDto.sMesInfo = dInicio.Year.ToString() + dInicio.Month.ToString().PadLeft(2, '0');

                if(bitacoraEnvioDao.GET_ESTATUS_MES_ENVIO(bitacoraEnvioDto)){
                    this.AddValidationError("El mes de " + Framework.Util.Constants.RegresaMes(dInicio.Month) + " se encuentra cerrado.");
                    
                    flag = false;

                    // Only the first closed month is reported.
                    break;
                }
            }

            return flag;
        }

        protected override bool PerformOperation()
        {
            bool flag = false;

            if (justificacionExtendedDto.bRegistrada == true)
            {
                // The room check runs only when start and end fall in different months (by year or
                // month).
                if (justificacionExtendedDto.dFechaHasta.Value.Year != justificacionExtendedDto.dFecha.Value.Year || justificacionExtendedDto.dFechaHasta.Value.Month != justificacionExtendedDto.dFecha.Value.Month)
                {
                    if (!ObtenerCambiosSala())
                    {
                        bMensaje = true;

                        return false;
                    }   
                }
                
                // The checks below use the child's inscription date, and ObtenerUltimaBaja reads
                // resultNinoDto. That is why the child must be found first.
                if (ObtenerNinoByCurp())
                {
                    if (resultNinoDto.dFechaInscripcion == DateTime.MinValue || resultNinoDto.dFechaInscripcion == null)
                    {
                        AddValidationError("No se puede registrar la justificación. Verifique la fecha de inscripción del niño.");

                        return false;
                    }

                    if (ObtenerUltimaBaja())
                    {
                        // A withdrawal record without a date is treated like no withdrawal: only
                        // the start date is checked against inscription.
                        if (resultBajaDto.dFechaBaja == DateTime.MinValue || resultBajaDto.dFechaBaja == null)
                        {
                            if (justificacionExtendedDto.dFecha < resultNinoDto.dFechaInscripcion)
                            {
                                AddValidationError("No se puede registrar la justificación, la fecha que eligió es anterior a la fecha de ingreso del niño a la guardería. Verifique el período por justificar.");

                                return false;
                            }
                        }
                        else if ((justificacionExtendedDto.dFecha < resultNinoDto.dFechaInscripcion) || (justificacionExtendedDto.dFechaHasta > resultBajaDto.dFechaBaja))
                        {
                            AddValidationError("No se puede registrar la justificación. Verifique la última fecha de baja del niño.");

                            return false;
                        }
                    }
                    else if (justificacionExtendedDto.dFecha < resultNinoDto.dFechaInscripcion)
                    {
                        AddValidationError("No se puede registrar la justificación, la fecha que eligió es anterior a la fecha de ingreso del niño a la guardería. Verifique el período por justificar.");

                        return false;
                    }
                }
                else
                {
                    AddValidationError("No se puede registrar la justificación. Verifique la fecha de inscripción del niño.");

                    return false;
                }

                // Whole days between start and end. Example: 3 Mar to 5 Mar gives 2.
                iDias = Microsoft.VisualBasic.DateAndTime.DateDiff(Microsoft.VisualBasic.DateInterval.Day, Convert.ToDateTime(justificacionExtendedDto.dFecha), Convert.ToDateTime(justificacionExtendedDto.dFechaHasta), Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1);
                // The bound is inclusive, so both ends are processed. Example: iDias 2 covers 3, 4
                // and 5 Mar.
                for (int i = 0; i <= iDias; i++)
                {
                    dFecha = Microsoft.VisualBasic.DateAndTime.DateAdd(Microsoft.VisualBasic.DateInterval.Day, i, justificacionExtendedDto.dFecha.Value);
                    
                    // Days with recorded attendance are listed but never justified.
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
                            // A failed insert ends the run with false. Days already inserted
                            // earlier in the loop are not removed by this method, and the result
                            // lists hold only the days handled so far.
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
                            JustificacionDto justificacionDto = new JustificacionDto();
                            justificacionDto.dFecha = dFecha;

                            listJustificacionDto.Add(justificacionDto);
                        }
                    }
                }

                iTipoJustificacion = 1;
                flag = true;
            }
            else
            {
                iTipoJustificacion = 2;
                flag = ActualizarJustificacion();
            }

            return flag;
        }

        /// <summary>
        /// True when the child has a room record for the end date's month, keyed by CURP and a
        /// yyyyMM string. Example: dFechaHasta 10 May 2023 looks up 202305.
        /// </summary>
        private bool ObtenerCambiosSala()
        {
            bool flag = false;

            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);
            
            SalaNinoDto filtroSalaNinoDto = new SalaNinoDto();

            filtroSalaNinoDto.sCURPNino = justificacionExtendedDto.sCURPNino;
            filtroSalaNinoDto.sMesIngreso = justificacionExtendedDto.dFechaHasta.Value.Year.ToString() + justificacionExtendedDto.dFechaHasta.Value.ToString("MM");

	        filtroSalaNinoDto = salaNinoDao.GET_SALA_BY_CURP_MESING(filtroSalaNinoDto);

            if (filtroSalaNinoDto != null){
                flag = true;      
            }
            else {
                flag = false;
            }

            return flag;
        }



        /// <summary>
        /// Stores the looked-up child in resultNinoDto for the later checks. Returns false when the
        /// DAO returns null.
        /// </summary>
        private bool ObtenerNinoByCurp()
        {
            bool flag = false;

            NinoDao ninoDao = new NinoDao(this.sqlConnection, this.sqlTransaction);
            NinoDto ninoDto = new NinoDto();

            ninoDto.sCURPNino = justificacionExtendedDto.sCURPNino;
            
            resultNinoDto = ninoDao.GET_NINO_BY_CURP(ninoDto);

            if (resultNinoDto != null)
            {
                flag = true;
            }
            else
            {
                flag = false;
            }

            return flag;
        }

        /// <summary>
        /// Filters by CURP, with the child's inscription date passed in dFechaBaja. The found
        /// record is kept in resultBajaDto.
        /// </summary>
        private bool ObtenerUltimaBaja()
        {
            bool flag = false;

            BajasDao bajasDao = new BajasDao(this.sqlConnection, this.sqlTransaction);
            BajaDto filtroBajaDto = new BajaDto();

            filtroBajaDto.sCURPNino = justificacionExtendedDto.sCURPNino;
            // Depends on resultNinoDto set by ObtenerNinoByCurp.
            filtroBajaDto.dFechaBaja = Convert.ToDateTime(resultNinoDto.dFechaInscripcion);

            resultBajaDto = bajasDao.GET_ULTIMA_BAJA(filtroBajaDto);

            if (resultBajaDto != null)
            {
                flag = true;
            }
            else
            {
                flag = false;
            }

            return flag;
        }

        /// <summary>
        /// Looks up attendance for the child on the current dFecha. A count above zero means
        /// attendance exists.
        /// </summary>
        private bool ObtenerAsistencia()
        {
            bool flag = false;  

            AsistenciaDao asistenciaDao = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
            AsistenciaDto filtroAsistenciaDto = new AsistenciaDto();

            filtroAsistenciaDto.sCURPNino = justificacionExtendedDto.sCURPNino;
            filtroAsistenciaDto.dFecha = dFecha;

            iExisteAsistencia = asistenciaDao.GET_ASISTENCIA_BY_CURP_FECHA(filtroAsistenciaDto);

            if (iExisteAsistencia > 0)
            {
                flag = true;
            }
            else
            {
                flag = false;
            }

            return flag;
        }

        /// <summary>
        /// Looks up a justification for the child on the current dFecha. A count above zero means
        /// one exists.
        /// </summary>
        private bool ObtenerJustificacion()
        {
            bool flag = false;

            JustificacionDao justificacionDao = new JustificacionDao(this.sqlConnection, this.sqlTransaction);
            JustificacionDto filtroJustificacionDto = new JustificacionDto();

            filtroJustificacionDto.sCURPNino = justificacionExtendedDto.sCURPNino;
            filtroJustificacionDto.dFecha = dFecha;

            iExisteJustificacion = justificacionDao.GET_JUSTIFICACION_BY_CURP_FECHA(filtroJustificacionDto);

            if (iExisteJustificacion > 0)
            {
                flag = true;
            }
            else
            {
                flag = false;
            }

            return flag;
        }

        /// <summary>
        /// Inserts one justification for the current dFecha, with the caller's observations and the
        /// yyyyMM month key of that day.
        /// </summary>
        private bool InsertarJustificacion()
        {
            bool flag = false;

            JustificacionDao justificacionDao = new JustificacionDao(this.sqlConnection, this.sqlTransaction);
            JustificacionDto filtroJustificacionDto = new JustificacionDto();

            // Starts from StartNullDto so that only the four fields set below are filled.
            filtroJustificacionDto.StartNullDto();

            filtroJustificacionDto.sCURPNino = justificacionExtendedDto.sCURPNino;
            filtroJustificacionDto.sMesIngreso = dFecha.Year.ToString() + dFecha.ToString("MM");
            // The short-date round-trip strips any time of day from the day being stored.
            filtroJustificacionDto.dFecha = Convert.ToDateTime(dFecha.ToShortDateString());
            filtroJustificacionDto.sObservaciones = justificacionExtendedDto.sObservaciones;

            if (justificacionDao.INSERT_JUSTIFICACION(filtroJustificacionDto))
            {
                flag = true;
            }
            else
            {
                flag = false;
            }

            return flag;
        }

        /// <summary>
        /// Update path: rewrites the justification at dFecha only. dFechaHasta is not used here.
        /// </summary>
        private bool ActualizarJustificacion()
        {
            bool flag = false;

            JustificacionDao justificacionDao = new JustificacionDao(this.sqlConnection, this.sqlTransaction);
            JustificacionDto filtroJustificacionDto = new JustificacionDto();

            filtroJustificacionDto.StartNullDto();

            filtroJustificacionDto.sCURPNino = justificacionExtendedDto.sCURPNino;
            filtroJustificacionDto.dFecha = justificacionExtendedDto.dFecha;
            // Format 0# gives two digits, e.g. March becomes 03 and the key becomes 202303.
            filtroJustificacionDto.sMesIngreso = justificacionExtendedDto.dFecha.Value.Year.ToString() + justificacionExtendedDto.dFecha.Value.Month.ToString("0#");
            filtroJustificacionDto.sObservaciones = justificacionExtendedDto.sObservaciones;

            if (justificacionDao.UPDATE_JUSTIFICACION(filtroJustificacionDto))
            {
                flag = true;
            }
            else
            {
                flag = false;
            }

            return flag;
        }

        /// <summary>
        /// Days in the range that already had attendance.
        /// </summary>
        public List<AsistenciaDto> GetResultAsistencias()
        {
            return this.listAsistenciaDto;
        }

        /// <summary>
        /// Days that already had a justification and were left as they were.
        /// </summary>
        public List<JustificacionDto> GetResultJustificaciones()
        {
            return this.listJustificacionDto;
        }

        /// <summary>
        /// Days for which a justification was inserted in this run.
        /// </summary>
        public List<JustificacionDto> GetResultExitoJustificaciones()
        {
            return this.listJustificacionInsertaDto;
        }

        public int GetResultTipoJustificacion()
        {
            return this.iTipoJustificacion;
        }

        public bool GetResultMensaje()
        {
            return this.bMensaje;
        }

    }
}
