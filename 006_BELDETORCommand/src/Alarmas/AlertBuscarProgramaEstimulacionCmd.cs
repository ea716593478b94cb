/*
 * Queries the stimulation-programme alarms for the evaluation criteria in the input DTO and keeps
 * the rows for the caller. PerformOperation runs the search through CapturaEvaluacionMenorDao and
 * returns true when the search returns at least one row. GetResultProgramaEstimulacion then
 * returns those rows.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dao;
using BELDETOR.Dto.EvDesarrollo;
using BELDETOR.Dao.EvDesarrollo;

namespace BELDETOR.Command.Alarmas
{
	/// <summary>
	///  ~Class	:  AlertBuscarProgramaEstimulacionCmd
	///  ~file 	:  AlertBuscarProgramaEstimulacionCmd.cs
	/// </summary>
	public class AlertBuscarProgramaEstimulacionCmd : AbstractCmd
	{
    #region Class Members
    #region Input
    /// <summary>
    /// The search criteria; they are passed unchanged to SEARCH_ALARMA_ESTIMULACION and also used
    /// for the argument string.
    /// </summary>
    private CargaCapturaEvaluacionDto cargaCapturaEvaluacionDto;
    /// <summary>
    /// Null until PerformOperation runs.
    /// </summary>
    private List<CargaCapturaEvaluacionDto> listCargaCapturaEvaluacion;
    #endregion

    #region Output
    #endregion
    #endregion


    #region Public Methods

    public AlertBuscarProgramaEstimulacionCmd(CargaCapturaEvaluacionDto dto)
    {
      this.cargaCapturaEvaluacionDto = dto;
      this.bIsEncrypted = true;
    }

		
    #endregion

		#region Protected Methods

		protected override string GetName()
		{
			return "AlertBuscarProgramaEstimulacionCmd";
		}

		protected override string GetArgumentString()
		{
			return this.cargaCapturaEvaluacionDto.ToString();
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

      CapturaEvaluacionMenorDao captEvalMenorDao = new CapturaEvaluacionMenorDao(this.sqlConnection, this.sqlTransaction);

      //Realiza la busqueda de las alarmas del programa de estimulación
      this.listCargaCapturaEvaluacion = captEvalMenorDao.SEARCH_ALARMA_ESTIMULACION(this.cargaCapturaEvaluacionDto);
      
      // True only for a non-empty result; an empty list yields false.
      if (this.listCargaCapturaEvaluacion.Count > 0)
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

    /// <summary>
    /// Returns the rows from the last PerformOperation, in the DTO type that was used for the
    /// input.
    /// </summary>
    public List<CargaCapturaEvaluacionDto> GetResultProgramaEstimulacion()
    {
      return this.listCargaCapturaEvaluacion;
    }


    #endregion
  }
}
