/*
 * Computes which week of the current minuta cycle a given date falls in, using dPrimeraMinuta and
 * iMinutasPorCiclo from the last row that READ_PARAMETROS returns. In pilot mode, fixed seven-day
 * bands before dPrimeraMinuta map to hard-coded week numbers, and dates from dPrimeraMinuta onward
 * use the week formula. Otherwise only the week formula is used, and some non-positive results are
 * remapped. The number is kept for GetResult, and PerformOperation reports success on every path
 * that does not throw.
 */
using BELDETOR.Dao;
using System;
using System.Linq;
using Framework = BELDETOR.Framework;

namespace BELDETOR.Command.Placa.ConcentradoDeRaciones
{
    public class PlacaObtenerNumeroSemanaCicloActualCmd : AbstractCmd
    {
        private readonly DateTime _fechaActual;
        /// <summary>
        /// Read once from Constants.gbVersionPilotoPlaCA when the command is built, so later
        /// changes to that constant do not affect an existing instance.
        /// </summary>
        private readonly bool _versionPiloto;
        private int _numeroSemanaCicloActual;

        public PlacaObtenerNumeroSemanaCicloActualCmd(DateTime fechaActual)
        {
            _fechaActual = fechaActual;
            _versionPiloto = Framework.Util.Constants.gbVersionPilotoPlaCA;
            bIsEncrypted = true;
        }

        protected override string GetName() => "PlacaObtenerNumeroSemanaCicloActualCmd";

        protected override bool IsTransactional() => false;

        protected override bool IsValidInput() => true;

        protected override string GetArgumentString() => string.Empty;

        protected override bool PerformOperation()
        {
            var fechaActual = _fechaActual;

            // Parametros Generales
            var pca_ParametroDao = new Pca_ParametroDao(sqlConnection, sqlTransaction);
            // Only the last row of this list is used; an empty list makes Last throw
            // InvalidOperationException.
            var pca_ParametroDto_List = pca_ParametroDao.READ_PARAMETROS();

            if (_versionPiloto)
            {
                // Whole-day difference between the two dates with their times dropped; a negative
                // value means fechaActual is before dPrimeraMinuta.
                var diffDays = (fechaActual.Date - pca_ParametroDto_List.Last().dPrimeraMinuta.Date).Days;

                // Ciclo 1
                if (diffDays < -161)
                {
                    // Any date more than 161 days before dPrimeraMinuta lands here and gets week
                    // 1.
                    _numeroSemanaCicloActual = 1;
                }
                else if ((diffDays >= -161) && (diffDays <= -155))
                {
                    // Each band that follows covers seven days. For example, a diffDays of -10
                    // falls in -14 to -8 and gives week 3, while -140 gives week 1.
                    _numeroSemanaCicloActual = 2;
                }
                else if ((diffDays >= -154) && (diffDays <= -148))
                {
                    _numeroSemanaCicloActual = 3;
                }
                else if ((diffDays >= -147) && (diffDays <= -141))
                {
                    _numeroSemanaCicloActual = 4;
                }
                else if ((diffDays >= -140) && (diffDays <= -134))
                {
                    _numeroSemanaCicloActual = 1;
                }
                else if ((diffDays >= -133) && (diffDays <= -127))
                {
                    _numeroSemanaCicloActual = 2;
                }
                else if ((diffDays >= -126) && (diffDays <= -120))
                {
                    _numeroSemanaCicloActual = 3;
                }
                else if ((diffDays >= -119) && (diffDays <= -113))
                {
                    _numeroSemanaCicloActual = 4;
                }
                else if ((diffDays >= -112) && (diffDays <= -106))
                {
                    _numeroSemanaCicloActual = 5;
                }
                else if ((diffDays >= -105) && (diffDays <= -99))
                {
                    _numeroSemanaCicloActual = 6;
                }
                else if ((diffDays >= -98) && (diffDays <= -92))
                {
                    _numeroSemanaCicloActual = 7;
                }
                else if ((diffDays >= -91) && (diffDays <= -85))
                {
                    _numeroSemanaCicloActual = 8;
                }
                else if ((diffDays >= -84) && (diffDays <= -78))
                {
                    _numeroSemanaCicloActual = 1;
                }
                else if ((diffDays >= -77) && (diffDays <= -71))
                {
                    _numeroSemanaCicloActual = 2;
                }
                else if ((diffDays >= -70) && (diffDays <= -64))
                {
                    _numeroSemanaCicloActual = 3;
                }
                else if ((diffDays >= -63) && (diffDays <= -57))
                {
                    _numeroSemanaCicloActual = 4;
                }
                else if ((diffDays >= -56) && (diffDays <= -50))
                {
                    _numeroSemanaCicloActual = 5;
                }
                else if ((diffDays >= -49) && (diffDays <= -43))
                {
                    _numeroSemanaCicloActual = 6;
                }
                else if ((diffDays >= -42) && (diffDays <= -36))
                {
                    _numeroSemanaCicloActual = 7;
                }
                else if ((diffDays >= -35) && (diffDays <= -29))
                {
                    _numeroSemanaCicloActual = 8;
                }
                else if ((diffDays >= -28) && (diffDays <= -22))
                {
                    _numeroSemanaCicloActual = 1;
                }
                else if ((diffDays >= -21) && (diffDays <= -15))
                {
                    _numeroSemanaCicloActual = 2;
                }
                else if ((diffDays >= -14) && (diffDays <= -8))
                {
                    _numeroSemanaCicloActual = 3;
                }
                else if ((diffDays >= -7) && (diffDays <= -1))
                {
                    _numeroSemanaCicloActual = 4;
                }

                // The bands above cover every negative diffDays without gaps, so this formula is
                // reached only for dates on or after dPrimeraMinuta.
                if (diffDays >= 0)
                {
                    // Days from dPrimeraMinuta to the date that CommonUtils.GetDateFirstDayWeek
                    // returns for fechaActual, divided by 7 with integer truncation toward zero.
                    var diffWeeks = (Framework.Util.CommonUtils.GetDateFirstDayWeek(fechaActual) - pca_ParametroDto_List.Last().dPrimeraMinuta).Days / 7;
                    var minutasCiclo = pca_ParametroDto_List.Last().iMinutasPorCiclo / 5;
                    // The week index wraps within the cycle and starts at 1. With diffWeeks 10 and
                    // iMinutasPorCiclo 40, minutasCiclo is 8 and the week is 10 % 8 + 1 = 3. An
                    // iMinutasPorCiclo below 5 makes minutasCiclo 0, and the modulo then throws
                    // DivideByZeroException.
                    _numeroSemanaCicloActual = (diffWeeks % minutasCiclo) + 1;
                }
            }
            else
            {
                // Calcular numero de la semana
                var diffWeeks = (Framework.Util.CommonUtils.GetDateFirstDayWeek(fechaActual) - pca_ParametroDto_List.Last().dPrimeraMinuta).Days / 7;
                var minutasCiclo = pca_ParametroDto_List.Last().iMinutasPorCiclo / 5;
                // In this branch diffWeeks can be negative, and the C# remainder keeps the sign of
                // the dividend, so the result can be 0 or below. For example, diffWeeks -3 with
                // minutasCiclo 6 gives -3 % 6 = -3, and adding 1 gives -2.
                _numeroSemanaCicloActual = (diffWeeks % minutasCiclo) + 1;

                // Si numero es menor o igual a 0, sumar 6
                if (_numeroSemanaCicloActual == -4)
                {
                    // Results from -4 to 0 become 2 to 6, which is the value plus 6, so the -2
                    // from the example above becomes 4. Values below -4, possible when
                    // minutasCiclo is larger than 5, are left as they are.
                    _numeroSemanaCicloActual = 2;
                }

                if (_numeroSemanaCicloActual == -3)
                {
                    _numeroSemanaCicloActual = 3;
                }

                if (_numeroSemanaCicloActual == -2)
                {
                    _numeroSemanaCicloActual = 4;
                }
                else if (_numeroSemanaCicloActual == -1)
                {
                    _numeroSemanaCicloActual = 5;
                }
                else if (_numeroSemanaCicloActual == 0)
                {
                    _numeroSemanaCicloActual = 6;
                }
            }

            // Returns true on every path that does not throw, including dates whose week number
            // was remapped.
            return true;
        }

        /// <summary>
        /// Returns 0 until PerformOperation has run.
        /// </summary>
        public int GetResult() => _numeroSemanaCicloActual;
    }
}
