/*
 * Checks a person by CURP. PersonalDao.GET_PERSONAL_CURP loads the record for the input
 * PersonalDto: an unknown CURP adds a validation error, an siEstatus of 0 sets a message, and a
 * dFechaAlta later than today sets a different message and returns true. In the remaining case it
 * reads an hour for that CURP and today's total from GET_TOTAL_ENTRADAS_SALIDAS through
 * IndicadorPersonalDao into fields. After PerformOperation, callers read the message, the loaded
 * record, the hour and the total through the getters, and any step that did not run leaves its
 * field at its initial value.
 */
using System;
using BELDETOR.Dao;
using BELDETOR.Dao.Personal;
using BELDETOR.Dto;
using BELDETOR.Dao.ControlPoblacion;
using BELDETOR.Dto.Personal;


namespace BELDETOR.Command.ControlPoblacion
{
    public class PersonalValidarIndicadorHuellaCmd : AbstractCmd
    {
        private PersonalDto personalDto;
        /// <summary>
        /// Null until ObtenerPersonalByCurp finds a record; every later step dereferences it, which
        /// is why they sit inside the branch where that lookup succeeded.
        /// </summary>
        private PersonalExtendedDto resultPersonal = null;
        private long iTotalES;
        /// <summary>
        /// Created up front so GetResultIndicador never returns null; only sHora is filled, and
        /// only when the hour lookup runs.
        /// </summary>
        private IndicadorPersonalDto resultIndicadorPersonalDto = new IndicadorPersonalDto(); 
        /// <summary>
        /// Stays empty when neither message branch is taken.
        /// </summary>
        private string sMensaje = "";
        

        public PersonalValidarIndicadorHuellaCmd(PersonalDto personal)
        {
            this.personalDto = personal;
            this.bIsEncrypted = true;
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
            bool result = false;

            #region 1.- Obtenemos el Personal q tenga el Curp
            if (ObtenerPersonalByCurp())
            {
                // An siEstatus of 0 stops the remaining lookups and sets a message rather than a
                // validation error.
                if (resultPersonal.siEstatus == 0)
                {
                    sMensaje = "El personal esta dado de baja";
                    result = false;
                }
                else
                {
                    // DateDiff with DateInterval.Day counts days from dFechaAlta to today's date,
                    // and a negative value means dFechaAlta is in the future, e.g. one day ahead
                    // gives -1; Convert.ToDateTime turns a null into DateTime.MinValue, which
                    // gives a positive difference.
                    if (Microsoft.VisualBasic.DateAndTime.DateDiff(Microsoft.VisualBasic.DateInterval.Day,Convert.ToDateTime(resultPersonal.dFechaAlta),DateTime.Now.Date,Microsoft.VisualBasic.FirstDayOfWeek.Sunday,Microsoft.VisualBasic.FirstWeekOfYear.Jan1) < 0)
                    {
                        sMensaje = "La Fecha de Indicador es Anterior a la Fecha de Inscripción";
                        // Returns true straight away, unlike the status branch, so the hour and
                        // total lookups are skipped.
                        return true;
                    }
                    else
                    {
                        #region 3.- Obtenemos la Hora de entrada del dia
                        // The return values of both helpers are ignored; each one returns true on
                        // every path.
                        ObtenerHoraByCurp();
                        #endregion

                        #region 4.- Obtenemos el Numero de Entradas o Salidas del dia
                        ObtenerTotalEntradasSalidas();
                        #endregion

                    }
                }
            }
            else
            {
                // A missing record is the only path that adds a validation error.
                AddValidationError("CURP Inválido.");
                result = false;
            }
            
            #endregion

           
           

            return result;
        }

        #region Metodos Privados

        /// <summary>
        /// Obteniene Personal By curp
        /// </summary>
        private bool ObtenerPersonalByCurp()
        {
            bool result = false;
            
            PersonalDao personalDao = new PersonalDao(this.sqlConnection, this.sqlTransaction);
            this.resultPersonal = personalDao.GET_PERSONAL_CURP(personalDto);
            
            if (this.resultPersonal != null)
            {
                result = true;
            }
            else
            {
                result = false;
            }

            return result;
        }

        /// <summary>
        /// Obtiene la Hora de entrada del usuario por curp
        /// </summary>
        private bool ObtenerHoraByCurp()
        {
            bool result = true;

            IndicadorPersonalDao indPerdDao = new IndicadorPersonalDao(this.sqlConnection, this.sqlTransaction);
            IndicadorPersonalDto indDto = new IndicadorPersonalDto();
            indDto.sCurp = resultPersonal.sCurp;
            // Round-trips today's date through its short string to drop the time part, so the
            // query date is midnight today; parsing and formatting both use the current culture.
            indDto.dFecha = Convert.ToDateTime(DateTime.Now.ToShortDateString());

            resultIndicadorPersonalDto.sHora = indPerdDao.GET_HORA_BY_CURP(indDto);
            
            return result;
        }

        /// <summary>
        /// Obtiene el Total de Ingresos o salidas del usuario
        /// </summary>
        private bool ObtenerTotalEntradasSalidas()
        {
            bool result = true;

            IndicadorPersonalDao indPerdDao = new IndicadorPersonalDao(this.sqlConnection, this.sqlTransaction);
            IndicadorPersonalDto indDto = new IndicadorPersonalDto();
            
            // Only the date is set on this DTO; no CURP is passed to the total query.
            indDto.dFecha = Convert.ToDateTime(DateTime.Now.ToShortDateString());
            
            iTotalES = (int)indPerdDao.GET_TOTAL_ENTRADAS_SALIDAS(indDto);

            return result;
        }

        #endregion
        #region Getters

        /// <summary>
        /// Obtenemos el Mensaje para el Script
        /// </summary>
        public string GetResultMensaje()
        {
            return sMensaje;
        }
        
        /// <summary>
        /// Obtenemos el resultado del Personal By CURP
        /// </summary>
        public PersonalDto GetResultPersonal()
        {
            // Returns the loaded extended record typed as PersonalDto, or null when the CURP was
            // not found.
            return this.resultPersonal;
        }

        /// <summary>
        /// Obtiene el Resultado de la Hora de Entrada
        /// </summary>
        public IndicadorPersonalDto GetResultIndicador()
        {
            return this.resultIndicadorPersonalDto;
        }

        /// <summary>
        /// Obtiene en Numero de Entradas o salidas del dia
        /// </summary>
        public long GetResultTotalES()
        {
            return iTotalES;
        }
        #endregion
    }
}
