/*
 * Runs the absence-alarm query for the attendance criteria in the input DTO and keeps the
 * resulting rows. PerformOperation fills listFaltas through AsistenciaDao and reports whether any
 * rows came back. The caller then reads them with GetResultSinSalidas.
 */
using System.Collections.Generic;
using BELDETOR.Dto;
using BELDETOR.Dto.ControlPoblacion;
using BELDETOR.Dao;
using BELDETOR.Dto.Alarmas;

namespace BELDETOR.Command.Alarmas
{
  /// <summary>
  ///  ~Class	:  AlertBuscarFaltasCmd
  ///  ~file 	:  AlertBuscarFaltasCmd.cs
  /// </summary>
	public class AlertBuscarFaltasCmd : AbstractCmd
	{
    #region Class Members
    #region Input
    /// <summary>
    /// The criteria passed unchanged to SEARCH_ALARMA_FALTAS; also used for the argument string.
    /// </summary>
    private AsistenciaExtendedDto asistenciaExtendedDto;

    #endregion

    #region Output
    /// <summary>
    /// Null until PerformOperation runs; after that it holds whatever list the DAO returned.
    /// </summary>
    private List<AsistenciaExtendedDto> listFaltas;
    #endregion
    #endregion


    #region Public Methods

    public AlertBuscarFaltasCmd(AsistenciaExtendedDto dto)
    {
      this.asistenciaExtendedDto = dto;
      this.bIsEncrypted = true;
    }

		
    #endregion

		#region Protected Methods

		protected override string GetName()
		{
			return "AlertBuscarFaltasCmd";
		}

		protected override string GetArgumentString()
		{
			return this.asistenciaExtendedDto.ToString();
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

      AsistenciaDao asistenciaDao = new AsistenciaDao(this.sqlConnection, this.sqlTransaction);

       // Se somete la consulta
       this.listFaltas = asistenciaDao.SEARCH_ALARMA_FALTAS(this.asistenciaExtendedDto);

       // True only when the query returned at least one absence row.
       if (this.listFaltas.Count > 0)
       {
          result = true;
       }
       else
       {
         result = false;
       }
       //Termina Busqueda

      return result;
	
		}

    #endregion
    #region Internal Methods
    #endregion
    #region Private Methods

    /// <summary>
    /// Despite its name, this returns the absence list, listFaltas.
    /// </summary>
    public List<AsistenciaExtendedDto> GetResultSinSalidas()
    {
      return this.listFaltas;
    }

    #endregion
  }
}
