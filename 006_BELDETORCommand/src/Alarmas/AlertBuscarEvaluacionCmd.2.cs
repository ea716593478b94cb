/*
 * Collects the evaluation alarms. It always loads the regular alarm list, and during the last days
 * of the current month it also appends the advanced evaluations to that same list. The command
 * succeeds when the combined list is non-empty, and GetResultEvaluacion returns it.
 */
#region

using System;
using System.Collections.Generic;
using BELDETOR.Dao;
using BELDETOR.Dto;
using BELDETOR.Dto.Alarmas;

#endregion

namespace BELDETOR.Command.Alarmas
{
    public class AlertBuscarEvaluacionCmd : AbstractCmd
    {
        #region Delcaracion de Variables

        private readonly EvDProgramacionNinoExamenDto evdProgramacionNinoExamenDto;

        private List<EvDProgramacionNinoExamenExtendedDto> listEvdProgramacionNinoExamen;
        /// <summary>
        /// Filled only during the end-of-month window; otherwise it stays null.
        /// </summary>
        private List<EvDProgramacionNinoExamenExtendedDto> listEvdProgramacionNinoExamenAdelantada;

        #endregion

        #region Constructor

        public AlertBuscarEvaluacionCmd(EvDProgramacionNinoExamenDto dto)
        {
            evdProgramacionNinoExamenDto = dto;
            bIsEncrypted = true;
        }

        #endregion

        #region Metodos heredados

        protected override String GetName()
        {
            return "AlertBuscarEvaluacionCmd";
        }

        protected override string GetArgumentString()
        {
            return evdProgramacionNinoExamenDto.ToString();
        }

        protected override bool IsTransactional()
        {
            return false;
        }

        protected override bool IsValidInput()
        {
            return true;
        }

        protected override Boolean PerformOperation()
        {
            Boolean resultado = false;

            var evdProgramacionNinoExamenDao
                = new EvDProgramacionNinoExamenDao(sqlConnection, sqlTransaction);

            listEvdProgramacionNinoExamen = evdProgramacionNinoExamenDao.SEARCH_ALARMA_EVALUACION();

            DateTime fecInicial;
            // Builds the first day of the current month as a day-first string. TryParse reads it
            // with the current culture, and if parsing fails the advanced search is skipped.
            var fechaFinPeriodo = "01/" + DateTime.Now.Month.ToString("00") + "/" + DateTime.Now.Year.ToString("0000");
            DateTime fechaFin;
            if (DateTime.TryParse(fechaFinPeriodo, out fechaFin))
            {
                //Para mostrar evaluaciones adelantadas
                fecInicial = fechaFin.AddMonths(1).AddDays(-1);
                // fecInicial is midnight on the month's last day and fecFinal is 13 days earlier.
                // In a 30-day month these are day 30 and day 17, so the window runs from the start
                // of day 17 to the start of day 30, both ends inclusive.
                var fecFinal = fecInicial.AddDays(-13);
                if (DateTime.Now >= fecFinal && DateTime.Now <= fecInicial)
                {
                    listEvdProgramacionNinoExamenAdelantada =
                        evdProgramacionNinoExamenDao.SEARCH_ALARMA_EVALUACION_ADELANTADAS();
                    // Advanced items are appended after the regular ones, so regular entries come
                    // first in the returned list; items found by both searches are not merged.
                    foreach (var item in listEvdProgramacionNinoExamenAdelantada)
                    {
                        listEvdProgramacionNinoExamen.Add(item);
                    }
                }
            }


            if (listEvdProgramacionNinoExamen.Count > 0)
            {
                resultado = true;
            }
            else
            {
                resultado = false;
            }

            return resultado;
        }

        #endregion

        #region Otros maetodos

        /// <summary>
        /// Returns null if PerformOperation has not run.
        /// </summary>
        public List<EvDProgramacionNinoExamenExtendedDto> GetResultEvaluacion()
        {
            return listEvdProgramacionNinoExamen;
        }

        #endregion
    }
}
