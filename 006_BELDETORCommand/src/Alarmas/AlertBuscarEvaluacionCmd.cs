/*
 * Builds the list of development-evaluation alarms. It takes the regular alarm rows and, during
 * the final stretch of the current month, adds the evaluations that can be brought forward.
 * PerformOperation does both queries through one EvDProgramacionNinoExamenDao and merges the
 * results into listEvdProgramacionNinoExamen. GetResultEvaluacion exposes that list. The input DTO
 * feeds only GetArgumentString.
 */
using System;
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.Alarmas;

namespace BELDETOR.Command.Alarmas
{
  /// <summary>
  ///  ~Class	:  AlertBuscarEvaluacionCmd
  ///  ~file 	:  AlertBuscarEvaluacionCmd.cs
  /// </summary>
	public class AlertBuscarEvaluacionCmd : AbstractCmd
	{
    #region Class Members
    #region Input
    private EvDProgramacionNinoExamenDto evdProgramacionNinoExamenDto;
    private List<EvDProgramacionNinoExamenExtendedDto> listEvdProgramacionNinoExamen;
    /// <summary>
    /// Holds the advance rows only when the date window matched; its items are also copied into the
    /// main list.
    /// </summary>
    private List<EvDProgramacionNinoExamenExtendedDto> listEvdProgramacionNinoExamenAdelantada;
    #endregion

    #region Output
    #endregion
    #endregion


    #region Public Methods

    public AlertBuscarEvaluacionCmd(EvDProgramacionNinoExamenDto dto)
    {
      this.evdProgramacionNinoExamenDto = dto;
      this.bIsEncrypted = true;
    }

		
    #endregion

		#region Protected Methods

		protected override string GetName()
		{
			return "AlertBuscarEvaluacionCmd";
		}

		protected override string GetArgumentString()
		{
			return this.evdProgramacionNinoExamenDto.ToString();
		}

		/// <summary>
		/// Retorna si el se debe de hacer transaccional
		/// </summary>
		/// <returns></returns>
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

      EvDProgramacionNinoExamenDao evdProgramacionNinoExamenDao = new EvDProgramacionNinoExamenDao(this.sqlConnection, this.sqlTransaction);

      // Se somete la consulta
      this.listEvdProgramacionNinoExamen = evdProgramacionNinoExamenDao.SEARCH_ALARMA_EVALUACION();

      //Agregar las evaluaciones adelantadas
      DateTime primerDiaTope, ultimoDiaTope, primerDiaSiguienteMes;
      // DateTime.TryParse uses the current culture, so this day-first string parses as the first
      // of the month only under a day/month/year culture. If parsing fails, the advance
      // evaluations are skipped.
      String sprimerDiaDelMes = "01/" + DateTime.Now.Month.ToString("00") + "/" + DateTime.Now.Year.ToString("0000");
      if (DateTime.TryParse(sprimerDiaDelMes, out primerDiaSiguienteMes))
      {
        // The first day of the next month minus one day gives the current month's last day. For a
        // 31-day month this is day 31, and going back 13 more days gives day 18.
        primerDiaSiguienteMes = primerDiaSiguienteMes.AddMonths(1);
        ultimoDiaTope = primerDiaSiguienteMes.AddDays(-1);
        primerDiaTope = ultimoDiaTope.AddDays(-13); //14 días atrás del último día

        // Both bounds are at midnight. In a 30-day month the window runs from midnight of day 17
        // to midnight of day 30.
        if ((DateTime.Now >= primerDiaTope) &&
             (DateTime.Now <= ultimoDiaTope))
        {
          listEvdProgramacionNinoExamenAdelantada = evdProgramacionNinoExamenDao.SEARCH_ALARMA_EVALUACION_ADELANTADAS();
          foreach (EvDProgramacionNinoExamenExtendedDto item in listEvdProgramacionNinoExamenAdelantada)
          {
            // Advance rows are appended after the regular ones without any check for duplicates.
            listEvdProgramacionNinoExamen.Add(item);
          }
        }
      }

      // True if either query contributed at least one row.
      if (this.listEvdProgramacionNinoExamen.Count > 0)
      {
        result = true;
      }
      else
      {
        result = false;
      }

      return result;
		}


    #endregion
    #region Internal Methods
    #endregion
    #region Private Methods

    public List<EvDProgramacionNinoExamenExtendedDto> GetResultEvaluacion()
    {
      return this.listEvdProgramacionNinoExamen;
    }
    #endregion
  }
}
