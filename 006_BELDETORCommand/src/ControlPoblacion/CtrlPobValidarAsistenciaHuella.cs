/*
 * Checks whether a child identified by CURP may have attendance recorded today and, if so, gathers
 * today's attendance hour and the day's entry and exit total. PerformOperation loads the child,
 * rejects a child with status 4 or one whose registration date is after today, and then requires
 * at least one room assignment row for the CURP. Failures are reported two ways: a missing child
 * through AddValidationError, and the other cases through the message that GetResultMensaje
 * returns. The hour and total lookups run only on the successful path.
 */
using Microsoft.VisualBasic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dto.Inscripcion;
using BELDETOR.Framework;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace BELDETOR.Command.ControlPoblacion
{
    public class CtrlPobValidarAsistenciaHuella : AbstractCmd
    {
        /// <summary>
        /// Input. Only sCURPNino is read from it directly, although the whole object goes to the
        /// child lookup.
        /// </summary>
        NinoDto ninoDto;
        
        /// <summary>
        /// Stays null when the CURP lookup finds nothing. Callers reading GetResultNino must allow
        /// for that.
        /// </summary>
        NinoDto resultNino;

        /// <summary>
        /// Only sHora and iTotalES are set, and only when validation passes. Otherwise the object
        /// stays as constructed.
        /// </summary>
        AsistenciaExtendedDto resultAsistenciaExtendedDto = new AsistenciaExtendedDto();

        /// <summary>
        /// Empty on success and on a CURP failure. It is set only for the status, date and room
        /// cases.
        /// </summary>
        string sMensaje = "";

        public CtrlPobValidarAsistenciaHuella(NinoDto nino)
            : base()
        {
            ninoDto = nino;

            bIsEncrypted = true;
        }

        /// <summary>
        /// Obtiene el nombre de la tarea
        /// </summary>
        protected override string GetName()
        {
            return "CtrlPobValidarAsistenciaHuella";
        }

        /// <summary>
        /// Obtiene la cadena de argumentos en forma de texto
        /// </summary>
        /// <returns>String que contiene los argumentos de la tarea</returns>
        protected override string GetArgumentString()
        {
            return ninoDto.ToString();
        }

        /// <summary>
        /// Indica si la operación necesita encapsularse dentro de una transacción
        /// True= Tarea Transaccional. Se necesita manejar transacciones
        /// False= Tarea No Transaccional. No se necesita manejar transacciones
        /// </summary>
        protected override bool IsTransactional()
        {
            return false;
        }

        /// <summary>
        /// Valida la integridad de los parámetros de entrada 
        /// de la operación
        /// </summary>
        protected override bool IsValidInput()
        {
            return true;
        }

        /// <summary>
        /// Realiza la operación
        /// </summary>
        protected override bool PerformOperation()
        {
            bool bRespuesta = false;

            if (ObtenerNinoByCurp()) //OBTENEMOS NINO POR CURP
            {
                // Status 4 stops validation before the date or room checks run.
                if (resultNino.siCveEstatus == 4)
                {
                    sMensaje = "El Menor esta Dado de Baja";
                    bRespuesta= false;
                }

                else
                {
                    ///VALIDAMOS FECHAS
                    if (Microsoft.VisualBasic.DateAndTime.DateDiff(Microsoft.VisualBasic.DateInterval.Day, Convert.ToDateTime(resultNino.dFechaInscripcion), DateTime.Now.Date, Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) < 0)
                    {
                        sMensaje = "La Fecha de Asistencia es Anterior a la Fecha de Inscripción";
                        // Returns directly, with the same outcome as setting bRespuesta to false.
                        return false;
                    }

                    else if (ObtenerTurnoSalaByCurpMesIngreso()) 
                    {
                        // OBTENEMOS HORA DE ASISTENCIA
                        ObtenerHoraByCurp();

                        // Results of both lookups are ignored, and both methods always return
                        // true.
                        ObtenerTotalEntradasSalidas();

                        bRespuesta = true;
                    }
                    else
                    {
                        sMensaje = "El Menor NO esta registrado en alguna Sala para este Mes";

                        bRespuesta = false; //NO SE ENCONTRO REGISTRO
                    }
                }

            }
            else
            {
                // This case uses the validation-error channel instead of sMensaje, so callers need
                // to check both.
                AddValidationError("CURP Inválido.");
                bRespuesta = false;
            }

            return bRespuesta;
        }


        private bool ObtenerNinoByCurp()
        {
            bool bIsOk = false;

            NinoDao ninoDao = new NinoDao(sqlConnection, sqlTransaction);

            resultNino = ninoDao.GET_NINO_BY_CURP(ninoDto);

            if (resultNino != null)
            {
                bIsOk = true;
            }
            else
            {
                bIsOk = false;
            }
            return bIsOk;
        }

        private bool ObtenerTurnoSalaByCurpMesIngreso()
        {
            bool bIsOk = false;

            SalaNinoDao salaNinoDao = new SalaNinoDao(sqlConnection, sqlTransaction);

            SalaNinoDto dtoSalaNino = new SalaNinoDto();

            dtoSalaNino.sCURPNino = ninoDto.sCURPNino;

            List<SalaNinoExtendedDto> list = new List<SalaNinoExtendedDto>();

            // Only the CURP is set on the filter, and any returned row counts as being assigned to
            // a room.
            list = salaNinoDao.SEARCH_VERIFICA_CAMBIO_SALA_HUELLA(dtoSalaNino);
             
            if (list.Count > 0)
            {
                bIsOk = true;
            }
            else
            {
                bIsOk = false;
            }
            return bIsOk;
        }

        private bool ObtenerHoraByCurp()
        {
            bool result = true;
            AsistenciaDao asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);

            AsistenciaDto dtoAsistencia = new AsistenciaDto();
            dtoAsistencia.sCURPNino = ninoDto.sCURPNino;
            // Round-tripping through the short date string yields today's date at midnight, in the
            // current culture.
            dtoAsistencia.dFecha = Convert.ToDateTime(DateTime.Now.ToShortDateString());

            resultAsistenciaExtendedDto.sHora = asistenciaDao.GET_HORA_BY_CURP(dtoAsistencia);

            return result;
        }

        private bool ObtenerTotalEntradasSalidas()
        {
            bool result = true;
             AsistenciaDao asistenciaDao = new AsistenciaDao(sqlConnection, sqlTransaction);

            AsistenciaDto dtoAsistencia = new AsistenciaDto();
            // Only the date is set here, so the total is not filtered by this child's CURP.
            dtoAsistencia.dFecha = Convert.ToDateTime(DateTime.Now.ToShortDateString());

            // The DAO result is narrowed to int.
            resultAsistenciaExtendedDto.iTotalES = (int) asistenciaDao.GET_TOTAL_ENTRADAS_SALIDAS(dtoAsistencia);

            return result;
        }

        public string GetResultMensaje()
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
