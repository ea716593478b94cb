/*
 * Looks up a staff member by CURP and decides what can be reported for today's attendance
 * indicator. An unknown CURP adds a validation error. A status of 0 or an alta date after today
 * only sets a message. Otherwise it loads today's recorded hour for that CURP and the day's entry
 * and exit total. The callers read the message, the staff record, the indicator and the total
 * through four getters after execution.
 */
using Microsoft.VisualBasic;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto;
using BELDETOR.Dto.Personal;
using System;

namespace BELDETOR.Command.ControlPoblacion
{
    public class PersonalValidarIndicadorHuellaCmd : AbstractCmd
    {
        #region Private
        private PersonalDto personalDto;
        /// <summary>
        /// Filled from a query keyed only by today's date; no CURP is set on that DTO, so it is not
        /// tied to this person.
        /// </summary>
        private Int64 iTotalES;
        private PersonalExtendedDto resultPersonal;
        /// <summary>
        /// Only sHora is filled, and only when the alta-date check passes.
        /// </summary>
        private IndicadorPersonalDto resultIndicadorPersonalDto = new IndicadorPersonalDto();
        /// <summary>
        /// The status and alta-date cases report through this message instead of
        /// AddValidationError.
        /// </summary>
        private string sMensaje = "";
        #endregion

        #region Public
        public PersonalValidarIndicadorHuellaCmd(PersonalDto personal)
        {
            personalDto = personal;
            bIsEncrypted = true;
        }
        protected override string GetName()
        {
            return "PersonalValidarIndicadorHuellaCmd";
        }

        protected override string GetArgumentString()
        {
            return personalDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }
        protected override bool PerformOperation()
        {
            bool x = false;
            if (ObtenerPersonalByCurp())
            {
                // A status of 0 stops processing with a message; no hour or total is loaded.
                if (resultPersonal.siEstatus == 0)
                {
                    sMensaje = "El personal esta dado de baja";
                    x = false;
                }
                else
                {
                    // Counts the days from dFechaAlta to today; the result is negative only when
                    // the alta date is later, for example -1 for tomorrow. A null date converts to
                    // DateTime.MinValue and gives a large positive difference.
                    if (DateAndTime.DateDiff(DateInterval.Day, Convert.ToDateTime(resultPersonal.dFechaAlta), DateTime.Now.Date, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0)
                    {
                        sMensaje = "La Fecha de Indicador es Anterior a la Fecha de Inscripción";
                        // Returns true at once, skipping both the hour lookup and the total.
                        return true;
                    }
                    else
                    {
                        ObtenerHoraByCurp();
                    }
                    // Because the branch above returns, this runs only after ObtenerHoraByCurp.
                    ObtenerTotalEntradasSalidas();
                }
            }
            else
            {
                AddValidationError("CURP Inválido.");
                x = false;
            }
            return x;
        }
        private bool ObtenerPersonalByCurp()
        {
            bool x = false;
            PersonalDao personalDao = new PersonalDao(sqlConnection, sqlTransaction);
            // Null when no staff member matches, which PerformOperation turns into the "CURP
            // Inválido." error.
            resultPersonal = personalDao.GET_PERSONAL_CURP(personalDto);
            if (resultPersonal != null)
            {
                x = true;
            }
            else
            {
                x = false;
            }
            return x;
        }
        private bool ObtenerHoraByCurp()
        {
            bool x = true;
            IndicadorPersonalDao indicadorPersonalDao = new IndicadorPersonalDao(sqlConnection, sqlTransaction);
            IndicadorPersonalDto indicadorPersonalDto = new IndicadorPersonalDto();
            indicadorPersonalDto.sCurp = resultPersonal.sCurp;
            // Round-tripping through ToShortDateString leaves today's date at midnight in the
            // current culture.
            indicadorPersonalDto.dFecha = Convert.ToDateTime(DateTime.Now.ToShortDateString());
            resultIndicadorPersonalDto.sHora = indicadorPersonalDao.GET_HORA_BY_CURP(indicadorPersonalDto);
            return x;
        }
        private bool ObtenerTotalEntradasSalidas()
        {
            bool x = true;
            IndicadorPersonalDao indicadorPersonalDao = new IndicadorPersonalDao(sqlConnection, sqlTransaction);
            IndicadorPersonalDto indicadorPersonalDto = new IndicadorPersonalDto();
            indicadorPersonalDto.dFecha = Convert.ToDateTime(DateTime.Now.ToShortDateString());
            iTotalES = (int)indicadorPersonalDao.GET_TOTAL_ENTRADAS_SALIDAS(indicadorPersonalDto);
            return x;
        }
        public string GetResultMensaje()
        {
            return sMensaje;
        }
        /// <summary>
        /// Returns the extended record as its PersonalDto base; null when the CURP was not found.
        /// </summary>
        public PersonalDto GetResultPersonal()
        {
            return resultPersonal;
        }
        public IndicadorPersonalDto GetResultIndicador()
        {
            return resultIndicadorPersonalDto;
        }
        public Int64 GetResultTotalES()
        {
            return iTotalES;
        }
        #endregion
    }
}
