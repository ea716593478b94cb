/*
 * Checks whether a child identified by CURP can have attendance recorded by fingerprint.
 * PerformOperation loads the child and rejects a withdrawn child (status 4), an enrolment date
 * after today, or a child with no room row. On success it looks up the child's hour and the day's
 * entry/exit total. Most rejections set a message read through GetResultMensaje; an unknown CURP
 * adds a validation error instead. The child, message and attendance results stay in fields for
 * the getters.
 */
using System;
using System.Collections.Generic;

using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Dao;
using Microsoft.VisualBasic;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobValidarAsistenciaHuella : AbstractCmd
    {
        private NinoDto ninoDto;
        /// <summary>
        /// Child loaded by CURP. It is null when no child matched, and GetResultNino then returns
        /// null.
        /// </summary>
        private NinoDto resultNino;
        private AsistenciaExtendedDto resultAsistenciaExtendedDto = new AsistenciaExtendedDto();
        /// <summary>
        /// Empty unless a rejection path sets it. Success leaves it empty.
        /// </summary>
        private String sMensaje = "";

        public CtrlPobValidarAsistenciaHuella (NinoDto nino)
        {
            ninoDto = nino;            
            this.bIsEncrypted = true;
        }

        protected override String GetName()
        {
            return "CtrlPobValidarAsistenciaHuella";
        }

        //------------------------------------------------
        protected override String GetArgumentString()
        {
            return ninoDto.ToString();
        }

        //------------------------------------------------
        protected override Boolean IsTransactional()
        {
            return false;
        }

        //------------------------------------------------
        protected override Boolean IsValidInput()
        {
            return true;
        }
        //------------------------------------------------
        protected override Boolean PerformOperation()
        {
            bool exito = false;
            if (ObtenerNinoByCurp() == true)
            {
                // Status 4 is checked before the date, so a withdrawn child gets this message even
                // when its enrolment date is later than today.
                if (resultNino.siCveEstatus == 4)
                {
                    sMensaje = "El Menor esta Dado de Baja";
                    exito = false;
                }
                else
                {
                    
                    // DateDiff is negative when the enrolment date is later than today. This path
                    // returns false with a warning message and skips the room, hour and total
                    // lookups.
                    if (DateAndTime.DateDiff(DateInterval.Day, Convert.ToDateTime(resultNino.dFechaInscripcion),
                        DateTime.Now.Date, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0)
                    {
                        sMensaje = "La Fecha de Asistencia es Anterior a la Fecha de Inscripción";
                        return false;
                    }

                    // The hour and totals are looked up only if the child has a room for the
                    // month, and then this path returns true.
                    if (ObtenerTurnoSalaByCurpMesIngreso() == true)
                    {
                        // The results of these two lookups are not checked. Both always return
                        // true and only fill resultAsistenciaExtendedDto.
                        ObtenerHoraByCurp();                        
                        ObtenerTotalEntradasSalidas();
                        exito = true;
                    }
                    else
                    {
                        sMensaje = "El Menor NO esta registrado en alguna Sala para este Mes";
                        return false;
                    }
                }
            }
            else
            {
                // An unknown CURP is reported through AddValidationError and leaves sMensaje
                // empty.
                AddValidationError("CURP Inválido.");
                exito = false;
            }
            
            return exito;
        }

        //------------------------------------------------
        private bool ObtenerNinoByCurp()
        {
            bool exito = false;
            NinoDao daoNino = new NinoDao(this.sqlConnection, this.sqlTransaction);
            // The whole input DTO is passed to the query. A null result is the only failure
            // signal.
            resultNino = daoNino.GET_NINO_BY_CURP(ninoDto);
            if (resultNino != null)
            {
                exito = true;
            }
            else
            {
                exito = false;
            }
            return exito;
        }

        private bool ObtenerTurnoSalaByCurpMesIngreso()
        {
            bool exito = false;
            SalaNinoDao daoSalaNino = new SalaNinoDao(this.sqlConnection, this.sqlTransaction);
            SalaNinoDto dtoSalaNino = new SalaNinoDto();
            // Only the CURP is set on the filter. The method succeeds when the query returns at
            // least one row, and the rows themselves are discarded.
            dtoSalaNino.sCURPNino = ninoDto.sCURPNino;
            List<SalaNinoExtendedDto> listReulstSalaNinoDto = new List<SalaNinoExtendedDto>();
            listReulstSalaNinoDto = daoSalaNino.SEARCH_VERIFICA_CAMBIO_SALA_HUELLA(dtoSalaNino);
            if (listReulstSalaNinoDto.Count > 0)
            {
                exito = true;
            }
            else
            {
                exito = false;
            }

            return exito;            
        }

        private bool ObtenerHoraByCurp()
        {
            bool exito = true;
            AsistenciaDao daoAsistencia = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
            AsistenciaDto dtoAsistencia = new AsistenciaDto();
            dtoAsistencia.sCURPNino = ninoDto.sCURPNino;
            // Today is round-tripped through its short date string under the current culture. This
            // drops the time of day and leaves today at midnight.
            dtoAsistencia.dFecha = Convert.ToDateTime(DateTime.Now.ToShortDateString());
            resultAsistenciaExtendedDto.sHora = daoAsistencia.GET_HORA_BY_CURP(dtoAsistencia);
            return exito;
        }

        private bool ObtenerTotalEntradasSalidas()
        {
            bool exito = true;
            AsistenciaDao daoAsistencia = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);
            AsistenciaDto dtoAsistencia = new AsistenciaDto();
            // This filter carries only today's date and no CURP. The Int64 the DAO returns is cast
            // to int for iTotalES.
            dtoAsistencia.dFecha = Convert.ToDateTime(DateTime.Now.ToShortDateString());
            resultAsistenciaExtendedDto.iTotalES = (int)daoAsistencia.GET_TOTAL_ENTRADAS_SALIDAS(dtoAsistencia);
            return exito;
        }
      

        //------------------------------------------------
        public String GetResultMensaje()
        {
            return sMensaje;
        }

        public NinoDto GetResultNino()
        {
            return resultNino;
        }

        public AsistenciaExtendedDto GetResultAsistencia()
        {
            return resultAsistenciaExtendedDto;
        }
    }
}
